/*
 * Declares the read-only fields of an AIS type 4 report: a date and time split into parts,
 * position with accuracy, fix type, RAIM flag and SOTDMA state.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// aisMessage Type4
    /// </summary>
    public interface IAisMessageType4 : IAisUniversal
    {
        uint Year { get; }

        uint Month { get; }

        uint Day { get; }

        uint Hour { get; }

        uint Minute { get; }

        uint Second { get; }

        bool Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        eEPFDFixType PositionFixType { get; }

        uint Spare1 { get; }

        bool Raim { get; }

        uint SOTDMAstate { get; }
    }
}
