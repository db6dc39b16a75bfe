/*
 * Event data carrying a mission, the raw sentence that caused the notification and that sentence's
 * type; the mission manager raises it with PINMID or VDM.
 */
using System;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class MissionEventArgs : EventArgs
    {
        public readonly SolrotorMission Mission;
        public readonly string Rawdata;
        public readonly eNMEADataType DataType = eNMEADataType.unknown;

        public MissionEventArgs(SolrotorMission mission, string rawdata, eNMEADataType type)
	    {
            this.Mission = mission;
            this.Rawdata = rawdata;
            this.DataType = type;
	    }
    }
}
