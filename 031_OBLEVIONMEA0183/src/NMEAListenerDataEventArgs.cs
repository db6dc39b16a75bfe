/*
 * Declares value types for target reports, an enum naming each NMEA sentence type the library
 * knows, and three listener delegates. Both target types are structs, so assigning one copies its
 * fields.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Nullable members let a report leave number, speed, direction or time unset, as distinct from
    /// zero.
    /// </summary>
    public struct TTargetMovement
    {
        public int? TargetNumber;
        public string TargetName;
        public eTargetState TargetState;
        public double? Speed;
        public int? Direction;
        public DateTime? UTCTime;
        public TTimeValue<string> rawdata;
    }

    public enum eTargetState
    {
        invalid = 0,
        lost = 1,
        query = 2,
        tracking = 3
    }

    public struct TTargetLocation
    {
        public int? TargetNumber;
        public string TargetName;
        public eTargetState TargetState;
        /// <summary>
        /// PointF holds the coordinates as float values.
        /// </summary>
        public System.Drawing.PointF? Position;
        public DateTime? UTCTime;
        public TTimeValue<string> rawdata;
    }

    public enum eNMEADataType
    {
        /// <summary>
        /// Values are explicit so the aliases below can reuse them. Enum.ToString on a shared value
        /// such as 5 may return either RMC or ndtRMC.
        /// </summary>
        invalid = 0,
        unknown = 1,

        //Own
        PINMID = 2,
        PINMIS = 3,

        TCLOC = 4,

        //NMEA DataTypes
        //Position Information
        RMC = 5,
        GLL = 6,
        GGA = 7,

        //Navigation Info
        VLW = 8,
        MTW = 9,
        ZDA = 10,
        VTG = 11,
        VHW = 12,

        //Winde
        MWV = 13,
        VWR = 14,

        //Meteo
        MTA = 15,
        MMB = 16,

        //EchoLot
        DBK = 17,
        DBS = 18,
        DBT = 19,
        DPT = 20,

        //Other
        MDA = 21,

        XDR = 22,

        //ARPA extension
        TLL = 23,
        TTM = 24,

        //AIS
        VDM = 25,
        VDO = 26,

        //Own
        PINCON = 27,

        // The names TripCon uses for the same values.
        ndtUnknown = unknown,
        ndtRMC = RMC,
        ndtVLW = VLW,
        ndtMTW = MTW,
        ndtVTG = VTG,
        ndtVHW = VHW,
        ndtMWV = MWV,
        ndtVWR = VWR,
        ndtMTA = MTA,
        ndtMMB = MMB,
        ndtDBT = DBT,
        ndtDPT = DPT,
        ndtMDA = MDA,
        ndtXDR = XDR,
        /// <summary>
        /// PAIS shares 25 with VDM, so the two compare equal and cannot both appear as case labels
        /// in one switch.
        /// </summary>
        PAIS = VDM
    }
    public delegate void NMEAListenerStringHandler(object o, NMEAListenerStringEventArgs e);

    public delegate void NMEAListenerHandler(object o, NMEAListenerEventArgs e);

    public delegate void NMEAListenerDataHandler(object o, NMEAListenerDataEventArgs e);



}
