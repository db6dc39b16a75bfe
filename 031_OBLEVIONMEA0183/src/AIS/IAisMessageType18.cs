/*
 * Declares the read-only fields of an AIS type 18 position report on top of IAisUniversal. Its
 * class-specific flags (CS, Display, DSC, Band, Message22 and Assigned) are exposed as booleans.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// aisMessage Type18
    /// </summary>
    public interface IAisMessageType18 : IAisUniversal
    {
        int Reserved { get; }

        double Speed { get; }

        /// <summary>
        /// Here Accuracy is a number, not a bool.
        /// </summary>
        uint Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        uint Course { get; }

        uint Heading { get; }

        uint Second { get; }

        uint Regional { get; }

        bool CS { get; }

        bool Display { get; }

        bool DSC { get; }

        bool Band { get; }

        bool Message22 { get; }

        bool Assigned { get; }

        bool Raim { get; }

        uint CommunicationFlag { get; }

        uint CommunicationState { get; }
    }
}
