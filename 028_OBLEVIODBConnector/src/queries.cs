/*
 * Holds the SQL text that builds, seeds and prunes a local logbook database, but runs none of it.
 * It carries CREATE TABLE statements, INSERT templates for default settings, parameter groups,
 * parameter values, sails and engines, and one multi-statement cleanup script. Callers fill the
 * string.Format placeholders ({0}, and {1} to {3} where present) and bind @UTC as a parameter
 * before executing. Create_Tables gives the schema in creation order, the dictionaries and lists
 * hold the seed rows, and the nested Template classes bundle seed data whose database IDs are only
 * known at run time. The dialect is SQLite (AUTOINCREMENT, strftime('%s')).
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Not static, although almost every member is: constants and static lists are read through the
    /// type name, and only DBUpdateScripts needs an instance. Each instance gets its own list, so
    /// scripts added through one instance are not seen through another.
    /// </summary>
    class queries
    {
        /// <summary>
        /// Raw received text with its receive time, one row per message. ID uses AUTOINCREMENT, so
        /// SQLite hands out ever-increasing numbers and never reuses one, even after rows are
        /// deleted. The same statement text is also an entry of Create_Tables, so a column change
        /// has to be made in both places to keep them equal.
        /// </summary>
        public const string CREATE_TABLE_AisRawData = @"CREATE TABLE AisRawData
                       ( [ID]            INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Value]		 TEXT,
                         [ReceiveDZ]	 TEXT);";
        /// <summary>
        /// Lookup table that Insert_Ais_NavStatus fills. ID is a plain INTEGER with no key or
        /// unique index, so running that insert a second time leaves duplicate code rows instead of
        /// failing. Readers that look up a description by ID then get one row per copy.
        /// </summary>
        public const string CREATE_TABLE_AisNavStatus = @"CREATE TABLE AisNavStatus
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);";
        /// <summary>
        /// Lookup table that Insert_Ais_Shiptypes fills. The seeded codes have gaps (nothing
        /// between 0 and 20, none from 25 to 29), so a lookup for an unlisted code returns no row,
        /// and the reader must handle an empty result. Like AisNavStatus, ID is not unique.
        /// </summary>
        public const string CREATE_TABLE_AisShiptypes = @"CREATE TABLE AisShiptypes
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);";
        /// <summary>
        /// Pairs two integer IDs with no key. The index covers FS_Person only, so reads filtered by
        /// FS_Person use it while reads filtered by FS_ParamValue scan the table. Nothing stops the
        /// same pair being stored twice. The index name must differ from every other index in the
        /// database, because SQLite index names share one namespace per schema.
        /// </summary>
        public const string CREATE_TABLE_PERSONALCERTS = @"CREATE TABLE PersonalCertifications
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalCertifications ON PersonalCertifications(FS_Person);";
        /// <summary>
        /// Same two-column shape and index pattern as PersonalCertifications, kept as a separate
        /// table. Its index carries its own name; reusing idxPersonalCertifications would make this
        /// CREATE INDEX fail with an 'already exists' error.
        /// </summary>
        public const string CREATE_TABLE_PERSONALLANGSKILLS = @"CREATE TABLE PersonalLanguageSkills
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalLanguageSkills ON PersonalLanguageSkills(FS_Person);";
        /// <summary>
        /// One row per configured serial source, with port name, baud rate, description and an
        /// Active switch that keeps a row stored while turned off. CreateDZ and EditDZ are TEXT,
        /// and SQLite does no date checking on TEXT, so writers must use one consistent time format
        /// for readers to parse.
        /// </summary>
        public const string CREATE_TABLE_NMEA_SerialConnections = @"CREATE TABLE NMEA_SerialConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Portname]     TEXT,
                         [Baudrate]     INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
        /// <summary>
        /// Same layout as the serial table, with IPAddress and Port in place of Portname and
        /// Baudrate. Port has no CHECK constraint, so a number outside 1 to 65535 is stored without
        /// error, and any range check is left to the code that writes it.
        /// </summary>
        public const string CREATE_TABLE_NMEA_TCPConnections = @"CREATE TABLE NMEA_TCPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [IPAddress]    TEXT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
        /// <summary>
        /// Like the TCP table but without an address column, so a row is identified by Port,
        /// Description and Active alone. Nothing prevents two rows with the same Port.
        /// </summary>
        public const string CREATE_TABLE_NMEA_UDPConnections = @"CREATE TABLE NMEA_UDPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);";
        /// <summary>
        /// Refuel records per ship and engine. CLEANUP_DATABASE deletes rows whose ShipID no longer
        /// matches an S003_Ships ID, so refuel history goes with its ship. Quantity and
        /// HoursOfMotoring have NUMERIC affinity: SQLite stores 12.5 as REAL and 12.0 as the
        /// integer 12, so readers should not expect a fixed type back. FullUp is an integer column.
        /// </summary>
        public const string CREATE_TABLE_S015_Refueling = @"CREATE TABLE S015_Refueling
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [ShipID]       INTEGER,
                         [EngineID]     INTEGER,
                         [TimeOfRefuel] TEXT,
                         [Quantity]     NUMERIC,
                         [FullUp]       INTEGER,
                         [HoursOfMotoring] NUMERIC);";
        /// <summary>
        /// Recipient rows with Email, Name and an Active switch, so a recipient can be kept but
        /// skipped. Email has no unique index, so the same address can be listed twice, and a
        /// sender reading all active rows would then address it twice.
        /// </summary>
        public const string CREATE_TABLE_S014_LiveReportReceiver = @"CREATE TABLE S014_LiveReportReceiver
                       ( [ID]    		INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Email]  		TEXT,
                         [Name]  		TEXT,
                         [Active]  		INTEGER);";
        /// <summary>
        /// Camera rows with Name, Comment, an integer Type and an Active switch. No constants for
        /// Type are defined in this class, so what each number means is fixed by the code that
        /// reads and writes it.
        /// </summary>
        public const string CREATE_TABLE_S012_Camera = @"CREATE TABLE S012_Camera
                       ( [ID]    		INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Name]  		TEXT,
                         [Comment]  	TEXT,
                         [Type]  		INTEGER,
                         [Active]  		INTEGER,
                         [CreateDZ] 	TEXT,
                         [EditDZ]  		TEXT);";
        /// <summary>
        /// Person master data. Picture is a BLOB, so image bytes live in the row itself, and
        /// selecting all columns for a list pulls every picture along. Birthday is TEXT like the
        /// other time columns. There is no index besides ID, so searches by name scan the table.
        /// </summary>
        public const string CREATE_TABLE_S006_Persons = @"CREATE TABLE S006_Persons
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [LastName]		TEXT,
                        [FirstName]		TEXT,
                        [Email]			TEXT,
                        [Nationality] 	TEXT,
                        [Passport_Nr] 	TEXT,
                        [Address]		TEXT,
                        [ZipCode]		TEXT,
                        [City]			TEXT,
                        [PlaceOfBirth] 	TEXT,
                        [Birthday]		TEXT,
                        [Picture]		BLOB,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);";
        /// <summary>
        /// One row per parameter group. PName is the group name that Insert_Parameter uses as its
        /// key and that TemplateParamValue.getPName refers to. PName has no unique index, so
        /// seeding a group twice creates two rows with the same name, and a lookup by name may then
        /// find either. Only the ShipEquipName seed sets MaxLen (to 50).
        /// </summary>
        public const string CREATE_TABLE_S004_Parameters = @"CREATE TABLE S004_Parameters
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [PName] 		TEXT,
                        [Comment]		TEXT,
                        [MaxLen]		INTEGER,
                        [CreateDZ]		TEXT);";
        /// <summary>
        /// Numeric range rows: Mini and Maxi are INTEGER, Step is NUMERIC so a step of 0.1 keeps
        /// its fraction. Insert_MiniMaxi writes them, and TemplateEngine offers two ranges per
        /// engine: 0 to 6000 in steps of 100, and 0 to 2 in steps of 0.1.
        /// </summary>
        public const string CREATE_TABLE_S002_MiniMaxi = @"CREATE TABLE S002_MiniMaxi
                      ( [ID] 		INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Mini]		INTEGER,
                        [Maxi]		INTEGER,
                        [Step]		NUMERIC,
                        [CreateDZ]	TEXT,
                        [EditDZ]	TEXT);";
        /// <summary>
        /// Values inside a parameter group: each row has a LabelID, a PID, an optional MasterID, an
        /// Active code and a Sort position. The seed templates write Active as 1 or 3 and leave
        /// MasterID NULL unless the entry has a master. index17 covers ID only, so filtering by PID
        /// or LabelID scans the table.
        /// </summary>
        public const string CREATE_TABLE_S005_ParamValue = @"CREATE TABLE S005_ParamValue
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [MasterID]		INTEGER,			
                        [LabelID]		INTEGER,
                        [PID]			INTEGER,			
                        [Active]		INTEGER,
                        [Sort]			INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index17 ON S005_ParamValue(ID);";
        /// <summary>
        /// Label texts per language. The UNIQUE index on (LangID, LabelID) allows at most one text
        /// per label per language, so inserting a second text for the same pair fails with a
        /// constraint error instead of adding a row. Insert_Translation supplies only the INSERT
        /// head for this table; Comment has no default and stays NULL when omitted.
        /// </summary>
        public const string CREATE_TABLE_S000_Translation = @"CREATE TABLE S000_Translation
                      ( [LangID]		INTEGER,
                        [LabelID]		INTEGER,
                        [Label]			TEXT,
                        [Comment]		TEXT);
                      CREATE UNIQUE INDEX index19 ON S000_Translation(LangID, LabelID);";
        /// <summary>
        /// Ship master data. TransInstDepth and CorrFactLog default to 0.5 and 1.0 when an INSERT
        /// leaves them out; an INSERT that names them and passes NULL stores NULL, because SQLite
        /// applies defaults only to omitted columns. A ship with Active = 0 is removed by
        /// CLEANUP_DATABASE once no trip with Active = 1 refers to it.
        /// </summary>
        public const string CREATE_TABLE_S003_Ships = @"CREATE TABLE S003_Ships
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
                        [EditDZ]			TEXT);";
        /// <summary>
        /// Sail catalogue. SailType and ReefType hold integer IDs and LabelID the label to show.
        /// Insert_Sail writes them with Active fixed at 1 and EditDZ left NULL, so a freshly seeded
        /// sail has no edit time until it is changed.
        /// </summary>
        public const string CREATE_TABLE_S008_Sails = @"CREATE TABLE S008_Sails
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [SailType]		INTEGER,
                        [ReefType]		INTEGER,
                        [LabelID]		INTEGER,
                        [Active]		INTEGER,			
                        [Sort]			INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);";
        /// <summary>
        /// Links a ship to its sails. CLEANUP_DATABASE deletes these rows for ships it removes, but
        /// first deletes the B106_Sails rows whose Sail matches these IDs, because that first
        /// delete finds its targets through this table. index24 is on SailName.
        /// </summary>
        public const string CREATE_TABLE_B003_ShipSails = @"CREATE TABLE B003_ShipSails
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [SailName]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index24 ON B003_ShipSails(SailName);";
        /// <summary>
        /// Links a ship to equipment. B005_TripShipConf refers to these IDs through its ShipConfig
        /// column, which is why the cleanup removes those trip links before these rows: once these
        /// rows are gone, the trip-link delete would find nothing to match.
        /// </summary>
        public const string CREATE_TABLE_B004_ShipConfig = @"CREATE TABLE B004_ShipConfig
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [Equipment]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index25 ON B004_ShipConfig(Equipment);";
        /// <summary>
        /// Per-ship reservoirs with a ResType code and an integer Capacity. B007_ResTripConf
        /// records start and end volumes per trip against Reservoir. Indexed on Ship, the column
        /// the cleanup filters on when it removes a ship's reservoirs.
        /// </summary>
        public const string CREATE_TABLE_B006_Reservoir = @"CREATE TABLE B006_Reservoir
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [ResType]		INTEGER,
                        [Capacity]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index27 ON B006_Reservoir(Ship);";
        /// <summary>
        /// A snapshot of readings in one row: position, ground and water speed, ground course, trip
        /// log, water and air temperature, air pressure, water depth and two wind pairs,
        /// WindQD/WindQS and WindTD/WindTS, each with an INTEGER direction and a REAL speed. There
        /// is no trip column, so a row is tied to a trip only through whatever stores its ID.
        /// </summary>
        public const string CREATE_TABLE_B107_MaxSpeed = @"CREATE TABLE B107_MaxSpeed
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Latitude]		REAL,
                        [Longitude]		REAL,
                        [GroundSpeed]	REAL,
                        [WaterSpeed]	REAL,
                        [GroundCourse]	INTEGER,
                        [Triplog]		REAL,
                        [WaterTemp]		REAL,
                        [AirTemp]		REAL,
                        [AirPressure]	INTEGER,
                        [WaterDepth]	REAL,
                        [WindQD]		INTEGER,
                        [WindQS]		REAL,
                        [WindTD]		INTEGER,
                        [WindTS]		REAL,
                        [CreateDZ]		TEXT);
                      CREATE UNIQUE INDEX index16 ON B107_MaxSpeed(ID);";
        /// <summary>
        /// Trip header: from/to location and time, Ship, Territory and Skipper as integers, plus
        /// Active and Status codes. CLEANUP_DATABASE removes trips with Active = 0 together with
        /// their crew, logs, tracks and links, and a trip with Active = 1 keeps its ship alive.
        /// FromDZ must be text that strftime can parse, because the weather cleanup measures
        /// against MIN(FromDZ).
        /// </summary>
        public const string CREATE_TABLE_B105_Trips = @"CREATE TABLE B105_Trips
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [FromLocation]	TEXT,
                        [FromDZ]		TEXT,
                        [ToLocation]	TEXT,
                        [ToDZ]			TEXT,
                        [Ship]			INTEGER,
                        [Territory]		INTEGER,
                        [Skipper]		INTEGER,
                        [MaxSpeed]		INTEGER,
                        [LogRecordType]	INTEGER,
                        [Active]		INTEGER,
                        [Status]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index14 ON B105_Trips(ID);";
        /// <summary>
        /// Link rows with no key: each pairs a ShipConfig ID with a Trip ID, so the same pair can
        /// appear twice. The cleanup deletes from this table twice, once by the ShipConfig rows of
        /// removed ships and once by removed trips. index26 serves reads of one trip's
        /// configuration.
        /// </summary>
        public const string CREATE_TABLE_B005_TripShipConf = @"CREATE TABLE B005_TripShipConf
                      ( [ShipConfig]	INTEGER,
                        [Trip]			INTEGER);
                      CREATE INDEX index26 ON B005_TripShipConf(Trip);";
        /// <summary>
        /// Reservoir levels per trip: VolStart and VolEnd next to a Reservoir and a Trip ID. There
        /// is no key, so a trip could hold two rows for the same reservoir. Indexed by Trip, and
        /// deleted by the cleanup when the trip is inactive.
        /// </summary>
        public const string CREATE_TABLE_B007_ResTripConf = @"CREATE TABLE B007_ResTripConf
                      ( 
                        [Reservoir]		INTEGER,
                        [Trip]			INTEGER,
                        [VolStart]		INTEGER,
                        [VolEnd]		INTEGER);
                      CREATE INDEX index28 ON B007_ResTripConf(Trip);";
        /// <summary>
        /// Assigns a person to a trip. B002_Jobs.Member holds these IDs, so the cleanup deletes
        /// jobs before the crew rows of inactive trips; in the reverse order the jobs' subquery
        /// would no longer find the crew rows and the jobs would stay behind.
        /// </summary>
        public const string CREATE_TABLE_B001_Crew = @"CREATE TABLE B001_Crew
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Person]		INTEGER,
                        [Trip]			INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index23 ON B001_Crew(Trip);";
        /// <summary>
        /// Track points per trip with position, speed and an integer course over ground. The index
        /// on Trip lets a whole track be read with one indexed lookup. The cleanup deletes the
        /// track of each trip with Active = 0.
        /// </summary>
        public const string CREATE_TABLE_B111_TrackInfo = @"CREATE TABLE B111_TrackInfo
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Trip]			INTEGER,
                        [Latitude]		REAL,
                        [Longitude]		REAL,
                        [Speed]			REAL,
                        [CoG]			INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index31 ON B111_TrackInfo(Trip);";
        public const string CREATE_TABLE_S001_Config = @"CREATE TABLE S001_Config
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Name]			TEXT,
                        [Comment]		TEXT,
                        [Type]			INTEGER,
                        [I]				INTEGER,
                        [F]				REAL,
                        [S]				TEXT,
                        [D]				TEXT,
                        [B]				BLOB,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index18 ON S001_Config(Name);";
        /// <summary>
        /// Log entries. Each belongs to a Trip and may point to another entry through Parent. The
        /// cleanup removes entries with Active = 0 even inside active trips, and first resets to
        /// NULL every Parent that points at an entry being removed, so no surviving entry is left
        /// referring to a missing row. Uploaded is an integer column.
        /// </summary>
        public const string CREATE_TABLE_B100_Log = @"CREATE TABLE B100_Log
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Trip]			INTEGER,
                        [LogWriter]		INTEGER,
                        [Motor]			INTEGER,
                        [LogEvent]		INTEGER,
                        [Clouds]		INTEGER,
                        [Precipitation]	INTEGER,
                        [Sight]			INTEGER,
                        [Status]		INTEGER,
                        [Parent]		INTEGER,
                        [TripDZ]		TEXT,
                        [CreateDZ]		TEXT,
                        [Active]		INTEGER,
                        [EditDZ]		TEXT,
                        [Uploaded]		INTEGER);
                      CREATE INDEX index13 ON B100_Log(Trip);";
        /// <summary>
        /// Free-text comment per log entry. The UNIQUE index on LogID allows one comment row per
        /// entry, so a second INSERT for the same LogID fails; changing a comment has to be an
        /// UPDATE or a replace.
        /// </summary>
        public const string CREATE_TABLE_B103_Comment = @"CREATE TABLE B103_Comment
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,
                        [LogID]			INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE UNIQUE INDEX index21 ON B103_Comment(LogID);";
        /// <summary>
        /// Binary attachments in Value, tagged by BinType. A row can point to a log entry (LogID),
        /// a trip (TripID) or both. The cleanup deletes them by both links: first by the LogID of
        /// removed entries, later by the TripID of removed trips, so an attachment tied to a trip
        /// only is still caught.
        /// </summary>
        public const string CREATE_TABLE_B104_BinDat = @"CREATE TABLE B104_BinDat
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [BinType]		INTEGER,	
                        [Value]			BLOB,			
                        [LogID]			INTEGER,
                        [TripID]		INTEGER,
                        [DefBinDat]		INTEGER,	
                        [Active]		INTEGER,
                        [EditDZ]		TEXT,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index22 ON B104_BinDat(LogID);";
        /// <summary>
        /// Sail settings per log entry: which Sail, a position ID and a percentage. The cleanup
        /// deletes these rows both through their log entry and through the Sail when the sail
        /// belongs to a ship being removed.
        /// </summary>
        public const string CREATE_TABLE_B106_Sails = @"CREATE TABLE B106_Sails
                      ( [ID] 				INTEGER PRIMARY KEY AUTOINCREMENT,
                        [LogID]				INTEGER,
                        [Sail]				INTEGER,
                        [SailPosID]			INTEGER,
                        [SailPosPercent]	INTEGER,
                        [CreateDZ]			TEXT);
                      CREATE UNIQUE INDEX index15 ON B106_Sails(ID);";
        /// <summary>
        /// Engine master row. Insert_Engine fills Comment, RevCounter, OilPressure and Sort from
        /// its four arguments and starts MotorHours at 0, with Active 1. MotorHours is NUMERIC, so
        /// fractional hours keep their fraction.
        /// </summary>
        public const string CREATE_TABLE_S011_Engine = @"CREATE TABLE S011_Engine
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,			
                        [RevCounter]	INTEGER,
                        [OilPressure]	INTEGER,
                        [MotorHours]	NUMERIC,
                        [Sort]			INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);";
        /// <summary>
        /// Assigns an engine to a ship, with an optional TripID. The cleanup deletes these rows by
        /// Ship when the ship is removed, using the same ship condition as the other ship-owned
        /// tables. index29 covers Ship.
        /// </summary>
        public const string CREATE_TABLE_B011_ShipEngine = @"CREATE TABLE B011_ShipEngine
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [TripID]		INTEGER,			
                        [Engine]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index29 ON B011_ShipEngine(Ship);";
        /// <summary>
        /// Engine readings for one log entry: Power and RevCount as INTEGER, OilPressure as REAL so
        /// a reading such as 1.4 keeps its fraction. The cleanup removes rows whose LogID belongs
        /// to a removed log entry.
        /// </summary>
        public const string CREATE_TABLE_B108_EngineState = @"CREATE TABLE B108_EngineState
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [EngineID]		INTEGER,
                        [LogID]			INTEGER,
                        [Power]			INTEGER,
                        [RevCount]		INTEGER,
                        [OilPressure]	REAL,
                        [CreateDZ]		TEXT);";
        /// <summary>
        /// Gives a job code to a crew member from FromDZ on. The cleanup's subquery matches Member
        /// against B001_Crew IDs, and index20 on Member supports that delete.
        /// </summary>
        public const string CREATE_TABLE_B002_Jobs = @"CREATE TABLE B002_Jobs
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Job]			INTEGER,
                        [Member]		INTEGER,
                        [FromDZ]		TEXT,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index20 ON B002_Jobs(Member);";
        /// <summary>
        /// Weather reports stored either as BLOB (Value) or as text (TextValue), with ValueType
        /// telling which, plus the source Filename. ReportDZ drives the cleanup's age rule; if
        /// strftime cannot parse it, the age works out as NULL and the cleanup never deletes that
        /// row.
        /// </summary>
        public const string CREATE_TABLE_B109_Weather = @"CREATE TABLE B109_Weather
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,
                        [ValueType]		INTEGER,
                        [Value]			BLOB,	
                        [TextValue]		TEXT,	
                        [ReportDZ]		TEXT,
                        [Filename]		TEXT,
                        [CreateDZ]		TEXT, 
                        [Active]		INTEGER);";
        /// <summary>
        /// Motor hours per trip and engine, with no key, so nothing prevents two rows for the same
        /// pair, and readers must decide which one counts. HoursOfMotoring is NUMERIC like
        /// MotorHours in S011_Engine.
        /// </summary>
        public const string CREATE_TABLE_B112_HoursOfMotoring = @"CREATE TABLE B112_HoursOfMotoring
                      ( [HoursOfMotoring]	NUMERIC,
                        [TripID]			INTEGER,
                        [EngineID]			INTEGER,	
                        [CreateDZ]			TEXT);";
        /// <summary>
        /// First of thirteen measurement tables that hold at most one value per log entry. The
        /// UNIQUE index is written on LogId while the column is LogID; SQLite names are
        /// case-insensitive, so both mean the same column. A second value for the same entry has to
        /// be an UPDATE or INSERT OR REPLACE, since a plain INSERT fails.
        /// </summary>
        public const string CREATE_TABLE_VTriplog = @"CREATE TABLE VTriplog
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index0 ON VTriplog(LogId);";
        /// <summary>
        /// Speed over ground per log entry as REAL. Like every measurement table, the cleanup
        /// deletes its rows once their LogID no longer exists in B100_Log.
        /// </summary>
        public const string CREATE_TABLE_VSpeedOverGround = @"CREATE TABLE VSpeedOverGround
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index1 ON VSpeedOverGround(LogId);";
        /// <summary>
        /// Speed through water per log entry; its unique index is index2, and each of these tables
        /// needs its own index name because SQLite index names are shared across the database.
        /// </summary>
        public const string CREATE_TABLE_VSpeedThroughWater = @"CREATE TABLE VSpeedThroughWater
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index2 ON VSpeedThroughWater(LogId);";
        /// <summary>
        /// Position per log entry, with Latitude and Longitude in two REAL columns instead of a
        /// single Value, so readers of the measurement tables cannot treat them all alike.
        /// </summary>
        public const string CREATE_TABLE_VPosition = @"CREATE TABLE VPosition
                        ( [LogID]			INTEGER,
                          [Latitude]		REAL,
                          [Longitude]		REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index3 ON VPosition(LogId);";
        /// <summary>
        /// Magnetic course per log entry with INTEGER affinity: a whole-number course is stored as
        /// an integer, while a fractional one such as 123.4 is kept as REAL, because SQLite
        /// converts only when no precision is lost.
        /// </summary>
        public const string CREATE_TABLE_VMagneticCourse = @"CREATE TABLE VMagneticCourse
                        ( [LogID]			INTEGER,
                          [Value]			INTEGER,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index4 ON VMagneticCourse(LogId);";
        /// <summary>
        /// Course over ground per log entry, same shape and INTEGER affinity as the magnetic course
        /// table.
        /// </summary>
        public const string CREATE_TABLE_VCourseOverGround = @"CREATE TABLE VCourseOverGround
                        ( [LogID]			INTEGER,
                          [Value]			INTEGER,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index5 ON VCourseOverGround(LogId);";
        /// <summary>
        /// Air pressure per log entry as REAL. B107_MaxSpeed, by contrast, keeps AirPressure as
        /// INTEGER.
        /// </summary>
        public const string CREATE_TABLE_VAirPressure = @"CREATE TABLE VAirPressure
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index6 ON VAirPressure(LogId);";
        /// <summary>
        /// Air temperature per log entry as REAL.
        /// </summary>
        public const string CREATE_TABLE_VAirTemperature = @"CREATE TABLE VAirTemperature
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index7 ON VAirTemperature(LogId);";
        /// <summary>
        /// Apparent wind per log entry with two values, an INTEGER Direction and a REAL Speed, in
        /// place of a single Value column.
        /// </summary>
        public const string CREATE_TABLE_VApparentWind = @"CREATE TABLE VApparentWind
                        ( [LogID]			INTEGER,
                          [Direction]		INTEGER,
                          [Speed]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index8 ON VApparentWind(LogId);";
        /// <summary>
        /// True wind per log entry, same two-value shape as the apparent wind table.
        /// </summary>
        public const string CREATE_TABLE_VTrueWind = @"CREATE TABLE VTrueWind
                        ( [LogID]			INTEGER,
                          [Direction]		INTEGER,
                          [Speed]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index9 ON VTrueWind(LogId);";
        /// <summary>
        /// Water depth per log entry as REAL.
        /// </summary>
        public const string CREATE_TABLE_VWaterDepth = @"CREATE TABLE VWaterDepth
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index10 ON VWaterDepth(LogId);";
        /// <summary>
        /// Water temperature per log entry as REAL.
        /// </summary>
        public const string CREATE_TABLE_VWaterTemperature = @"CREATE TABLE VWaterTemperature
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index11 ON VWaterTemperature(LogId);";
        /// <summary>
        /// Last of the thirteen measurement tables, index12. Its REAL Value is written and read
        /// like the others; the cleanup removes its orphaned rows too.
        /// </summary>
        public const string CREATE_TABLE_VSea = @"CREATE TABLE VSea
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index12 ON VSea(LogId);";

        public const string Insert_Config_TwitterShowMessageDialog = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Twitter eingegeben werden kann. Default 1 (Ja)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_FacebookShowMessageDialog = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Facebook eingegeben werden kann. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch seeded with I = 1, unlike the two message-dialog switches above, which
        /// both start at 0.
        /// </summary>
        public const string Insert_Config_TwitterAutofillMessage = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Twitter übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch seeded with I = 1, matching the autofill setting above.
        /// </summary>
        public const string Insert_Config_FacebookAutofillMessage = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Facebook übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC";
        public const string Insert_Config_LiveReportImageFilterEmail = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per Email übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC";
        /// <summary>
        /// Same three-way image code as the email filter, also seeded at 2.
        /// </summary>
        public const string Insert_Config_LiveReportImageFilterFTP = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per FTP übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC";
        /// <summary>
        /// Same three-way image code, seeded at 1, which the comment text calls the default image
        /// only.
        /// </summary>
        public const string Insert_Config_LiveReportImageFilterTwitter = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Twitter übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC";
        /// <summary>
        /// Same three-way image code, seeded at 1, like the filter above.
        /// </summary>
        public const string Insert_Config_LiveReportImageFilterFacebook = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Facebook übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC";
        /// <summary>
        /// First of six send-target switches. All six are Type 1 with I = 0, so on a fresh database
        /// every target starts switched off.
        /// </summary>
        public const string Insert_Config_LiveReportSendToCustomEmail = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an individuell festgelegte Email-Empfänger aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Another send-target switch, Type 1 with I = 0.
        /// </summary>
        public const string Insert_Config_LiveReportSendToTripConEmail = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an den TripCon-CRawler per Email aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Send-target switch for an own FTP server, Type 1 with I = 0; the server itself is
        /// described by the CustomFTP settings further down.
        /// </summary>
        public const string Insert_Config_LiveReportSendToCustomFTP = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an einen eigenen FTP-Server aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LiveReportSendToTripConFTP = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an TripCon-FTP (Kundentörns) aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Send-target switch, Type 1 with I = 0.
        /// </summary>
        public const string Insert_Config_LiveReportSendToTwitter = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Twitter aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LiveReportSendToFacebook = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Facebook aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_ShortTripconUrl = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'ShortTripconUrl', 4, 'https://www.logbook-portal.example/', @UTC, @UTC";
        /// <summary>
        /// Type 4 row holding a Windows time-zone ID string in S as the default time zone.
        /// </summary>
        public const string Insert_Config_DefaultTimeZone = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'DefaultTimeZone', 4, 'W. Europe Standard Time', @UTC, @UTC";
        /// <summary>
        /// Type 1 with I = 1; the comment text only repeats the setting's name.
        /// </summary>
        public const string Insert_Config_TankVolumeInputType = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'TankVolumeInputType', 1, 1, @UTC, @UTC";
        public const string Insert_Config_GoFreePreferredMacAddress = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'GoFreePreferredMacAddress', 4, '', @UTC, @UTC";
        /// <summary>
        /// Type 1 switch starting at I = 0.
        /// </summary>
        public const string Insert_Config_UsingGoFree = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'UsingGoFree', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Language choice kept in I, seeded 0.
        /// </summary>
        public const string Insert_Config_Language = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Sprache', 1, 0, @UTC, @UTC";
        public const string Insert_Config_BarometerHeightNN = @"
            insert into S001_Config (Name, Comment, Type, I, F, CreateDZ, EditDZ)
            select '{0}', 'Höhe über NN für Luftdruck-Korrektur, I=Höhenkorrektur 1-ja/0-nein, F=Höhe NN', 3, 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastCleanup = @"
            insert into S001_Config (Name, Comment, Type, D, CreateDZ, EditDZ)
            select '{0}', 'D enthält den Zeitpunkt der letzten Datenbank-Bereinigung', 8, null, @UTC, @UTC";
        public const string Insert_Config_LastManualBackup = @"
            insert into S001_Config (Name, Comment, Type, I, D, CreateDZ, EditDZ)
            select '{0}', 'I enthält die Anzahl der Tage, nach deren Ablauf ein Hinweisfenster angezeigt wird, D enthält den Zeitpunkt der letzten manuellen Sicherung', 
                    9, 5, @UTC, @UTC, @UTC";
        /// <summary>
        /// Bit mask of transfer targets: the comment text lists 1, 2, 4, 8 and 16, so targets
        /// combine by adding, for example 1 + 8 = 9 selects the first and fourth. Seeded 0, with no
        /// bit set.
        /// </summary>
        public const string Insert_Config_LiveReportTransferTarget = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=TripConFTP, 2=TripConEMail, 4=Facebook, 8=CustomFTP, 16=CustomEMail', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Three-way content code 0, 1 or 2 per its comment text, seeded 0. Its numbering is its
        /// own: here 1 means all images, while the per-target image filters above use 2 for that.
        /// </summary>
        public const string Insert_Config_LiveReportContentFilter = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=Defaultbild, 1=alle Bilder, 2=kein Bild', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, which per its comment text leaves the on-screen keyboard off.
        /// </summary>
        public const string Insert_Config_EnableOnScreenKeyboard = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=Bildschirmtastatur ist deaktiviert, 1=Bildschirmtastatur verwenden', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Seeded 1, which per its comment text selects the own FTP server instead of the default
        /// one.
        /// </summary>
        public const string Insert_Config_UseCustomFTPServer = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=TripCon-FTPServer verwenden, 1=eigenen FTP Server verwenden', 1, 1, @UTC, @UTC";
        /// <summary>
        /// Type 4 row whose S holds the FTP server address per the comment text.
        /// </summary>
        public const string Insert_Config_CustomFTPServer = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'IP-Adresse des FTP Server', 4, '', @UTC, @UTC";
        public const string Insert_Config_CustomFTPUser = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Benutzer', 4, '', @UTC, @UTC";
        public const string Insert_Config_CustomFTPPassword = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Benutzerpasswort', 4, '', @UTC, @UTC";
        /// <summary>
        /// Per its comment text, I = 1 means active and 0 passive transfer mode; seeded 0, passive.
        /// </summary>
        public const string Insert_Config_CustomFTPMode = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=active / 0=passive', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Same active/passive code for the multiplexer's FTP access, seeded passive.
        /// </summary>
        public const string Insert_Config_MagicplexFTPMode = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=active / 0=passive', 1, 0, @UTC, @UTC";
        public const string Insert_Config_MagicplexFTPUser = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'FTP User für Magicplex Multiplexer', 5, 0, '', @UTC, @UTC";
        public const string Insert_Config_MagicplexFTPPassword = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Password für Magicplex Multiplexer', 4, '', @UTC, @UTC";
        public const string Insert_Config_MagicplexFTPIPAddress = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=1 gibt an, das die Werte gültig sind und damit ein Verbindungsversuch unternommen werden kann. S enthält die IP Adresse, zu der die Verbindung aufgebaut wird.', 
                    5, 0, '', @UTC, @UTC";
        /// <summary>
        /// Type 1 switch seeded 1 for highlighting uploaded entries.
        /// </summary>
        public const string Insert_Config_TCWebHighlightUploads = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob hochgeladene Einträge farblich markiert werden sollen', 1, 1, @UTC, @UTC";
        public const string Insert_Config_TCWebAutoUpload = @"
            insert into S001_Config (Name, Comment, Type, I, F, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Eintrag nach dem Speichern automatisch hochgeladen werden soll.', 3, 0, 5, @UTC, @UTC";
        /// <summary>
        /// Dead time in I, seeded 3; the comment text ties it to seconds, allowing one save within
        /// 3 s. In a C# verbatim string "" becomes one double-quote character, which inside a
        /// single-quoted SQL literal is plain text.
        /// </summary>
        public const string Insert_Config_Ereignistotzeit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Zeitspanne, in der weitere Ereignisse ignoriert werden (in der Default-Einstellung kann innerhalb von 3s nur einmal ""Speichern"" ausgelöst werden)', 
                    1, 3, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for the extended person form that asks for birth date and
        /// passport number.
        /// </summary>
        public const string Insert_Config_ExtendedPersonInfo = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'erweiterte Personeneingabe (mit Geburtsdatum und Passnummer und so)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_CrewReportMainLanguage = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Hauptsprache im Crew-Report', 1, 0, @UTC, @UTC";
        public const string Insert_Config_CrewReportSubLanguage = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Nebensprache im Crew-Report', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Remembers the last chosen ship for preselection; I = 0 holds no ship, since
        /// AUTOINCREMENT IDs in SQLite start at 1.
        /// </summary>
        public const string Insert_Config_LastShip = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewähltes Schiff für die Vorauswahl merken', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Remembers the last chosen skipper; seeded 0 in the same way as the last ship.
        /// </summary>
        public const string Insert_Config_LastSkipper = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewählter Skipper für die Vorauswahl merken', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LogCalcGPSModFaktor = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Alle I (Default 15) Timerdurchläufe wird anhand der letzten und der aktuellen Position das Log berechnet.', 
                    1, 15, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, deciding whether incoming NMEA data is written to a log file.
        /// </summary>
        public const string Insert_Config_WriteNMEALog = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob die eingehenden NMEA-Daten in einer Logdatei erfasst werden sollen oder nicht.', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, deciding whether the source file of a weather report is
        /// deleted.
        /// </summary>
        public const string Insert_Config_WEDeleteSource = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob die Quelldatei des Wetterberichts gelöscht werden soll oder nicht.', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Per its comment text, the time speed over ground must stay above 1 kn before course over
        /// ground counts as valid; seeded 0.
        /// </summary>
        public const string Insert_Config_GroundCourseTimeSpan = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, wie lange FüG > 1kn sein muss, damit KüG gültig ist.', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 5 row whose S is seeded with the text '0', not the number, so code reading S gets
        /// the string "0" and has to parse it.
        /// </summary>
        public const string Insert_Config_KursWerteMitteln = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob und wie automatisch erfasste Kurswerte gemittelt werden sollen.', 
                    5, 0, '0', @UTC, @UTC";
        /// <summary>
        /// Type 5 with I = 1, so camera use starts switched on.
        /// </summary>
        public const string Insert_Config_UseWebcam = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'Flag, ob eine angeschlossene Kamera verwendet werden soll oder nicht.', 
                    5, 1, '', @UTC, @UTC";
        /// <summary>
        /// Type 4 row remembering the last chosen microphone in S.
        /// </summary>
        public const string Insert_Config_LastMicrophone = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'Das zuletzt ausgewählte Mikrofon merken', 4, '', @UTC, @UTC";
        public const string Insert_Config_NMEA_Listener = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=On/Off; S=ListenerType: RS232, TCP, UDP', 
                    5, 0, 'RS232', @UTC, @UTC";
        public const string Insert_Config_NMEA_TCPConfig = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=Port 1-65535; S=IP-Adresse', 
                    5, 12000, '', @UTC, @UTC";
        /// <summary>
        /// UDP listener port 11000 in I, distinct from the TCP seed of 12000.
        /// </summary>
        public const string Insert_Config_NMEA_UDPConfig = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=Port 1-65535; S=evtl IP-Adresse des Senders, falls wir das mal brauchen', 
                    5, 11000, '', @UTC, @UTC";
        public const string Insert_Config_NMEA_OutPort = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=On/Off; S=Portname: empfangene NMEA Daten auf einem anderen Comport ausgeben', 
                    5, 0, '', @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for creating a virtual serial port.
        /// </summary>
        public const string Insert_Config_CreateVPort = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'virtuellen seriellen Port erzeugen', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for forwarding NMEA data over UDP.
        /// </summary>
        public const string Insert_Config_UdpRedirection = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA UDP-Weiterleitung de/aktivieren', 1, 0, @UTC, @UTC";
        /// <summary>
        /// First of seven column widths for the found-trips list, stored in I; the comment text
        /// names the control property each one restores. The seeds for columns 0 to 6 are 100, 125,
        /// 75, 115, 115, 175 and 70, 775 in total.
        /// </summary>
        public const string Insert_Config_FoundTrips_Column0 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(0).Width', 
                    1, 100, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column1 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(1).Width', 
                    1, 125, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column2 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(2).Width', 
                    1, 75, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column3 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(3).Width', 
                    1, 115, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column4 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(4).Width', 
                    1, 115, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column5 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(5).Width', 
                    1, 175, @UTC, @UTC";
        public const string Insert_Config_FoundTrips_Column6 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(6).Width', 
                    1, 70, @UTC, @UTC";
        /// <summary>
        /// First of nine column widths for the trip-logs list, columns 0 to 8, seeded 100, 75, 75,
        /// 225, 75, 125, 50, 50 and 50, 825 in total.
        /// </summary>
        public const string Insert_Config_TripLogs_Column0 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(0).Width', 
                    1, 100, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column1 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(1).Width', 
                    1, 75, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column2 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(2).Width', 
                    1, 75, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column3 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(3).Width', 
                    1, 225, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column4 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(4).Width', 
                    1, 75, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column5 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(5).Width', 
                    1, 125, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column6 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(6).Width', 
                    1, 50, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column7 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(7).Width', 
                    1, 50, @UTC, @UTC";
        public const string Insert_Config_TripLogs_Column8 = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(8).Width', 
                    1, 50, @UTC, @UTC";
        /// <summary>
        /// Splitter position between the two lists, seeded 165 in I.
        /// </summary>
        public const string Insert_Config_FoundTrips_TripLogs_Split = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'SplitContainer1.SplitterDistance', 
                    1, 165, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch seeded 1, so backing up the database on close starts switched on.
        /// </summary>
        public const string Insert_Config_BackupOnClose = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Flag zum Festlegen, ob die Datenbank beim Beenden des Programms gesichert werden soll', 
                    1, 1, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for using the built-in GPS position.
        /// </summary>
        public const string Insert_Config_UseInternalGPS = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Flag zum Festlegen, ob die Positionsdaten des integrierten GPS-Sensors verwendet werden sollen', 
                    1, 0, @UTC, @UTC";
        public const string Insert_Config_OpenTrip = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'ID der gestarteten Etappe', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, holding whether the automatic log is on.
        /// </summary>
        public const string Insert_Config_AutoLog = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Status, ob Autolog ein oder ausgeschaltet ist', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Interval in minutes for automatic log entries, seeded 0 in I.
        /// </summary>
        public const string Insert_Config_AutoLogIntervall = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Intervall in Minuten, wann ein automatischer Logbucheintrag erfolgen soll', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for creating an automatic entry when a jpg file appears in a
        /// given folder.
        /// </summary>
        public const string Insert_Config_AutoLogRemoteFoto = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'wenn eine jpg-Datei in einem bestimmten Verzeichnis liegt, wird ein automatischer Logbucheintrag erzeugt', 
                    1, 0, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for adding a snapshot to every log entry.
        /// </summary>
        public const string Insert_Config_AddPicToEachEntry = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob jedem Logbucheintrag ein Snapshot hinzugefügt werden soll.', 
                    1, 0, @UTC, @UTC";
        public const string Insert_Config_AutoLogGroundSpeed = @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Geschwindigkeit ü. G. fest, die überschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 4, @UTC, @UTC";
        /// <summary>
        /// Speed-through-water threshold, Type 2 with F = 4, like the ground-speed threshold above.
        /// </summary>
        public const string Insert_Config_AutoLogWaterSpeed = @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Geschwindigkeit d. W. fest, die überschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 4, @UTC, @UTC";
        /// <summary>
        /// Distance threshold, Type 2 with F = 0.5, the only fractional seed among the
        /// automatic-log thresholds.
        /// </summary>
        public const string Insert_Config_AutoLogDistanz = @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Entfernung fest, die seit dem letzten Eintarg zurückgelegt werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 0.5, @UTC, @UTC";
        /// <summary>
        /// Depth threshold kept in I (Type 1) rather than F, seeded 5.
        /// </summary>
        public const string Insert_Config_AutoLogDepthSurface = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt die Wassertiefe u. Oberfläche fest, die unterschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    1, 5, @UTC, @UTC";
        /// <summary>
        /// Course-change threshold in I, seeded 50.
        /// </summary>
        public const string Insert_Config_AutoLogChangeCourse = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Gibt die Kursänderung über Grund an, die überschritten werden muss, um ein automatischen Logbucheintrag zu erzeugen', 
                    1, 50, @UTC, @UTC";
        /// <summary>
        /// Type 1 switch, seeded 0, for an automatic entry when speed over ground drops by more
        /// than 1 kn per second.
        /// </summary>
        public const string Insert_Config_AutoLogSpeedDelay = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Gibt an, ob ein automatischer Eintrag erfolgen soll, wenn die Verzögerung über Grund >1kn/s beträgt.', 
                    1, 0, @UTC, @UTC";
        public const string Insert_Config_NMEA_Position = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Position""', 
                    5, 0, 'RMC', @UTC, @UTC";
        public const string Insert_Config_NMEA_GroundSpeed = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Geschwindigkeit über Grund""', 
                    5, 0, 'RMC', @UTC, @UTC";
        /// <summary>
        /// Water speed defaults to the 'VHW' sentence.
        /// </summary>
        public const string Insert_Config_NMEA_WaterSpeed = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Geschwindigkeit durchs Wasser""', 
                    5, 0, 'VHW', @UTC, @UTC";
        public const string Insert_Config_NMEA_GroundCourse = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Kurs über Grund""', 
                    5, 0, 'RMC', @UTC, @UTC";
        /// <summary>
        /// Trip distance defaults to the 'VLW' sentence.
        /// </summary>
        public const string Insert_Config_NMEA_TripLog = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Strecke Etappe""', 
                    5, 0, 'VLW', @UTC, @UTC";
        /// <summary>
        /// Water temperature defaults to the 'MTW' sentence.
        /// </summary>
        public const string Insert_Config_NMEA_WaterTemp = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Wassertemperatur""', 
                    5, 0, 'MTW', @UTC, @UTC";
        /// <summary>
        /// Relative wind defaults to the 'MWV' sentence.
        /// </summary>
        public const string Insert_Config_NMEA_WindRelativ = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""relativen Wind (zur Fahrtrichtung)""', 
                    5, 0, 'MWV', @UTC, @UTC";
        /// <summary>
        /// Air temperature defaults to 'XDR', the same sentence named for air pressure below.
        /// </summary>
        public const string Insert_Config_NMEA_LuftTemp = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Lufttemperatur""', 
                    5, 0, 'XDR', @UTC, @UTC";
        public const string Insert_Config_NMEA_Luftdruck = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Luftdruck""', 
                    5, 0, 'XDR', @UTC, @UTC";
        /// <summary>
        /// Depth below the sensor defaults to the 'DBT' sentence.
        /// </summary>
        public const string Insert_Config_NMEA_DepthTransducer = @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Tiefe unter Sensor""', 
                    5, 0, 'DBT', @UTC, @UTC";
        /// <summary>
        /// Update interval for evaluating received data, seeded 1000 in I.
        /// </summary>
        public const string Insert_Config_NMEA_Intervall = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Aktualisierungsintervall (Auswertung empfangener Daten)', 
                    1, 1000, @UTC, @UTC";
        /// <summary>
        /// Serial port name seeded as 'Com1' in S.
        /// </summary>
        public const string Insert_Config_NMEA_Port = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA Comport', 4, 'Com1', @UTC, @UTC";
        /// <summary>
        /// Baud setting seeded as I = 4.
        /// </summary>
        public const string Insert_Config_NMEA_Baudrate = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA Baudrate', 1, 4, @UTC, @UTC";
        /// <summary>
        /// Parity setting seeded as I = 0.
        /// </summary>
        public const string Insert_Config_NMEA_Parity = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA Parität', 1, 0, @UTC, @UTC";
        /// <summary>
        /// Start of the remembered display choices (units, speed kind, depth reference, wind kind,
        /// course kind): all Type 1 rows seeded 0 in I.
        /// </summary>
        public const string Insert_Config_LastSpeedUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Geschwindigkeit', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastSpeed = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Geschwindigkeit (über Grund, durchs Wasser)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastLogUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der gefahrenen Strecke', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastDepth = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Kiel, Oberfläche oder Sensor', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastLuftdruckUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit des Luftdrucks', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastTemperaturUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Lufttemperatur', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastWaterDepthUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Wassertiefe', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastWindspeedUnit = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Windstärke', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastWind = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Wind (scheinbar oder wahr)', 1, 0, @UTC, @UTC";
        public const string Insert_Config_LastKurs = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Kurs (missweisend oder rechtweisend)', 1, 0, @UTC, @UTC";
        /// <summary>
        /// The last chosen time kind is kept as text in S, unlike the other remembered choices
        /// above, which use I.
        /// </summary>
        public const string Insert_Config_LastTimeType = @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewählte Zeit (lokal oder UTC)', 4, '', @UTC, @UTC";

        public const string Insert_Parameter_Sprache = @"
            insert into S004_Parameters (PName, Comment, CreateDZ)
            select '{0}', 'enthält die Sprachen, in der die Programmoberfläche angezeigt werden kann', @UTC";
        public const string Insert_Parameter_Dienst = @"
            insert into S004_Parameters (PName, Comment, CreateDZ)
            select '{0}', 'enthält die Dienstarten, die Personen ausüben können', @UTC";
        /// <summary>
        /// The lower-case column names pname and comment reach the same columns as PName and
        /// Comment, because SQL column names are case-insensitive.
        /// </summary>
        public const string Insert_Parameter_Binnenrevier = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'Region ""Binnengewässer""', @UTC";
        public const string Insert_Parameter_Seerevier = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'Region ""Seegewässer""', @UTC";
        public const string Insert_Parameter_Motor = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält den Status des Motors (ein, aus, halbe Kraft, usw.)', @UTC";
        public const string Insert_Parameter_SegelPos = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der möglichen Positionen des Großsegels', @UTC";
        public const string Insert_Parameter_NoneReffPos = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der möglichen Positionen für Segel ohne Reff', @UTC";
        /// <summary>
        /// The constant name contains 'ö'; C# allows non-ASCII letters in identifiers, and the
        /// dictionary below uses the same spelling as a key.
        /// </summary>
        public const string Insert_Parameter_Bewölkung = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen des Wolkenzustandes', @UTC";
        public const string Insert_Parameter_Niederschlag = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen herabfallender Elemente', @UTC";
        public const string Insert_Parameter_Sicht = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen sichtbehindernder Faktoren', @UTC";
        public const string Insert_Parameter_UnitStromversorgung = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Maßeinheiten für die Stromversorgung', @UTC";
        public const string Insert_Parameter_Tanks = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Tank-Kategorien', @UTC";
        public const string Insert_Parameter_Stromversorgung = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Stromversorgungs-Kategorien', @UTC";
        public const string Insert_Parameter_Berichte = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält die Bezeichnungen der Berichte', @UTC";
        public const string Insert_Parameter_LogEvent = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Ereignisse, die der Grund für eine Speicherung der LogDaten sein können (Kurswechsel, Wenden, Stoppen)', @UTC";
        public const string Insert_Parameter_ShipEquipType = @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Zubehör Kategorien', @UTC";
        /// <summary>
        /// The only parameter seed that fills MaxLen, with 50.
        /// </summary>
        public const string Insert_Parameter_ShipEquipName = @"
            insert into S004_Parameters (pname, comment, MaxLen, CreateDZ)
            select '{0}', 'enthält eine Liste des Zubehörs', 50, @UTC";
        /// <summary>
        /// The tab before the column list is ordinary whitespace to SQL.
        /// </summary>
        public const string Insert_Parameter_Antrieb = @"
            insert into S004_Parameters	(pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Antriebsarten (Großsegel, Vorsegel, Motor, ...)', @UTC";
        public const string Insert_Parameter_Reffart = @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Reffart (kein Reff, Bindereff, Rollreff)', @UTC";
        public const string Insert_Parameter_Zertifizierung = @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Zertifizierungen (z. B. Segelschein, Funklizenz)', @UTC";
        public const string Insert_Parameter_Sprachkenntnisse = @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Sprachkenntnisse (in welchen Sprachen sich eine Person verständigen kann)', @UTC";

        /// <summary>
        /// Parameter value template with placeholders {0} LabelID, {1} PID and {2} Sort, in that
        /// order for string.Format; Active is fixed at 1.
        /// </summary>
        public const string Insert_ParamValue_Visible = @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC";
        /// <summary>
        /// Identical to the template above except that Active is written as 3.
        /// </summary>
        public const string Insert_ParamValue_Hidden = @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC";
        /// <summary>
        /// Adds MasterID as {3}: it is the fourth format argument although it is the first column.
        /// A caller that passes only three arguments makes string.Format throw FormatException.
        /// </summary>
        public const string Insert_ParamValueMaster_Visible = @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC";
        /// <summary>
        /// Sort is hard-coded to -1 and Active to 3, so this template has no {2}; string.Format
        /// ignores extra arguments, so a sort value passed anyway does no harm.
        /// </summary>
        public const string Insert_ParamValue_Dienst_Skipper = @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, -1, @UTC, @UTC";
        /// <summary>
        /// Placeholders {0} SailType, {1} ReefType, {2} LabelID and {3} Sort; Active is fixed at 1,
        /// and EditDZ is not set.
        /// </summary>
        public const string Insert_Sail = @"
            insert into S008_Sails (SailType, ReefType, LabelID, Active, Sort, CreateDZ)
            select {0}, {1}, {2}, 1, {3}, @UTC";
        /// <summary>
        /// {0} goes unquoted into Comment, so its argument must already be a quoted SQL literal.
        /// {1} and {2} fill RevCounter and OilPressure, {3} Sort; MotorHours starts at 0 and Active
        /// at 1.
        /// </summary>
        public const string Insert_Engine = @"
            insert into S011_Engine(Comment, RevCounter, OilPressure, MotorHours, Sort, Active, CreateDZ, EditDZ)
            select {0}, {1}, {2}, 0, {3}, 1, @UTC, @UTC";
        /// <summary>
        /// {0}, {1} and {2} become Mini, Maxi and Step as literal text, so each argument's string
        /// form must be valid SQL number text.
        /// </summary>
        public const string Insert_MiniMaxi = @"
            insert into S002_MiniMaxi (Mini, Maxi, Step, CreateDZ, EditDZ)
            select {0}, {1}, {2}, @UTC, @UTC";
        /// <summary>
        /// Only the INSERT head and column list; the caller appends the VALUES part, whose rows
        /// must give LangID, LabelID and Label in that order. Comment is not listed and stays NULL.
        /// </summary>
        public const string Insert_Translation = @"
            INSERT INTO S000_Translation (LangID, LabelID, Label)";

        /// <summary>
        /// Instance list pairing database versions with update scripts. It is created empty, and
        /// nothing in this class adds to it.
        /// </summary>
        public readonly IList<TemplateDBUpdateScript> DBUpdateScripts = new List<TemplateDBUpdateScript>();
        
        /// <summary>
        /// Empty: the field initializer already creates DBUpdateScripts.
        /// </summary>
        public queries() {
        }

        #region Create Tables
        /// <summary>
        /// Every CREATE statement in creation order, settings tables first, then link, trip and log
        /// tables, the measurement tables, the AIS and NMEA tables and the person links. No
        /// statement uses IF NOT EXISTS, so running an entry on a database that already has that
        /// table fails with 'table already exists'. Several entries hold a CREATE TABLE and a
        /// CREATE INDEX in one string, so whatever runs them must execute both. No entry declares
        /// foreign keys, so the order is not forced by references.
        /// </summary>
        public static readonly IList<string> Create_Tables = new List<string> {
            @"CREATE TABLE S000_Translation
                      ( [LangID]		INTEGER,
                        [LabelID]		INTEGER,
                        [Label]			TEXT,
                        [Comment]		TEXT);
                      CREATE UNIQUE INDEX index19 ON S000_Translation(LangID, LabelID);",
@"CREATE TABLE S001_Config
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Name]			TEXT,
                        [Comment]		TEXT,
                        [Type]			INTEGER,
                        [I]				INTEGER,
                        [F]				REAL,
                        [S]				TEXT,
                        [D]				TEXT,
                        [B]				BLOB,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index18 ON S001_Config(Name);",
@"CREATE TABLE S002_MiniMaxi
                      ( [ID] 		INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Mini]		INTEGER,
                        [Maxi]		INTEGER,
                        [Step]		NUMERIC,
                        [CreateDZ]	TEXT,
                        [EditDZ]	TEXT);", 
@"CREATE TABLE S003_Ships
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
                        [EditDZ]			TEXT);",
@"CREATE TABLE S004_Parameters
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [PName] 		TEXT,
                        [Comment]		TEXT,
                        [MaxLen]		INTEGER,
                        [CreateDZ]		TEXT);",
@"CREATE TABLE S005_ParamValue
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [MasterID]		INTEGER,			
                        [LabelID]		INTEGER,
                        [PID]			INTEGER,			
                        [Active]		INTEGER,
                        [Sort]			INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index17 ON S005_ParamValue(ID);",
@"CREATE TABLE S006_Persons
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [LastName]		TEXT,
                        [FirstName]		TEXT,
                        [Email]			TEXT,
                        [Nationality] 	TEXT,
                        [Passport_Nr] 	TEXT,
                        [Address]		TEXT,
                        [ZipCode]		TEXT,
                        [City]			TEXT,
                        [PlaceOfBirth] 	TEXT,
                        [Birthday]		TEXT,
                        [Picture]		BLOB,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);",
@"CREATE TABLE S008_Sails
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [SailType]		INTEGER,
                        [ReefType]		INTEGER,
                        [LabelID]		INTEGER,
                        [Active]		INTEGER,			
                        [Sort]			INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);",
@"CREATE TABLE S011_Engine
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,			
                        [RevCounter]	INTEGER,
                        [OilPressure]	INTEGER,
                        [MotorHours]	NUMERIC,
                        [Sort]			INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);",
@"CREATE TABLE S012_Camera
                       ( [ID]    		INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Name]  		TEXT,
                         [Comment]  	TEXT,
                         [Type]  		INTEGER,
                         [Active]  		INTEGER,
                         [CreateDZ] 	TEXT,
                         [EditDZ]  		TEXT);",
@"CREATE TABLE S014_LiveReportReceiver
                       ( [ID]    		INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Email]  		TEXT,
                         [Name]  		TEXT,
                         [Active]  		INTEGER);", 
@"CREATE TABLE S015_Refueling
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [ShipID]       INTEGER,
                         [EngineID]     INTEGER,
                         [TimeOfRefuel] TEXT,
                         [Quantity]     NUMERIC,
                         [FullUp]       INTEGER,
                         [HoursOfMotoring] NUMERIC);",

@"CREATE TABLE B003_ShipSails
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [SailName]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index24 ON B003_ShipSails(SailName);", 
@"CREATE TABLE B004_ShipConfig
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [Equipment]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index25 ON B004_ShipConfig(Equipment);", 
@"CREATE TABLE B006_Reservoir
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [ResType]		INTEGER,
                        [Capacity]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index27 ON B006_Reservoir(Ship);", 
@"CREATE TABLE B107_MaxSpeed
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Latitude]		REAL,
                        [Longitude]		REAL,
                        [GroundSpeed]	REAL,
                        [WaterSpeed]	REAL,
                        [GroundCourse]	INTEGER,
                        [Triplog]		REAL,
                        [WaterTemp]		REAL,
                        [AirTemp]		REAL,
                        [AirPressure]	INTEGER,
                        [WaterDepth]	REAL,
                        [WindQD]		INTEGER,
                        [WindQS]		REAL,
                        [WindTD]		INTEGER,
                        [WindTS]		REAL,
                        [CreateDZ]		TEXT);
                      CREATE UNIQUE INDEX index16 ON B107_MaxSpeed(ID);",
@"CREATE TABLE B105_Trips
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [FromLocation]	TEXT,
                        [FromDZ]		TEXT,
                        [ToLocation]	TEXT,
                        [ToDZ]			TEXT,
                        [Ship]			INTEGER,
                        [Territory]		INTEGER,
                        [Skipper]		INTEGER,
                        [MaxSpeed]		INTEGER,
                        [LogRecordType]	INTEGER,
                        [Active]		INTEGER,
                        [Status]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE UNIQUE INDEX index14 ON B105_Trips(ID);",
@"CREATE TABLE B005_TripShipConf
                      ( [ShipConfig]	INTEGER,
                        [Trip]			INTEGER);
                      CREATE INDEX index26 ON B005_TripShipConf(Trip);",
@"CREATE TABLE B007_ResTripConf
                      ( 
                        [Reservoir]		INTEGER,
                        [Trip]			INTEGER,
                        [VolStart]		INTEGER,
                        [VolEnd]		INTEGER);
                      CREATE INDEX index28 ON B007_ResTripConf(Trip);", 
@"CREATE TABLE B001_Crew
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Person]		INTEGER,
                        [Trip]			INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index23 ON B001_Crew(Trip);",

@"CREATE TABLE B111_TrackInfo
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Trip]			INTEGER,
                        [Latitude]		REAL,
                        [Longitude]		REAL,
                        [Speed]			REAL,
                        [CoG]			INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index31 ON B111_TrackInfo(Trip);",

@"CREATE TABLE B100_Log
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Trip]			INTEGER,
                        [LogWriter]		INTEGER,
                        [Motor]			INTEGER,
                        [LogEvent]		INTEGER,
                        [Clouds]		INTEGER,
                        [Precipitation]	INTEGER,
                        [Sight]			INTEGER,
                        [Status]		INTEGER,
                        [Parent]		INTEGER,
                        [TripDZ]		TEXT,
                        [CreateDZ]		TEXT,
                        [Active]		INTEGER,
                        [EditDZ]		TEXT,
                        [Uploaded]		INTEGER);
                      CREATE INDEX index13 ON B100_Log(Trip);", 
@"CREATE TABLE B103_Comment
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,
                        [LogID]			INTEGER,
                        [CreateDZ]		TEXT);
                      CREATE UNIQUE INDEX index21 ON B103_Comment(LogID);",
@"CREATE TABLE B104_BinDat
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [BinType]		INTEGER,	
                        [Value]			BLOB,			
                        [LogID]			INTEGER,
                        [TripID]		INTEGER,
                        [DefBinDat]		INTEGER,	
                        [Active]		INTEGER,
                        [EditDZ]		TEXT,
                        [CreateDZ]		TEXT);
                      CREATE INDEX index22 ON B104_BinDat(LogID);",
@"CREATE TABLE B106_Sails
                      ( [ID] 				INTEGER PRIMARY KEY AUTOINCREMENT,
                        [LogID]				INTEGER,
                        [Sail]				INTEGER,
                        [SailPosID]			INTEGER,
                        [SailPosPercent]	INTEGER,
                        [CreateDZ]			TEXT);
                      CREATE UNIQUE INDEX index15 ON B106_Sails(ID);",
@"CREATE TABLE B011_ShipEngine
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Ship]			INTEGER,
                        [TripID]		INTEGER,			
                        [Engine]		INTEGER,
                        [Active]		INTEGER,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index29 ON B011_ShipEngine(Ship);",
@"CREATE TABLE B108_EngineState
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [EngineID]		INTEGER,
                        [LogID]			INTEGER,
                        [Power]			INTEGER,
                        [RevCount]		INTEGER,
                        [OilPressure]	REAL,
                        [CreateDZ]		TEXT);",
@"CREATE TABLE B002_Jobs
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Job]			INTEGER,
                        [Member]		INTEGER,
                        [FromDZ]		TEXT,
                        [CreateDZ]		TEXT,
                        [EditDZ]		TEXT);
                      CREATE INDEX index20 ON B002_Jobs(Member);",
@"CREATE TABLE B109_Weather
                      ( [ID] 			INTEGER PRIMARY KEY AUTOINCREMENT,
                        [Comment]		TEXT,
                        [ValueType]		INTEGER,
                        [Value]			BLOB,	
                        [TextValue]		TEXT,	
                        [ReportDZ]		TEXT,
                        [Filename]		TEXT,
                        [CreateDZ]		TEXT, 
                        [Active]		INTEGER);",
@"CREATE TABLE B112_HoursOfMotoring
                      ( [HoursOfMotoring]	NUMERIC,
                        [TripID]			INTEGER,
                        [EngineID]			INTEGER,	
                        [CreateDZ]			TEXT);",

 @"CREATE TABLE VTriplog
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index0 ON VTriplog(LogId);",
 @"CREATE TABLE VSpeedOverGround
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index1 ON VSpeedOverGround(LogId);",
 @"CREATE TABLE VSpeedThroughWater
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index2 ON VSpeedThroughWater(LogId);",
 @"CREATE TABLE VPosition
                        ( [LogID]			INTEGER,
                          [Latitude]		REAL,
                          [Longitude]		REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index3 ON VPosition(LogId);",
 @"CREATE TABLE VMagneticCourse
                        ( [LogID]			INTEGER,
                          [Value]			INTEGER,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index4 ON VMagneticCourse(LogId);",
 @"CREATE TABLE VCourseOverGround
                        ( [LogID]			INTEGER,
                          [Value]			INTEGER,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index5 ON VCourseOverGround(LogId);",
 @"CREATE TABLE VAirPressure
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index6 ON VAirPressure(LogId);",
 @"CREATE TABLE VAirTemperature
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index7 ON VAirTemperature(LogId);",
 @"CREATE TABLE VApparentWind
                        ( [LogID]			INTEGER,
                          [Direction]		INTEGER,
                          [Speed]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index8 ON VApparentWind(LogId);",
 @"CREATE TABLE VTrueWind
                        ( [LogID]			INTEGER,
                          [Direction]		INTEGER,
                          [Speed]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index9 ON VTrueWind(LogId);",
 @"CREATE TABLE VWaterDepth
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index10 ON VWaterDepth(LogId);",
 @"CREATE TABLE VWaterTemperature
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index11 ON VWaterTemperature(LogId);",
 @"CREATE TABLE VSea
                        ( [LogID]			INTEGER,
                          [Value]			REAL,
                          [AutoRecord]		INTEGER);
                      CREATE UNIQUE INDEX index12 ON VSea(LogId);", 
@"CREATE TABLE AisRawData
                       ( [ID]            INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Value]		 TEXT,
                         [ReceiveDZ]	 TEXT);", 
@"CREATE TABLE AisNavStatus
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);", 
@"CREATE TABLE AisShiptypes
                       ( [ID]            INTEGER,
                         [Description]   TEXT,
                         [Active]        INTEGER);", 
@"CREATE TABLE NMEA_SerialConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Portname]     TEXT,
                         [Baudrate]     INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);",
@"CREATE TABLE NMEA_TCPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [IPAddress]    TEXT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);",
@"CREATE TABLE NMEA_UDPConnections
                       ( [ID]           INTEGER PRIMARY KEY AUTOINCREMENT,
                         [Port]         INTEGER,
                         [Description]  TEXT,
                         [Active]       INTEGER,
                         [CreateDZ]     TEXT,
                         [EditDZ]	    TEXT);",
@"CREATE TABLE PersonalCertifications
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalCertifications ON PersonalCertifications(FS_Person);",
@"CREATE TABLE PersonalLanguageSkills
                       ( [FS_Person]     INTEGER,
                         [FS_ParamValue] INTEGER);
                         CREATE INDEX idxPersonalLanguageSkills ON PersonalLanguageSkills(FS_Person);"
        };

        /// <summary>
        /// One multi-row INSERT ... VALUES with nine status rows, codes 0 to 8, each with Active =
        /// 1.
        /// </summary>
        public static readonly string Insert_Ais_NavStatus = @"INSERT INTO 'AisNavStatus' ('ID', 'Description', 'Active') VALUES  
                                                (0, 'Under way using engine', 1),
                                                (1, 'At anchor', 1),
                                                (2, 'Not under command', 1),
                                                (3, 'Restricted manoeuverability', 1),
                                                (4, 'Constrained by her draught', 1),
                                                (5, 'Moored', 1),
                                                (6, 'Aground', 1),
                                                (7, 'Engaged in fishing', 1),
                                                (8, 'Under way sailing', 1);"; 
        
        /// <summary>
        /// One multi-row INSERT with 44 ship-type rows, all Active = 1; codes 56 and 57 share the
        /// same description. Because the table has no unique ID, this insert belongs to the first
        /// setup only, as each run adds all 44 rows again.
        /// </summary>
        public static readonly string Insert_Ais_Shiptypes = @"INSERT INTO 'AisShiptypes' ('ID', 'Description', 'Active') VALUES  
                                                (0, 'Other', 1),
                                                (20, 'Wing in ground (WIG), all ships of this type', 1),
                                                (21, 'Wing in ground (WIG), Hazardous category A', 1),
                                                (22, 'Wing in ground (WIG), Hazardous category B', 1),
                                                (23, 'Wing in ground (WIG), Hazardous category C', 1),
                                                (24, 'Wing in ground (WIG), Hazardous category D', 1),
                                                (30, 'Fishing', 1),
                                                (31, 'Towing', 1),
                                                (32, 'Towing: length exceeds 200m or breadth exceeds 25m', 1),
                                                (33, 'Dredging or underwater ops', 1),
                                                (34, 'Diving ops', 1),
                                                (35, 'Military ops', 1),
                                                (36, 'Sailing', 1),
                                                (37, 'Pleasure Craft', 1),
                                                (40, 'High speed craft (HSC), all ships of this type', 1),
                                                (41, 'High speed craft (HSC), Hazardous category A', 1),
                                                (42, 'High speed craft (HSC), Hazardous category B', 1),
                                                (43, 'High speed craft (HSC), Hazardous category C', 1),
                                                (44, 'High speed craft (HSC), Hazardous category D', 1),
                                                (50, 'Pilot Vessel', 1),
                                                (51, 'Search and Rescue vessel', 1),
                                                (52, 'Tug', 1),
                                                (53, 'Port Tender', 1),
                                                (54, 'Anti-pollution equipment', 1),
                                                (55, 'Law Enforcement', 1),
                                                (56, 'Spare - Local Vessel', 1),
                                                (57, 'Spare - Local Vessel', 1),
                                                (58, 'Medical Transport', 1),
                                                (59, 'Noncombatant ship according to RR Resolution No. 18', 1),
                                                (60, 'Passenger, all ships of this type', 1),
                                                (61, 'Passenger, Hazardous category A', 1),
                                                (62, 'Passenger, Hazardous category B', 1),
                                                (63, 'Passenger, Hazardous category C', 1),
                                                (64, 'Passenger, Hazardous category D', 1),
                                                (70, 'Cargo, all ships of this type', 1),
                                                (71, 'Cargo, Hazardous category A', 1),
                                                (72, 'Cargo, Hazardous category B', 1),
                                                (73, 'Cargo, Hazardous category C', 1),
                                                (74, 'Cargo, Hazardous category D', 1),
                                                (80, 'Tanker, all ships of this type', 1),
                                                (81, 'Tanker, Hazardous category A', 1),
                                                (82, 'Tanker, Hazardous category B', 1),
                                                (83, 'Tanker, Hazardous category C', 1),
                                                (84, 'Tanker, Hazardous category D', 1);";
        #endregion

        #region Config-Table Defaults
        public static readonly string Insert_Config_DBVersion = @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Datenbank Version', 1, " + 366.ToString() + ", @UTC, @UTC";

        /// <summary>
        /// Default settings keyed by setting name, each value an unformatted template whose '{0}'
        /// still needs the name. Two keys come from def.TConfig members instead of literals; should
        /// either equal another key, the initializer's Add throws ArgumentException during type
        /// initialization, which surfaces as TypeInitializationException on first use of queries. A
        /// Dictionary does not promise any enumeration order, so code looping over it should not
        /// rely on order.
        /// </summary>
        public static readonly IDictionary<string, string> Insert_ConfigDefaults = new Dictionary<string, string> {
            {"DBVersion", 
                Insert_Config_DBVersion},
            {"TankVolumeInputType", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'TankVolumeInputType', 1, 1, @UTC, @UTC"},
            {"GoFreePreferredMacAddress", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'GoFreePreferredMacAddress', 4, '', @UTC, @UTC"},
            {def.TConfig.UsingGoFree, @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'UsingGoFree', 1, 0, @UTC, @UTC"},
            {"Language", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Sprache', 1, 0, @UTC, @UTC"}, 
            {"BarometerHeightNN", @"
            insert into S001_Config (Name, Comment, Type, I, F, CreateDZ, EditDZ)
            select '{0}', 'Höhe über NN für Luftdruck-Korrektur, I=Höhenkorrektur 1-ja/0-nein, F=Höhe NN', 3, 1, 0, @UTC, @UTC"},
            {"LastCleanup", @"
            insert into S001_Config (Name, Comment, Type, D, CreateDZ, EditDZ)
            select '{0}', 'D enthält den Zeitpunkt der letzten Datenbank-Bereinigung', 8, null, @UTC, @UTC"}, 
            {"LastManualBackup", @"
            insert into S001_Config (Name, Comment, Type, I, D, CreateDZ, EditDZ)
            select '{0}', 'I enthält die Anzahl der Tage, nach deren Ablauf ein Hinweisfenster angezeigt wird, D enthält den Zeitpunkt der letzten manuellen Sicherung', 
                    9, 5, @UTC, @UTC, @UTC"}, 
            {"LiveReportTransferTarget", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=TripConFTP, 2=TripConEMail, 4=Facebook, 8=CustomFTP, 16=CustomEMail', 1, 0, @UTC, @UTC"},
            {"LiveReportContentFilter", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=Defaultbild, 1=alle Bilder, 2=kein Bild', 1, 0, @UTC, @UTC"},
            {"EnableOnScreenKeyboard", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=Bildschirmtastatur ist deaktiviert, 1=Bildschirmtastatur verwenden', 1, 0, @UTC, @UTC"}, 
            {"UseCustomFTPServer", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '0=TripCon-FTPServer verwenden, 1=eigenen FTP Server verwenden', 1, 1, @UTC, @UTC"},
            {"CustomFTPServer", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'IP-Adresse des FTP Server', 4, '', @UTC, @UTC"},
            {"CustomFTPUser", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Benutzer', 4, '', @UTC, @UTC"},
            {"CustomFTPPassword", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Benutzerpasswort', 4, '', @UTC, @UTC"},
            {"CustomFTPMode", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=active / 0=passive', 1, 0, @UTC, @UTC"},
            {"MagicplexFTPMode", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', '1=active / 0=passive', 1, 0, @UTC, @UTC"},
            {"MagicplexFTPUser", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'FTP User für Magicplex Multiplexer', 5, 0, '', @UTC, @UTC"},
            {"MagicplexFTPPassword", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'FTP Password für Magicplex Multiplexer', 4, '', @UTC, @UTC"},
            {"MagicplexFTPIPAddress", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=1 gibt an, das die Werte gültig sind und damit ein Verbindungsversuch unternommen werden kann. S enthält die IP Adresse, zu der die Verbindung aufgebaut wird.', 
                    5, 0, '', @UTC, @UTC"},
            {"TCWebHighlightUploads", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob hochgeladene Einträge farblich markiert werden sollen', 1, 1, @UTC, @UTC"},
            {"TCWebAutoUpload", @"
            insert into S001_Config (Name, Comment, Type, I, F, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Eintrag nach dem Speichern automatisch hochgeladen werden soll.', 3, 0, 5, @UTC, @UTC"}, 
            {"Ereignistotzeit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Zeitspanne, in der weitere Ereignisse ignoriert werden (in der Default-Einstellung kann innerhalb von 3s nur einmal ""Speichern"" ausgelöst werden)', 
                    1, 3, @UTC, @UTC"}, 
            {"ExtendedPersonInfo", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'erweiterte Personeneingabe (mit Geburtsdatum und Passnummer und so)', 1, 0, @UTC, @UTC"}, 
            {"CrewReportMainLanguage", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Hauptsprache im Crew-Report', 1, 0, @UTC, @UTC"},
            {"CrewReportSubLanguage", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Nebensprache im Crew-Report', 1, 0, @UTC, @UTC"},
            {"LastShip", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewähltes Schiff für die Vorauswahl merken', 1, 0, @UTC, @UTC"},
            {"LastSkipper", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewählter Skipper für die Vorauswahl merken', 1, 0, @UTC, @UTC"},
            {"LogCalcGPSModFaktor", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Alle I (Default 15) Timerdurchläufe wird anhand der letzten und der aktuellen Position das Log berechnet.', 
                    1, 15, @UTC, @UTC"},
            {"WriteNMEALog", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob die eingehenden NMEA-Daten in einer Logdatei erfasst werden sollen oder nicht.', 
                    1, 0, @UTC, @UTC"}, 
            {"WEDeleteSource", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob die Quelldatei des Wetterberichts gelöscht werden soll oder nicht.', 
                    1, 0, @UTC, @UTC"}, 
            {"GroundCourseTimeSpan", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, wie lange FüG > 1kn sein muss, damit KüG gültig ist.', 
                    1, 0, @UTC, @UTC"}, 
            {"KursWerteMitteln", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob und wie automatisch erfasste Kurswerte gemittelt werden sollen.', 
                    5, 0, '0', @UTC, @UTC"}, 
            {"UseWebcam", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'Flag, ob eine angeschlossene Kamera verwendet werden soll oder nicht.', 
                    5, 1, '', @UTC, @UTC"},
            {"LastMicrophone", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'Das zuletzt ausgewählte Mikrofon merken', 4, '', @UTC, @UTC"},
            {"NMEA_Listener", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=On/Off; S=ListenerType: RS232, TCP, UDP', 
                    5, 0, 'RS232', @UTC, @UTC"},
            {"NMEA_TCPConfig", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=Port 1-65535; S=IP-Adresse', 
                    5, 12000, '', @UTC, @UTC"}, 
            {"NMEA_UDPConfig", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=Port 1-65535; S=evtl IP-Adresse des Senders, falls wir das mal brauchen', 
                    5, 11000, '', @UTC, @UTC"},
            {"NMEA_OutPort", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'I=On/Off; S=Portname: empfangene NMEA Daten auf einem anderen Comport ausgeben', 
                    5, 0, '', @UTC, @UTC"},
            {"CreateVPort", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'virtuellen seriellen Port erzeugen', 1, 0, @UTC, @UTC"},
            {"UdpRedirection", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA UDP-Weiterleitung de/aktivieren', 1, 0, @UTC, @UTC"}, 
            {"FoundTrips_Column0", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(0).Width', 
                    1, 100, @UTC, @UTC"}, 
            {"FoundTrips_Column1", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(1).Width', 
                    1, 125, @UTC, @UTC"},
            {"FoundTrips_Column2", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(2).Width', 
                    1, 75, @UTC, @UTC"},
            {"FoundTrips_Column3", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(3).Width', 
                    1, 115, @UTC, @UTC"},
            {"FoundTrips_Column4", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(4).Width', 
                    1, 115, @UTC, @UTC"},
            {"FoundTrips_Column5", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(5).Width', 
                    1, 175, @UTC, @UTC"},
            {"FoundTrips_Column6", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_FoundTrips.Column(6).Width', 
                    1, 70, @UTC, @UTC"},
            {"TripLogs_Column0", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(0).Width', 
                    1, 100, @UTC, @UTC"},
            {"TripLogs_Column1", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(1).Width', 
                    1, 75, @UTC, @UTC"},
            {"TripLogs_Column2", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(2).Width', 
                    1, 75, @UTC, @UTC"},
            {"TripLogs_Column3", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(3).Width', 
                    1, 225, @UTC, @UTC"},
            {"TripLogs_Column4", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(4).Width', 
                    1, 75, @UTC, @UTC"},
            {"TripLogs_Column5", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(5).Width', 
                    1, 125, @UTC, @UTC"},
            {"TripLogs_Column6", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(6).Width', 
                    1, 50, @UTC, @UTC"},
            {"TripLogs_Column7", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(7).Width', 
                    1, 50, @UTC, @UTC"},
            {"TripLogs_Column8", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'lv_TripLogs.Column(8).Width', 
                    1, 50, @UTC, @UTC"}, 
            {"FoundTrips_TripLogs_Split", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'SplitContainer1.SplitterDistance', 
                    1, 165, @UTC, @UTC"},
            {"BackupOnClose", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Flag zum Festlegen, ob die Datenbank beim Beenden des Programms gesichert werden soll', 
                    1, 1, @UTC, @UTC"},
            {"OpenTrip", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'ID der gestarteten Etappe', 
                    1, 0, @UTC, @UTC"},
            {"AutoLog", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Status, ob Autolog ein oder ausgeschaltet ist', 
                    1, 0, @UTC, @UTC"},
            {"AutoLogIntervall", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Intervall in Minuten, wann ein automatischer Logbucheintrag erfolgen soll', 
                    1, 0, @UTC, @UTC"},
            {"AutoLogRemoteFoto", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'wenn eine jpg-Datei in einem bestimmten Verzeichnis liegt, wird ein automatischer Logbucheintrag erzeugt', 
                    1, 0, @UTC, @UTC"}, 
            {"AddPicToEachEntry", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob jedem Logbucheintrag ein Snapshot hinzugefügt werden soll.', 
                    1, 0, @UTC, @UTC"},
            {"AutoLogGroundSpeed", @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Geschwindigkeit ü. G. fest, die überschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 4, @UTC, @UTC"},
            {"AutoLogWaterSpeed", @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Geschwindigkeit d. W. fest, die überschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 4, @UTC, @UTC"}, 
            {"AutoLogDepthSurface", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt die Wassertiefe u. Oberfläche fest, die unterschritten werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    1, 5, @UTC, @UTC"},
            {"AutoLogChangeCourse", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Gibt die Kursänderung über Grund an, die überschritten werden muss, um ein automatischen Logbucheintrag zu erzeugen', 
                    1, 50, @UTC, @UTC"},
            {"AutoLogSpeedDelay", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Gibt an, ob ein automatischer Eintrag erfolgen soll, wenn die Verzögerung über Grund >1kn/s beträgt.', 
                    1, 0, @UTC, @UTC"},
            {def.TConfig.ALDistanz, @"
            insert into S001_Config (Name, Comment, Type, F, CreateDZ, EditDZ)
            select '{0}', 'Legt die Entfernung fest, die seit dem letzten Eintarg zurückgelegt werden muss, um einen automatischen Logbuch Eintrag zu erzeugen', 
                    2, 0.5, @UTC, @UTC"}, 
            {"NMEA_Position", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Position""', 
                    5, 0, 'RMC', @UTC, @UTC"},
            {"NMEA_GroundSpeed", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Geschwindigkeit über Grund""', 
                    5, 0, 'RMC', @UTC, @UTC"}, 
            {"NMEA_WaterSpeed", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Geschwindigkeit durchs Wasser""', 
                    5, 0, 'VHW', @UTC, @UTC"}, 
            {"NMEA_GroundCourse", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Kurs über Grund""', 
                    5, 0, 'RMC', @UTC, @UTC"}, 
            {"NMEA_TripLog", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Strecke Etappe""', 
                    5, 0, 'VLW', @UTC, @UTC"}, 
            {"NMEA_WaterTemp", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Wassertemperatur""', 
                    5, 0, 'MTW', @UTC, @UTC"},
            {"NMEA_WindRelativ", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""relativen Wind (zur Fahrtrichtung)""', 
                    5, 0, 'MWV', @UTC, @UTC"},
            {"NMEA_LuftTemp", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Lufttemperatur""', 
                    5, 0, 'XDR', @UTC, @UTC"},
            {"NMEA_Luftdruck", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Luftdruck""', 
                    5, 0, 'XDR', @UTC, @UTC"},
            {"NMEA_DepthTransducer", @"
            insert into S001_Config (Name, Comment, Type, I, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA-Datensatz für ""Tiefe unter Sensor""', 
                    5, 0, 'DBT', @UTC, @UTC"},
            {"NMEA_Intervall", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Aktualisierungsintervall (Auswertung empfangener Daten)', 
                    1, 1000, @UTC, @UTC"}, 
            {"NMEA_Port", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'NMEA Comport', 4, 'Com1', @UTC, @UTC"}, 
            {"NMEA_Baudrate", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA Baudrate', 1, 4, @UTC, @UTC"}, 
            {"NMEA_Parity", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'NMEA Parität', 1, 0, @UTC, @UTC"}, 
            {"LastSpeedUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Geschwindigkeit', 1, 0, @UTC, @UTC"}, 
            {"LastSpeed", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Geschwindigkeit (über Grund, durchs Wasser)', 1, 0, @UTC, @UTC"}, 
            {"LastLogUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der gefahrenen Strecke', 1, 0, @UTC, @UTC"}, 
            {"LastDepth", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Kiel, Oberfläche oder Sensor', 1, 0, @UTC, @UTC"}, 
            {"LastLuftdruckUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit des Luftdrucks', 1, 0, @UTC, @UTC"}, 
            {"LastTemperaturUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Lufttemperatur', 1, 0, @UTC, @UTC"}, 
            {"LastWaterDepthUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Wassertiefe', 1, 0, @UTC, @UTC"}, 
            {"LastWindspeedUnit", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Einheit der Windstärke', 1, 0, @UTC, @UTC"}, 
            {"LastWind", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Wind (scheinbar oder wahr)', 1, 0, @UTC, @UTC"}, 
            {"LastKurs", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Kurs (missweisend oder rechtweisend)', 1, 0, @UTC, @UTC"},
            {"LastTimeType", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'zuletzt gewählte Zeit (lokal oder UTC)', 4, '', @UTC, @UTC"},
            {"UseInternalGPS", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Flag zum Festlegen, ob die Positionsdaten des integrierten GPS-Sensors verwendet werden sollen', 
                    1, 0, @UTC, @UTC"}, 
            {"DefaultTimeZone", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'DefaultTimeZone', 4, 'W. Europe Standard Time', @UTC, @UTC"}, 
            {"ShortTripconUrl", @"
            insert into S001_Config (Name, Comment, Type, S, CreateDZ, EditDZ)
            select '{0}', 'ShortTripconUrl', 4, 'https://www.logbook-portal.example/', @UTC, @UTC"},
            {"LiveReportSendToFacebook", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Facebook aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportSendToTwitter", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an Twitter aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportSendToTripConFTP", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an TripCon-FTP (Kundentörns) aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportSendToCustomFTP", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an einen eigenen FTP-Server aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportSendToTripConEmail", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an den TripCon-CRawler per Email aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportSendToCustomEmail", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Versand an individuell festgelegte Email-Empfänger aktiviert ist. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"LiveReportImageFilterFacebook", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Facebook übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC"},
            {"LiveReportImageFilterTwitter", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild an Twitter übertragen wird. Default 1 (Default-Bild)', 1, 1, @UTC, @UTC"},
            {"LiveReportImageFilterFTP", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per FTP übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC"},
            {"LiveReportImageFilterEmail", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob alle, nur das Default-Bild oder gar kein Bild per Email übertragen wird. Default 2 (alle Bilder)', 1, 2, @UTC, @UTC"},
            {"FacebookAutofillMessage", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Facebook übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC"},
            {"TwitterAutofillMessage", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob der Text, der an Twitter übertragen wird, automatisch erzeugt wird. Default 1 (Ja)', 1, 1, @UTC, @UTC"},
            {"FacebookShowMessageDialog", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Facebook eingegeben werden kann. Default 0 (Nein)', 1, 0, @UTC, @UTC"},
            {"TwitterShowMessageDialog", @"
            insert into S001_Config (Name, Comment, Type, I, CreateDZ, EditDZ)
            select '{0}', 'Legt fest, ob ein Fenster angezeigt wird, in dem der Text an Twitter eingegeben werden kann. Default 1 (Ja)', 1, 0, @UTC, @UTC"}
        };
        #endregion // Config-Table Defaults

        #region Default Inserts S004
        /// <summary>
        /// The 21 parameter groups keyed by PName. Every group name used in Insert_ParameterValue
        /// appears here as a key, so each value entry has a matching group to refer to.
        /// </summary>
        public readonly static IDictionary<string, string> Insert_Parameter = new Dictionary<string, string> {
            {"Sprache", @"
            insert into S004_Parameters (PName, Comment, CreateDZ)
            select '{0}', 'enthält die Sprachen, in der die Programmoberfläche angezeigt werden kann', @UTC"}, 
            {"Dienst", @"
            insert into S004_Parameters (PName, Comment, CreateDZ)
            select '{0}', 'enthält die Dienstarten, die Personen ausüben können', @UTC"}, 
            {"Binnenrevier", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'Region ""Binnengewässer""', @UTC"}, 
            {"Seerevier", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'Region ""Seegewässer""', @UTC"}, 
            {"Motor", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält den Status des Motors (ein, aus, halbe Kraft, usw.)', @UTC"}, 
            {"SegelPos", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der möglichen Positionen des Großsegels', @UTC"}, 
            {"NoneReffPos", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der möglichen Positionen für Segel ohne Reff', @UTC"}, 
            {"Bewölkung", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen des Wolkenzustandes', @UTC"}, 
            {"Niederschlag", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen herabfallender Elemente', @UTC"}, 
            {"Sicht", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Bezeichnungen sichtbehindernder Faktoren', @UTC"}, 
            {"UnitStromversorgung", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Maßeinheiten für die Stromversorgung', @UTC"}, 
            {"Tanks", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Tank-Kategorien', @UTC"}, 
            {"Stromversorgung", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Stromversorgungs-Kategorien', @UTC"}, 
            {"Berichte", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält die Bezeichnungen der Berichte', @UTC"}, 
            {"LogEvent", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Ereignisse, die der Grund für eine Speicherung der LogDaten sein können (Kurswechsel, Wenden, Stoppen)', @UTC"}, 
            {"ShipEquipType", @"
            insert into S004_Parameters (pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Zubehör Kategorien', @UTC"}, 
            {"ShipEquipName", @"
            insert into S004_Parameters (pname, comment, MaxLen, CreateDZ)
            select '{0}', 'enthält eine Liste des Zubehörs', 50, @UTC"}, 
            {"Antrieb", @"
            insert into S004_Parameters	(pname, comment, CreateDZ)
            select '{0}', 'enthält eine Liste der Antriebsarten (Großsegel, Vorsegel, Motor, ...)', @UTC"},
            {"Reffart", @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Reffart (kein Reff, Bindereff, Rollreff)', @UTC"}, 
            {"Zertifizierungen", @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Zertifizierungen (z. B. Segelschein, Funklizenz)', @UTC"}, 
            {"Sprachkenntnisse", @"
            insert into S004_Parameters (pname, comment, CreateDZ) 
            select '{0}', 'Sprachkenntnisse (in welchen Sprachen sich eine Person verständigen kann)', @UTC"}
        };
        #endregion // Default Inserts S004

        #region Default Inserts S005
        /// <summary>
        /// Default parameter values as an ordered list, unlike the dictionaries. Every master
        /// number used (272, 222, 191, 192, 193) equals the label ID of an entry placed earlier, so
        /// a caller that follows list order sees each master before its dependents. Each entry
        /// carries its own template: most write Active 1, some Dienst and LogEvent entries write 3,
        /// and one Dienst entry fixes Sort at -1.
        /// </summary>
        public static readonly IList<TemplateParamValue> Insert_ParameterValue = new List<TemplateParamValue> {
            new TemplateParamValue("Sprache", 1, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprache", 2, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprache", 3, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Dienst", 90174, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Dienst", 171, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),   
            new TemplateParamValue("Dienst", 90172, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),  
            new TemplateParamValue("Dienst", 175, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, -1, @UTC, @UTC"), 
            new TemplateParamValue("Binnenrevier", 90331, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Binnenrevier", 90332, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Binnenrevier", 90333, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Binnenrevier", 90334, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Seerevier", 90341, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Seerevier", 90342, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Seerevier", 90343, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Seerevier", 90344, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Motor", 11, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Motor", 12, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("SegelPos", 41, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("SegelPos", 42, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("SegelPos", 43, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("SegelPos", 44, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("SegelPos", 45, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("NoneReffPos", 48, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),   
            new TemplateParamValue("NoneReffPos", 49, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Bewölkung", 90071, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Bewölkung", 90072, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Bewölkung", 90073, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Bewölkung", 90074, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Bewölkung", 90075, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Niederschlag", 90081, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Niederschlag", 90082, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Niederschlag", 90083, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Niederschlag", 90084, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Niederschlag", 90085, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Niederschlag", 90086, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Sicht", 90091, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90092, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90093, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90094, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90095, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90096, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90097, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90098, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sicht", 90099, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("UnitStromversorgung", 272, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("UnitStromversorgung", 222, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue(272, "Stromversorgung", 217, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(272, "Stromversorgung", 218, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(222, "Stromversorgung", 350, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(222, "Stromversorgung", 351, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(222, "Stromversorgung", 352, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(222, "Stromversorgung", 353, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue(222, "Stromversorgung", 354, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Tanks", 211, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Tanks", 212, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Tanks", 213, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 311, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 312, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 313, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 314, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 315, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Berichte", 316, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 231, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 233, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 234, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 235, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 236, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 238, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 239, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 244, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 245, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 3, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 247, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 248, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90552, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90553, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90554, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90555, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90556, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90557, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90558, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90559, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90560, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90561, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90562, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("LogEvent", 90563, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("ShipEquipType", 191, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("ShipEquipType", 192, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("ShipEquipType", 193, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90501, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90502, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90503, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90504, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90505, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(191, "ShipEquipName", 90506, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue(191, "ShipEquipName", 90507, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue(191, "ShipEquipName", 90508, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue(191, "ShipEquipName", 90509, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(192, "ShipEquipName", 90510, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(192, "ShipEquipName", 90511, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(192, "ShipEquipName", 90512, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(192, "ShipEquipName", 90513, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(192, "ShipEquipName", 90514, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90515, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90516, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90517, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90518, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90519, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90520, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue(193, "ShipEquipName", 90521, @"
            insert into S005_ParamValue (MasterID, LabelID, PID, Active, sort, CreateDZ, editdz)
            select {3}, {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Antrieb", 31, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Antrieb", 32, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Antrieb", 33, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Reffart", 291, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Reffart", 292, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Reffart", 293, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"), 
            new TemplateParamValue("Zertifizierungen", 423, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 424, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 425, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 426, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 427, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 428, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 429, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 430, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Zertifizierungen", 431, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 433, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 434, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 435, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 436, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 437, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 438, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 439, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 440, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 441, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 442, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 443, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 444, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 445, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 446, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 447, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 448, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 449, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 450, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 451, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 452, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 453, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 454, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 455, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 456, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 457, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 458, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 459, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 460, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 461, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 462, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 463, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 464, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 465, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 466, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 467, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 468, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 469, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 470, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 471, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 472, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 473, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 474, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 475, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 476, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 477, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 478, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 479, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 480, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 481, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 482, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 483, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 484, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 485, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 486, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 487, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 488, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 489, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC"),
            new TemplateParamValue("Sprachkenntnisse", 490, @"
            insert into S005_ParamValue (LabelID, PID, Active, sort, CreateDZ, editdz)
            select {0}, {1}, 1, {2}, @UTC, @UTC")
        };
        #endregion // Default Inserts S005

        /// <summary>
        /// One seed value: group name, label ID, an optional master label and its own insert
        /// template. All fields are private with getters only, so an entry cannot change after
        /// construction. With the three-argument constructor _Master stays 0, and those entries'
        /// templates contain no {3}.
        /// </summary>
        public class TemplateParamValue
        {
            // Behandlung der Werte in ParamValue mit Master
            // Die wenigen Paarungen sind hier tatsächlich hart codiert, es muss jedoch eine Verbindung z.B. zwischen Spannung und Ladegerät etc. geben.
            private int _Master;
            /// <summary>
            /// Group name, matching a key of Insert_Parameter.
            /// </summary>
            private string _PName;
            /// <summary>
            /// Label ID of this value; for master entries, other entries refer to this number
            /// through their master.
            /// </summary>
            private int _LabelID;
            /// <summary>
            /// Unformatted template with placeholders {0} to {2}, plus {3} for entries that have a
            /// master.
            /// </summary>
            private string _InsertQuery;

            /// <summary>
            /// Constructor for entries without a master; _Master keeps its default 0.
            /// </summary>
            public TemplateParamValue(string pname, int labelid, string insertquery)
            {
                _PName = pname;
                _LabelID = labelid;
                _InsertQuery = insertquery;
            }

            /// <summary>
            /// Constructor for dependent entries; master is the label ID of another entry in the
            /// same list, such as 272 or 191.
            /// </summary>
            public TemplateParamValue(int master, string pname, int labelid, string insertquery)
            {
                _Master = master;
                _PName = pname;
                _LabelID = labelid;
                _InsertQuery = insertquery;
            }

            /// <summary>
            /// Returns 0 for entries built without a master.
            /// </summary>
            public int getMaster()
            {
                return _Master;
            }

            public string getPName()
            {
                return _PName;
            }

            public int getLabelID()
            {
                return _LabelID;
            }

            /// <summary>
            /// Returns the template as stored, with its placeholders still unfilled.
            /// </summary>
            public string getInsertQuery()
            {
                return _InsertQuery;
            }
        }

        /// <summary>
        /// A default sail described by two enum values, sail type and reef type, plus a label ID.
        /// The six static fields hold the IDs that getSailTypeId and getReefTypeId return and are
        /// shared by all instances. They start at 0 and nothing here assigns them, so they must be
        /// set before those getters return anything but 0.
        /// </summary>
        public class TemplateSails
        {
            private def.eLabelID _SailType;
            private def.eLabelID _ReefType;
            private int _LabelID;
            /// <summary>
            /// Shared by all instances: setting it once changes what getSailTypeId returns for
            /// every Label_Antrieb_Gros sail.
            /// </summary>
            public static int idSailTypeGros;
            public static int idSailTypeVor;
            public static int idSailTypeMotor;
            public static int idReefTypeNone;
            public static int idReefTypeBinde;
            public static int idReefTypeRoll;
            
            public TemplateSails(def.eLabelID sailType, def.eLabelID reefType, int labelid)
            {
                _LabelID = labelid;
                _ReefType = reefType;
                _SailType = sailType;
            }

            /// <summary>
            /// Returns the enum's own numeric value, not the ID held in the static fields.
            /// </summary>
            public int getSailType()
            {
                return (int)_SailType;
            }

            /// <summary>
            /// Returns the reef enum's numeric value, not the ID held in the static fields.
            /// </summary>
            public int getReefType()
            {
                return (int)_ReefType;
            }

            /// <summary>
            /// Switch over three enum cases; any other value, and any case whose static field was
            /// never set, gives 0. For example, with idSailTypeVor set to 7, a sail built with
            /// Label_Antrieb_Vor returns 7.
            /// </summary>
            public int getSailTypeId()
            {
                switch (_SailType)
                {
                    case def.eLabelID.Label_Antrieb_Gros:
                        return idSailTypeGros;
                    case def.eLabelID.Label_Antrieb_Vor:
                        return idSailTypeVor;
                    case def.eLabelID.Label_Antrieb_Motor:
                        return idSailTypeMotor;
                }
                return 0;
            }

            /// <summary>
            /// Same mapping for the reef type: Label_Reff_None, Label_Reff_Binde and
            /// Label_Reff_Roll return their static IDs, and anything else returns 0.
            /// </summary>
            public int getReefTypeId()
            {
                switch (_ReefType)
                {
                    case def.eLabelID.Label_Reff_None:
                        return idReefTypeNone;
                    case def.eLabelID.Label_Reff_Binde:
                        return idReefTypeBinde;
                    case def.eLabelID.Label_Reff_Roll:
                        return idReefTypeRoll;
                }
                return 0;
            }

            public int getLabelId()
            {
                return _LabelID;
            }
        }
        
        /// <summary>
        /// Nine default sails: six with Label_Antrieb_Vor (three no reef, three roll reef) and
        /// three with Label_Antrieb_Gros (one each of roll, none and binde). None uses
        /// Label_Antrieb_Motor, so idSailTypeMotor is never needed for these.
        /// </summary>
        public readonly static IList<TemplateSails> Insert_Sails = new List<TemplateSails> {
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_None, 90051), 
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_Roll, 90052), 
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_Roll, 90053),
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_Roll, 90054),
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_None, 90055),
            new TemplateSails(def.eLabelID.Label_Antrieb_Vor, def.eLabelID.Label_Reff_None, 90056),
            new TemplateSails(def.eLabelID.Label_Antrieb_Gros, def.eLabelID.Label_Reff_Roll, 90057),
            new TemplateSails(def.eLabelID.Label_Antrieb_Gros, def.eLabelID.Label_Reff_None, 90058),
            new TemplateSails(def.eLabelID.Label_Antrieb_Gros, def.eLabelID.Label_Reff_Binde, 90059)
        };
        
        
        /// <summary>
        /// Default engine template in which only the name varies; both ranges are fixed in field
        /// initializers, so every engine gets 0 to 6000 in steps of 100 (60 steps) for revolutions
        /// and 0 to 2 in steps of 0.1 (20 steps) for oil pressure.
        /// </summary>
        public class TemplateEngine
        {
            private int _minUpm = 0;
            private int _maxUpm = 6000;
            private decimal _stepUpm = 100;
            private int _minOilPressure = 0;
            private int _maxOilPressure = 2;
            /// <summary>
            /// The decimal literal 0.1M holds exactly one tenth, which a double cannot represent.
            /// </summary>
            private decimal _stepOilPressure = 0.1M;
            private string _name = string.Empty;

            public TemplateEngine(string name)
            {
                _name = name;
            }

            public int getMinUpm()
            {
                return _minUpm;
            }

            public int getMaxUpm()
            {
                return _maxUpm;
            }

            public decimal getStepUpm()
            {
                return _stepUpm;
            }

            public int getMinOilPressure()
            {
                return _minOilPressure;
            }

            public int getMaxOilPressure()
            {
                return _maxOilPressure;
            }

            public decimal getStepOilPressure()
            {
                return _stepOilPressure;
            }

            public string getName()
            {
                return _name;
            }
        }

        /// <summary>
        /// Four default engine names, all with the same two ranges from TemplateEngine.
        /// </summary>
        public readonly static IList<TemplateEngine> Insert_Engines = new List<TemplateEngine> {
            new TemplateEngine("Volvo Penta 10PS"),
            new TemplateEngine("Volvo Penta 21PS"),
            new TemplateEngine("Einbaudiesel 18PS"),
            new TemplateEngine("AB Benzin 10PS")
        };

        /// <summary>
        /// Pairs a target database version with the SQL to apply; both fields are set only in the
        /// constructor.
        /// </summary>
        public class TemplateDBUpdateScript
        {
            private int _DBVersion;
            private string _script = string.Empty;

            public TemplateDBUpdateScript(int dbversion, string script)
            {
                _DBVersion = dbversion;
                _script = script;
            }

            public int getDBVersion()
            {
                return _DBVersion;
            }

            public string getScript()
            {
                return _script;
            }
        }
        
        /// <summary>
        /// Multi-statement purge. Child rows go first because their subqueries find targets through
        /// parent rows: sail, comment, engine-state and attachment rows before B100_Log, jobs
        /// before crew, everything else before B105_Trips. Logs deleted include those of Active = 0
        /// trips and those with Active = 0 themselves; Parent links to them are nulled first.
        /// Measurement tables then drop rows without a log, and refuels without a ship. Weather
        /// reports go when older than MIN(FromDZ) by more than 12 hours in whole hours: 13 h gives
        /// 46800 / 3600 = 13, deleted; 12 h 30 min gives 12, kept. With no trips the MIN is NULL
        /// and nothing goes.
        /// </summary>
        public const string CLEANUP_DATABASE = @"	DELETE FROM B106_Sails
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
    }
}
