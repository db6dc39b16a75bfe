/*
 * Parses VWR relative wind sentences into a direction and a speed, converting M speeds with MsToKn
 * and K speeds with KmhToKn.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TVWR : AbstractNMEAData
    {
        public bool ValidFlag;
        public int? WindCourseRelativ;
        public double? WindSpeedRelativ;

        public TVWR(string data) : base(data) { }

        public bool isValid()
        {
            return this.ValidFlag;
        }
        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');

            int? WindDir = getParamAsInt(fields, 1);
            // A direction on side L is stored as 360 minus the value, so 30 becomes 330; any other
            // side letter keeps the value.
            if ((WindDir.HasValue) && (getParam(fields, 2).ToUpper().Equals("L")))
            {
                WindDir = 360 - WindDir.Value;
            }
            this.WindCourseRelativ = WindDir;

            // Starts at the second pair, so the speed fields from index 3 on are read.
            for (int i = 1; i < fields.Length/2; i++)
            {
                double? squ;
                string unit = getParam(fields, i * 2 + 2);

                squ = getParamAsDouble(fields, i * 2 + 1);
                if (squ.HasValue)
                {
                    switch (unit.ToUpper())
                    {
                        case "M":
                            squ = squ * MsToKn;
                            break;
                        case "K":
                            squ = squ * KmhToKn;
                            break;
                    }
                }

                // The first speed pair is always taken, even when it is null; a later pair
                // replaces it only with a positive value. For $--VWR,30,L,10,N,5.1,M,18.5,K the K
                // pair wins because it is the last positive one.
                if ((this.WindSpeedRelativ == null) || ((squ != null) && (squ.Value > 0)))
                {
                    this.WindSpeedRelativ = squ;
                }
            }
        }
    }
}
