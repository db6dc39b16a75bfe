/*
 * Parses ZDA sentences into a UTC DateTime built from the time field and the day, month and year
 * fields.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TZDA : AbstractNMEAData
    {
        public DateTime? UTCTime;

        public TZDA(string data) : base(data) { }

        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');
            string time = getParam(fields, 1);
            int? day = getParamAsInt(fields,2);
            int? month = getParamAsInt(fields,3);
            int? year = getParamAsInt(fields,4);
            int h, min, sec;
            // UTCTime stays null unless the time string parses and all three date fields are
            // present. Out-of-range parts such as month 13 make the DateTime constructor throw.
            if (parseTimeString(time, out h, out min, out sec) &&
                (year.HasValue) && (month.HasValue) && (day.HasValue))
            {
                this.UTCTime = new DateTime(year.Value, month.Value, day.Value, h, min, sec);
            }
        }
    }
}
