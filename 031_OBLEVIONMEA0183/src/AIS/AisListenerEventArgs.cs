/*
 * Event data pairing a decoded AIS message with its message type number; both fields are readonly
 * and are set only in the constructor.
 */
using System;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisListenerEventArgs : EventArgs
    {
        public readonly int messageType;
        public readonly AbstractAISData ais;

        public AisListenerEventArgs(int msgType, AbstractAISData msg)
        {
            this.messageType = msgType;
            this.ais = msg;
        }
    }
}
