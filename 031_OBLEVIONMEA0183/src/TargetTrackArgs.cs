/*
 * Two event argument types, each carrying the timestamped record that C_TTM or C_TLL pushed in
 * add, held in a readonly field set by the constructor.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class TTMReceivedEventArgs : EventArgs
    {
        public readonly TTimeValue<TTargetMovement> data;

        public TTMReceivedEventArgs(TTimeValue<TTargetMovement> data)
        {
            this.data = data;
        }
    }
    public class TLLReceivedEventArgs : EventArgs
    {
        public readonly TTimeValue<TTargetLocation> data;

        public TLLReceivedEventArgs(TTimeValue<TTargetLocation> data)
        {
            this.data = data;
        }
    }
}
