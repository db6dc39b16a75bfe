/*
 * Tracks the connection state from parsed PINCON sentences as a timestamped list of booleans and
 * returns the newest state through the base class getNewestValue.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class C_PINCON :TrackInfoBase
    {
        private List<TTimeValue<bool>> _CCCSConnState = new List<TTimeValue<bool>>(); // false = nicht verbunden, true = verbunden zum CCCS

        public void add(TPINCON pincon)
        {
            if (pincon != null)
            {
                addConnectionState(pincon.connectionState);
            }
        }
        /// <summary>
        /// Sentences whose state letter was neither C nor N carry no value here and are not stored.
        /// </summary>
        private void addConnectionState(bool? value)
        {
            if (value.HasValue)
            {
                this._CCCSConnState.Add(new TTimeValue<bool>(value.Value));
            }
        }
        public bool? getConnectionState()
        {
            return getNewestValue(this._CCCSConnState);
        }
        public override void clearData()
        {
            _CCCSConnState.Clear();
        }
    }
}
