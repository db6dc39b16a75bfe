/*
 * Declares the read-only fields of an AIS type 21 report: aid type, a name with a separate
 * NameExtension, position, dimensions, fix type, UTC second and status flags. It has no speed or
 * course.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// aisMessage Type21
    /// </summary>
    public interface IAisMessageType21 : IAisUniversal
    {
        uint AidType { get; }

        string Name { get; }
       
        uint Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        uint DimensionToBow { get; }

        uint DimensionToStern { get; }

        uint DimensionToPort { get; }

        uint DimensionToStarboard { get; }

        eEPFDFixType PositionFixType { get; }

        uint UTCsecond { get; }

        uint OffPosIndicator { get; }

        uint Reserved { get; }

        bool Raim { get; }

        bool VirtualAid { get; }

        uint Assigned { get; }

        int Spare1 { get; }

        string NameExtension { get; }
    }
}
