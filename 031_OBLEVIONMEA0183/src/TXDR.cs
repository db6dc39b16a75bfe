/*
 * Parses XDR transducer sentences, which repeat groups of four fields. It takes an air temperature
 * from groups of type C and an air pressure from groups of type P.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TXDR : AbstractNMEAData
    {
        public double? AirPressure;//hPa
        public double? AirTemperature;//Grad Celsius

        public TXDR(string data) : base(data) { }

        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');
            if ((fields == null) || (fields.Length == 0))
            {
                return;
            }
            string MeasurementType = string.Empty;
            string Name = string.Empty;
            double? val;
            // Group i occupies fields i*4+1 to i*4+4: the type, the value, the field read as Name
            // and the field read as unit. A later group of the same type overwrites an earlier
            // one, even with a null value.
            for (int i = 0; i < fields.Length/4; i++)
            {
                MeasurementType = getParam(fields, i * 4 + 1);
                val = getParamAsDouble(fields, i * 4 + 2);
                Name = getParam(fields, i * 4 + 3);
                string unit = getParam(fields, i * 4 + 4);

                switch (MeasurementType.ToUpper())
                {
                    case "C":
                        this.AirTemperature = val;
                        break;
                    case "P":
                        if (val.HasValue)
                        {
                            // The Name field selects the pressure scale: B multiplies by BarTohPa,
                            // T by TorrTohPa and P by 0.01, so 101325 becomes 1013.25. Any other
                            // letter keeps the value unchanged.
                            switch (Name.ToUpper())
                            {
                                case "B":
                                    val = val.Value * BarTohPa;
                                    break;
                                case "P":
                                    val = val.Value * 0.01;
                                    break;
                                case "T":
                                    val = val.Value * TorrTohPa;
                                    break;
                                default:
                                    break;
                            }
                        }
                       
                        this.AirPressure = val;
                        break;
                }
            }
        }
    }
}
