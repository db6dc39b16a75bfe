/*
 * Holds one AisBasicEntry per MMSI, creating it the first time that MMSI is seen, and raises
 * EntryUpdated when a message changes an entry; update and getInfoFor share one lock.
 */
using System;
using OBLEVIO.NMEA0183.AIS;
using System.Collections.Generic;
using OBLEVIO.NMEA0183;
using System.Collections.Concurrent;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisBasicInformations
    {
        #region Private class members
        public Dictionary<uint, AisBasicEntry> dict = new Dictionary<uint, AisBasicEntry>();
        private Object lockUpdate = new Object();
        #endregion

        #region Public event
        public event AisListenerBasicHandler EntryUpdated;

        public void update(AbstractAISData uni)
        {
            update(uni, DateTime.UtcNow);
        }

        /// <summary>
        /// The event is raised inside the lock, so handlers finish before another update can
        /// proceed; a message that changes nothing raises no event.
        /// </summary>
        public void update(AbstractAISData uni, DateTime received)
        {
            lock (lockUpdate)
            {
                if (!this.dict.ContainsKey(uni.MMSI))
                    this.dict.Add(uni.MMSI, new AisBasicEntry(uni.MMSI));

                if (this.dict[uni.MMSI].merge(uni, received))
                    if (this.EntryUpdated != null)
                        this.EntryUpdated(this, new AisListenerBasicEventArgs(uni.MMSI, dict[uni.MMSI]));
            }
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Returns the live entry, not a copy, or null for an unknown MMSI.
        /// </summary>
        public AisBasicEntry getInfoFor(uint MMSI)
        {
            lock (lockUpdate)
            {
                if (dict.ContainsKey(MMSI))
                    return dict[MMSI];
                else
                    return null;
            }
        }
        #endregion
    }
}
