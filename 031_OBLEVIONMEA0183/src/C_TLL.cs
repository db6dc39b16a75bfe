/*
 * Keeps every TLL target-location record in a stack, newest on top, and notifies subscribers
 * synchronously through DataReceived as each one is added. Lookups return the newest record
 * overall or the newest record for a given target number. Nothing is removed except by clearData.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public delegate void TLLReceivedHandler(Object sender, TLLReceivedEventArgs e);

    public class C_TLL : TrackInfoBase
    {
        public event TLLReceivedHandler DataReceived;

        /// <summary>
        /// Handlers run on the caller's thread inside add, after the record is already on the
        /// stack.
        /// </summary>
        public void OnDataReceived(TLLReceivedEventArgs e)
        {
            if (DataReceived != null)
            {
                DataReceived(this, e);
            }
        }

        private Stack<TTimeValue<TTargetLocation>> _TargetLocation = new Stack<TTimeValue<TTargetLocation>>();
        public void add(TTLL TLL)
        {
            if (TLL != null)
            {
                TTimeValue<TTargetLocation> d = new TTimeValue<TTargetLocation>(TLL.Value);
                _TargetLocation.Push(d);
                OnDataReceived(new TLLReceivedEventArgs(d));
            }
        }

        public TTargetLocation? getLastTargetLocation()
        {
            TTargetLocation? result = null;
            if (_TargetLocation.Count > 0)
            {
                result = _TargetLocation.Peek().Value as TTargetLocation?;
            }
            return result;
        }

        /// <summary>
        /// Stack enumeration starts at the top, so the first match is the newest record for that
        /// target. Records without a number are skipped, and no match gives null.
        /// </summary>
        public TTargetLocation? getLastTargetLocation(int TargetNumber)
        {
            if (_TargetLocation.Count > 0)
            {
                foreach (TTimeValue<TTargetLocation> d in _TargetLocation)
                {
                    TTargetLocation v;
                    v = d.Value;
                    if (v.TargetNumber != null)
                    {
                        if ((int)v.TargetNumber == TargetNumber)
                        {
                            return v as TTargetLocation?;
                        }
                    }
                }
            }
            return null;
        }

        public override void clearData()
        {
            _TargetLocation.Clear();
        }
    }

}
