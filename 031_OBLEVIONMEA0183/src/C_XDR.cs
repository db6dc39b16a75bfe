/*
 * Records air pressure and air temperature from parsed XDR sentences as timestamped lists and
 * returns the newest reading of each. Every public member works under lockObj, so reads, inserts
 * and clears on the two lists never interleave.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_XDR : TrackInfoBase
    {
        private List<TTimeValue<double>> _Luftdruck = new List<TTimeValue<double>>();
        private List<TTimeValue<double>> _Lufttemperatur = new List<TTimeValue<double>>();
        private Object lockObj = new Object();

        public void add(TXDR XDR)
        {
            if (XDR != null)
            {
                // Both values from one sentence are added together under the lock; the getters and
                // clearData take the same lock.
                lock (this.lockObj)
                {
                    addLuftdruck(XDR.AirPressure);
                    addLufttemperatur(XDR.AirTemperature);
                }
            }
        }
        /// <summary>
        /// Called only from add while lockObj is already held. A null pressure, such as from an XDR
        /// with no pressure group, adds nothing, so the previous newest reading stays in place.
        /// </summary>
        private void addLuftdruck(double? value)
        {
            if (value.HasValue)
            {
                this._Luftdruck.Add(new TTimeValue<double>(value.Value));
            }
        }
        public double? getLastLuftdruck()
        {
            lock (this.lockObj)
            {
                return getNewestValue(this._Luftdruck);
            }
        }
        private void addLufttemperatur(double? value)
        {
            if (value.HasValue)
            {
                this._Lufttemperatur.Add(new TTimeValue<double>(value.Value));
            }
        }
        public double? getLastLufttemperatur()
        {
            lock (this.lockObj)
            {
                return getNewestValue(this._Lufttemperatur);
            }
        }
        public override void clearData()
        {
            lock (this.lockObj)
            {
                _Luftdruck.Clear();
                _Lufttemperatur.Clear();
            }
        }
    }
}
