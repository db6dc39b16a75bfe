/*
 * Declares the read-only fields of an AIS type 19 report. It joins position data (speed, course,
 * heading and coordinates) with the vessel name, ship type, dimensions and fix type, which reuse
 * the type 5 enums.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// AisMessage Type19
    /// </summary>
    public interface IAisMessageType19 : IAisUniversal
    {
        int Spare1 { get; }

        double Speed { get; }

        uint Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        uint Course { get; }

        uint Heading { get; }

        uint Second { get; }

        int Spare2 { get; }

        string VesselName { get; }

        eShiptype Shiptype { get; }

        uint DimensionToBow { get; }

        uint DimensionToStern { get; }

        uint DimensionToPort { get; }

        uint DimensionToStarboard { get; }

        eEPFDFixType PositionFixType { get; }

        bool Raim { get; }

        bool DTE { get; }

        uint Assigned { get; }

        int Spare3 { get; }
    }
}
