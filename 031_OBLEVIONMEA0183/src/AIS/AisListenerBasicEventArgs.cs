/*
 * Carries the MMSI and the live entry that changed to EntryUpdated handlers.
 */
using System;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisListenerBasicEventArgs : EventArgs
    {
        public readonly uint MMSI;
        public readonly AisBasicEntry Data;

        public AisListenerBasicEventArgs(uint mmsi, AisBasicEntry entry)
        {
            this.MMSI = mmsi;
            this.Data = entry;
        }
    }
}
