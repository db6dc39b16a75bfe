/*
 * Gives access to a SQLite ship, trip and log database through one shared query object, and also
 * builds, seeds and upgrades its schema. Each table area is reached through a property that
 * creates its connector on first use and hands it the same lazily opened query, so all connectors
 * work on one connection until CloseConnection or CreateEmptyDatabase runs. A new file is set up
 * with CreateEmptyDatabase, then createTables, then insertDefaults and insertTranslations. An
 * existing file is brought forward by ExecuteUpdateScripts, which steps through version numbers
 * and runs the matching update methods. Language and database version are cached in static fields
 * loaded from the S001_Config table, and SQL text and error messages are passed to listeners
 * through two events.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.ComponentModel;
using System.Diagnostics;
using System.Text;
using System.Collections.Generic;
using System.Threading;

using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Base of the database connector. It holds the connection string, the lazily created
    /// DatabaseQuery and one lazily created connector per table area. Derived classes reach the
    /// query through the protected Query property and use the protected helpers for labels,
    /// configuration values, time strings and error reporting.
    /// </summary>
    public class DatabaseConnectorBase
    {
        #region Private Member

        /// <summary>
        /// Rounding mode for getUTCTimeString: floor drops the milliseconds, ceil drops them and
        /// adds one second, and exact keeps the value as it is.
        /// </summary>
        protected enum eTimeAccuracy { floor, ceil, exact }

        /// <summary>
        /// Path of the database file. It is set by the constructor or by CreateEmptyDatabase, and
        /// CleanupDatabaseAsync reads the file size from it before and after the cleanup.
        /// </summary>
        private string filename;
        /// <summary>
        /// The one query object shared by every table connector and by the helpers here. It is
        /// created on demand by the Query property and set back to null by CreateEmptyDatabase when
        /// the target file changes.
        /// </summary>
        protected DatabaseQuery _query;
        /// <summary>
        /// Each connector field below starts as null and is filled by its property on first access
        /// with a connector built on the current Query. The same instance is then returned on every
        /// later access.
        /// </summary>
        private DBCConfig _dbcConfig;
        private DBCReportCrewReport _dbcReportCrewReport;
        private DBCReportFuelReport _dbcReportFuelReport;
        private DBCReportLegReport _dbcReportLegReport;
        private DBCReportTableReport _dbcReportTableReport;
        private DBCMiniMaxi _dbcMiniMaxi;
        private DBCShips _dbcShips;
        private DBCTranslation _dbcTranslation;
        private DBCTrips _dbcTrips;
        private DBCParamValue _dbcParamValue;
        private DBCShipEngine _dbcShipEngine;
        private DBCParameters _dbcParameters;
        private DBCPersons _dbcPersons;
        private DBCPersonalCertifications _dbcPersonalCertifications;
        private DBCPersonalLanguageSkills _dbcPersonalLanguageSkills;
        private DBCCrew _dbcCrew;
        private DBCSails _dbcSails;
        private DBCEngine _dbcEngine;
        private DBCCamera _dbcCamera;
        private DBCVTriplog _dbcVTriplog;
        private DBCVSpeedOverGround _dbcVSpeedOverGround;
        private DBCVSpeedThroughWater _dbcVSpeedThroughWater;
        private DBCVPosition _dbcVPosition;
        private DBCVMagneticCourse _dbcVMagneticCourse;
        private DBCVCourseOverGround _dbcVCourseOverGround;
        private DBCVAirPressure _dbcVAirPressure;
        private DBCVAirTemperature _dbcVAirTemperature;
        private DBCVApparentWind _dbcVApparentWind;
        private DBCVTrueWind _dbcVTrueWind;
        private DBCVWaterDepth _dbcVWaterDepth;
        private DBCVWaterTemperature _dbcVWaterTemperature;
        private DBCVSea _dbcVSea;
        private DBCShipConfig _dbcShipConfig;
        private DBCReservoir _dbcReservoir;
        private DBCHoursOfMotoring _dbcHoursOfMotoring;
        private DBCLogentries _dbcLogentries;
        private DBCTrackInfo _dbcTrackInfo;
        private DBCMaxSpeed _dbcMaxSpeed;
        private DBCJobs _dbcJobs;
        private DBCEngineState _dbcEngineState;
        private DBCLiveReportReceiver _dbcLiveReportReceiver;
        private DBCWeather _dbcWeather;
        private DBCShipSails _dbcShipSails;
        private DBCLogentrySails _dbcLogentrySails;
        private DBCBinary _dbcBinary;
        private DBCComment _dbcComment;
        private DBCRefueling _dbcRefueling;
        private DBCNmeaSerialConnections _dbcNmeaSerialConnections;
        private DBCNmeaTcpConnections _dbcNmeaTcpConnections;
        private DBCNmeaUdpConnections _dbcNmeaUdpConnections;
        private DBCAisRawData _dbcAisRawData;
        private DBCAisShiptypes _dbcAisShiptypes;
        private DBCAisNavStatus _dbcAisNavStatus;
        /// <summary>
        /// Cached language ID, stored as an S005_ParamValue ID. Because the field is static, every
        /// connector instance in the process shares one value. It is filled by getLanguage or
        /// setLanguage and cleared by CloseConnection.
        /// </summary>
        private static int? language;
        /// <summary>
        /// Cached database version, shared by all instances because it is static. It is loaded by
        /// getDBVersion, written by setDBVersion and cleared by CloseConnection, so the next read
        /// goes back to the configuration table.
        /// </summary>
        private static int? dbVersion;

        /// <summary>
        /// Format for every time value written to the database: a space between date and time,
        /// milliseconds with three digits, and a trailing Z after the UTC value.
        /// </summary>
        private static string UTCTimeString = "yyyy-MM-dd HH:mm:ss.fffZ";

        //Hilfsstrukturen
        string connectionString = "Data Source='{0}';";

        //Sprache des Installers
        private def.eAKInstallerLanguage installedLanguage = def.eAKInstallerLanguage.German;

        /// <summary>
        /// Batch run after every upgrade. For each listed time column, it replaces the 'T' between
        /// date and time with a space in rows that still contain one, so the stored values match
        /// the space-separated UTCTimeString format. Rows already in that format are left alone by
        /// the LIKE filter.
        /// </summary>
        private const String UPDATE_TIME_COLUMNS =
            @"UPDATE B001_Crew SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B002_Jobs SET FromDZ = REPLACE(FromDZ, 'T', ' ') WHERE FromDZ LIKE '%T%';
            UPDATE B002_Jobs SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B002_Jobs SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B003_ShipSails SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B003_ShipSails SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B004_ShipConfig SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B004_ShipConfig SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B006_Reservoir SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B006_Reservoir SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B011_ShipEngine SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B011_ShipEngine SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B100_Log SET TripDZ = REPLACE(TripDZ, 'T', ' ') WHERE TripDZ LIKE '%T%';
            UPDATE B100_Log SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B100_Log SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B103_Comment SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B104_BinDat SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B105_Trips SET FromDZ = REPLACE(FromDZ, 'T', ' ') WHERE FromDZ LIKE '%T%';
            UPDATE B105_Trips SET ToDZ = REPLACE(ToDZ, 'T', ' ') WHERE ToDZ LIKE '%T%';
            UPDATE B105_Trips SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B105_Trips SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE B106_Sails SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B107_MaxSpeed SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B108_EngineState SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B109_Weather SET ReportDZ = REPLACE(ReportDZ, 'T', ' ') WHERE ReportDZ LIKE '%T%';
            UPDATE B109_Weather SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B111_TrackInfo SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE B112_HoursOfMotoring SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S001_Config SET D = REPLACE(D, 'T', ' ') WHERE D LIKE '%T%';
            UPDATE S001_Config SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S001_Config SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S002_MiniMaxi SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S002_MiniMaxi SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S003_Ships SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S003_Ships SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S004_Parameters SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S005_ParamValue SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S005_ParamValue SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S006_Persons SET Birthday = REPLACE(Birthday, 'T', ' ') WHERE Birthday LIKE '%T%';
            UPDATE S006_Persons SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S006_Persons SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S008_Sails SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S008_Sails SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S011_Engine SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S011_Engine SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S012_Camera SET CreateDZ = REPLACE(CreateDZ, 'T', ' ') WHERE CreateDZ LIKE '%T%';
            UPDATE S012_Camera SET EditDZ = REPLACE(EditDZ, 'T', ' ') WHERE EditDZ LIKE '%T%';
            UPDATE S015_Refueling SET TimeOfRefuel = REPLACE(TimeOfRefuel, 'T', ' ') WHERE TimeOfRefuel LIKE '%T%';";

        //Convert keeltype(integer) habdling
        string ConvertKeeltypeIntoText = @"
CREATE TEMPORARY TABLE t1_backup([ID] INTEGER,
                        [ShipName]	 		TEXT,
                        [Number]			TEXT,
                        [ShipType]			TEXT,
                        [FlagOf]			TEXT,
                        [PortOfRegistry] 	TEXT,
                        [CallSign]			TEXT,
                        [MMSI]				TEXT,
                        [LoA]				NUMERIC,
                        [WoA]				NUMERIC,
                        [PassHeight]		NUMERIC,
                        [Keeltype]			TEXT,
                        [Draft_Max]			NUMERIC,
                        [Displace]			NUMERIC,
                        [Picture]			BLOB,
                        [TransInstDepth]	NUMERIC Default 0.5,
                        [CorrFactLog]		NUMERIC Default 1.0,
                        [TypeOfDrive]		INTEGER,
                        [Active]			INTEGER,
                        [CreateDZ]			TEXT,
                        [EditDZ]			TEXT);
INSERT INTO t1_backup SELECT ID, ShipName, Number, ShipType, FlagOf, PortOfRegistry, CallSign, MMSI, LoA, WoA, PassHeight, 
       (SELECT t.Label FROM S000_Translation t
       JOIN S005_ParamValue pv ON (t.LabelID = pv.LabelID)
       WHERE pv.ID = KeelType AND ((t.LabelID>=100000)OR(t.LabelID<100000 AND t.LangID=142)))
, Draft_Max, Displace, Picture, TransInstDepth, CorrFactLog, TypeOfDrive, Active, CreateDZ, EditDZ FROM S003_Ships;
DROP TABLE S003_Ships;
CREATE TABLE S003_Ships
                      ( [ID] 				INTEGER PRIMARY KEY AUTOINCREMENT,
                        [ShipName]	 		TEXT,
                        [Number]			TEXT,
                        [ShipType]			TEXT,
                        [FlagOf]			TEXT,
                        [PortOfRegistry] 	TEXT,
                        [CallSign]			TEXT,
                        [MMSI]				TEXT,
                        [LoA]				NUMERIC,
                        [WoA]				NUMERIC,
                        [PassHeight]		NUMERIC,
                        [Keeltype]			TEXT,
                        [Draft_Max]			NUMERIC,
                        [Displace]			NUMERIC,
                        [Picture]			BLOB,
                        [TransInstDepth]	NUMERIC Default 0.5,
                        [CorrFactLog]		NUMERIC Default 1.0,
                        [TypeOfDrive]		INTEGER,
                        [Active]			INTEGER,
                        [CreateDZ]			TEXT,
                        [EditDZ]			TEXT);
INSERT INTO S003_Ships SELECT ID, ShipName, Number, ShipType, FlagOf, PortOfRegistry, CallSign, MMSI, LoA, WoA, PassHeight, Keeltype , Draft_Max, Displace, Picture, TransInstDepth, CorrFactLog, TypeOfDrive, Active, CreateDZ, EditDZ FROM t1_backup;
DROP TABLE t1_backup;
DELETE FROM S005_ParamValue WHERE PID = (SELECT ID FROM S004_Parameters WHERE PName = 'Kielart');
DELETE FROM S004_Parameters WHERE PName = 'Kielart';
";


        #endregion

        // CONSTRUCTOR ///////////////////////////////////////////////////////////////////////////
        public DatabaseConnectorBase()
            : this(null)
        {
        }

        /// <summary>
        /// Remembers the file path and fills the path into the connection string template. With a
        /// null or empty path, filename stays null and the template keeps its {0} placeholder until
        /// CreateEmptyDatabase sets both.
        /// </summary>
        public DatabaseConnectorBase(String fn_Database)
        {
            if (!String.IsNullOrEmpty(fn_Database))
            {
                filename = fn_Database;
                connectionString = String.Format(connectionString, fn_Database);
            }
        }

        /// <summary>
        /// Loads the translation list from the current database into the converter, then applies
        /// the default time zone stored in the configuration. Both steps go through Query, so the
        /// connection is opened here if it was not open yet.
        /// </summary>
        public void InitTranslations()
        {
            converter.setLanguage(Translation.getListeTranslations());
            initTimeZone();
        }

        #region Private Funktionen

        /// <summary>
        /// Raised with the SQL text just before many of the statements in this class run. This lets
        /// a listener trace the statements; nothing is raised when no handler is attached.
        /// </summary>
        public event StringEventHandler OnSQLBeforeExec;
        /// <summary>
        /// Raised with a message built by getErrorMessage: the SQL text followed by the message of
        /// each nested exception. Only catch blocks that call logException raise it.
        /// </summary>
        public event StringEventHandler OnErrorOccured;

        /// <summary>
        /// Null-checked raise of OnSQLBeforeExec. Derived connectors call it as well, so all SQL
        /// tracing passes through this one point.
        /// </summary>
        protected void onBeforeSqlExec(String sql)
        {
            if (OnSQLBeforeExec != null) { OnSQLBeforeExec(this, new StringEventArgs(sql)); }
        }

        protected void onErrorOccured(String message)
        {
            if (OnErrorOccured != null) { OnErrorOccured(this, new StringEventArgs(message)); }
        }

        /// <summary>
        /// Lazy connector property. The connector is built once from Query and then reused. A
        /// connector created before CreateEmptyDatabase swaps the query keeps the query it was
        /// given.
        /// </summary>
        public DBCAisRawData AisRawData
        {
            get { if (_dbcAisRawData == null) { _dbcAisRawData = new DBCAisRawData(this.Query); } return _dbcAisRawData; }
        }
        public DBCAisShiptypes AisShiptypes
        {
            get { if (_dbcAisShiptypes == null) { _dbcAisShiptypes = new DBCAisShiptypes(this.Query); } return _dbcAisShiptypes; }
        }
        public DBCAisNavStatus AisNavStatus
        {
            get { if (_dbcAisNavStatus == null) { _dbcAisNavStatus = new DBCAisNavStatus(this.Query); } return _dbcAisNavStatus; }
        }
        public DBCConfig Config
        {
            get { if (_dbcConfig == null) { _dbcConfig = new DBCConfig(this.Query); } return _dbcConfig; }
        }
        /// <summary>
        /// DebuggerHidden keeps the debugger from stepping into this getter. The lazy creation
        /// works the same as in the properties without the attribute.
        /// </summary>
        [DebuggerHidden]
        public DBCReportCrewReport ReportCrewReport
        {
            get
            {
                if (_dbcReportCrewReport == null) { _dbcReportCrewReport = new DBCReportCrewReport(this.Query); }
                return _dbcReportCrewReport;
            }
        }
        [DebuggerHidden]
        public DBCReportFuelReport ReportFuelReport
        {
            get
            {
                if (_dbcReportFuelReport == null) { _dbcReportFuelReport = new DBCReportFuelReport(this.Query); }
                return _dbcReportFuelReport;
            }
        }
        [DebuggerHidden]
        public DBCReportLegReport ReportLegReport
        {
            get
            {
                if (_dbcReportLegReport == null) { _dbcReportLegReport = new DBCReportLegReport(this.Query); }
                return _dbcReportLegReport;
            }
        }

        [DebuggerHidden]
        public DBCReportTableReport ReportTableReport
        {
            get
            {
                if (_dbcReportTableReport == null) { _dbcReportTableReport = new DBCReportTableReport(this.Query); }
                return _dbcReportTableReport;
            }
        }

        [DebuggerHidden]
        public DBCMiniMaxi MiniMaxi
        {
            get { if (_dbcMiniMaxi == null) { _dbcMiniMaxi = new DBCMiniMaxi(this.Query); } return _dbcMiniMaxi; }
        }

        [DebuggerHidden]
        public DBCShips Ships
        {
            get { if (_dbcShips == null) { _dbcShips = new DBCShips(this.Query); } return _dbcShips; }
        }

        [DebuggerHidden]
        public DBCTranslation Translation
        {
            get { if (_dbcTranslation == null) { _dbcTranslation = new DBCTranslation(this.Query); } return _dbcTranslation; }
        }

        [DebuggerHidden]
        public DBCTrips Trips
        {
            get { if (_dbcTrips == null) { _dbcTrips = new DBCTrips(this.Query); } return _dbcTrips; }
        }

        [DebuggerHidden]
        public DBCParamValue ParamValue
        {
            get { if (_dbcParamValue == null) { _dbcParamValue = new DBCParamValue(this.Query); } return _dbcParamValue; }
        }

        [DebuggerHidden]
        public DBCShipEngine ShipEngine
        {
            get { if (_dbcShipEngine == null) { _dbcShipEngine = new DBCShipEngine(this.Query); } return _dbcShipEngine; }
        }

        [DebuggerHidden]
        public DBCParameters Parameters
        {
            get { if (_dbcParameters == null) { _dbcParameters = new DBCParameters(this.Query); } return _dbcParameters; }
        }

        [DebuggerHidden]
        public DBCPersons Persons
        {
            get { if (_dbcPersons == null) { _dbcPersons = new DBCPersons(this.Query); } return _dbcPersons; }
        }
        public DBCPersonalCertifications PersonalCertifications
        {
            get { if (_dbcPersonalCertifications == null) { _dbcPersonalCertifications = new DBCPersonalCertifications(this.Query); } return _dbcPersonalCertifications; }
        }
        public DBCPersonalLanguageSkills PersonalLanguageSkills
        {
            get { if (_dbcPersonalLanguageSkills == null) { _dbcPersonalLanguageSkills = new DBCPersonalLanguageSkills(this.Query); } return _dbcPersonalLanguageSkills; }
        }

        [DebuggerHidden]
        public DBCCrew Crew
        {
            get { if (_dbcCrew == null) { _dbcCrew = new DBCCrew(this.Query); } return _dbcCrew; }
        }

        [DebuggerHidden]
        public DBCSails Sails
        {
            get { if (_dbcSails == null) { _dbcSails = new DBCSails(this.Query); } return _dbcSails; }
        }

        [DebuggerHidden]
        public DBCEngine Engine
        {
            get { if (_dbcEngine == null) { _dbcEngine = new DBCEngine(this.Query); } return _dbcEngine; }
        }

        [DebuggerHidden]
        public DBCCamera Camera
        {
            get { if (_dbcCamera == null) { _dbcCamera = new DBCCamera(this.Query); } return _dbcCamera; }
        }
        [DebuggerHidden]
        public DBCVAirPressure VAirPressure
        {
            get { if (_dbcVAirPressure == null) { _dbcVAirPressure = new DBCVAirPressure(this.Query); } return _dbcVAirPressure; }
        }
        [DebuggerHidden]
        public DBCVAirTemperature VAirTemperature
        {
            get { if (_dbcVAirTemperature == null) { _dbcVAirTemperature = new DBCVAirTemperature(this.Query); } return _dbcVAirTemperature; }
        }
        [DebuggerHidden]
        public DBCVApparentWind VApparentWind
        {
            get { if (_dbcVApparentWind == null) { _dbcVApparentWind = new DBCVApparentWind(this.Query); } return _dbcVApparentWind; }
        }
        [DebuggerHidden]
        public DBCVCourseOverGround VCourseOverGround
        {
            get { if (_dbcVCourseOverGround == null) { _dbcVCourseOverGround = new DBCVCourseOverGround(this.Query); } return _dbcVCourseOverGround; }
        }
        [DebuggerHidden]
        public DBCVMagneticCourse VMagneticCourse
        {
            get { if (_dbcVMagneticCourse == null) { _dbcVMagneticCourse = new DBCVMagneticCourse(this.Query); } return _dbcVMagneticCourse; }
        }
        [DebuggerHidden]
        public DBCVPosition VPosition
        {
            get { if (_dbcVPosition == null) { _dbcVPosition = new DBCVPosition(this.Query); } return _dbcVPosition; }
        }
        [DebuggerHidden]
        public DBCVSea VSea
        {
            get { if (_dbcVSea == null) { _dbcVSea = new DBCVSea(this.Query); } return _dbcVSea; }
        }
        [DebuggerHidden]
        public DBCVSpeedOverGround VSpeedOverGround
        {
            get { if (_dbcVSpeedOverGround == null) { _dbcVSpeedOverGround = new DBCVSpeedOverGround(this.Query); } return _dbcVSpeedOverGround; }
        }
        [DebuggerHidden]
        public DBCVSpeedThroughWater VSpeedThroughWater
        {
            get { if (_dbcVSpeedThroughWater == null) { _dbcVSpeedThroughWater = new DBCVSpeedThroughWater(this.Query); } return _dbcVSpeedThroughWater; }
        }
        [DebuggerHidden]
        public DBCVTriplog VTriplog
        {
            get { if (_dbcVTriplog == null) { _dbcVTriplog = new DBCVTriplog(this.Query); } return _dbcVTriplog; }
        }
        [DebuggerHidden]
        public DBCVTrueWind VTrueWind
        {
            get { if (_dbcVTrueWind == null) { _dbcVTrueWind = new DBCVTrueWind(this.Query); } return _dbcVTrueWind; }
        }
        [DebuggerHidden]
        public DBCVWaterDepth VWaterDepth
        {
            get { if (_dbcVWaterDepth == null) { _dbcVWaterDepth = new DBCVWaterDepth(this.Query); } return _dbcVWaterDepth; }
        }
        [DebuggerHidden]
        public DBCVWaterTemperature VWaterTemperature
        {
            get { if (_dbcVWaterTemperature == null) { _dbcVWaterTemperature = new DBCVWaterTemperature(this.Query); } return _dbcVWaterTemperature; }
        }
        [DebuggerHidden]
        public DBCShipConfig ShipConfig
        {
            get { if (_dbcShipConfig == null) { _dbcShipConfig = new DBCShipConfig(this.Query); } return _dbcShipConfig; }
        }
        [DebuggerHidden]
        public DBCReservoir Reservoir
        {
            get { if (_dbcReservoir == null) { _dbcReservoir = new DBCReservoir(this.Query); } return _dbcReservoir; }
        }
        [DebuggerHidden]
        public DBCHoursOfMotoring HoursOfMotoring
        {
            get { if (_dbcHoursOfMotoring == null) { _dbcHoursOfMotoring = new DBCHoursOfMotoring(this.Query); } return _dbcHoursOfMotoring; }
        }
        [DebuggerHidden]
        public DBCLogentries Logentries
        {
            get { if (_dbcLogentries == null) { _dbcLogentries = new DBCLogentries(this.Query); } return _dbcLogentries; }
        }
        [DebuggerHidden]
        public DBCTrackInfo TrackInfo
        {
            get { if (_dbcTrackInfo == null) { _dbcTrackInfo = new DBCTrackInfo(this.Query); } return _dbcTrackInfo; }
        }
        [DebuggerHidden]
        public DBCMaxSpeed MaxSpeed
        {
            get { if (_dbcMaxSpeed == null) { _dbcMaxSpeed = new DBCMaxSpeed(this.Query); } return _dbcMaxSpeed; }
        }
        [DebuggerHidden]
        public DBCJobs Jobs
        {
            get { if (_dbcJobs == null) { _dbcJobs = new DBCJobs(this.Query); } return _dbcJobs; }
        }
        [DebuggerHidden]
        public DBCEngineState EngineState
        {
            get { if (_dbcEngineState == null) { _dbcEngineState = new DBCEngineState(this.Query); } return _dbcEngineState; }
        }
        [DebuggerHidden]
        public DBCLiveReportReceiver LiveReportReceiver
        {
            get { if (_dbcLiveReportReceiver == null) { _dbcLiveReportReceiver = new DBCLiveReportReceiver(this.Query); } return _dbcLiveReportReceiver; }
        }
        [DebuggerHidden]
        public DBCWeather Weather
        {
            get { if (_dbcWeather == null) { _dbcWeather = new DBCWeather(this.Query); } return _dbcWeather; }
        }
        [DebuggerHidden]
        public DBCShipSails ShipSails
        {
            get { if (_dbcShipSails == null) { _dbcShipSails = new DBCShipSails(this.Query); } return _dbcShipSails; }
        }
        [DebuggerHidden]
        public DBCLogentrySails LogentrySails
        {
            get { if (_dbcLogentrySails == null) { _dbcLogentrySails = new DBCLogentrySails(this.Query); } return _dbcLogentrySails; }
        }
        [DebuggerHidden]
        public DBCBinary Binary
        {
            get { if (_dbcBinary == null) { _dbcBinary = new DBCBinary(this.Query); } return _dbcBinary; }
        }
        [DebuggerHidden]
        public DBCComment Comment
        {
            get { if (_dbcComment == null) { _dbcComment = new DBCComment(this.Query); } return _dbcComment; }
        }
        [DebuggerHidden]
        public DBCRefueling Refueling
        {
            get { if (_dbcRefueling == null) { _dbcRefueling = new DBCRefueling(this.Query); } return _dbcRefueling; }
        }
        public DBCNmeaSerialConnections NmeaSerialConnections
        {
            get { if (_dbcNmeaSerialConnections == null) { _dbcNmeaSerialConnections = new DBCNmeaSerialConnections(this.Query); } return _dbcNmeaSerialConnections; }
        }
        public DBCNmeaTcpConnections NmeaTcpConnections
        {
            get { if (_dbcNmeaTcpConnections == null) { _dbcNmeaTcpConnections = new DBCNmeaTcpConnections(this.Query); } return _dbcNmeaTcpConnections; }
        }
        public DBCNmeaUdpConnections NmeaUdpConnections
        {
            get { if (_dbcNmeaUdpConnections == null) { _dbcNmeaUdpConnections = new DBCNmeaUdpConnections(this.Query); } return _dbcNmeaUdpConnections; }
        }

        /// <summary>
        /// Commits pending work on the shared query. ExecuteUpdateScripts calls it at the end of an
        /// upgrade run, and CleanupDatabaseAsync calls it before the vacuum.
        /// </summary>
        public void Commit()
        {
            Query.Commit();
        }

        /// <summary>
        /// Closes the shared query's connection and drops both static caches, so language and
        /// version are read again from whatever file the next access opens.
        /// </summary>
        public void CloseConnection()
        {
            Query.CloseConnection();
            language = null;
            dbVersion = null;
        }

        public bool CreateEmptyDatabase(String fn_Database)
        {
            // Closes the current connection before the file is created, so the next Query access
            // opens the new file. For a new path the connection string is rebuilt and a new query
            // object made; for the same path the query, shared by the table connectors, is kept.
            filename = fn_Database;
            CloseConnection();
            string newConnectionString = String.Format("Data Source='{0}';", fn_Database);
            if (connectionString != newConnectionString)
            {
                connectionString = newConnectionString;
                _query = null;
            }
            // Returns the result of the SQLite helper that creates the file. Tables are not made
            // here; createTables has to run next on the new connection.
            return DBAccess.SQLite.CreateDatabase(fn_Database);
        }

        /// <summary>
        /// Ändert Sprache auf dynamisch ermittelte Installer-Sprache
        /// </summary>
        /// <param name="lang">Sprache gemäß def</param>
        /// <returns>
        /// ID in S005_ParamValue genutzen werden.
        /// Über das Mapping mit S001_Config lässt sich hier die entsprechende Sprache des Installers abweichend von der aktuellen Datenbankspache setzen
        /// </returns>
        public int setLanguage(def.eAKInstallerLanguage lang)
        {
            // Only English is mapped to the English label. Every other installer language falls
            // back to German, and that choice is also stored in installedLanguage for later
            // getLanguage calls.
            def.eLabelID labelId;
            if (lang == def.eAKInstallerLanguage.English)
            {
                installedLanguage = def.eAKInstallerLanguage.English;
                labelId = def.eLabelID.Language_English;
            }
            else
            {
                installedLanguage = def.eAKInstallerLanguage.German;
                labelId = def.eLabelID.Language_German;
            }

            // Resolves the language label to its S005_ParamValue ID, then writes that ID into the
            // Sprache configuration row. The write happens only when the stored value differs, so
            // repeated calls with the same language leave the row untouched.
            int pvID = ParamValue.GetParamValueIDByLabelId((int)labelId);
            def.DV_Config config = Config.GetConfig(def.TConfig.Sprache);
            if (config.I != pvID)
            {
                config.I = pvID;
                Config.Update(config, true);
            }
            // The cache is set before the translations are reloaded, so code that reads
            // getLanguage during the reload already sees the new ID.
            language = pvID;

            converter.setLanguage(Translation.getListeTranslations());

            return pvID;
        }

        /// <summary>
        /// Ändert die Datenbank-Version auf den angegebenen Wert.
        /// </summary>
        /// <param name="value">Neue Datenbank-Version</param>
        /// <returns>
        /// Anzahl der geänderten Zeilen.
        /// </returns>
        private int setDBVersion(int value)
        {
            // Stores the new version in the DBVersion configuration row and in the static cache.
            // The return value is the number of rows changed, as reported by Config.Update.
            def.DV_Config config = Config.GetConfig(def.TConfig.DBVersion);
            config.I = value;
            int updateValue = Config.Update(config, false);

            dbVersion = value;
            return updateValue;
        }

        /// <summary>
        /// Creates the query on first access from the current connection string. Every connector
        /// property and helper goes through this getter, so they all share one connection.
        /// </summary>
        protected DatabaseQuery Query
        {
            get
            {
                if (_query == null)
                {
                    _query = NewDBQuery();
                }
                return _query;
            }
        }
        /// <summary>
        /// Looks up the time zone ID stored in the DefaultTimeZone configuration row among the
        /// system time zones, using an exact, case-sensitive match. If the row is empty or no
        /// system zone matches, the converter keeps its current default.
        /// </summary>
        public void initTimeZone()
        {
            String timeZoneId = loadConfigS(def.TConfig.DefaultTimeZone);
            if (!String.IsNullOrEmpty(timeZoneId))
            {
                foreach (TimeZoneInfo timeZoneInfo in TimeZoneInfo.GetSystemTimeZones())
                {
                    if (timeZoneInfo.Id.Equals(timeZoneId))
                    {
                        converter.defaultTimeZone = timeZoneInfo;
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Sets the converter's default time zone directly, without writing it to the configuration
        /// table.
        /// </summary>
        public void setDefaultTimeZone(TimeZoneInfo defaultTimeZoneInfo)
        {
            converter.defaultTimeZone = defaultTimeZoneInfo;
        }

        private DatabaseQuery NewDBQuery()
        {
            return new DatabaseQuery(connectionString);
        }

        /// <summary>
        /// Returns the cached language ID, loading it on first use from the Language configuration
        /// row.
        /// </summary>
        public int getLanguage
        {
            get
            {
                if (!language.HasValue)
                {
                    language = loadConfigI(def.eConfig.Language);
                    // loadConfigI returns 0 both when the row is missing and when reading fails.
                    // In that case the language is set to the installer language, which writes the
                    // configuration row and fills the cache, so language.Value is never left at 0
                    // by this path when the lookup succeeds.
                    if (language.Value == 0)
                    {
                        setLanguage(installedLanguage);
                    }
                }
                return language.Value;
            }
        }

        /// <summary>
        /// Reads the version once from the configuration and caches it. A missing row or a read
        /// error gives 0, which ExecuteUpdateScripts treats as a database below every update
        /// version.
        /// </summary>
        public int getDBVersion()
        {
            if (!dbVersion.HasValue)
            {
                dbVersion = loadConfigI(def.eConfig.DBVersion);
            }
            return dbVersion.Value;
        }

        /// <summary>
        /// Returns the label text for a label ID in the current language. The result is an empty
        /// string when no row matches or the query fails; errors are written to the console and
        /// raised through OnErrorOccured.
        /// </summary>
        protected String loadLabel(def.eLabelID label)
        {
            String rValue = String.Empty;
            int lang = getLanguage;
            DatabaseQuery query = Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                // Both values are integers formatted into the SQL text. Calling getLanguage
                // beforehand may itself write the language configuration if none is stored yet.
                sql.AppendLine(String.Format("SELECT Label FROM S000_Translation WHERE LabelID={0} AND LangID={1}", (int)label, lang));
                onBeforeSqlExec(sql.ToString());
                OBLEVIODatabaseReader reader = query.getReader(sql.ToString());
                if (reader.getNext())
                {
                    rValue = reader.Field("Label").AsString;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("loadLabel");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return rValue;
        }

        /// <summary>
        /// Returns the S text column of the named configuration row, or an empty string when the
        /// row is missing or the read fails.
        /// </summary>
        protected String loadConfigS(String name)
        {

            DatabaseQuery query = Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                // A null name is treated as empty, and single quotes are doubled so the name stays
                // inside the SQL string literal. For example, O'Neil becomes 'O''Neil'.
                sql.AppendLine(String.Format("SELECT S FROM S001_Config WHERE [Name] = '{0}'", (name ?? String.Empty).Replace("'", "''")));
                onBeforeSqlExec(sql.ToString());
                OBLEVIODatabaseReader reader = query.getReader(sql.ToString());
                if (reader.getNext())
                {
                    return reader.Field("S").AsString;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("loadConfigS");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return String.Empty;
        }
        protected int loadConfigI(def.eConfig name)
        {
            int rValue = 0;
            DatabaseQuery query = Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                sql.AppendLine(String.Format("SELECT I FROM S001_Config WHERE [Name] = '{0}'", name.ToString()));
                onBeforeSqlExec(sql.ToString());
                OBLEVIODatabaseReader reader = query.getReader(sql.ToString());
                if (reader.getNext())
                {
                    rValue = reader.Field("I").AsInteger;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("loadConfigI");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return rValue;
        }

        /// <summary>
        /// Shortcut that formats a time without rounding.
        /// </summary>
        protected String getUTCTimeString(DateTime value)
        {
            return getUTCTimeString(value, eTimeAccuracy.exact);
        }

        /// <summary>
        /// Converts to UTC first. A value whose Kind is Unspecified is treated as local time by
        /// ToUniversalTime, the same as a Local value.
        /// </summary>
        protected String getUTCTimeString(DateTime value, eTimeAccuracy accuracy)
        {
            value = value.ToUniversalTime();
            String s = String.Empty;
            // Years of 1900 and earlier give an empty string. This covers DateTime.MinValue, which
            // callers can use to mean no time.
            if (value.Year > 1900)
            {
                switch (accuracy)
                {
                    // Ceil always moves to the next full second, even when the milliseconds are
                    // already zero. For example, 12:34:56.789 becomes 12:34:57.000, and
                    // 12:34:56.000 also becomes 12:34:57.000.
                    case eTimeAccuracy.ceil:
                        value = value.AddMilliseconds(-value.Millisecond);
                        value = value.AddSeconds(1);
                        s = value.ToString(UTCTimeString);
                        break;
                    // Floor keeps the whole second. For example, 12:34:56.789 becomes
                    // 12:34:56.000.
                    case eTimeAccuracy.floor:
                        value = value.AddMilliseconds(-value.Millisecond);
                        s = value.ToString(UTCTimeString);
                        break;
                    case eTimeAccuracy.exact:
                        s = value.ToString(UTCTimeString);
                        break;
                    default:
                        break;
                }
            }
            return s;
        }

        /// <summary>
        /// Wraps a name and value into the parameter type that DatabaseQuery accepts for
        /// parameterized statements.
        /// </summary>
        protected DatabaseQuery.TParamDetails getParam(String name, Object value)
        {
            return new DatabaseQuery.TParamDetails(name, value);
        }

        /// <summary>
        /// Maps stored Active codes 1 to 4 to their enum values. Every other value, including 0 and
        /// negatives, maps to deleted, which matches the cleanup that removes rows with Active = 0.
        /// </summary>
        public def.eActive GetActive(int Value)
        {
            switch (Value)
            {
                case 1:
                    return def.eActive.active;
                case 2:
                    return def.eActive.inactive;
                case 3:
                    return def.eActive.invisible;
                case 4:
                    return def.eActive.userhide;
                default:
                    return def.eActive.deleted;
            }
        }

        /// <summary>
        /// Maps status codes 1 to 12 in order to their enum values. Any code outside that range
        /// falls back to Manuell, the same value as code 1.
        /// </summary>
        public def.eStatus GetStatus(int Value)
        {
            switch (Value)
            {
                case 1:
                    return def.eStatus.Manuell;
                case 2:
                    return def.eStatus.ManuellChanged;
                case 3:
                    return def.eStatus.ManuellAdded;
                case 4:
                    return def.eStatus.ManuellAddedChanged;
                case 5:
                    return def.eStatus.Autolog;
                case 6:
                    return def.eStatus.AutologChanged;
                case 7:
                    return def.eStatus.AutologAdded;
                case 8:
                    return def.eStatus.AutologAddedChanged;
                case 9:
                    return def.eStatus.Remote;
                case 10:
                    return def.eStatus.RemoteChanged;
                case 11:
                    return def.eStatus.RemoteAdded;
                case 12:
                    return def.eStatus.RemoteAddedChanged;
                default:
                    return def.eStatus.Manuell;
            }
        }

        /// <summary>
        /// Only codes 11 and 12 are recognised. Any other value gives NotDefined.
        /// </summary>
        public def.eMotorStatus GetMotorStatus(int Value)
        {
            switch (Value)
            {
                case 11:
                    return def.eMotorStatus.off;
                case 12:
                    return def.eMotorStatus.on;
                default:
                    return def.eMotorStatus.NotDefined;
            }
        }

        /// <summary>
        /// Codes 1 to 5 map to the file types, and anything else gives unknown. The switch is not
        /// in numeric order: code 4 is mxg and code 2 is wma.
        /// </summary>
        public def.eBinType GetBinType(int Value)
        {
            switch (Value)
            {
                case 1:
                    return def.eBinType.jpg;
                case 4:
                    return def.eBinType.mxg;
                case 2:
                    return def.eBinType.wma;
                case 3:
                    return def.eBinType.wmv;
                case 5:
                    return def.eBinType.mp4;
                default:
                    return def.eBinType.unknown;
            }
        }

        /// <summary>
        /// Codes 0 and 2 are recognised, plus 1 for Autolog. Any unrecognised code is treated the
        /// same as 0.
        /// </summary>
        public def.eLogeventStyle GetLogeventStyle(int value)
        {
            switch (value)
            {
                case 0:
                    return def.eLogeventStyle.manuell;
                case 1:
                    return def.eLogeventStyle.Autolog;
                case 2:
                    return def.eLogeventStyle.MOB;
                default:
                    return def.eLogeventStyle.manuell;
            }
        }

        /// <summary>
        /// Code 2 gives Motor; code 1 and every other value give Segel.
        /// </summary>
        public def.eDriveType getDriveType(int value)
        {
            switch (value)
            {
                case 1:
                    return def.eDriveType.Segel;
                case 2:
                    return def.eDriveType.Motor;
                default:
                    return def.eDriveType.Segel;
            }
        }

        /// <summary>
        /// Returns the cloud label entries, in the current language, for the log entries of one
        /// trip. An empty list is returned when nothing matches or the query fails.
        /// </summary>
        public List<def.DV_Translation> getCloudLabelByTripID(int TripID)
        {
            List<def.DV_Translation> clouds = new List<def.DV_Translation>();
            DatabaseQuery query = Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                // The subquery after LabelID= is compared with =, so SQLite uses only the first
                // LabelID it returns. The result therefore holds the translation rows for at most
                // one label, even when the trip's log entries refer to several.
                sql.AppendLine("SELECT Label, LabelID FROM S000_Translation WHERE LabelID= ");
                sql.AppendLine("(SELECT LabelID FROM S005_ParamValue l ");
                sql.AppendLine("JOIN B100_Log r ");
                // TripID and the language ID are both integers, so they are concatenated into the
                // SQL text directly.
                sql.AppendLine("ON (l.ID=r.Clouds) WHERE r.Trip=" + TripID + ") AND LangID=" + getLanguage);

                onBeforeSqlExec(sql.ToString());
                OBLEVIODatabaseReader reader = query.getReader(sql.ToString());
                while (reader.getNext())
                {
                    def.DV_Translation temp = default(def.DV_Translation);
                    temp.Label = reader.Field("Label").AsString;
                    temp.LabelID = reader.Field("LabelID").AsInteger;
                    clouds.Add(temp);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getCloudLabelByTripID");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return clouds;
        }

        /// <summary>
        /// Builds a multi-line message: the SQL text if there is any, then the message of the
        /// exception and of each inner exception, outermost first. For example, SQL "SELECT 1" with
        /// an outer and one inner exception gives three lines.
        /// </summary>
        protected String getErrorMessage(String sql, Exception ex)
        {
            StringBuilder rValue = new StringBuilder();
            if (!String.IsNullOrEmpty(sql)) { rValue.AppendLine(sql); }
            for (; ex != null; ex = ex.InnerException)
            {
                rValue.AppendLine(ex.Message);
            }
            return rValue.ToString();
        }

        /// <summary>
        /// Reports a failure to OnErrorOccured listeners. Nothing is rethrown, so callers signal
        /// failure only through their return value.
        /// </summary>
        protected void logException(String sql, Exception ex)
        {
            onErrorOccured(getErrorMessage(sql, ex));
        }
        #endregion

        #region createTables

        /// <summary>
        /// Runs every statement in queries.Create_Tables on the current connection and then fills
        /// the two AIS lookup tables. The first failing statement stops the run; the statement is
        /// written to the console and the method returns false.
        /// </summary>
        public bool createTables()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            try
            {
                foreach (String createQuery in queries.Create_Tables)
                {
                    sql = createQuery;
                    onBeforeSqlExec(sql);
                    query.ExecuteUsingTransaction(sql);
                }
                // The AIS rows are inserted after the create loop because their target tables are
                // created in that loop.
                query.ExecuteUsingTransaction(queries.Insert_Ais_NavStatus);
                query.ExecuteUsingTransaction(queries.Insert_Ais_Shiptypes);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("createTables");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);

            }
            return false;
        }

        #endregion

        #region save

        /// <summary>
        /// Seeds a fresh database with default configuration rows, parameters with their values,
        /// sails, the AutoLog person and engines. Each step checks for existing rows first, so
        /// running it again adds only what is missing.
        /// </summary>
        public bool insertDefaults()
        {
            bool success = true;
            // The single & evaluates every step even when an earlier one fails, so one failure
            // does not skip the rest. The order matters: insertParameter creates the parameter
            // values that insertSails later looks up by label.
            success &= insertConfigDefaults() &
                       insertParameter() &
                       insertSails() &
                       insertAutologPerson() &
                       insertEngines();
            return success;
        }

        /// <summary>
        /// Inserts the default row for one configuration name, and only if no row with that name
        /// exists yet. It returns true when the name is known to queries.Insert_ConfigDefaults,
        /// whether or not a row was inserted, and false when the name is unknown or a statement
        /// fails.
        /// </summary>
        private bool insertConfigDefaults(String ConfigName)
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;

            try
            {
                if (queries.Insert_ConfigDefaults.ContainsKey(ConfigName))
                {
                    String sqlCheck = String.Format("SELECT * FROM S001_Config WHERE Name = '{0}'", ConfigName);
                    if (!query.getReader(sqlCheck).hasRows())
                    {
                        List<DatabaseQuery.TParamDetails> parameters = new List<DatabaseQuery.TParamDetails>();
                        // The template gets the configuration name as {0}. Any @UTC marker is then
                        // replaced with the quoted current UTC time.
                        sql = String.Format(queries.Insert_ConfigDefaults[ConfigName], ConfigName);
                        if (sql.Contains("@UTC"))
                        {
                            sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        }
                        query.ExecuteUsingTransaction(sql, parameters);
                    }
                    return true;
                }
                else
                {
                    Console.WriteLine("insertConfigDefaults('{0}'); // --> {0} nicht in Insert_ConfigDefaults enthalten\n", ConfigName);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertConfigDefaults");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        private bool insertConfigDefaults()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;

            try
            {
                foreach (KeyValuePair<String, String> kvp in queries.Insert_ConfigDefaults)
                {
                    String sqlCheck = String.Format("SELECT * FROM S001_Config WHERE Name = {0}", OBLEVIO.Tools.tools.SQLStr(kvp.Key));
                    if (!query.getReader(sqlCheck).hasRows())
                    {
                        sql = String.Format(kvp.Value, kvp.Key);
                        if (sql.Contains("@UTC"))
                        {
                            sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        }
                        query.ExecuteUsingTransaction(sql);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertConfigDefaults");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Inserts each default parameter whose PName is not yet in S004_Parameters, then its
        /// values through insertParamValue using the new row's identity. A failure in the values
        /// throws, so the loop stops and the method returns false.
        /// </summary>
        private bool insertParameter()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                foreach (KeyValuePair<String, String> kvpParam in queries.Insert_Parameter)
                {
                    String sqlCheck = String.Format("SELECT * FROM S004_Parameters WHERE PName = {0}", OBLEVIO.Tools.tools.SQLStr(kvpParam.Key));
                    if (!query.getReader(sqlCheck).hasRows())
                    {
                        sql = String.Format(kvpParam.Value, kvpParam.Key);
                        if (sql.Contains("@UTC"))
                        {
                            sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        }

                        // The identity of the inserted parameter row becomes the PID of its
                        // values.
                        int pid = query.ExecuteIdentityUsingTransaction(sql);
                        if (!insertParamValue(kvpParam.Key, pid))
                        {
                            throw (new Exception(String.Format("Fehler in insertParamValue (pname: {0})", kvpParam.Key)));
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertParameter");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);

            }
            return false;
        }

        /// <summary>
        /// Inserts the template values that belong to one parameter, skipping any pair of PID and
        /// LabelID that already exists. It returns false if a statement fails or a master value
        /// cannot be found.
        /// </summary>
        private bool insertParamValue(String PName, int pid)
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            // insertOrder counts every template of this parameter in list order, including ones
            // that already exist. A value's sort position is therefore its place among its
            // parameter's templates; for example, the third template gets 3 even if the first two
            // were skipped.
            int insertOrder = 0;
            try
            {

                foreach (queries.TemplateParamValue parameter in queries.Insert_ParameterValue)
                {
                    if (PName.Equals(parameter.getPName()))
                    {
                        insertOrder++;
                        String sqlCheck = String.Format("SELECT * FROM S005_ParamValue WHERE PID={0} and LabelID={1}", pid, parameter.getLabelID());
                        onBeforeSqlExec(sqlCheck);
                        OBLEVIODatabaseReader reader = query.getReader(sqlCheck);
                        if (!reader.hasRows())
                        {
                            // A template with a master label first resolves that label to its
                            // S005_ParamValue ID. That ID is passed to the insert template as {3};
                            // the other placeholders are {0} the label, {1} the PID and {2} the
                            // order.
                            if (parameter.getMaster() > 0)
                            {
                                sql = "SELECT ID from S005_ParamValue WHERE LabelID = " + parameter.getMaster();
                                onBeforeSqlExec(sql);
                                reader = query.getReader(sql);
                                int masterID = 0;
                                if (reader.getNext())
                                {
                                    masterID = reader.Field("ID").AsInteger;
                                }
                                else
                                {
                                    throw new Exception(String.Format("MasterID konnte nicht ermittelt werden. (PName: {0})", PName));
                                }
                                sql = String.Format(parameter.getInsertQuery(), parameter.getLabelID(), pid, insertOrder, masterID);
                            }
                            else
                            {
                                sql = String.Format(parameter.getInsertQuery(), parameter.getLabelID(), pid, insertOrder);
                            }
                            if (sql.Contains("@UTC"))
                            {
                                sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                            }
                            onBeforeSqlExec(sql);
                            int id = query.ExecuteIdentityUsingTransaction(sql);
                            // The IDs of newly inserted sail type and reef type values are kept in
                            // static fields of queries.TemplateSails for the sail inserts that
                            // follow. Values that already existed are not recorded here, which is
                            // why insertSails can fall back to a lookup by label.
                            switch (parameter.getLabelID())
                            {
                                case (int)def.eLabelID.Label_Antrieb_Gros:
                                    queries.TemplateSails.idSailTypeGros = id;
                                    break;
                                case (int)def.eLabelID.Label_Antrieb_Vor:
                                    queries.TemplateSails.idSailTypeVor = id;
                                    break;
                                case (int)def.eLabelID.Label_Antrieb_Motor:
                                    queries.TemplateSails.idSailTypeMotor = id;
                                    break;
                                case (int)def.eLabelID.Label_Reff_None:
                                    queries.TemplateSails.idReefTypeNone = id;
                                    break;
                                case (int)def.eLabelID.Label_Reff_Binde:
                                    queries.TemplateSails.idReefTypeBinde = id;
                                    break;
                                case (int)def.eLabelID.Label_Reff_Roll:
                                    queries.TemplateSails.idReefTypeRoll = id;
                                    break;
                                default:
                                    break;
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertParamValue");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Inserts each template sail whose LabelID is not yet in S008_Sails. The sail type and
        /// reef type IDs come from the template when it reports a positive ID; otherwise they are
        /// looked up in S005_ParamValue by label, and a missing value throws.
        /// </summary>
        private bool insertSails()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                foreach (queries.TemplateSails sail in queries.Insert_Sails)
                {
                    sql = String.Format("SELECT * FROM S008_Sails WHERE LabelID={0}", sail.getLabelId());
                    onBeforeSqlExec(sql);
                    OBLEVIODatabaseReader reader = query.getReader(sql);
                    if (!reader.hasRows())
                    {
                        int sailTypeId = sail.getSailTypeId();
                        int reefTypeId = sail.getReefTypeId();
                        if (sailTypeId <= 0)
                        {
                            sql = "SELECT ID from S005_ParamValue WHERE LabelID = " + sail.getSailType();
                            reader = query.getReader(sql);
                            if (reader.getNext())
                            {
                                sailTypeId = reader.Field("ID").AsInteger;
                            }
                            else
                            {
                                throw new Exception(String.Format("SailType fehlt. Fehler beim Hinzufügen eines Segels (Segelart {0}, Reffart {1}, LabelId {2})", sail.getSailType(), sail.getReefType(), sail.getLabelId()));
                            }
                        }
                        if (reefTypeId <= 0)
                        {
                            sql = "SELECT ID from S005_ParamValue WHERE LabelID = " + sail.getReefType();
                            reader = query.getReader(sql);
                            if (reader.getNext())
                            {
                                reefTypeId = reader.Field("ID").AsInteger;
                            }
                            else
                            {
                                throw new Exception(String.Format("ReefType fehlt. Fehler beim Hinzufügen eines Segels (Segelart {0}, Reffart {1}, LabelId {2})", sail.getSailType(), sail.getReefType(), sail.getLabelId()));
                            }
                        }

                        // Sort is the sail's index in queries.Insert_Sails, so template order
                        // becomes display order. For example, the first template sail gets Sort 0.
                        sql = String.Format(@"
            insert into S008_Sails (SailType, ReefType, LabelID, Active, Sort, CreateDZ)
            select {0}, {1}, {2}, 1, {3}, @UTC",
                                                      sailTypeId,
                                                      reefTypeId,
                                                      sail.getLabelId(),
                                                      queries.Insert_Sails.IndexOf(sail));
                        if (sql.Contains("@UTC"))
                        {
                            sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        }
                        onBeforeSqlExec(sql);
                        query.ExecuteIdentityUsingTransaction(sql);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertSails");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);

            }
            return false;
        }

        /// <summary>
        /// Ensures there is one person with Active = 3 and the last name AutoLog. If any Active = 3
        /// person exists, nothing is inserted.
        /// </summary>
        private bool insertAutologPerson()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = "SELECT * FROM S006_Persons WHERE Active=3";
                onBeforeSqlExec(sql);
                if (!query.getReader(sql).hasRows())
                {
                    sql = String.Format("INSERT INTO S006_Persons (LastName, Active, CreateDZ) SELECT 'AutoLog', 3, {0}", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                    onBeforeSqlExec(sql);
                    query.ExecuteIdentityUsingTransaction(sql, null);

                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertAutologPerson");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Inserts each template engine whose name is not yet stored as an S011_Engine Comment.
        /// Each engine gets two S002_MiniMaxi rows, and their IDs are linked to the engine row.
        /// </summary>
        private bool insertEngines()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {

                foreach (queries.TemplateEngine engine in queries.Insert_Engines)
                {

                    sql = String.Format("SELECT * FROM S011_Engine WHERE Comment= {0}", OBLEVIO.Tools.tools.SQLStr(engine.getName()));
                    onBeforeSqlExec(sql);
                    if (!query.getReader(sql).hasRows())
                    {


                        // The first range row holds the revolution range and step. Its identity is
                        // stored in the variable mini and becomes the engine's RevCounter.
                        sql = String.Format(@"
            insert into S002_MiniMaxi (Mini, Maxi, Step, CreateDZ, EditDZ)
            select {0}, {1}, {2}, @UTC, @UTC",
                                                  engine.getMinUpm(), 
                                                  engine.getMaxUpm(), 
                                                  OBLEVIO.Tools.tools.DecToStr(engine.getStepUpm()) );
                        sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        int mini = query.ExecuteIdentityUsingTransaction(sql);

                        // The second range row holds the oil pressure range and step. Its identity
                        // is stored in the variable maxi and becomes the engine's OilPressure.
                        sql = String.Format(@"
            insert into S002_MiniMaxi (Mini, Maxi, Step, CreateDZ, EditDZ)
            select {0}, {1}, {2}, @UTC, @UTC",
                                                  engine.getMinOilPressure(),
                                                  engine.getMaxOilPressure(),
                                                  OBLEVIO.Tools.tools.DecToStr(engine.getStepOilPressure()) );
                        sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        int maxi = query.ExecuteIdentityUsingTransaction(sql);

                        // The engine row starts with zero motor hours and Active 1. Its Sort is
                        // the engine's index in queries.Insert_Engines.
                        sql = String.Format(@"
            insert into S011_Engine(Comment, RevCounter, OilPressure, MotorHours, Sort, Active, CreateDZ, EditDZ)
            select {0}, {1}, {2}, 0, {3}, 1, @UTC, @UTC",
                                                  OBLEVIO.Tools.tools.SQLStr(engine.getName()),
                                                  mini,
                                                  maxi,
                                                  queries.Insert_Engines.IndexOf(engine));
                        sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                        onBeforeSqlExec(sql);
                        query.ExecuteIdentityUsingTransaction(sql);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertEngines");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Reloads translations. For each of the three languages, all labels below 90000 are
        /// deleted and inserted again from TranslationTerms. Labels of 90000 and above are inserted
        /// only when the table has none yet, so existing rows in that range are kept.
        /// </summary>
        public bool insertTranslations()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            try
            {
                // The language IDs are stored on TranslationTerms.Term before the loop that builds
                // the inserts from the terms. If a language is missing from S005_ParamValue, an
                // exception is thrown and the method returns false.
                TranslationTerms.Term.Lang_de = getLanguageIDAndDeleteDefaultValues(def.eLabelID.Language_German);
                TranslationTerms.Term.Lang_en = getLanguageIDAndDeleteDefaultValues(def.eLabelID.Language_English);
                TranslationTerms.Term.Lang_hr = getLanguageIDAndDeleteDefaultValues(def.eLabelID.Language_Croatian);
                sql = "SELECT * FROM S000_Translation WHERE LabelID >= 90000";
                onBeforeSqlExec(sql);
                // labelInserted is true when no label of 90000 or above exists yet, which is when
                // the upper range still has to be seeded.
                bool labelInserted = !query.getReader(sql).hasRows();
                foreach (TranslationTerms.Term translation in TranslationTerms.Insert_Translations)
                {
                    if ((translation.getLabelID() < 90000) || (labelInserted))
                    {
                        sql = @"
            INSERT INTO S000_Translation (LangID, LabelID, Label)" + translation.getSelect();
                        onBeforeSqlExec(sql);
                        query.ExecuteUsingTransaction(sql);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("insertTranslations");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Resolves a language label to its S005_ParamValue ID and removes that language's labels
        /// below 90000, ready for re-insertion. It throws when the language value does not exist.
        /// </summary>
        private int getLanguageIDAndDeleteDefaultValues(def.eLabelID lang)
        {
            DatabaseQuery query = Query;
            String sql = String.Format(@"SELECT ID FROM S005_ParamValue WHERE LabelID={0}", (int)lang);
            onBeforeSqlExec(sql);
            OBLEVIODatabaseReader reader = query.getReader(sql);
            if (reader.getNext())
            {
                int id = reader.Field("ID").AsInteger;
                sql = String.Format(@"DELETE FROM S000_Translation WHERE (LabelID < 90000) AND (LangID = {0})", id);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return id;
            }
            else
            {
                throw new Exception(String.Format("Sprache '{0}' in S005_ParamValue nicht gefunden.", lang));
            }
        }
        #endregion



        /// <summary>
        /// Upgrades a database below version 366 by running, in ascending order, the update method
        /// for each version number above the stored one. For example, a database at 360 runs only
        /// the updates for 362 and 365. A database at 366 or higher is left unchanged and the
        /// method returns true.
        /// </summary>
        public bool ExecuteUpdateScripts()
        {
            bool success = true;
            int db_version = getDBVersion();
            if (db_version < 366)
            {
                // Translations are reloaded before the version steps run, so the label rows match
                // the current terms whatever version the file had.
                success &= insertTranslations();
                for (int version = db_version + 1; version <= 366; version++)
                {
                    switch (version)
                    {
                        case 297: success &= Update_297(); break;
                        case 300: success &= Update_300(); break;
                        case 302: success &= Update_302(); break;
                        case 308: success &= Update_308(); break;
                        case 313: success &= Update_313(); break;
                        case 317: success &= Update_317(); break;
                        case 318: success &= Update_318(); break;
                        // Versions 324 and 334 both run Update_324. It inserts only when the
                        // configuration row is missing, so the second call adds nothing when the
                        // first succeeded.
                        case 324: 
                        case 334: success &= Update_324(); break;
                        case 329: success &= Update_329(); break;
                        case 335: success &= Update_335(); break;
                        case 336: success &= Update_336(); break;
                        case 340: success &= Update_340(); break;
                        case 345: success &= Update_345(); break;
                        case 349: success &= update_349(); break;
                        case 350: success &= update_350(); break;
                        case 352: success &= update_352(); break;
                        case 353: success &= update_353(); break;
                        case 358: success &= Update_358(); break;
                        case 362: success &= Update_362(); break;
                        case 365: success &= Update_365(); break;
                    }
                }
                // The version is raised only when every step succeeded. After a failure the stored
                // version stays put, and the next run repeats all steps from that version.
                if (success)
                {
                    setDBVersion(366);
                }
                // The time column normalisation and the commit run after every upgrade attempt,
                // even when some step failed.
                Update_TimeColumns();
                Commit();
            }
            return success;

        }

        /// <summary>
        /// Adds missing LogEvent values and creates the ALDistanz configuration row with F = 0.5.
        /// The configuration insert has no check for an existing row.
        /// </summary>
        private bool update_353()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {

                String pName = def.TParameter.LogEvent;
                // pid stays 0 if no LogEvent parameter row is found; insertParamValue is then
                // called with PID 0.
                int pid = 0;
                sql = String.Format("SELECT ID FROM S004_Parameters WHERE PName={0};", OBLEVIO.Tools.tools.SQLStr(pName));
                OBLEVIODatabaseReader reader = query.getReader(sql);
                if (reader.getNext())
                {
                    pid = reader.Field("ID").AsInteger;
                }
                if (!insertParamValue(pName, pid))
                {
                    throw (new Exception(String.Format("Fehler in update_353 (pname: {0})", pName)));
                }

                pName = def.TConfig.ALDistanz;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Entfernung fest, die seit dem letzten Eintarg zurückgelegt werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 0.5, @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                    , pName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("update_353");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Creates the DefaultTimeZone configuration row with a fixed Windows time zone ID as its S
        /// value. initTimeZone matches that ID against the system time zones.
        /// </summary>
        private bool update_352()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                String cName = def.TConfig.DefaultTimeZone;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'DefaultTimeZone', 4, 'W. Europe Standard Time', @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                    , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("update_352");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Creates the PersonalLanguageSkills link table, which pairs a person with a parameter
        /// value and has an index on the person column. It then inserts the Sprachkenntnisse
        /// parameter from its template and all of that parameter's values.
        /// </summary>
        private bool update_350()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = @"CREATE TABLE PersonalLanguageSkills
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalLanguageSkills ON PersonalLanguageSkills(FS_Person);";
                onBeforeSqlExec(sql);
                int id = query.ExecuteUsingTransaction(sql);

                var parameterName = def.TParameter.Sprachkenntnisse;
                sql = String.Format(queries.Insert_Parameter[parameterName], parameterName);
                if (sql.Contains("@UTC"))
                {
                    sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                }

                // The identity of the new parameter row is the PID passed to insertParamValue. The
                // earlier id value from the create statement is not used.
                id = query.ExecuteIdentityUsingTransaction(sql);
                if (!insertParamValue(parameterName, id))
                {
                    throw (new Exception(String.Format("Fehler in update_350 (pname: {0})", parameterName)));
                }

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("update_350");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Creates the PersonalCertifications link table with an index on the person column, then
        /// inserts the Zertifizierungen parameter from its template and its values, the same way
        /// update_350 does for language skills.
        /// </summary>
        private bool update_349()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = @"CREATE TABLE PersonalCertifications
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalCertifications ON PersonalCertifications(FS_Person);";
                onBeforeSqlExec(sql);
                int id = query.ExecuteUsingTransaction(sql);

                var parameterName = def.TParameter.Zertifizierungen;
                sql = String.Format(queries.Insert_Parameter[parameterName], parameterName);
                if (sql.Contains("@UTC"))
                {
                    sql = sql.Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)));
                }

                id = query.ExecuteIdentityUsingTransaction(sql);
                if (!insertParamValue(parameterName, id))
                {
                    throw (new Exception(String.Format("Fehler in update_349 (pname: {0})", parameterName)));
                }

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("update_349");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Creates the AIS tables and the three NMEA connection tables, each only when
        /// sqlite_master shows no table of that name. This makes the method safe to repeat.
        /// </summary>
        public bool Update_340()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            try
            {
                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='AisRawData';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE AisRawData
                       ( [ID]            INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Value]		 TEXT,
                         [ReceiveDZ]	 TEXT);";
                    query.ExecuteUsingTransaction(sql);
                }
                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='AisNavStatus';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE AisNavStatus
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);";
                    query.ExecuteUsingTransaction(sql);
                    // The AIS lookup rows are inserted only together with a newly created table,
                    // so a rerun does not add them twice.
                    query.ExecuteUsingTransaction(queries.Insert_Ais_NavStatus);
                }
                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='AisShiptypes';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE AisShiptypes
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);";
                    query.ExecuteUsingTransaction(sql);
                    query.ExecuteUsingTransaction(queries.Insert_Ais_Shiptypes);
                }

                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='NMEA_SerialConnections';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE NMEA_SerialConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Portname]     TEXT,
                         [Baudrate]     INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
                    query.ExecuteUsingTransaction(sql);
                }

                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='NMEA_TCPConnections';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE NMEA_TCPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [IPAddress]    TEXT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
                    query.ExecuteUsingTransaction(sql);
                }

                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='NMEA_UDPConnections';";
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE NMEA_UDPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
                    query.ExecuteUsingTransaction(sql);
                }

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_340");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Inserts the UsingGoFree configuration row with I = 0. There is no check for an existing
        /// row.
        /// </summary>
        private bool Update_297()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                String cName = def.TConfig.UsingGoFree;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'UsingGoFree', 1, 0, @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                    , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_297");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Replaces three obsolete unit configuration entries with two new default entries taken
        /// from queries.Insert_ConfigDefaults.
        /// </summary>
        private bool Update_300()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = String.Format(@"DELETE FROM S001_Config WHERE [Name] IN ('{0}','{1}','{2}');", 
                    def.TConfig_Obsolete.LastLuftTempUnit, 
                    def.TConfig_Obsolete.LastWaterTempUnit, 
                    def.TConfig_Obsolete.LastWindUnit);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                // Both inserts run because of the single &. Each one skips a name that already has
                // a row.
                return insertConfigDefaults(def.TConfig.LastTemperaturUnit)
                       & insertConfigDefaults(def.TConfig.LastWindspeedUnit);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_300");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Runs the ConvertKeeltypeIntoText batch as one statement string.
        /// </summary>
        private bool Update_302()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = ConvertKeeltypeIntoText;
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_302");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);

            }
            return false;
        }

        private bool Update_308()
        {
            DatabaseQuery query = Query;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                def.DV_Config Config_S001_163 = Config.GetConfig(def.TConfig.UsingGoFree);
                Config_S001_163.I = 0;
                Config_S001_163.S = String.Empty;
                Config.Update(Config_S001_163, false);
                Config_S001_163 = Config.GetConfig(def.TConfig.NMEA_TCPConfig);
                Config_S001_163.S = String.Empty;
                Config_S001_163.I = 0;
                Config.Update(Config_S001_163, false);
                Config_S001_163 = Config.GetConfig(def.TConfig.NMEA_Listener);
                Config_S001_163.S = String.Empty;
                Config_S001_163.I = 0;
                Config.Update(Config_S001_163, false);

                Camera.DeleteGoFree(false);

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_308");
                Console.WriteLine(ex.Message);
            }
            return false;
        }

        /// <summary>
        /// Sets Active from 3 to 1 for the values of the parameter with ID 1.
        /// </summary>
        private bool Update_313()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                sql = "UPDATE S005_ParamValue SET Active = 1 WHERE PID = 1 AND Active = 3;";
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_313");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// For each trip, finds the track point with the highest speed and copies its timestamp
        /// into the CreateDZ of the trip's B107_MaxSpeed row. The timestamp is written in the exact
        /// UTC format used everywhere else.
        /// </summary>
        private bool Update_317()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                // The HAVING clause keeps, per trip and MaxSpeed ID, the grouped row whose Speed
                // equals the group maximum. With SQLite's handling of bare columns in aggregates,
                // that gives one row per group.
                sql = @"SELECT ti.Speed, ti.CreateDZ, ti.Trip, t.MaxSpeed MaxSpeedID FROM B111_TrackInfo ti
                                    JOIN B105_Trips t ON (ti.Trip = t.ID)
                                    GROUP BY ti.Trip, t.MaxSpeed
                                    HAVING ti.Speed = MAX(ti.Speed)";
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql);
                while (reader.getNext())
                {
                    DateTime timestamp = reader.Field("CreateDZ").AsDateTime;
                    int maxSpeedID = reader.Field("MaxSpeedID").AsInteger;
                    sql = String.Format("UPDATE B107_MaxSpeed SET CreateDZ = '{0}' WHERE ID = {1}",
                                        getUTCTimeString(timestamp, eTimeAccuracy.exact),
                                        maxSpeedID);
                    onBeforeSqlExec(sql);
                    query.ExecuteUsingTransaction(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_317");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Deactivates every active LogEvent value whose LabelID is 100000 or above.
        /// </summary>
        private bool Update_318()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            try
            {
                sql = "UPDATE S005_ParamValue SET Active = 0 WHERE PID = (SELECT ID FROM S004_Parameters WHERE PName='LogEvent') AND LabelID >=100000 AND Active = 1;";
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_318");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Runs the UPDATE_TIME_COLUMNS batch. A failure is only written to the console;
        /// ExecuteUpdateScripts does not check the result.
        /// </summary>
        private bool Update_TimeColumns()
        {
            DatabaseQuery query = Query;
            String sql = UPDATE_TIME_COLUMNS;
            try
            {
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_TimeColumns");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Inserts the GoFreePreferredMacAddress row with an empty S value when Config.GetConfig
        /// returns ID 0, which the code treats as no stored row.
        /// </summary>
        private bool Update_324()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                //[Version 334]
                if (Config.GetConfig(def.TConfig.GoFreePreferredMacAddress).ID == 0)
                {
                    String cName = def.TConfig.GoFreePreferredMacAddress;
                    sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'GoFreePreferredMacAddress', 4, '', @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                        , cName);
                    query.ExecuteUsingTransaction(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_324");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Creates the S015_Refueling table if sqlite_master has no table of that name.
        /// </summary>
        private bool Update_329()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            try
            {
                sql = "SELECT name FROM sqlite_master WHERE type='table' AND name='S015_Refueling';";
                onBeforeSqlExec(sql);
                if (!query.getReader(sql).getNext())
                {
                    sql = @"CREATE TABLE S015_Refueling
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [ShipID]       INTEGER,
                         [EngineID]     INTEGER,
                         [TimeOfRefuel] TEXT,
                         [Quantity]     NUMERIC,
                         [FullUp]       INTEGER,
                         [HoursOfMotoring] NUMERIC);";
                    onBeforeSqlExec(sql);
                    query.ExecuteUsingTransaction(sql);
                }

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_329");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Inserts the TankVolumeInputType row with I = 1 when GetConfig reports no stored row (ID
        /// 0).
        /// </summary>
        private bool Update_335()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                if (Config.GetConfig(def.TConfig.TankVolumeInputType).ID == 0)
                {
                    String cName = def.TConfig.TankVolumeInputType;
                    sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'TankVolumeInputType', 1, 1, @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                        , cName);
                    onBeforeSqlExec(sql);
                    query.ExecuteUsingTransaction(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_335");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);

            }
            return false;
        }

        /// <summary>
        /// Inserts the UseInternalGPS flag with I = 0 when GetConfig reports no stored row (ID 0).
        /// </summary>
        private bool Update_345()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                if (Config.GetConfig(def.TConfig.UseInternalGPS).ID == 0)
                {
                    String cName = def.TConfig.UseInternalGPS;
                    sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Flag zum Festlegen, ob die Positionsdaten des integrierten GPS-Sensors verwendet werden sollen', 
                    1, 0, @UTC, @UTC".Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                    , cName);
                    query.ExecuteUsingTransaction(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_345");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Inserts the UdpRedirection flag with I = 0 when GetConfig reports no stored row (ID 0).
        /// </summary>
        private bool Update_358()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                if (Config.GetConfig(def.TConfig.UdpRedirection).ID == 0)
                {
                    String cName = def.TConfig.UdpRedirection;
                    sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA UDP-Weiterleitung de/aktivieren', 1, 0, @UTC, @UTC"
                    .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
                    , cName);
                    query.ExecuteUsingTransaction(sql);
                }
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_358");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        /// <summary>
        /// Inserts the ShortTripconUrl row with a fixed text value. There is no check for an
        /// existing row.
        /// </summary>
        private bool Update_362()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                String cName = def.TConfig.ShortTripconUrl;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'ShortTorrotixUrl', 4, 'https://www.logportal.example/', @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_362");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
            }
            return false;
        }

        private bool Update_365()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                String cName = def.TConfig.LiveReportSendToFacebook;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Facebook aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportSendToTwitter;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Twitter aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportSendToTripConFTP;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an TorroTix-FTP (Kundentörns) aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportSendToCustomFTP;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an einen eigenen FTP-Server aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportSendToTripConEmail;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an den TorroTix-CRawler per Email aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportSendToCustomEmail;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an individuell festgelegte Email-Empfänger aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportImageFilterFacebook;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Facebook übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportImageFilterTwitter;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Twitter übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportImageFilterFTP;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per FTP übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.LiveReportImageFilterEmail;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per Email übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.FacebookAutofillMessage;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Facebook übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.TwitterAutofillMessage;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Twitter übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.FacebookShowMessageDialog;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Facebook eingegeben werden kann. Default 0 (Nein)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                cName = def.TConfig.TwitterShowMessageDialog;
                sql = String.Format(@"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Twitter eingegeben werden kann. Default 1 (Ja)', 1, 0, @UTC, @UTC"
            .Replace("@UTC", OBLEVIO.Tools.tools.SQLStr(getUTCTimeString(utcNow, eTimeAccuracy.exact)))
            , cName);
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);

                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_365");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);

            }
            return false;
        }

        /// <summary>
        /// Converts the start and end fill values of each reservoir trip row from a step count of 0
        /// to 4 into a volume, using the reservoir's capacity.
        /// </summary>
        private bool Update_336()
        {
            DatabaseQuery query = Query;
            String sql = String.Empty;
            DateTime utcNow = DateTime.UtcNow;
            try
            {
                // Volume = Capacity × (4 − step) / 4. With a capacity of 100, step 0 gives 100,
                // step 1 gives 75 and step 4 gives 0. The CAST makes the division use floating
                // point instead of integer division.
                sql = @"UPDATE B007_ResTripConf SET 
[VolStart] = (SELECT [Capacity] FROM [B006_Reservoir] WHERE ID = B007_ResTripConf.Reservoir) * (CAST((4-[VolStart]) AS FLOAT) / 4.0)
, [VolEnd] = (SELECT [Capacity] FROM [B006_Reservoir] WHERE ID = B007_ResTripConf.Reservoir) * (CAST((4-[VolEnd]) AS FLOAT) / 4.0);";
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                return true;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update_336");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);

            }
            return false;
        }

        /// <summary>
        /// Runs the cleanup on a BackgroundWorker and blocks the caller until it finishes. It
        /// returns the number of bytes the file shrank by, or −1 on failure.
        /// </summary>
        public int CleanupDatabase()
        {
            // The result is cleared first, because the wait loop below ends as soon as the
            // completion handler fills it in.
            CleanupDatabaseResult = null;
            BackgroundWorker worker = new BackgroundWorker();
            worker.DoWork += new DoWorkEventHandler(CleanupDatabaseAsync);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(CleanupDatabaseCompleted);
            worker.RunWorkerAsync();
            // Polls every 25 ms and pumps the Windows Forms message queue with
            // Application.DoEvents, so the UI keeps responding while the worker runs.
            while (!CleanupDatabaseResult.HasValue)
            {
                Thread.Sleep(25);
                Application.DoEvents();
            }
            return CleanupDatabaseResult.Value;
        }

        /// <summary>
        /// Filled only by CleanupDatabaseCompleted. CleanupDatabase waits for it to get a value.
        /// </summary>
        private int? CleanupDatabaseResult;
        /// <summary>
        /// Worker body: measures the file, runs the delete batch, commits, vacuums so the file
        /// actually shrinks, measures again, and returns the difference through e.Result.
        /// </summary>
        private void CleanupDatabaseAsync(object sender, DoWorkEventArgs e) { 

            // The size is measured before any change, so the difference covers both the deletes
            // and the vacuum.
            long oldSize = new System.IO.FileInfo(filename).Length;

            DatabaseQuery query = Query;
            // Deletes child rows before their parents. Sails, ship configurations, crew, jobs and
            // per-entry data go first, then log entries and the value tables whose LogID no longer
            // exists, then inactive trips, then inactive ships not used by an active trip, and
            // finally refuelings of removed ships. The last statement deletes weather reports more
            // than 12 whole hours before the earliest trip start. For example, a report 13 hours
            // earlier is deleted, while one 12.5 hours earlier truncates to 12 and is kept.
            String sql = @"	DELETE FROM B106_Sails
    WHERE Sail in 
        (SELECT ID FROM B003_ShipSails
            WHERE Ship IN (
                SELECT ID FROM S003_Ships
                WHERE Active = 0 AND NOT ID IN (
                    SELECT Ship FROM B105_Trips WHERE Active = 1)
        ));

    DELETE FROM B003_ShipSails
    WHERE Ship IN (
        SELECT ID FROM S003_Ships
        WHERE Active = 0 AND NOT ID IN (SELECT Ship FROM B105_Trips WHERE Active = 1)
    );
        
    DELETE FROM B005_TripShipConf
    WHERE ShipConfig IN 
        (SELECT ID FROM B004_ShipConfig
         WHERE Ship IN (
            SELECT ID FROM S003_Ships
            WHERE Active = 0 AND NOT ID IN (
                SELECT Ship FROM B105_Trips WHERE Active = 1)
    ));

    DELETE FROM B004_ShipConfig
    WHERE Ship IN (
        SELECT ID FROM S003_Ships
        WHERE Active = 0 AND NOT ID IN (SELECT Ship FROM B105_Trips WHERE Active = 1)
    );

    DELETE FROM B002_Jobs
    WHERE Member in 
        (SELECT ID FROM B001_Crew
         WHERE Trip IN 
            (SELECT ID FROM B105_Trips
             WHERE Active = 0
            )
        );

    DELETE FROM B001_Crew
    WHERE Trip IN 
        (SELECT ID FROM B105_Trips
         WHERE Active = 0
        );

    DELETE FROM B005_TripShipConf
    WHERE Trip IN 
        (SELECT ID FROM B105_Trips WHERE Active = 0);

    DELETE FROM B106_Sails
    WHERE LogID IN
        (SELECT ID FROM B100_Log 
         WHERE Trip IN 
            (SELECT ID FROM B105_Trips WHERE Active = 0)
            OR Active = 0
        );

    DELETE FROM B103_Comment
    WHERE LogID IN
        (SELECT ID FROM B100_Log 
         WHERE Trip IN 
            (SELECT ID FROM B105_Trips WHERE Active = 0)
            OR Active = 0
        );

    DELETE FROM B108_EngineState
    WHERE LogID IN
        (SELECT ID FROM B100_Log 
         WHERE Trip IN 
            (SELECT ID FROM B105_Trips WHERE Active = 0)
            OR Active = 0
        );

    UPDATE B100_Log SET Parent = NULL WHERE Parent IN (SELECT ID FROM B100_Log WHERE Trip IN (SELECT ID FROM B105_Trips WHERE Active = 0) OR Active = 0);

    DELETE FROM B104_BinDat
    WHERE LogID IN 
        (SELECT ID FROM B100_Log 
         WHERE Trip IN 
            (SELECT ID FROM B105_Trips WHERE Active = 0)
         OR Active = 0
        );

    DELETE FROM B100_Log 
    WHERE Trip IN 
        (SELECT ID FROM B105_Trips WHERE Active = 0)
    OR Active = 0;
    
    DELETE FROM VAirPressure WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VAirTemperature WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VApparentWind WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VCourseOverGround WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VMagneticCourse WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VPosition WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VSea WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VSpeedOverGround WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VSpeedThroughWater WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VTriplog WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VTrueWind WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VWaterDepth WHERE NOT LogID IN (SELECT ID FROM B100_Log);
    DELETE FROM VWaterTemperature WHERE NOT LogID IN (SELECT ID FROM B100_Log);

    DELETE FROM B007_ResTripConf
    WHERE Trip IN 
        (SELECT ID FROM B105_Trips WHERE Active = 0);

    DELETE FROM B104_BinDat
    WHERE TripID IN 
        (SELECT ID FROM B105_Trips WHERE Active = 0);

    DELETE FROM B111_TrackInfo 
    WHERE Trip IN 
        (SELECT ID FROM B105_Trips WHERE Active = 0);

    DELETE FROM B105_Trips
    WHERE Active = 0;

    DELETE FROM B006_Reservoir
    WHERE Ship IN
        (SELECT ID FROM S003_Ships
         WHERE Active = 0 AND NOT ID IN (SELECT Ship FROM B105_Trips WHERE Active = 1)
        );

    DELETE FROM B011_ShipEngine
    WHERE Ship IN 
        (SELECT ID FROM S003_Ships
         WHERE Active = 0 AND NOT ID IN (SELECT Ship FROM B105_Trips WHERE Active = 1)
        )
        OR (TripID IN
        (SELECT ID FROM B105_Trips WHERE Active = 0));

    DELETE FROM S003_Ships
    WHERE Active = 0 AND NOT ID IN (SELECT Ship FROM B105_Trips WHERE Active = 1);

    DELETE FROM S015_Refueling
    WHERE NOT ShipID IN (SELECT ID FROM S003_Ships);
    
    DELETE FROM B109_Weather
    WHERE ((strftime('%s', (SELECT MIN(FromDZ) FROM B105_Trips)) - strftime('%s', ReportDZ))) / 3600 > 12;";
            // The Parent reset in the batch clears only the links to log entries that are
            // deleted, so no kept entry points to a removed one.
            try
            {
                onBeforeSqlExec(sql);
                query.ExecuteUsingTransaction(sql);
                // The batch is committed before the vacuum, which runs through ExecuteAndCommit as
                // its own step.
                Commit();

                query.ExecuteAndCommit("vacuum;");

                long newSize = new System.IO.FileInfo(filename).Length;
                // A positive result means the file got smaller. For example, a file going from
                // 5,000,000 to 3,800,000 bytes gives 1,200,000.
                e.Result = (int)(oldSize - newSize);
            }
            catch (Exception ex)
            {
                Console.WriteLine("CleanupDatabase");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                // −1 marks failure. This is the same value the completion handler uses when the
                // result is not an int.
                e.Result = -1;
            }
        }
        /// <summary>
        /// Runs when the worker finishes and copies its int result into CleanupDatabaseResult. Any
        /// other result becomes −1, and setting the field ends the wait loop in CleanupDatabase.
        /// </summary>
        private void CleanupDatabaseCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            int returnValue = -1;
            if (e.Result is int) { returnValue = (int)e.Result; }
            CleanupDatabaseResult = returnValue;
        }
    }
}
