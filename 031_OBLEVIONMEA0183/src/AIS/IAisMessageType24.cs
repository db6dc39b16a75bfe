/*
 * Declares one view for both parts of an AIS type 24 report. PartNumber tells which members the
 * implementing class decodes, and members of the other part keep their defaults.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// aisMessage Type24
    /// </summary>
    public interface IAisMessageType24 : IAisUniversal
    {
        uint PartNumber { get; }

        string VesselName { get; }

        int Spare1 { get; }

        eShiptype Shiptype { get; }

        string VendorId { get; }

        uint Model { get; }

        uint Serial { get; }

        string CallSign { get; }

        uint DimensionToBow { get; }

        uint DimensionToStern { get; }

        uint DimensionToPort { get; }

        uint DimensionToStarboard { get; }

        uint Mothership_MMSI { get; }

        int Spare2 { get; }
    }
}
