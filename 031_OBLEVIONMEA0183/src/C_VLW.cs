/*
 * Collects the sumlog and triplog distances from parsed VLW sentences as timestamped lists and
 * exposes the newest value of each through the base class getNewestValue; clearData empties both
 * lists.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_VLW : TrackInfoBase
    {
        private List<TTimeValue<double>> _Sumlog = new List<TTimeValue<double>>();
        private List<TTimeValue<double>> _Triplog = new List<TTimeValue<double>>();

        public void add(TVLW VLW)
        {
            if (VLW != null)
            {
                addSumlog(VLW.Sumlog);
                addTripLog(VLW.Triplog);
            }
        }

        /// <summary>
        /// Null values are not stored, for example a sumlog whose unit letter was neither N nor K,
        /// so the list grows only on real readings.
        /// </summary>
        private void addSumlog(double? value)
        {
            if (value.HasValue)
            {
                this._Sumlog.Add(new TTimeValue<double>(value.Value));
            }
        }
        public double? getLastSumlog()
        {
            return getNewestValue<double>(this._Sumlog);
        }
        private void addTripLog(double? value)
        {
            if (value.HasValue)
            {
                this._Triplog.Add(new TTimeValue<double>(value.Value));
            }
        }
        public double? getLastTriplog()
        {
            return getNewestValue<double>(this._Triplog);
        }
        public override void clearData()
        {
            _Sumlog.Clear();
            _Triplog.Clear();
        }
    }
}
