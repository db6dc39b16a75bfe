/*
 * Parses VTG sentences into true ground course, magnetic course and speed over ground, reading the
 * fields as pairs of a value and a unit letter.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TVTG : AbstractNMEAData
    {
        public int? GroundCourse;
        public int? MagneticCourse;
        public double? SoG;

        public TVTG(string data) : base(data) { }

        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');
            // Example: $GPVTG,054,T,034,M,5.5,N,10.2,K splits into 9 fields, so i runs from 0 to 3
            // over the pairs 1/2 to 7/8. This gives course 054 from T, 034 from M and speed 5.5
            // from N.
            for (int i = 0; i < fields.Length/2; i++)
            {
                switch (getParam(fields, i * 2 + 2).ToUpper())
                {
                case "T":
                    GroundCourse = getParamAsInt(fields, i * 2 + 1);
                    break;
                case "M":
                    MagneticCourse = getParamAsInt(fields, i * 2 + 1);
                    break;
                case "N":
                    SoG = getParamAsDouble(fields, i * 2 + 1);
                    break;
                case "K":
                    // A K speed is used only when no N speed was seen earlier in the sentence; an
                    // N pair that comes after K still overwrites it.
                    if (!SoG.HasValue)
                    {
                        double? Kmh = getParamAsDouble(fields, i * 2 + 1);
                        if (Kmh.HasValue)
                        {
                            SoG = Kmh.Value * KmhToKn;
                        }
                    }
                    break;
                }
            }
        }
    }
}
