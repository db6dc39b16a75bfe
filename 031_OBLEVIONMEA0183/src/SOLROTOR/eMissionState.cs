/*
 * Declares mission states with fixed, non-consecutive values, and two event delegates that share
 * the MissionEventArgs signature.
 */
namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public enum eMissionState
    {
        Pending = 80,
        Accepted = 65,
        Rejected = 82,
        Finished = 70,
        Unknown = 63
    }
    
    public delegate void MissionUpdatedEventHandler(object o, MissionEventArgs e);
    public delegate void MissionAddedEventHandler(object o, MissionEventArgs e);

    
}
