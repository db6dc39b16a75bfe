/*
 * Keeps every TTM target-movement record in a stack, newest on top, and raises DataReceived
 * synchronously from add for each one. Callers can read the newest record, the newest record for
 * one target number, or the distinct target numbers seen.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public delegate void TTMReceivedHandler(Object sender, TTMReceivedEventArgs e);
    public class C_TTM : TrackInfoBase
    {
        public event TTMReceivedHandler DataReceived;

        /// <summary>
        /// Subscribers run on the thread calling add, after the push.
        /// </summary>
        public void OnDataReceived(TTMReceivedEventArgs e)
        {
            if (DataReceived != null)
            {
                DataReceived(this, e);
            }
        }

        private Stack<TTimeValue<TTargetMovement>> _TargetMovement = new Stack<TTimeValue<TTargetMovement>>();
        public void add(TTTM TTM)
        {
            if (TTM != null)
            {
                TTimeValue<TTargetMovement> d = new TTimeValue<TTargetMovement>(TTM.Value);
                _TargetMovement.Push(d);
                OnDataReceived(new TTMReceivedEventArgs(d));
            }
        }

        public TTargetMovement? getLastTargetLocation()
        {
            TTargetMovement? result = null;
            if (_TargetMovement.Count > 0)
            {
                result = _TargetMovement.Peek().Value as TTargetMovement?;
            }
            return result;
        }
        /// <summary>
        /// Enumerates from the top of the stack, so the first match is the newest movement record
        /// for that target. Unnumbered records are skipped, and no match gives null.
        /// </summary>
        public TTargetMovement? getLastTargetLocation(int TargetNumber)
        {
            if (_TargetMovement.Count > 0)
            {
                foreach (TTimeValue<TTargetMovement> d in _TargetMovement)
                {
                    TTargetMovement v;
                    v = d.Value;
                    if (v.TargetNumber != null)
                    {
                        if ((int)v.TargetNumber == TargetNumber)
                        {
                            return v as TTargetMovement?;
                        }
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// Collects distinct target numbers walking from newest to oldest, stopping at 10; the
        /// count check runs after every record. Because the numbers go onto a stack, popping
        /// returns the last one found first: numbers seen newest-first as 3, 5, 3, 7 give a stack
        /// that pops 7, 5, 3.
        /// </summary>
        public Stack<int> getTargetNumbers()
        {
            Stack<int> result = new Stack<int>();
            if (_TargetMovement.Count > 0)
            {
                foreach (TTimeValue<TTargetMovement> d in _TargetMovement)
                {
                    TTargetMovement v;
                    v = d.Value;
                    if (v.TargetNumber != null)
                    {
                        if (!result.Contains((int)v.TargetNumber))
                        {
                            result.Push((int)v.TargetNumber);
                        }
                    }

                    if (result.Count == 10)     // max. 10 Targets
                    {
                        break;
                    }
                }
            }
            return result;
        }

        public override void clearData()
        {
            _TargetMovement.Clear();
        }
    }
}
