/*
 * Declares the navigation-status and maneuver enums, and the read-only view of an AIS position
 * report built on the shared IAisUniversal fields.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    #region enums
    /// <summary>
    /// For AisMessageType1 
    /// </summary>
    public enum eNavigationStatus
    {
        /// <summary>
        /// These members carry no explicit values, so they are numbered 0 to 15 in order: Moored is
        /// 5, AIS_SART_is_active is 14 and Not_defined is 15.
        /// </summary>
        Under_way_using_engine,
        At_anchor,
        Not_under_command,
        Restricted_manoeuverability,
        Constrained_by_her_draught,
        Moored,
        Aground,
        Engaged_in_fishing,
        Under_way_sailing,
        Reserved_for_future_amendment_of_Navigational_Status_for_HSC,
        Reserved_for_future_amendment_of_Navigational_Status_for_WIG,
        Reserved_for_future_use_11,
        Reserved_for_future_use_12,
        Reserved_for_future_use_13,
        AIS_SART_is_active,
        Not_defined
    }

    public enum eManeuverIndicator
    {
        /// <summary>
        /// Raw 3 has no named member, so a cast keeps it as plain 3.
        /// </summary>
        Not_available = 0,
        No_special_maneuver = 1,
        Special_maneuver = 2
    }
    #endregion

    /// <summary>
    /// aisMessage Type1
    /// </summary>
    public interface IAisMessageType1 : IAisUniversal
    {
        eNavigationStatus Status { get; }

        int Turn { get; }

        double Speed { get; }

        bool Accuracy { get; }

        double Longitude { get; }

        double Latitude { get; }

        uint Course { get; }

        uint Heading { get; }

        uint Second { get; }

        eManeuverIndicator Maneuver { get; }

        int Spare { get; }

        bool Raim { get; }

        uint Radio { get; }
    }
}
