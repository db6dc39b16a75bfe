/*
 * Declares the read-only fields of an AIS type 9 report. AisMessageType9 implements it and stores
 * coordinates already divided by 10000 and the course rounded to a whole number.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// aisMessage Type9
    /// </summary>
    public interface IAisMessageType9 : IAisUniversal
    {
        uint Altitude { get; }

        double Speed { get; }

        uint Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        uint Course { get; }

        uint Second { get; }

        uint AltitudeSensor { get; }

        int Regional { get; }

        bool DTE { get; }

        int Spare { get; }

        bool Assigned { get; }

        bool Raim { get; }

        uint CommunicationFlag { get; }

        uint CommunicationState { get; }
    }
}
