namespace OBLEVIO.NMEA0183.AIS
{
    #region enums
    /// <summary>
    /// For AisMessageType5 
    /// </summary>
    public enum eShiptype
    {
        /// <summary>
        /// Values that are not declared, such as 1 to 19, can still be produced by casting the raw
        /// 8-bit field. Code that switches on this enum must handle undeclared values.
        /// </summary>
        Not_available = 0,
        /// <summary>
        /// All ships of this type
        /// </summary>
        WIG = 20,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        WIG_A = 21,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        WIG_B = 22,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        WIG_C = 23,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        WIG_D = 24,
        Fishing = 30,
        Towing = 31,
        /// <summary>
        /// Length more than 200m. Breadth more than 25m
        /// </summary>
        Towing_large = 32,
        Dredging_or_underwater_ops = 33,
        Diving_ops = 34,
        Military_ops = 35,
        Sailing = 36,
        Pleasure_craft = 37,
        HSC = 40,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        HSC_A = 41,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        HSC_B = 42,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        HSC_C = 43,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        HSC_D = 44,
        Pilot_Vessel = 50,
        Search_and_Rescue_vessel = 51,
        Tug = 52,
        Port_Tender = 53,
        Anti_pollution_equipment = 54,
        Law_Enforcement = 55,
        Spare_Local_Vessel_A = 56,
        Spare_Local_Vessel_B = 57,
        Medical_Transport = 58,
        Noncombatant_ship_according_to_RR_Resolution_No_18 = 59,
        Passenger = 60,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        Passenger_A = 61,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        Passenger_B = 62,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        Passenger_C = 63,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        Passenger_D = 64,
        Cargo = 70,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        Cargo_A = 71,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        Cargo_B = 72,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        Cargo_C = 73,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        Cargo_D = 74,
        Tanker = 80,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        Tanker_A = 81,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        Tanker_B = 82,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        Tanker_C = 83,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        Tanker_D = 84,
        Other = 90,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category A
        /// </summary>
        Other_A = 91,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category B
        /// </summary>
        Other_B = 92,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category C
        /// </summary>
        Other_C = 93,
        /// <summary>
        /// Carrying DG, HS, or MP, IMO hazard or pollutant category D
        /// </summary>
        Other_D = 94
    }

    /// <summary>
    /// The raw field is four bits, so values 9 to 15 can appear without a named member.
    /// </summary>
    public enum eEPFDFixType
    {
        Undefined = 0,
        GPS = 1,
        GLONASS = 2,
        Combined_GPS_GLONASS = 3,
        Loran_C = 4,
        Chayka = 5,
        Integrated_navigation_system = 6,
        Surveyed = 7,
        Galileo = 8
    }
    #endregion

    /// <summary>
    /// aisMessage Type5
    /// </summary>
    public interface IAisMessageType5 : IAisUniversal
    {
        /// <summary>
        /// The voyage and static data fields of a type 5 report.
        /// </summary>
        uint AisVersion { get; }

        uint IMO { get; }

        string CallSign { get; }

        string VesselName { get; }

        eShiptype Shiptype { get; }

        uint DimensionToBow { get; }

        uint DimensionToStern { get; }

        uint DimensionToPort { get; }

        uint DimensionToStarboard { get; }

        eEPFDFixType PositionFixType { get; }

        /// <summary>
        /// ETA has no year and is sent as separate month, day, hour and minute fields. Zero or
        /// out-of-range values are passed through as they are.
        /// </summary>
        uint ETA_Month { get; }

        uint ETA_Day { get; }

        uint ETA_Hour { get; }

        uint ETA_Minute { get; }

        /// <summary>
        /// Draught is in metres, decoded from tenths.
        /// </summary>
        double Draught { get; }

        /// <summary>
        /// Destination has trailing whitespace and '@' padding removed.
        /// </summary>
        string Destination { get; }

        bool DTE { get; }

        uint Spare { get; }
    }
}
