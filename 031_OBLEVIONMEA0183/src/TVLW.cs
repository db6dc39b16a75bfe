/*
 * Parses VLW sentences into sumlog and triplog, each read from a value field followed by a unit
 * letter. N values are kept as they are, and K values are scaled by KmhToKn.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TVLW : AbstractNMEAData
    {
        // $--VLW,x.x,N,x.x,N*hh
        public double? Sumlog;
        public double? Triplog;

        public TVLW(string data) : base(data){}
        protected override void parse()
        {
            string[] tmp = this.cutCRC().Split(',');

            double? d = this.getParamAsDouble(tmp, 1);
            // ToUpper makes the unit letter case-insensitive. A unit other than N or K leaves
            // Sumlog null even when the value itself parsed.
            string s = this.getParam(tmp, 2).ToUpper();
            switch (s)
            {
                case "N":
                    this.Sumlog = d;
                    break;
                case "K":
                    if (d.HasValue)
                    {
                        d = d.Value * KmhToKn;
                    }
                    this.Sumlog = d;
                    break;
            }


            // Fields 3 and 4 apply the same unit rule to Triplog.
            d = this.getParamAsDouble(tmp, 3);
            s = this.getParam(tmp, 4).ToUpper();
            switch (s)
            {
                case "N":
                    this.Triplog = d;
                    break;
                case "K":
                    if (d.HasValue)
                    {
                        d = d.Value * KmhToKn;
                    }
                    this.Triplog = d;
                    break;
            }
        }
    }
}
