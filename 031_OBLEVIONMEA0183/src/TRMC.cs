/*
 * Parses one RMC sentence into public fields for a validity flag, position, UTC time, speed over
 * ground and course over ground. Only a status of "A" marks the sentence valid, and the other
 * fields are read only in that case, so an invalid sentence leaves them null. isValid also
 * requires an available position.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Parser für RMC...
    /// </summary>
    public class TRMC : AbstractNMEAData
    {
        //Position
        public bool ValidFlag = false;
        public TPosition? Position = null;
        public DateTime? UTCTime = null;
        public double? SoG = null;
        public int? CoG = null;

        public TRMC(string data): base(data) { }

        public bool isValid()
        {
            if (ValidFlag == true && Position != null)
            {
                return ((TPosition)Position).isAvailable();
            }
            return false;
        }

        /// <summary>
        /// Static, so parsing is serialized across all TRMC instances, not just within one.
        /// </summary>
        private static readonly object lockObject = new object();
        protected override void parse()
        {
            lock (lockObject)
            {
                string[] messageParts = cutCRC().Split(',');

                // Field 1 holds the time, 2 the status, 3 to 6 latitude and longitude with their
                // hemisphere letters, 7 the speed, 8 the course and 9 the date.
                if (getParam(messageParts, 2).ToUpper().Equals("A"))
                {
                    ValidFlag = true;
                }

                if (ValidFlag == true)
                {
                    string latStr = getParam(messageParts, 3);
                    double? lat = parseLatitude(latStr, getParam(messageParts, 4));
                    latStr = getParam(messageParts, 5);
                    double?lon = parseLongitude(latStr, getParam(messageParts, 6));
                    // Position is set only when both coordinates parse.
                    if ((lat != null) && (lon != null))
                    {
                        Position = new TPosition(((double)lat), ((double)lon));
                    }

                    string ttStr = getParam(messageParts, 1);       // Zeit
                    string ddStr = getParam(messageParts, 9);       // Datum
                    int hh, mm, ss;
                    // Datum muss optional bleiben! (funktioniert einwandfrei mit heutigem Datum, wenn nicht verfügbar
                    if (parseTimeString(ttStr, out  hh, out  mm, out  ss))
                    {
                        // When the date field does not parse, the time is combined with
                        // DateTime.Today, which is the local calendar date rather than the UTC
                        // date.
                        int year = 1, month = 1, day = 1;
                        if (parseDateString(ddStr, out  year, out  month, out  day))
                        {
                            UTCTime = new DateTime(year, month, day, hh, mm, ss);
                        }
                        else
                        {
                            year = DateTime.Today.Year;
                            month = DateTime.Today.Month;
                            day = DateTime.Today.Day;
                            UTCTime = new DateTime(year, month, day, hh, mm, ss);
                        }
                    }

                    SoG = getParamAsDouble(messageParts, 7);
                    // Course is parsed as a whole number.
                    CoG = getParamAsInt(messageParts, 8);
                }

            }
        }
    }
}
