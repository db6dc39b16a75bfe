/*
 * Keeps the UTC times from parsed ZDA sentences and reports the newest one.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_ZDA :TrackInfoBase
    {
        private List<TTimeValue<DateTime>> _UTCTime = new List<TTimeValue<DateTime>>();

        public void add(TZDA ZDA)
        {
            if (ZDA != null)
            {
                addUTCTime(ZDA.UTCTime);
            }
        }
        private void addUTCTime(DateTime? dt)
        {
            if (dt.HasValue)
            {
                this._UTCTime.Add(new TTimeValue<DateTime>(dt.Value));
            }
        }
        /// <summary>
        /// result is always overwritten. When getNewestValue yields a time, result gets the newest
        /// stored time and the method returns true; otherwise result gets the current
        /// DateTime.UtcNow and it returns false.
        /// </summary>
        public bool getUTCTime(ref DateTime result)
        {
            result = DateTime.UtcNow;

            var res = getNewestValue<DateTime>(this._UTCTime);
            if (res.HasValue)
            {
                result = res.Value;
            }

            return res.HasValue;
        }
        public override void clearData()
        {
            _UTCTime.Clear();
        }
    }
}
