/*
 * Defines the shared data model of the logbook database layer. It holds plain record types for
 * trips, log entries, ships, engines, crew, weather items, media and NMEA connections, plus the
 * enums that name integer codes, the unit conversion factors and the key strings of parameter and
 * configuration rows. Everything is nested in the def class, so callers write names such as
 * def.DV_Log or def.eLabelID. The records carry no database code of their own: they hold values
 * and offer display text through ToString, field-by-field Equals and a few helpers, such as
 * DV_Log.Merge, the DV_Trip motor-hour lookups and the LC_LogDetails unit formatters. Many enums
 * give several names to one number, so the integer values, not the names, are what must stay
 * stable.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Drawing;
using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Acts only as a container. It has no instance members, and every enum, record type, constant
    /// and key class below is nested in it. Renaming it therefore changes every qualified reference
    /// of the form def.Something throughout the program, while the values themselves stay the same.
    /// </summary>
    public class  def
    {
        /// <summary>
        /// Has two values, 0 and 1. DV_WFC_Content.Obligation carries it for each weather content
        /// row, and a default field holds 0, keine_Pflicht.
        /// </summary>
        public enum eObligation
        {
            keine_Pflicht = 0,
            Lesepflicht = 1,
        }
        /// <summary>
        /// Names the region of a weather report. The four real regions take 1 to 4 and Unknown
        /// takes 0. Every name in the second group is an alias that shares the number of the member
        /// it is set to, so Nord and NordOstsee are both 1. Converting a shared number back to a
        /// name may give either spelling, because C# does not define which alias Enum.ToString
        /// returns.
        /// </summary>
        public enum eWetterRevier
        {
            Unknown = 0,
            NordOstsee = 1,
            Mittelmeer = 2,
            Nordatlantik = 3,
            WestEurSeas = 4,
            // Names TripCon (038) uses: the DWD regions of its bulletin codes
            Nord = NordOstsee,
            /// <summary>
            /// Aliases do not follow the compass: West shares 2 with Mittelmeer, and Süd shares 4
            /// with WestEurSeas. Compare by value, not by the apparent direction in the name.
            /// </summary>
            West = Mittelmeer,
            Ost = Nordatlantik,
            Süd = WestEurSeas,
            /// <summary>
            /// Is a third name for 4, next to WestEurSeas and Süd. Supra below takes 5, the next
            /// number after the four regions, and stands for reports covering more than one of
            /// them.
            /// </summary>
            WestEuropSeasAtl = WestEurSeas,
            // bulletins for more than one region
            Supra = 5,
        }
        /// <summary>
        /// Has explicit values that do not follow declaration order: Berichte 1, Warnungen 2,
        /// Hinweise 3, Stationsmeldungen 4 and Sonstige -1. The aliases reuse those numbers.
        /// Situation 5 and TagesAussicht 6 extend the range, so a further kind needs another number
        /// that is still free, such as 7.
        /// </summary>
        public enum eWetterberichtstyp
        {
            Berichte = 1,
            Stationsmeldungen = 4,
            Warnungen = 2,
            Hinweise = 3,
            /// <summary>
            /// Is the only negative member. Casting an integer C# finds no name for, such as 9, to
            /// this enum succeeds without error and gives an unnamed value, not Sonstige, so a
            /// range check is needed where a fallback is wanted.
            /// </summary>
            Sonstige = -1,
            // Names TripCon (038) uses
            Vorhersage = Berichte,
            /// <summary>
            /// Report and Vorhersage are both 1 like Berichte. A switch statement may list only one
            /// of these names, because two case labels with the same constant value do not compile.
            /// </summary>
            Report = Berichte,
            Warnung = Warnungen,
            Warning = Warnungen,
            Hint = Hinweise,
            StationDaten = Stationsmeldungen,
            // bulletin kinds that have no value above
            Situation = 5,
            /// <summary>
            /// Is set to 6 explicitly, right after Situation 5. The names above it are aliases, so
            /// neither value collides with Berichte to Stationsmeldungen.
            /// </summary>
            TagesAussicht = 6,
        }
        /// <summary>
        /// Members take implicit values in declaration order: Unknown 0, FQEN55 1, FQEN50 2 and so
        /// on up to SMVX 20. Inserting a code anywhere but after SMVX shifts every later number,
        /// which changes the meaning of any integer already kept for a code. Append new codes and
        /// check them against BarogrammGet.
        /// </summary>
        public enum eWettercode
        {
            /// <summary>
            /// Is value 0, which is also what a default eWettercode field holds. A DV_WFC_Content
            /// whose Code was never set therefore reads as Unknown, and so does its alias NotFound.
            /// </summary>
            Unknown,
            FQEN55,
            FQEN50,
            FQEN51,
            FEBQ52,
            FEEN53,
            FQMM60,
            FEMM54,
            FQMM58,
            FQMM59,
            WODL45,
            SXEN40,
            SXMM41,
            FQEW57,
            FQNT56,
            NODL40,
            NOXX50,
            WWXX60,
            WOEN69,
            WOBQ61,
            /// <summary>
            /// Is the last code numbered by position, 20. BarogrammGet below is computed from it.
            /// </summary>
            SMVX,
            // Names TripCon (038) uses
            NotFound = Unknown,
            /// <summary>
            /// Is computed as SMVX + 1, which is 21 now. A new code placed between SMVX and the
            /// alias lines would also take 21 implicitly and share the number without any compiler
            /// warning, so a new code needs an explicit value or a place after this line.
            /// </summary>
            BarogrammGet = SMVX + 1,
        }

        /// <summary>
        /// Names the kind of content a DC_Weather item holds in ValueType. The real values are
        /// unknown 0, txt 1, image 2, opg 3 and url 4, and every later name is an alias of one of
        /// them. Different wordings for the same kind therefore give the same number, and only one
        /// name per number can appear as a case label in a switch.
        /// </summary>
        public enum eWeatherValueType
        {
            /// <summary>
            /// A default DC_Weather has ValueType 0, which is this member, until a caller sets the
            /// kind.
            /// </summary>
            unknown = 0,
            txt = 1,
            image = 2,
            /// <summary>
            /// OpenWeatherMap and Anker below share 3 with opg. Nothing in the value tells these
            /// names apart.
            /// </summary>
            opg = 3,
            url = 4,
            // Names TripCon (038) uses
            TextFilename = txt,
            /// <summary>
            /// Four text names, TextFilename, TextFaxfile, Nachricht and isTextTransmission, all
            /// equal txt, which is 1.
            /// </summary>
            TextFaxfile = txt,
            Nachricht = txt,
            isTextTransmission = txt,
            ImageFilename = image,
            Imagefile = image,
            Bild = image,
            isImageTransmission = image,
            isGrpxTransmission = image,
            OpenWeatherMap = opg,
            Anker = opg,
            Windfinder = url,
            Stamm = url,
            isLinkTransmission = url,
        }

        /// <summary>
        /// Manuell is 0, so a default oldDV_Value, or one read before anything set RecordType,
        /// counts as manually recorded. Automatisch 1 is the only other value.
        /// </summary>
        public enum oldeRecordType
        {
            Manuell = 0,
            Automatisch = 1
        }

        /// <summary>
        /// Holds one reading with a separate null flag, used by oldDV_Log and oldDV_EngineState.
        /// IsNull is a plain field, so a default instance has IsNull false and Value 0 and reads as
        /// a real zero until SetAllIsNullTrue or a caller marks it null.
        /// </summary>
        public struct oldDV_Value
        {
            public int ID;
            private double _Value;
            /// <summary>
            /// Is set back to false only by the Value setter; nothing clears it when another field
            /// changes. A caller can also set it to true after a write, to hide the stored number
            /// without erasing it.
            /// </summary>
            public bool IsNull;
            public DV_ParamValue Unit;
            public oldeRecordType RecordType;
            public DateTime EditDZ;
            public DateTime CreateDZ;

            /// <summary>
            /// Writing through this property is the only place where IsNull is cleared
            /// automatically. For example, setting Value to 12.5 on a reading marked null leaves
            /// Value 12.5 and IsNull false. Reading Value never checks IsNull, so callers must test
            /// the flag themselves before trusting the number.
            /// </summary>
            public double Value 
            { 
                get
                {
                    return this._Value;
                }

                set
                {
                    // Stores the number first and clears IsNull afterwards, so after any write the
                    // value and the flag agree, even on a reading that was marked null before.
                    this._Value = value;
                    this.IsNull = false;
                }

            }
        }

        /// <summary>
        /// Is a lookup row with an ID, a text and an active flag. ToString puts the flag first:
        /// Active true and Description "Under way" give "ON - Under way", and a null Description
        /// leaves the part after the dash empty.
        /// </summary>
        public class DC_Ais_NavStatus
        {   
            public int ID;
            public string Description;
            public bool Active;
            public override string ToString()
            {
                // Rückgabe der Beschreibung des Navigationsstatus
                return string.Format("{0} - {1}", Active ? "ON" : "OFF", Description);
            }
        }

        /// <summary>
        /// Is the log entry layout in which each numeric reading is an oldDV_Value struct; DV_Log
        /// uses class-based readings instead. Because the readings are struct fields, the helpers
        /// below can assign to one of their members in place, as in this.TripLog.RecordType. If any
        /// of those fields became a property, such an assignment would no longer compile, since a
        /// property returns a copy.
        /// </summary>
        public struct oldDV_Log
        {
            public int ID;
            public DV_Trip Trip;
            public DC_Person LogWriter;
            /// <summary>
            /// Like every oldDV_Value field here, it is part of the entry itself: copying an
            /// oldDV_Log copies all readings, and changing the copy leaves the original untouched.
            /// </summary>
            public oldDV_Value TripLog;
            public oldDV_Value WaterSpeed;
            public oldDV_Value GroundSpeed;
            public oldDV_Value Latitude;
            public oldDV_Value Longitude;
            public oldDV_Value MagneticCourse;
            public oldDV_Value GroundCourse;
            /// <summary>
            /// Holds the overall motor status next to the per-engine list below. Its default is
            /// eMotorStatus.NotDefined, which is 0.
            /// </summary>
            public eMotorStatus MotorStatus;
            /// <summary>
            /// Is a reference to a list, so copying the struct shares the list between the copies,
            /// unlike the oldDV_Value fields, which are copied.
            /// </summary>
            public List<oldDV_EngineState> EngineState;
            public DV_ParamValue LogEvent;
            public oldDV_Value AirPressure;
            public oldDV_Value AirTemp;
            public DV_ParamValue Clouds;
            public DV_ParamValue Precipitation;
            public DV_ParamValue Sight;
            public oldDV_Value WindTD;
            public oldDV_Value WindTS;
            public oldDV_Value WindQD;
            public oldDV_Value WindQS;
            public oldDV_Value Sea;
            public oldDV_Value DepthBelowSurface;
            public oldDV_Value WaterTemp;
            public eStatus Status;
            public int ParentID;
            public DateTime TripDZ;
            public DateTime CreateDZ;

            /// <summary>
            /// Sets RecordType to Manuell on every oldDV_Value field of the entry, from TripLog to
            /// WaterTemp, the four wind readings included. The engine states in EngineState and the
            /// DV_ParamValue fields such as Clouds or LogEvent are left as they are.
            /// </summary>
            public void SetAllRecordTypeManual()
            {
                this.TripLog.RecordType = oldeRecordType.Manuell;
                this.WaterSpeed.RecordType = oldeRecordType.Manuell;
                this.GroundSpeed.RecordType = oldeRecordType.Manuell;
                this.Latitude.RecordType = oldeRecordType.Manuell;
                this.Longitude.RecordType = oldeRecordType.Manuell;
                this.MagneticCourse.RecordType = oldeRecordType.Manuell;
                this.GroundCourse.RecordType = oldeRecordType.Manuell;
                this.AirPressure.RecordType = oldeRecordType.Manuell;
                this.AirTemp.RecordType = oldeRecordType.Manuell;
                this.WindTS.RecordType = oldeRecordType.Manuell;
                this.WindQS.RecordType = oldeRecordType.Manuell;
                this.WindTD.RecordType = oldeRecordType.Manuell;
                this.WindQD.RecordType = oldeRecordType.Manuell;
                this.Sea.RecordType = oldeRecordType.Manuell;
                this.DepthBelowSurface.RecordType = oldeRecordType.Manuell;
                this.WaterTemp.RecordType = oldeRecordType.Manuell;
            }

            /// <summary>
            /// Marks the same sixteen readings as null without touching their numbers. The old
            /// value stays in _Value, and only IsNull tells readers to ignore it until the next
            /// write through Value clears the flag. Engine states, parameter values and timestamps
            /// are not affected.
            /// </summary>
            public void SetAllIsNullTrue()
            {
                this.TripLog.IsNull = true;
                this.WaterSpeed.IsNull = true;
                this.GroundSpeed.IsNull = true;
                this.Latitude.IsNull = true;
                this.Longitude.IsNull = true;
                this.MagneticCourse.IsNull = true;
                this.GroundCourse.IsNull = true;
                this.AirPressure.IsNull = true;
                this.AirTemp.IsNull = true;
                this.WindTS.IsNull = true;
                this.WindQS.IsNull = true;
                this.WindTD.IsNull = true;
                this.WindQD.IsNull = true;
                this.Sea.IsNull = true;
                this.DepthBelowSurface.IsNull = true;
                this.WaterTemp.IsNull = true;
            }

            /// <summary>
            /// Gives no display text at all, so anything that shows the entry through ToString
            /// shows an empty string.
            /// </summary>
            public override string ToString()
            {
                return "";
            }

        }

        /// <summary>
        /// Has the same shape and display rule as DC_Ais_NavStatus: "ON - " or "OFF - " depending
        /// on Active, followed by Description.
        /// </summary>
        public class DC_Ais_Shiptype
        {
            public int ID;
            public string Description;
            public bool Active;

            public override string ToString()
            {
                return string.Format("{0} - {1}", Active ? "ON" : "OFF", Description);
            }
        }

        /// <summary>
        /// One nautical mile is exactly 1.852 km, so multiplying 10 nm by this factor gives 18.52
        /// km.
        /// </summary>
        public const double NmToKm = 1.852;
        /// <summary>
        /// Is the reciprocal of NmToKm, 1 / 1.852. Multiplying 18.52 km by it gives 10 nm, up to
        /// floating-point rounding.
        /// </summary>
        public const double KmToNm = 0.5399568034557235;
        /// <summary>
        /// A knot is one nautical mile per hour, so this factor equals NmToKm. For example, 6 kn
        /// times 1.852 gives 11.112 km/h.
        /// </summary>
        public const double KnToKmh = 1.852;
        /// <summary>
        /// Is the reciprocal of KnToKmh, so 11.112 km/h converts back to 6 kn, apart from the last
        /// binary digits.
        /// </summary>
        public const double KmhToKn = 0.5399568034557235;

        /// <summary>
        /// Takes implicit values 0 to 5 in declaration order. Each member name spells exactly the
        /// key string of a TConfig field: "Language" is the text of TConfig.Sprache, and
        /// LastSkipper, LastShip, CrewReportMainLanguage, CrewReportSubLanguage and DBVersion match
        /// field and text alike. Calling ToString on a member therefore yields that key, and
        /// renaming a member breaks the match.
        /// </summary>
        public enum eConfig
        {
            Language,
            LastSkipper,
            LastShip,
            CrewReportMainLanguage,
            CrewReportSubLanguage,
            DBVersion
        }


        /// <summary>
        /// Holds the settings of one serial NMEA input. ID, Portname, Baudrate and Description are
        /// auto-properties, while Active, EditDZ and CreateDZ are plain fields. Active starts as
        /// eActive.deleted, so a new instance counts as deleted until a caller sets another state.
        /// </summary>
        public  class DC_NMEA_SerialConnections : OBLEVIO.ISerialConnection
        {
            public int ID { get; set; }
            public string Portname { get; set; }
            public int Baudrate { get; set; }
            public string Description { get; set; }
            /// <summary>
            /// Is initialised to deleted, which is 0 and also what the field would hold without an
            /// initialiser; the explicit value only makes the starting state visible.
            /// </summary>
            public eActive Active = eActive.deleted;
            public DateTime EditDZ;
            public DateTime CreateDZ;

            /// <summary>
            /// Leaves every member at its default: null strings, zero numbers, DateTime.MinValue
            /// timestamps and Active deleted. Callers fill the members afterwards, one by one.
            /// </summary>
            public DC_NMEA_SerialConnections()
            {
            }

            /// <summary>
            /// Sets only port and baud rate. ID stays 0, Description null and Active deleted, so
            /// ToString falls back to the port text.
            /// </summary>
            public DC_NMEA_SerialConnections(string portname, int baudrate)
            {
                this.Portname = portname;
                this.Baudrate = baudrate;
            }

            /// <summary>
            /// Prefers the description. When Description is null or empty, the text is built from
            /// port and rate instead, so port COM3 at 4800 baud gives "COM3 (4800)", and a null
            /// Portname leaves the part before the bracket empty.
            /// </summary>
            public override string ToString()
            {
                string retVal;
                // IsNullOrEmpty treats null and "" alike, but a description made only of spaces
                // counts as set and is returned unchanged.
                if (string.IsNullOrEmpty(this.Description) == true)
                    retVal = string.Format("{0} ({1})", this.Portname, this.Baudrate);
                else
                    retVal = this.Description;
                return retVal;
            }
        }

        /// <summary>
        /// Is the TCP counterpart of the serial settings and holds an address and a port instead of
        /// port name and baud rate. Active again starts as deleted.
        /// </summary>
        public class DC_NMEA_TCPConnections : OBLEVIO.ITCPConnection
        {
            public int ID { get; set; }
            public string IPAddress { get; set; }
            public int Port { get; set; }
            public string Description { get; set; }
            /// <summary>
            /// Starts as deleted, so a TCP connection built by either constructor must be given
            /// another state before any code that filters on active entries will pick it up.
            /// </summary>
            public eActive Active = eActive.deleted;
            public DateTime EditDZ;
            public DateTime CreateDZ;

            public DC_NMEA_TCPConnections()
            {
            }

            /// <summary>
            /// Stores the address text exactly as passed, with no parsing or checking; an invalid
            /// host string is accepted here.
            /// </summary>
            public DC_NMEA_TCPConnections(string ipaddress, int port)
            {
                this.IPAddress = ipaddress;
                this.Port = port;
            }

            /// <summary>
            /// Description wins when it is set. Otherwise address and port are shown, so an address
            /// A and port 2000 give "TCP (A:2000)".
            /// </summary>
            public override string ToString()
            {
                string retVal;
                if (string.IsNullOrEmpty(this.Description) == true)
                    retVal = string.Format("TCP ({0}:{1})", this.IPAddress, this.Port);
                else
                    retVal = this.Description;
                return retVal;
            }

        }

        /// <summary>
        /// Holds UDP settings, which consist of a port only; no address is stored for this
        /// connection kind.
        /// </summary>
        public class DC_NMEA_UDPConnections : OBLEVIO.IUDPConnection
        {
            public int ID { get; set; }
            public int Port { get; set; }
            public string Description { get; set; }
            public eActive Active = eActive.deleted;
            public DateTime EditDZ;
            public DateTime CreateDZ;

            public DC_NMEA_UDPConnections()
            {
            }

            /// <summary>
            /// Sets only the port. Description stays null, so ToString shows the generated text
            /// until a description is given.
            /// </summary>
            public DC_NMEA_UDPConnections(int port)
            {
                this.Port = port;
            }

            public override string ToString()
            {
                string retVal;
                if (string.IsNullOrEmpty(this.Description) == true)
                    retVal = string.Format("UDP (0.0.0.0:{0})", this.Port);
                else
                    retVal = this.Description;
                return retVal;
            }
        }

        /// <summary>
        /// Marks the state of a row and is used by ships, engines, persons, cameras, connections,
        /// parameter values and more. Implicit values run deleted 0, active 1, inactive 2,
        /// invisible 3 and userhide 4. Running is set to 5 explicitly; left implicit after the
        /// alias Unused = deleted, it would become 1. Every later name is an alias of these six
        /// values.
        /// </summary>
        public enum eActive
        {
            /// <summary>
            /// Is value 0, so any eActive field without an initialiser, such as DC_Ship.Active or
            /// DC_Person.Active, reads as deleted on a new object.
            /// </summary>
            deleted,
            /// <summary>
            /// active
            /// </summary>
            active,
            /// <summary>
            /// inactive (system)
            /// </summary>
            inactive,
            /// <summary>
            /// invisible (extern)
            /// </summary>
            invisible,
            /// <summary>
            /// userhide
            /// </summary>
            userhide,
            /// <summary>
            /// unused parameter value (as deleted)
            /// </summary>
            Unused = deleted,
            /// <summary>
            /// copy of a ship's engine for a running trip
            /// </summary>
            Running = 5,
            // Names TripCon (038) uses
            isActive = active,
            /// <summary>
            /// Like isActive, Activated and the spellings below, it is only another name for
            /// active, 1.
            /// </summary>
            IS_ACTIVE = active,
            Activated = active,
            activ = active,
            aktiv = active,
            istaktiv = active,
            /// <summary>
            /// True and Ja are enum names for active, 1, not booleans, and they do not convert to
            /// bool.
            /// </summary>
            True = active,
            Ja = active,
            isInactive = inactive,
            /// <summary>
            /// Nein maps to inactive, 2, not to deleted, 0; code that treats "no" as removed must
            /// use deleted instead.
            /// </summary>
            Nein = inactive,
            /// <summary>
            /// Hidden, Fix, BeimStart and autologpersonOnly all share 3 with invisible, so the
            /// stored number cannot say which of these meanings was intended.
            /// </summary>
            Hidden = invisible,
            Fix = invisible,
            BeimStart = invisible,
            autologpersonOnly = invisible,
        }

       

        /// <summary>
        /// Pairs a label number with its text. Equals compares both parts, LabelID as a number and
        /// Label with string.Equals.
        /// </summary>
        public struct DV_Translation
        {
            public int LabelID;
            public string Label;

            /// <summary>
            /// Accepts only a boxed DV_Translation; null or any other type gives false.
            /// string.Equals compares ordinally, so "Knoten" and "knoten" count as different
            /// labels.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_Translation)
                {
                    DV_Translation left = (DV_Translation)obj;
                    retValue &= this.LabelID.Equals(left.LabelID);
                    retValue &= this.Label.Equals(left.Label);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Holds ship details for a fuel report in private fields behind get and set method pairs
        /// rather than properties. The defaults are a sailing drive, an empty ship name and an
        /// empty engine text.
        /// </summary>
        public class DC_FuelReportShipInfo
        {
            /// <summary>
            /// Defaults to Segel, so a report built without calling setTypeOfDrive describes a
            /// sailing ship.
            /// </summary>
            private eDriveType TypeOfDrive = eDriveType.Segel;
            private string Shipname = string.Empty;
            private string Engine = string.Empty;

            public DC_FuelReportShipInfo()
            {
            }

            /// <summary>
            /// The get and set pair is the only access to the name. A null passed to setShipname is
            /// stored as given and replaces the empty default.
            /// </summary>
            public string getShipname() { return this.Shipname; }
            public void setShipname(string value) { this.Shipname = value; }

            public string getEngine() { return this.Engine; }
            public void setEngine(string value) { this.Engine = value; }

            public eDriveType getTypeOfDrive() { return this.TypeOfDrive; }
            public void setTypeOfDrive(eDriveType value) { this.TypeOfDrive = value; }
            /// <summary>
            /// Maps a raw number onto the two drive kinds. Only 2 gives Motor, matching
            /// eDriveType.Motor and eAntriebsArt.Motor; every other number, including 3 and 4 from
            /// eAntriebsArt, gives Segel.
            /// </summary>
            public void setTypeOfDrive(int value) 
            {
                if (value == 2) TypeOfDrive = eDriveType.Motor;
                else TypeOfDrive = eDriveType.Segel;
            }

        }

        /// <summary>
        /// Has three distinct values, 0, 7 and 9. All the later names are aliases that share them.
        /// </summary>
        public enum eAKInstallerLanguage
        {
            /// <summary>
            /// Is 0, the value of any unset field of this type, and also of its alias Undefined.
            /// </summary>
            _Default = 0,
            German = 7,
            English = 9,
            // Names TripCon (038) uses
            Undefined = _Default,
            Deutsch = German,
            AK_German = German,
            GB = English,
            AK_English = English,
        }

        /// <summary>
        /// Names the drive kind in DC_Ship.TypeOfDrive. Segel 1 and Motor 2 carry the same numbers
        /// as in eDriveType, so a cast between the two enums keeps these kinds. Ruder 3 and
        /// Mischantrieb 4 exist only here and have no eDriveType name.
        /// </summary>
        public enum eAntriebsArt
        {
            /// <summary>
            /// Is 1; a default DC_Ship holds 0, which is none of the named kinds here.
            /// </summary>
            Segel = 1,
            Motor = 2,
            // Names TripCon (038) uses
            Segelschiff = Segel,
            Sailvessel = Segel,
            reiner_Segler = Segel,
            SegelMomentor = Segel,
            Motorschiff = Motor,
            Motorvessel = Motor,
            reiner_Motorer = Motor,
            SementjeMotor = Motor,
            // drive kinds that have no value above
            Ruder = 3,
            /// <summary>
            /// DC_Ship.ToString prints the "SY " prefix for Ruder and Mischantrieb as well, because
            /// it checks only for Motor.
            /// </summary>
            Mischantrieb = 4,
        }

        /// <summary>
        /// Holds the drive type used by the fuel report, TDrive and DV_TripDetails. Only 1 and 2
        /// are defined; Transmission and Diesel are aliases of them.
        /// </summary>
        public enum eDriveType
        {
            Segel = 1,
            Motor = 2,
            // Names TripCon (038) uses
            Transmission = Segel,
            /// <summary>
            /// Shares 2 with Motor, so a drive stored as Diesel reads back as Motor.
            /// </summary>
            Diesel = Motor,
        }

        /// <summary>
        /// Is a row of the drive table in a leg report. Equals compares all four fields, the
        /// strings with string.Equals.
        /// </summary>
        public struct DV_LegReportAntrieb
        {
            public int LogID;
            public string Header;
            public int Anzeigen;
            public string Status;

            /// <summary>
            /// Returns false for null and for any type other than DV_LegReportAntrieb. The first
            /// mismatch leaves retValue false, because &amp;= can only keep or clear it.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_LegReportAntrieb)
                {
                    DV_LegReportAntrieb left = (DV_LegReportAntrieb)obj;
                    retValue &= this.LogID.Equals(left.LogID);
                    retValue &= this.Header.Equals(left.Header);
                    retValue &= this.Anzeigen.Equals(left.Anzeigen);
                    retValue &= this.Status.Equals(left.Status);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

        }

        /// <summary>
        /// Holds ship details for the crew report, including the picture as raw bytes.
        /// </summary>
        public struct DV_CrewReportShipInfo
        {
            public string Shipname;
            public string FlagOf;
            public string PortOfRegistry;
            /// <summary>
            /// The byte array is held by reference, so copying the struct shares the same array
            /// between the copies.
            /// </summary>
            public byte[] Picture;

            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_CrewReportShipInfo)
                {
                    DV_CrewReportShipInfo left = (DV_CrewReportShipInfo)obj;
                    retValue &= this.Shipname.Equals(left.Shipname);
                    retValue &= this.FlagOf.Equals(left.FlagOf);
                    retValue &= this.PortOfRegistry.Equals(left.PortOfRegistry);
                    retValue &= this.Picture.Equals(left.Picture);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a crew row of a table report. Equals covers ID, the names, Job and Index but not
        /// Email or Picture, so two rows differing only there compare as equal.
        /// </summary>
        public struct DV_TableReportCrewInfo
        {
            public int ID;
            public string Lastname;
            public string Firstname;
            public string Job;
            public int Index;
            public string Email;
            public byte[] Picture;

            /// <summary>
            /// Checks the type first, so comparing with a DV_CrewInfo or a string gives false even
            /// when the names match.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_TableReportCrewInfo)
                {
                    DV_TableReportCrewInfo left = (DV_TableReportCrewInfo)obj;
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.Lastname.Equals(left.Lastname);
                    retValue &= this.Firstname.Equals(left.Firstname);
                    retValue &= this.Job.Equals(left.Job);
                    retValue &= this.Index.Equals(left.Index);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a sail row of a table report with its state and display text.
        /// </summary>
        public struct DV_TableReportSails
        {
            public int ID;
            public string SegelStatus;
            public string Anzeigen;

            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_TableReportSails)
                {
                    DV_TableReportSails left = (DV_TableReportSails)obj;
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.SegelStatus.Equals(left.SegelStatus);
                    retValue &= this.Anzeigen.Equals(left.Anzeigen);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }
        /// <summary>
        /// Holds crew details for the crew report, identity data and job sort order included.
        /// </summary>
        public struct DV_CrewInfo
        {
            public string Lastname;
            public string Firstname;
            public string Job;
            public DateTime Birthday;
            public string PlaceOfBirth;
            public string Nationality;
            public string PassportNr;
            public int Jobsort;

            /// <summary>
            /// Compares all eight fields, the birthday included; the strings are compared with
            /// string.Equals.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_CrewInfo)
                {
                    DV_CrewInfo left = (DV_CrewInfo)obj;
                    retValue &= this.Lastname.Equals(left.Lastname);
                    retValue &= this.Firstname.Equals(left.Firstname);
                    retValue &= this.Job.Equals(left.Job);
                    retValue &= this.Birthday.Equals(left.Birthday);
                    retValue &= this.PlaceOfBirth.Equals(left.PlaceOfBirth);
                    retValue &= this.Nationality.Equals(left.Nationality);
                    retValue &= this.PassportNr.Equals(left.PassportNr);
                    retValue &= this.Jobsort.Equals(left.Jobsort);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a generic configuration row with a name, a comment, a type number and one slot per
        /// kind of value. ToString shows only Name.
        /// </summary>
        public struct DV_Config
        {
            public int ID;
            public string Name;
            public string Comment;
            public int Type;
            public int I;
            public double F;
            public string S;
            public DateTime D;
            public byte[] B;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            
            /// <summary>
            /// A null Name gives null here; lists that display the row through ToString then show
            /// nothing for it.
            /// </summary>
            public override string ToString()
            {
                return this.Name;
            }

            /// <summary>
            /// Compares every field including CreateDZ and EditDZ, so the same setting read at two
            /// different edit times is not equal.
            /// </summary>
            public override bool Equals(object obj)
            {
                 bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DV_Config)
                {
                    DV_Config left = (DV_Config)obj;
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.Name.Equals(left.Name);
                    retValue &= this.Comment.Equals(left.Comment);
                    retValue &= this.Type.Equals(left.Type);
                    retValue &= this.I.Equals(left.I);
                    retValue &= this.F.Equals(left.F);
                    retValue &= this.S.Equals(left.S);
                    retValue &= this.D.Equals(left.D);
                    retValue &= this.B.Equals(left.B);
                    retValue &= this.CreateDZ.Equals(left.CreateDZ);
                    retValue &= this.EditDZ.Equals(left.EditDZ);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Holds a range with a step, used by DC_Engine for the rev counter and the oil pressure.
        /// Mini and Maxi are whole numbers, while Step is a decimal.
        /// </summary>
        public class DC_MiniMaxi
        {
            public int ID;
            public int Mini;
            public int Maxi;
            /// <summary>
            /// Being a decimal, Step keeps a value such as 0.1 exact.
            /// </summary>
            public decimal Step;
            public DateTime CreateDZ;
            public DateTime EditDZ;


            /// <summary>
            /// Rounds Step to two places with Math.Round's default mode, which sends halves to the
            /// even digit. For example, Mini 1000, Maxi 3000 and Step 0.125 give "1000 - 3000 Step
            /// 0.12". Numbers are formatted in the current culture.
            /// </summary>
            public override string ToString()
            {
                return this.Mini.ToString() + " - " + 
                        this.Maxi.ToString() + " Step " + 
                        Math.Round(this.Step,2).ToString();
            }

            /// <summary>
            /// Compares ID, both limits, the step and both timestamps; Step compares as a decimal,
            /// so 0.5 and 0.50 are equal.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                if (obj is DC_MiniMaxi)
                {
                    DC_MiniMaxi left = (DC_MiniMaxi)obj;

                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.Mini.Equals(left.Mini);
                    retValue &= this.Maxi.Equals(left.Maxi);
                    retValue &= this.Step.Equals(left.Step);
                    retValue &= this.CreateDZ.Equals(left.CreateDZ);
                    retValue &= this.EditDZ.Equals(left.EditDZ);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// DebuggerDisplay only changes how the debugger shows an instance, as its name and number.
        /// Serializable marks the class for serializers that look for that attribute.
        /// </summary>
        [System.Diagnostics.DebuggerDisplay("Schiffsname = {ShipName}, Nummer = {Number}")]
        [Serializable()]
        public class DC_Ship
        {
            public int ID;
            public string ShipName;
            public string Number;
            public string ShipType;
            public string FlagOf;
            public string PortOfRegistry;
            public string CallSign;
            public string MMSI;
            /// <summary>
            /// Uses eAntriebsArt rather than eDriveType, so a ship can also be Ruder or
            /// Mischantrieb. A new ship holds 0, which is none of the named kinds, and ToString
            /// shows it as "SY ".
            /// </summary>
            public eAntriebsArt TypeOfDrive;
            public double LoA;
            public double WoA;
            public double PassHeight;
            public string Keeltype;
            public double Draft_Max;
            public decimal Displace;
            public decimal TransInstDepth;
            public decimal CorrFactLog;
            /// <summary>
            /// Has no initialiser, so a new DC_Ship starts as eActive.deleted, 0, until a caller
            /// sets it.
            /// </summary>
            public eActive Active;
            public DateTime EditDZ;
            public DateTime CreateDZ;
            /// <summary>
            /// Starts as an empty list, so a new ship never has null engines. Equals reads Count on
            /// both sides and relies on this.
            /// </summary>
            public List<DV_ShipEngine> Engines = new List<DV_ShipEngine>();

            /// <summary>
            /// Adds "MY " only for eAntriebsArt.Motor; Segel, Ruder, Mischantrieb and an unset 0
            /// get "SY ". A motor ship named Aurora shows as "MY Aurora".
            /// </summary>
            public override string ToString()
            {
                if (this.TypeOfDrive.Equals(eAntriebsArt.Motor))
                    return "MY " + this.ShipName;
                else
                    return "SY " + this.ShipName;
            }

            /// <summary>
            /// Compares every scalar field first, then the engine lists. The counts must match
            /// before the engines are compared pairwise by index, so the same engines in another
            /// order make two ships unequal. Each DV_ShipEngine uses the default struct Equals,
            /// which compares its fields, and for the Engine member that means the DC_Engine
            /// reference itself.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                    return false;
                // The as-cast also lets a subclass of DC_Ship through; null and any other type end
                // in false.
                DC_Ship ship = obj as DC_Ship;
                if(ship != null)
                {
                    bool retValue = true;
                    retValue &= this.ID.Equals(ship.ID);
                    retValue &= this.ShipName.Equals(ship.ShipName);
                    retValue &= this.Number.Equals(ship.Number);
                    retValue &= this.ShipType.Equals(ship.ShipType);
                    retValue &= this.FlagOf.Equals(ship.FlagOf);
                    retValue &= this.PortOfRegistry.Equals(ship.PortOfRegistry);
                    retValue &= this.CallSign.Equals(ship.CallSign);
                    retValue &= this.MMSI.Equals(ship.MMSI);
                    retValue &= this.TypeOfDrive.Equals(ship.TypeOfDrive);
                    retValue &= this.LoA.Equals(ship.LoA);
                    retValue &= this.WoA.Equals(ship.WoA);
                    retValue &= this.PassHeight.Equals(ship.PassHeight);
                    retValue &= this.Keeltype.Equals(ship.Keeltype);
                    retValue &= this.Draft_Max.Equals(ship.Draft_Max);
                    retValue &= this.Displace.Equals(ship.Displace);
                    retValue &= this.TransInstDepth.Equals(ship.TransInstDepth);
                    retValue &= this.CorrFactLog.Equals(ship.CorrFactLog);
                    retValue &= this.Active.Equals(ship.Active);
                    retValue &= this.CreateDZ.Equals(ship.CreateDZ);
                    retValue &= this.EditDZ.Equals(ship.EditDZ);
                    // The count comparison comes before the loop, so the loop can index both lists
                    // with the same i without running past either end.
                    retValue &= this.Engines.Count.Equals(ship.Engines.Count);

                    // The loop runs only while everything so far matched. Once any earlier field
                    // or the count differs, the result is already false and the engines are not
                    // read.
                    if(retValue)
                    {
                        for(int i = 0; i < this.Engines.Count; i++)
                        {
                            DV_ShipEngine left = this.Engines[i];
                            DV_ShipEngine right = ship.Engines[i];
                            retValue &= left.Equals(right);
                        }

                    }

                    return retValue;
                }
                return false;
            }

            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Holds the numbers of display texts, looked up by value. DV_ParamValue.LabelID holds one,
        /// and DV_Translation carries the number as an int. Explicit values are grouped in ranges:
        /// small numbers for units and core labels, 10000 and up for buttons and common words,
        /// about 48000 to 76364 for the texts of single forms and reports, 80000 and up for further
        /// labels, and 100000 and up for user entries. C# silently accepts two members with the
        /// same number, so a new entry must be checked for a free value by hand.
        /// </summary>
        public enum eLabelID
        {
            /// <summary>
            /// Is the lowest int value, -2147483648, far below every real label number, so it can
            /// never match a stored label.
            /// </summary>
            _Invalid = -2147483648,

            /// <summary>
            /// Language names take 0 to 3. Language itself is 0, the value of any unset eLabelID
            /// field, so a DV_ParamValue whose LabelID was never set reads as Language.
            /// </summary>
            Language = 0,
            Language_German = 1,
            Language_English = 2,
            Language_Croatian = 3,

            /// <summary>
            /// NoValue is 27, a number outside the unit and label groups around it.
            /// </summary>
            NoValue = 27,
            ///Used in table t_Translation
            Label_Depth_Keel = 2501,
            /// <summary>
            /// The depth sub-labels 2501 to 2503 sit under the depth group 250, next to the depth
            /// units 251 to 253. A sub-label's number is the group number times ten plus a digit.
            /// </summary>
            Label_Depth_Surface = 2502,
            Label_Depth_Transducer = 2503,

            /// <summary>
            /// Units sit just above their group number: 251 to 253 for depth, 111 and 112 under
            /// speed 110, 141 to 144 under wind speed 140, and 131 and 132 under temperature 130.
            /// </summary>
            Unit_Depth_Meter = 251,
            Unit_Depth_Feet = 252,
            Unit_Depth_Faden = 253,

            /// <summary>
            /// Speed is group 110, with sub-labels 1101 for ground and 1102 for water speed,
            /// following the times-ten rule, and the units 111 and 112.
            /// </summary>
            Label_Speed = 110,
            Label_Speed_Ground = 1101,
            Label_Speed_Water = 1102,
            Unit_Speed_kmh = 111,
            Unit_Speed_kn = 112,

            /// <summary>
            /// Wind speed is group 140. Its sub-labels 1401 and 1402 are apparent and true wind,
            /// and its units run from 141, Beaufort, to 144, knots.
            /// </summary>
            Label_WindSpeed = 140,
            Label_Wind_Scheinbar = 1401,
            Label_Wind_Wahr = 1402,
            Unit_WindSpeed_bft = 141,
            Unit_WindSpeed_ms = 142,
            Unit_WindSpeed_kmh = 143,
            Unit_WindSpeed_kn = 144,

            /// <summary>
            /// Course labels 2601 and 2602 sit under 260, the same times-ten pattern as depth and
            /// wind.
            /// </summary>
            Label_Kurs_Miss = 2601,
            Label_Kurs_Recht = 2602,

            /// <summary>
            /// The air pressure units take 121 to 123, under a group number 120 that has no name
            /// here.
            /// </summary>
            Unit_Luftdruck_hPa = 121,
            Unit_Luftdruck_mBar = 122,
            Unit_Luftdruck_Torr = 123,

            /// <summary>
            /// Temperature is group 130, with the units 131 for Celsius and 132 for Fahrenheit.
            /// </summary>
            Label_Temperatur = 130,
            Unit_Temperatur_C = 131,
            Unit_Temperatur_F = 132,
            /// <summary>
            /// Separate temperature labels at 306 and 307, apart from the units 131 and 132.
            /// LC_LogDetails converts only when given Unit_Temperatur_F, 132, not this label.
            /// </summary>
            Label_Temperatur_C = 306,
            Label_Temperatur_F = 307,

            /// <summary>
            /// Has the same value as Unit_m further down, so both names denote a single label, 151.
            /// </summary>
            Unit_Seegang_m = 151,

            // ##################### Navigations Daten ##############################
            Unit_Distance_km = 101,
            /// <summary>
            /// The distance units are 101 for km and 102 for nautical miles.
            /// LC_LogDetails.getFormattedDistance converts only for 101.
            /// </summary>
            Unit_Distance_nm = 102,

            /// <summary>
            /// eMotorStatus.off and on take these two numbers, 11 and 12, so an engine status value
            /// doubles as the label number of its text.
            /// </summary>
            Label_Motor_Aus = 11,
            Label_Motor_Ein = 12,
            /// <summary>
            /// The position labels are 21 and 22; the hemisphere letters follow at 23 to 26.
            /// </summary>
            Label_Pos_Latitude = 21,
            Label_Pos_Longitude = 22,
            /// <summary>
            /// N and S come at 23 and 24, E and W at 25 and 26, one number per hemisphere sign.
            /// </summary>
            Unit_Pos_Lat_N = 23,
            Unit_Pos_Lat_S = 24,
            Unit_Pos_Lon_E = 25,
            Unit_Pos_Lon_W = 26,

            // ##################### TripDetails ####################################
            Label_Antrieb_Gros = 31,
            /// <summary>
            /// The drive labels are 31 for the mainsail, 32 for the headsail and 33 for the engine.
            /// The SailType_ and _Dim_Names_ aliases further down point at them.
            /// </summary>
            Label_Antrieb_Vor = 32,
            Label_Antrieb_Motor = 33,
            /// <summary>
            /// Sail states 41 to 45 run from fully set through three reefs to taken in. The aliases
            /// Einheiten_100 to Einheiten_0 further down map percentages onto them: 100 to 41, 75
            /// to 42, 50 to 43, 25 to 44 and 0 to 45.
            /// </summary>
            Label_Sail_VollGesetzt = 41,
            Label_Sail_Reff1 = 42,
            Label_Sail_Reff2 = 43,
            Label_Sail_Reff3 = 44,
            Label_Sail_eingeholt = 45,
            /// <summary>
            /// Gesetzt 48 and NichtGesetzt 49 are a plain set or not-set pair, separate from the
            /// stepped states 41 to 45.
            /// </summary>
            Label_Sail_Gesetzt = 48,
            Label_Sail_NichtGesetzt = 49,

            
            // ############## Status-Angabe beim Konfigurieren##############
            // ############## der letzten Fahrt         ####################
            Unit_Tank_ltr = 271,
            /// <summary>
            /// The tank units are 271 for litres and 272 for ampere hours. The short units Unit_ltr
            /// and Unit_Ah further down are different numbers, 10501 and 10502.
            /// </summary>
            Unit_Tank_Ah = 272,
            /// <summary>
            /// The tank kinds 211 to 213 sit under the tank group Label__Tanks 210, and the battery
            /// kinds 217 and 218 under Label__Stromversorgung 216.
            /// </summary>
            Label_Tanks_Water = 211,
            Label_Tanks_Feces = 212,
            Label_Tanks_Fuel = 213,
            Label_Strom_Starter = 217,
            Label_Strom_Service = 218,

            // ############## Motor Daten ##################
            Label_OilPressure = 264,
            /// <summary>
            /// Each engine reading is followed by its unit: oil pressure 264 with bar 265, rev
            /// count 267 with revolutions per minute 268.
            /// </summary>
            Unit_OilPressure_Bar = 265,
            Label_RevCount = 267,
            Unit_RevCount_Umin = 268,

            // ############## Antrieb      ##################
            Label_Reff_None = 291,
            /// <summary>
            /// Reef kinds: 291 none, 292 slab reef and 293 roller reef. Many aliases further down,
            /// such as Bindereff, Rollreff and keine, point at these three.
            /// </summary>
            Label_Reff_Binde = 292,
            Label_Reff_Roll = 293,

            /// <summary>
            /// Local time is 300 and UTC is 301.
            /// </summary>
            Label_Time_Local = 300,
            Label_Time_UTC = 301,

            // ############## Revier  ##################
            Label__Binnenrevier = 330,
            /// <summary>
            /// Inland waters take 330 and sea areas 340; the _Par_Binnenrevier and _Par_Seerevier
            /// aliases point here.
            /// </summary>
            Label__Seerevier = 340,

            /// <summary>
            /// Double-underscore names are the headings of parameter groups, such as log event 230
            /// and cloud cover 70. The _Par_ and _neu_Par_ aliases further down point at them.
            /// </summary>
            Label__LogEvent = 230,
            Label__Bewoelkung = 70,
            Label__Niederschlag = 80,
            Label__Sicht = 90,
            Label__Dienst = 170,
            Label__Antrieb = 302,
            Label__Schiffsausstattung = 303,
            Label__NewEntry = 305,
            /// <summary>
            /// Tanks 210 and power supply 216 are headings whose kinds are numbered just above
            /// them, 211 to 213 and 217 to 218.
            /// </summary>
            Label__Tanks = 210,
            Label__Stromversorgung = 216,


            /// <summary>
            /// Log event labels take 231 to 248 and 320 to 322. eLogEvent uses the same numbers for
            /// its automatic kinds, so eLogEvent.Intervall is 231.
            /// </summary>
            Label_LogEvent_Intervall = 231,
            Label_LogEvent_MOBAlarm = 232,
            /// <summary>
            /// The man-overboard states take 320 to 322, after the alarm label 232, and have no
            /// eLogEvent member.
            /// </summary>
            Label_LogEvent_MOBEnabled = 320,
            Label_LogEvent_MOBDisabled = 321,
            Label_LogEvent_MOBConfirmed = 322,
            Label_LogEvent_GroundSpeed = 233,
            Label_LogEvent_WaterSpeed = 234,
            Label_LogEvent_SpeedDelay = 235,
            Label_LogEvent_Wassertiefe = 236,
            Label_LogEvent_Kurswechsel = 238,
            Label_LogEvent_RemoteEntry = 239,
            Label_LogEvent_Routineeintrag = 244,
            Label_LogEvent_Distanz = 245,
            Label_LogEvent_Dienstwechsel = 247,
            Label_LogEvent_Etappenstart = 248,
            /// <summary>
            /// Helmsman is 171, just above the duty group Label__Dienst 170. Job_Skipper, NraTn and
            /// _171_SysJobSKIPPER all point at it.
            /// </summary>
            Label_Job_Steuermann = 171,

            /// <summary>
            /// The report names are 311, 312 and 314 to 316; 313 has no name. The aliases _311 to
            /// _316 further down carry the same numbers.
            /// </summary>
            Report_Etappenbericht = 311,
            Report_Fahrtenbuch = 312,
            Report_Toernuebersicht = 314,
            Report_Toernbericht = 315,
            Report_Einzelbericht = 316,

            /// <summary>
            /// Has one name for each number from 355 to 512, each suffix equal to its value.
            /// </summary>
            Label_355 = 355,
            Label_356 = 356,
            Label_357 = 357,
            Label_358 = 358,
            Label_359 = 359,
            Label_360 = 360,
            Label_361 = 361,
            Label_362 = 362,
            Label_363 = 363,
            Label_364 = 364,
            Label_365 = 365,
            Label_366 = 366,
            Label_367 = 367,
            Label_368 = 368,
            Label_369 = 369,
            Label_370 = 370,
            Label_371 = 371,
            Label_372 = 372,
            Label_373 = 373,
            Label_374 = 374,
            Label_375 = 375,
            Label_376 = 376,
            Label_377 = 377,
            Label_378 = 378,
            Label_379 = 379,
            Label_380 = 380,
            Label_381 = 381,
            Label_382 = 382,
            Label_383 = 383,
            Label_384 = 384,
            Label_385 = 385,
            Label_386 = 386,
            Label_387 = 387,
            Label_388 = 388,
            Label_389 = 389,
            Label_390 = 390,
            Label_391 = 391,
            Label_392 = 392,
            Label_393 = 393,
            Label_394 = 394,
            Label_395 = 395,
            Label_396 = 396,
            Label_397 = 397,
            Label_398 = 398,
            Label_399 = 399,
            Label_400 = 400,
            Label_401 = 401,
            Label_402 = 402,
            Label_403 = 403,
            Label_404 = 404,
            Label_405 = 405,
            Label_406 = 406,
            Label_407 = 407,
            Label_408 = 408,
            Label_409 = 409,
            Label_410 = 410,
            Label_411 = 411,
            Label_412 = 412,
            Label_413 = 413,
            Label_414 = 414,
            Label_415 = 415,
            Label_416 = 416,
            Label_417 = 417,
            Label_418 = 418,
            Label_419 = 419,
            Label_420 = 420,
            Label_421 = 421,
            Label_422 = 422,
            Label_423 = 423,
            Label_424 = 424,
            Label_425 = 425,
            Label_426 = 426,
            Label_427 = 427,
            Label_428 = 428,
            Label_429 = 429,
            Label_430 = 430,
            Label_431 = 431,
            Label_432 = 432,
            Label_433 = 433,
            Label_434 = 434,
            Label_435 = 435,
            Label_436 = 436,
            Label_437 = 437,
            Label_438 = 438,
            Label_439 = 439,
            Label_440 = 440,
            Label_441 = 441,
            Label_442 = 442,
            Label_443 = 443,
            Label_444 = 444,
            Label_445 = 445,
            Label_446 = 446,
            Label_447 = 447,
            Label_448 = 448,
            Label_449 = 449,
            Label_450 = 450,
            Label_451 = 451,
            Label_452 = 452,
            Label_453 = 453,
            Label_454 = 454,
            Label_455 = 455,
            Label_456 = 456,
            Label_457 = 457,
            Label_458 = 458,
            Label_459 = 459,
            Label_460 = 460,
            Label_461 = 461,
            Label_462 = 462,
            Label_463 = 463,
            Label_464 = 464,
            Label_465 = 465,
            Label_466 = 466,
            Label_467 = 467,
            Label_468 = 468,
            Label_469 = 469,
            Label_470 = 470,
            Label_471 = 471,
            Label_472 = 472,
            Label_473 = 473,
            Label_474 = 474,
            Label_475 = 475,
            Label_476 = 476,
            Label_477 = 477,
            Label_478 = 478,
            Label_479 = 479,
            Label_480 = 480,
            Label_481 = 481,
            Label_482 = 482,
            Label_483 = 483,
            Label_484 = 484,
            Label_485 = 485,
            Label_486 = 486,
            Label_487 = 487,
            Label_488 = 488,
            Label_489 = 489,
            Label_490 = 490,
            Label_491 = 491,
            Label_492 = 492,
            Label_493 = 493,
            Label_494 = 494,
            Label_495 = 495,
            Label_496 = 496,
            Label_497 = 497,
            Label_498 = 498,
            Label_499 = 499,
            Label_500 = 500,
            Label_501 = 501,
            Label_502 = 502,
            Label_503 = 503,
            Label_504 = 504,
            Label_505 = 505,
            Label_506 = 506,
            Label_507 = 507,
            Label_508 = 508,
            Label_509 = 509,
            Label_510 = 510,
            Label_511 = 511,
            Label_512 = 512,

            /// <summary>
            /// Button captions take 10000 to 10009. Many aliases further down, such as OK, Cancel,
            /// lid_Ok and Str_Cancel, lead back to these numbers.
            /// </summary>
            Button_OK = 10000,
            Button_Yes = 10001,
            Button_No = 10002,
            Button_Cancel = 10003,
            Button_Add = 10004,
            Button_Delete = 10005,
            Button_CreateReport = 10006,
            Button_Save = 10007,
            Button_Accept = 10008,
            Button_Print = 10009,

            /// <summary>
            /// Short unit texts take 10500 and up. DC_HoursOfMotoring.ToString appends the text of
            /// Unit_h, 10500.
            /// </summary>
            Unit_h = 10500,
            Unit_ltr = 10501,
            Unit_Ah = 10502,
            /// <summary>
            /// Unit_m is the exception in this run: it reuses 151, the number of Unit_Seegang_m,
            /// instead of a 105xx value.
            /// </summary>
            Unit_m = 151,
            Unit_t = 10503,
            Unit_Hz = 10504,
            Unit_s = 10505,
            Unit_kns = 10506,

            /// <summary>
            /// Yacht type prefixes at 10600 and 10601. DC_Ship.ToString writes its "MY " and "SY "
            /// prefixes as fixed text and does not use these.
            /// </summary>
            YachtType_MY = 10600,
            YachtType_SY = 10601,

            /// <summary>
            /// Errors and status messages start at 10700 and 10750; the aliases Value_10700 and
            /// Value_10750 point here.
            /// </summary>
            Error_FileNotFound = 10700,
            Error_ImpossibleInLite = 10701,
            CreatingReport = 10750,
            PDFApplicationMissing = 10751,
            FTPUpload = 10752,
            OLImport = 10753,

            /// <summary>
            /// The value is 47999 plus the suffix, so CrewReport_0010 is 48009 and CrewReport_0017
            /// is 48016.
            /// </summary>
            CrewReport_0001 = 48000,
            CrewReport_0002 = 48001,
            CrewReport_0003 = 48002,
            CrewReport_0004 = 48003,
            CrewReport_0005 = 48004,
            CrewReport_0006 = 48005,
            CrewReport_0007 = 48006,
            CrewReport_0008 = 48007,
            CrewReport_0009 = 48008,
            CrewReport_0010 = 48009,
            CrewReport_0011 = 48010,
            CrewReport_0012 = 48011,
            CrewReport_0013 = 48012,
            CrewReport_0014 = 48013,
            CrewReport_0015 = 48014,
            CrewReport_0016 = 48015,
            CrewReport_0017 = 48016,

            /// <summary>
            /// File type names take 49900 to 49909; 49902 and 49908 have no name.
            /// </summary>
            Filetype_JPG = 49900,
            Filetype_BMP = 49901,
            Filetype_BIN = 49903,
            Filetype_TXT = 49904,
            Filetype_TIF = 49905,
            Filetype_GIF = 49906,
            Filetype_PNG = 49907,
            Filetype_WAV = 49909,

            /// <summary>
            /// The sixteen compass points are consecutive and clockwise, from N at 49950 to NNW at
            /// 49965. A sector index from 0 to 15 added to Direction_N therefore gives the matching
            /// label: SW is index 10, which is 49960.
            /// </summary>
            Direction_N = 49950,
            Direction_NNE = 49951,
            Direction_NE = 49952,
            Direction_ENE = 49953,
            Direction_E = 49954,
            Direction_ESE = 49955,
            Direction_SE = 49956,
            Direction_SSE = 49957,
            Direction_S = 49958,
            Direction_SSW = 49959,
            Direction_SW = 49960,
            Direction_WSW = 49961,
            /// <summary>
            /// W sits at index 12 of the run, so it is 49950 + 12 = 49962.
            /// </summary>
            Direction_W = 49962,
            Direction_WNW = 49963,
            Direction_NW = 49964,
            Direction_NNW = 49965,
            ffmpeg_LGPL21 = 49966,

            /// <summary>
            /// Suffix and value follow no single rule here: 0001 is 51000 while 1001 is 51001. Look
            /// these labels up by name, not by a formula.
            /// </summary>
            uc_AddFoto_0001 = 51000,
            uc_AddFoto_1001 = 51001,
            uc_AddFoto_1002 = 51002,
            uc_AddFoto_1004 = 51004,
            uc_AddFoto_1005 = 51005,
            uc_AddFoto_1006 = 51006,

            /// <summary>
            /// The value is 51049 plus the suffix, 51050 to 51055.
            /// </summary>
            uc_AskForFTPInformation_0001 = 51050,
            uc_AskForFTPInformation_0002 = 51051,
            uc_AskForFTPInformation_0003 = 51052,
            uc_AskForFTPInformation_0004 = 51053,
            uc_AskForFTPInformation_0005 = 51054,
            uc_AskForFTPInformation_0006 = 51055,

            /// <summary>
            /// The value is 51999 plus the suffix; 0004, which would be 52003, has no entry.
            /// </summary>
            Table_0001 = 52000,
            Table_0002 = 52001,
            Table_0003 = 52002,
            Table_0005 = 52004,
            Table_0006 = 52005,
            Table_0007 = 52006,
            Table_0008 = 52007,
            Table_0009 = 52008,
            Table_0010 = 52009,
            Table_0011 = 52010,
            Table_0012 = 52011,
            Table_0013 = 52012,

            /// <summary>
            /// Serial settings texts are 53000 and 53001; the pcl_Einsehen texts follow at 54000 to
            /// 54003.
            /// </summary>
            Serial_NMEA_0001 = 53000,
            Serial_NMEA_0002 = 53001,
            /// <summary>
            /// The value is 53999 plus the suffix.
            /// </summary>
            pcl_Einsehen_0001 = 54000,
            pcl_Einsehen_0002 = 54001,
            pcl_Einsehen_0003 = 54002,
            pcl_Einsehen_0004 = 54003,

            /// <summary>
            /// The value is 55999 plus the suffix, giving 56000 to 56006.
            /// </summary>
            m_Tools_0001 = 56000,
            m_Tools_0002 = 56001,
            m_Tools_0003 = 56002,
            m_Tools_0004 = 56003,
            m_Tools_0005 = 56004,
            m_Tools_0006 = 56005,
            m_Tools_0007 = 56006,

            /// <summary>
            /// The value is 56999 plus the suffix, 57000 to 57002.
            /// </summary>
            m_RestoreFromFile_0001 = 57000,
            m_RestoreFromFile_0002 = 57001,
            m_RestoreFromFile_0003 = 57002,

            /// <summary>
            /// The value is 57499 plus the suffix, so Reports_0060 is 57559 and Reports_0094 is
            /// 57593; the missing suffixes leave their numbers unused.
            /// </summary>
            Reports_0001 = 57500,
            Reports_0002 = 57501,
            Reports_0003 = 57502,
            Reports_0004 = 57503,
            Reports_0005 = 57504,
            Reports_0006 = 57505,
            Reports_0007 = 57506,
            Reports_0008 = 57507,
            Reports_0009 = 57508,
            Reports_0010 = 57509,
            Reports_0011 = 57510,
            Reports_0012 = 57511,
            Reports_0013 = 57512,
            Reports_0014 = 57513,
            Reports_0015 = 57514,
            Reports_0016 = 57515,
            Reports_0017 = 57516,
            Reports_0018 = 57517,
            Reports_0019 = 57518,
            Reports_0020 = 57519,
            Reports_0021 = 57520,
            Reports_0022 = 57521,
            Reports_0023 = 57522,
            Reports_0024 = 57523,
            Reports_0025 = 57524,
            Reports_0026 = 57525,
            Reports_0027 = 57526,
            /// <summary>
            /// From here the suffixes jump, but the rule of 57499 plus the suffix still holds: 0063
            /// is 57562 and 0089 is 57588.
            /// </summary>
            Reports_0060 = 57559,
            Reports_0063 = 57562,
            Reports_0064 = 57563,
            Reports_0065 = 57564,
            Reports_0068 = 57567,
            Reports_0073 = 57572,
            Reports_0079 = 57578,
            Reports_0080 = 57579,
            Reports_0084 = 57583,
            Reports_0085 = 57584,
            Reports_0086 = 57585,
            Reports_0087 = 57586,
            Reports_0088 = 57587,
            Reports_0089 = 57588,
            Reports_0094 = 57593,

            /// <summary>
            /// The single m_LCLS text is 58000; the m_Classes run then uses 58999 plus the suffix,
            /// up to 59015 for 0016.
            /// </summary>
            m_LCLS_0001 = 58000,
            /// <summary>
            /// Several of these numbers are reached through the aliases _59003_Teilnehmer to
            /// _59010_Error_No_Helmsman further down; each alias name repeats its value.
            /// </summary>
            m_Classes_0001 = 59000,
            m_Classes_0002 = 59001,
            m_Classes_0003 = 59002,
            m_Classes_0004 = 59003,
            m_Classes_0005 = 59004,
            m_Classes_0006 = 59005,
            m_Classes_0007 = 59006,
            m_Classes_0008 = 59007,
            m_Classes_0009 = 59008,
            m_Classes_0010 = 59009,
            m_Classes_0011 = 59010,
            m_Classes_0012 = 59011,
            m_Classes_0013 = 59012,
            m_Classes_0014 = 59013,
            m_Classes_0015 = 59014,
            m_Classes_0016 = 59015,

            /// <summary>
            /// The wait form text is 60000, on its own in this range.
            /// </summary>
            frm_Wait_1001 = 60000,

            /// <summary>
            /// The value is 59099 plus the suffix, 1001 giving 60100.
            /// </summary>
            frm_AddOLEntry_1001 = 60100,
            frm_AddOLEntry_1002 = 60101,
            frm_AddOLEntry_1003 = 60102,
            frm_AddOLEntry_1004 = 60103,
            /// <summary>
            /// The value is 60999 plus the suffix, 61000 to 61003.
            /// </summary>
            frm_ViewWetter_0001 = 61000,
            frm_ViewWetter_0002 = 61001,
            frm_ViewWetter_0003 = 61002,
            frm_ViewWetter_0004 = 61003,
            /// <summary>
            /// The value is 61999 plus the suffix, so 0034 is 62033. The suffix 0018 has no entry.
            /// </summary>
            frm_TripNachtrag_0001 = 62000,
            frm_TripNachtrag_0002 = 62001,
            frm_TripNachtrag_0003 = 62002,
            frm_TripNachtrag_0004 = 62003,
            frm_TripNachtrag_0005 = 62004,
            frm_TripNachtrag_0006 = 62005,
            frm_TripNachtrag_0007 = 62006,
            frm_TripNachtrag_0008 = 62007,
            frm_TripNachtrag_0009 = 62008,
            frm_TripNachtrag_0010 = 62009,
            frm_TripNachtrag_0011 = 62010,
            frm_TripNachtrag_0012 = 62011,
            frm_TripNachtrag_0013 = 62012,
            frm_TripNachtrag_0014 = 62013,
            frm_TripNachtrag_0015 = 62014,
            frm_TripNachtrag_0016 = 62015,
            frm_TripNachtrag_0017 = 62016,
            /// <summary>
            /// After the gap at 0018 the rule still holds: 0019 is 62018.
            /// </summary>
            frm_TripNachtrag_0019 = 62018,
            frm_TripNachtrag_0020 = 62019,
            frm_TripNachtrag_0021 = 62020,
            frm_TripNachtrag_0022 = 62021,
            frm_TripNachtrag_0023 = 62022,
            frm_TripNachtrag_0024 = 62023,
            frm_TripNachtrag_0025 = 62024,
            frm_TripNachtrag_0026 = 62025,
            frm_TripNachtrag_0027 = 62026,
            frm_TripNachtrag_0028 = 62027,
            frm_TripNachtrag_0029 = 62028,
            frm_TripNachtrag_0030 = 62029,
            frm_TripNachtrag_0031 = 62030,
            frm_TripNachtrag_0032 = 62031,
            frm_TripNachtrag_0033 = 62032,
            frm_TripNachtrag_0034 = 62033,
            /// <summary>
            /// The value is 62999 plus the suffix; 0008 has no entry, so 63007 is unused.
            /// </summary>
            frm_Snapshot_0001 = 63000,
            frm_Snapshot_0002 = 63001,
            frm_Snapshot_0003 = 63002,
            frm_Snapshot_0004 = 63003,
            frm_Snapshot_0005 = 63004,
            frm_Snapshot_0006 = 63005,
            frm_Snapshot_0007 = 63006,
            frm_Snapshot_0009 = 63008,
            frm_Snapshot_0010 = 63009,
            /// <summary>
            /// The value is 63999 plus the suffix; 0014 is missing, so 64013 is unused and 0021 is
            /// 64020.
            /// </summary>
            frm_QuickStart_0001 = 64000,
            frm_QuickStart_0002 = 64001,
            frm_QuickStart_0003 = 64002,
            frm_QuickStart_0004 = 64003,
            frm_QuickStart_0005 = 64004,
            frm_QuickStart_0006 = 64005,
            frm_QuickStart_0007 = 64006,
            frm_QuickStart_0008 = 64007,
            frm_QuickStart_0009 = 64008,
            frm_QuickStart_0010 = 64009,
            frm_QuickStart_0011 = 64010,
            frm_QuickStart_0012 = 64011,
            frm_QuickStart_0013 = 64012,
            frm_QuickStart_0015 = 64014,
            frm_QuickStart_0016 = 64015,
            frm_QuickStart_0017 = 64016,
            frm_QuickStart_0018 = 64017,
            frm_QuickStart_0019 = 64018,
            frm_QuickStart_0020 = 64019,
            frm_QuickStart_0021 = 64020,
            /// <summary>
            /// The value is 64999 plus the suffix; 0003, which would be 65002, has no entry.
            /// </summary>
            frm_QuestRptToernuebersicht_0001 = 65000,
            frm_QuestRptToernuebersicht_0002 = 65001,
            frm_QuestRptToernuebersicht_0004 = 65003,
            frm_QuestRptToernuebersicht_0005 = 65004,
            frm_QuestRptToernuebersicht_0006 = 65005,
            frm_QuestRptToernuebersicht_0007 = 65006,
            frm_QuestRptToernuebersicht_0008 = 65007,
            frm_QuestRptToernuebersicht_0009 = 65008,
            frm_QuestRptToernuebersicht_0010 = 65009,
            frm_QuestRptToernuebersicht_0011 = 65010,
            /// <summary>
            /// For 0001 to 0007 the value is 65999 plus the suffix. The last two break that rule:
            /// 0010 is 66008 and 0011 is 66009.
            /// </summary>
            frm_QuestRptToernbericht_0001 = 66000,
            frm_QuestRptToernbericht_0002 = 66001,
            frm_QuestRptToernbericht_0003 = 66002,
            frm_QuestRptToernbericht_0004 = 66003,
            frm_QuestRptToernbericht_0005 = 66004,
            frm_QuestRptToernbericht_0006 = 66005,
            frm_QuestRptToernbericht_0007 = 66006,
            /// <summary>
            /// Its number, 66008, is also reached as Value_66008, and 0011 as Value_66009, further
            /// down.
            /// </summary>
            frm_QuestRptToernbericht_0010 = 66008,
            frm_QuestRptToernbericht_0011 = 66009,
            /// <summary>
            /// The value is 67999 plus the suffix; 0004 has no entry.
            /// </summary>
            frm_QuestRptFahrtenbuch_0001 = 68000,
            frm_QuestRptFahrtenbuch_0002 = 68001,
            frm_QuestRptFahrtenbuch_0003 = 68002,
            frm_QuestRptFahrtenbuch_0005 = 68004,
            frm_QuestRptFahrtenbuch_0006 = 68005,
            frm_QuestRptFahrtenbuch_0007 = 68006,
            frm_QuestRptFahrtenbuch_0008 = 68007,
            frm_QuestRptFahrtenbuch_0009 = 68008,
            /// <summary>
            /// The value is 67999 plus the suffix, so 1001 is 69000 and 1009 is 69008; 1002 is
            /// missing.
            /// </summary>
            frm_QuestRptEtappenbericht_1001 = 69000,
            frm_QuestRptEtappenbericht_1003 = 69002,
            frm_QuestRptEtappenbericht_1004 = 69003,
            frm_QuestRptEtappenbericht_1005 = 69004,
            frm_QuestRptEtappenbericht_1006 = 69005,
            frm_QuestRptEtappenbericht_1007 = 69006,
            frm_QuestRptEtappenbericht_1008 = 69007,
            frm_QuestRptEtappenbericht_1009 = 69008,
            /// <summary>
            /// The picture variants add 68100 to the suffix, so 1001 is 69101.
            /// </summary>
            frm_QuestRptEtappenbericht_JPG_1001 = 69101,
            frm_QuestRptEtappenbericht_JPG_1002 = 69102,
            frm_QuestRptEtappenbericht_JPG_1003 = 69103,
            frm_QuestRptEtappenbericht_JPG_1004 = 69104,
            frm_QuestRptEtappenbericht_JPG_1005 = 69105,
            /// <summary>
            /// The value is 68999 plus the suffix, 1002 giving 70001.
            /// </summary>
            frm_MultiMediaMissing_1002 = 70001,
            frm_MultiMediaMissing_1003 = 70002,
            frm_MultiMediaMissing_1004 = 70003,
            frm_MultiMediaMissing_1005 = 70004,
            frm_MultiMediaMissing_1006 = 70005,
            frm_MultiMediaMissing_1007 = 70006,
            frm_MultiMediaMissing_1008 = 70007,
            /// <summary>
            /// 0001 to 0015 take 71000 to 71014. The 1xxx suffixes continue from there, at 71014
            /// plus the suffix minus 1000, so 1001 is 71015 and 1037 is 71051.
            /// </summary>
            frm_LogNachtrag_0001 = 71000,
            frm_LogNachtrag_0002 = 71001,
            frm_LogNachtrag_0003 = 71002,
            frm_LogNachtrag_0004 = 71003,
            frm_LogNachtrag_0005 = 71004,
            frm_LogNachtrag_0006 = 71005,
            frm_LogNachtrag_0007 = 71006,
            frm_LogNachtrag_0008 = 71007,
            frm_LogNachtrag_0009 = 71008,
            frm_LogNachtrag_0010 = 71009,
            frm_LogNachtrag_0011 = 71010,
            frm_LogNachtrag_0012 = 71011,
            frm_LogNachtrag_0013 = 71012,
            frm_LogNachtrag_0014 = 71013,
            frm_LogNachtrag_0015 = 71014,
            /// <summary>
            /// Is the first of the 1xxx run, 71015, right after 0015 at 71014; the gaps at 1016,
            /// 1018 and 1028 leave 71030, 71032 and 71042 unused.
            /// </summary>
            frm_LogNachtrag_1001 = 71015,
            frm_LogNachtrag_1002 = 71016,
            frm_LogNachtrag_1003 = 71017,
            frm_LogNachtrag_1004 = 71018,
            frm_LogNachtrag_1005 = 71019,
            frm_LogNachtrag_1006 = 71020,
            frm_LogNachtrag_1007 = 71021,
            frm_LogNachtrag_1008 = 71022,
            frm_LogNachtrag_1009 = 71023,
            frm_LogNachtrag_1010 = 71024,
            frm_LogNachtrag_1011 = 71025,
            frm_LogNachtrag_1012 = 71026,
            frm_LogNachtrag_1013 = 71027,
            frm_LogNachtrag_1014 = 71028,
            frm_LogNachtrag_1015 = 71029,
            frm_LogNachtrag_1017 = 71031,
            frm_LogNachtrag_1019 = 71033,
            frm_LogNachtrag_1020 = 71034,
            frm_LogNachtrag_1021 = 71035,
            frm_LogNachtrag_1022 = 71036,
            frm_LogNachtrag_1023 = 71037,
            frm_LogNachtrag_1024 = 71038,
            frm_LogNachtrag_1025 = 71039,
            frm_LogNachtrag_1026 = 71040,
            frm_LogNachtrag_1027 = 71041,
            frm_LogNachtrag_1029 = 71043,
            frm_LogNachtrag_1030 = 71044,
            frm_LogNachtrag_1031 = 71045,
            frm_LogNachtrag_1032 = 71046,
            frm_LogNachtrag_1033 = 71047,
            frm_LogNachtrag_1034 = 71048,
            frm_LogNachtrag_1035 = 71049,
            frm_LogNachtrag_1036 = 71050,
            frm_LogNachtrag_1037 = 71051,
            /// <summary>
            /// 0001 to 0005 take 72000 to 72004. The 1xxx entries count on at 72004 plus the suffix
            /// minus 1000, so 1002 is 72006 and 1012 is 72016.
            /// </summary>
            frm_Lizenzverwaltung_0001 = 72000,
            frm_Lizenzverwaltung_0002 = 72001,
            frm_Lizenzverwaltung_0003 = 72002,
            frm_Lizenzverwaltung_0004 = 72003,
            frm_Lizenzverwaltung_0005 = 72004,
            /// <summary>
            /// Follows the rule: 72004 + 2 = 72006. The missing 1001 leaves 72005 unused.
            /// </summary>
            frm_Lizenzverwaltung_1002 = 72006,
            frm_Lizenzverwaltung_1003 = 72007,
            frm_Lizenzverwaltung_1004 = 72008,
            frm_Lizenzverwaltung_1005 = 72009,
            frm_Lizenzverwaltung_1006 = 72010,
            frm_Lizenzverwaltung_1007 = 72011,
            frm_Lizenzverwaltung_1010 = 72014,
            frm_Lizenzverwaltung_1011 = 72015,
            frm_Lizenzverwaltung_1012 = 72016,
            /// <summary>
            /// The value is 71200 plus the suffix, so 1001 is 72201. The aliases frm_Lite__72201
            /// and following repeat these values in their names.
            /// </summary>
            frm_Lite_1001 = 72201,
            frm_Lite_1002 = 72202,
            frm_Lite_1003 = 72203,
            frm_Lite_1004 = 72204,
            frm_Lite_1005 = 72205,
            frm_Lite_1008 = 72208,
            frm_Lite_1009 = 72209,
            frm_Lite_1010 = 72210,
            frm_Lite_1012 = 72212,
            frm_Lite_1013 = 72213,
            /// <summary>
            /// 0001 and 0002 are 72401 and 72402, and the 1xxx run continues at 72403.
            /// </summary>
            frm_Info_0001 = 72401,
            frm_Info_0002 = 72402,
            frm_Info_1001 = 72403,
            frm_Info_1002 = 72404,
            frm_Info_1003 = 72405,
            frm_Info_1004 = 72406,
            frm_Info_1005 = 72407,
            frm_Info_1006 = 72408,
            /// <summary>
            /// The value is 72499 plus the suffix; 0006, which would be 72505, is missing.
            /// </summary>
            frm_RememberBackup_0001 = 72500,
            frm_RememberBackup_0002 = 72501,
            frm_RememberBackup_0003 = 72502,
            frm_RememberBackup_0004 = 72503,
            frm_RememberBackup_0005 = 72504,
            frm_RememberBackup_0007 = 72506,
            frm_RememberBackup_0008 = 72507,
            /// <summary>
            /// The value is 72549 plus the suffix, 72550 to 72558.
            /// </summary>
            LiveReportCustomEMail_0001 = 72550,
            LiveReportCustomEMail_0002 = 72551,
            LiveReportCustomEMail_0003 = 72552,
            LiveReportCustomEMail_0004 = 72553,
            LiveReportCustomEMail_0005 = 72554,
            LiveReportCustomEMail_0006 = 72555,
            LiveReportCustomEMail_0007 = 72556,
            LiveReportCustomEMail_0008 = 72557,
            LiveReportCustomEMail_0009 = 72558,
            /// <summary>
            /// 0001 to 0005 take 73000 to 73004, and 1001 continues at 73005, so 1008 is 73012.
            /// </summary>
            frm_GoogleToernuebersicht_0001 = 73000,
            frm_GoogleToernuebersicht_0002 = 73001,
            frm_GoogleToernuebersicht_0003 = 73002,
            frm_GoogleToernuebersicht_0004 = 73003,
            frm_GoogleToernuebersicht_0005 = 73004,
            frm_GoogleToernuebersicht_1001 = 73005,
            frm_GoogleToernuebersicht_1004 = 73008,
            frm_GoogleToernuebersicht_1005 = 73009,
            frm_GoogleToernuebersicht_1006 = 73010,
            frm_GoogleToernuebersicht_1007 = 73011,
            frm_GoogleToernuebersicht_1008 = 73012,
            /// <summary>
            /// 0001 to 0006 take 73101 to 73106, and 1001 is 73107.
            /// </summary>
            frm_GoogleToernbericht_0001 = 73101,
            frm_GoogleToernbericht_0002 = 73102,
            frm_GoogleToernbericht_0003 = 73103,
            frm_GoogleToernbericht_0004 = 73104,
            frm_GoogleToernbericht_0005 = 73105,
            frm_GoogleToernbericht_0006 = 73106,
            frm_GoogleToernbericht_1001 = 73107,
            frm_GoogleToernbericht_1002 = 73108,
            frm_GoogleToernbericht_1003 = 73109,
            frm_GoogleToernbericht_1006 = 73112,
            frm_GoogleToernbericht_1007 = 73113,
            frm_GoogleToernbericht_1008 = 73114,
            frm_GoogleToernbericht_1009 = 73115,
            frm_GoogleToernbericht_1010 = 73116,
            /// <summary>
            /// 0001 to 0003 take 73201 to 73203, and 1001 is 73204.
            /// </summary>
            frm_GoogleEtappenbericht_0001 = 73201,
            frm_GoogleEtappenbericht_0002 = 73202,
            frm_GoogleEtappenbericht_0003 = 73203,
            frm_GoogleEtappenbericht_1001 = 73204,
            frm_GoogleEtappenbericht_1002 = 73205,
            frm_GoogleEtappenbericht_1005 = 73208,
            frm_GoogleEtappenbericht_1006 = 73209,
            frm_GoogleEtappenbericht_1007 = 73210,
            frm_GoogleEtappenbericht_1008 = 73211,
            frm_GoogleEtappenbericht_1009 = 73212,
            /// <summary>
            /// 0001 is 73501 and 1002 is 73503. The aliases frm_EtappenFoto__73501 and
            /// frm_EtappenFoto__73503 repeat these numbers.
            /// </summary>
            frm_EtappenFoto_0001 = 73501,
            frm_EtappenFoto_1002 = 73503,
            frm_EtappenFoto_1003 = 73504,
            /// <summary>
            /// 0002 and 0003 are 73602 and 73603, and the 1xxx run starts at 73604.
            /// </summary>
            frm_CrewInfo_0002 = 73602,
            frm_CrewInfo_0003 = 73603,
            frm_CrewInfo_1001 = 73604,
            frm_CrewInfo_1003 = 73606,
            frm_CrewInfo_1004 = 73607,
            frm_CrewInfo_1005 = 73608,
            /// <summary>
            /// 0001 to 0006 take 73801 to 73806, and 1001 continues at 73807, so 1015 is 73821.
            /// </summary>
            frm_AddPerson_0001 = 73801,
            frm_AddPerson_0002 = 73802,
            frm_AddPerson_0003 = 73803,
            frm_AddPerson_0004 = 73804,
            frm_AddPerson_0005 = 73805,
            frm_AddPerson_0006 = 73806,
            /// <summary>
            /// Follows directly on 0006: 73806 + 1 = 73807.
            /// </summary>
            frm_AddPerson_1001 = 73807,
            frm_AddPerson_1002 = 73808,
            frm_AddPerson_1003 = 73809,
            frm_AddPerson_1006 = 73812,
            frm_AddPerson_1007 = 73813,
            frm_AddPerson_1008 = 73814,
            frm_AddPerson_1009 = 73815,
            frm_AddPerson_1010 = 73816,
            frm_AddPerson_1011 = 73817,
            frm_AddPerson_1012 = 73818,
            frm_AddPerson_1013 = 73819,
            frm_AddPerson_1014 = 73820,
            frm_AddPerson_1015 = 73821,
            /// <summary>
            /// The add-dialogs take 73901 and 73902 for sails, 73950 and 73953 for parameters, and
            /// 73981 to 73988 for engines.
            /// </summary>
            frm_AddNewSail_1001 = 73901,
            frm_AddNewSail_1002 = 73902,
            frm_AddNewParam_1001 = 73950,
            frm_AddNewParam_1004 = 73953,
            frm_AddNewEngine_1001 = 73981,
            frm_AddNewEngine_1002 = 73982,
            frm_AddNewEngine_1003 = 73983,
            frm_AddNewEngine_1004 = 73984,
            frm_AddNewEngine_1005 = 73985,
            frm_AddNewEngine_1008 = 73988,
            /// <summary>
            /// 0001 to 0004 take 74000 to 74003, and 1001 continues at 74004.
            /// </summary>
            frmStartTrip_0001 = 74000,
            frmStartTrip_0002 = 74001,
            frmStartTrip_0003 = 74002,
            frmStartTrip_0004 = 74003,
            /// <summary>
            /// Is 74004, directly after 0004; 1006 is missing, so 74009 is unused.
            /// </summary>
            frmStartTrip_1001 = 74004,
            frmStartTrip_1002 = 74005,
            frmStartTrip_1003 = 74006,
            frmStartTrip_1004 = 74007,
            frmStartTrip_1005 = 74008,
            frmStartTrip_1007 = 74010,
            frmStartTrip_1008 = 74011,
            frmStartTrip_1009 = 74012,
            frmStartTrip_1010 = 74013,
            frmStartTrip_1011 = 74014,
            /// <summary>
            /// 0001 to 0017 take 74201 to 74217, and 1001 continues at 74218.
            /// </summary>
            frmSchiffe2_0001 = 74201,
            frmSchiffe2_0002 = 74202,
            frmSchiffe2_0003 = 74203,
            frmSchiffe2_0004 = 74204,
            frmSchiffe2_0005 = 74205,
            frmSchiffe2_0006 = 74206,
            frmSchiffe2_0007 = 74207,
            frmSchiffe2_0008 = 74208,
            frmSchiffe2_0009 = 74209,
            frmSchiffe2_0010 = 74210,
            frmSchiffe2_0011 = 74211,
            frmSchiffe2_0012 = 74212,
            frmSchiffe2_0013 = 74213,
            frmSchiffe2_0014 = 74214,
            frmSchiffe2_0015 = 74215,
            frmSchiffe2_0016 = 74216,
            frmSchiffe2_0017 = 74217,
            /// <summary>
            /// Is 74218; after 1021 the gaps at 1022, 1023, 1025 and 1027 leave their numbers
            /// unused.
            /// </summary>
            frmSchiffe2_1001 = 74218,
            frmSchiffe2_1002 = 74219,
            frmSchiffe2_1003 = 74220,
            frmSchiffe2_1004 = 74221,
            frmSchiffe2_1005 = 74222,
            frmSchiffe2_1006 = 74223,
            frmSchiffe2_1007 = 74224,
            frmSchiffe2_1008 = 74225,
            frmSchiffe2_1009 = 74226,
            frmSchiffe2_1010 = 74227,
            frmSchiffe2_1011 = 74228,
            frmSchiffe2_1012 = 74229,
            frmSchiffe2_1013 = 74230,
            frmSchiffe2_1014 = 74231,
            frmSchiffe2_1015 = 74232,
            frmSchiffe2_1016 = 74233,
            frmSchiffe2_1017 = 74234,
            frmSchiffe2_1018 = 74235,
            frmSchiffe2_1019 = 74236,
            frmSchiffe2_1020 = 74237,
            frmSchiffe2_1021 = 74238,
            frmSchiffe2_1024 = 74241,
            frmSchiffe2_1026 = 74243,
            frmSchiffe2_1028 = 74245,
            frmSchiffe2_1029 = 74246,
            frmSchiffe2_1030 = 74247,
            frmSchiffe2_1031 = 74248,
            frmSchiffe2_1032 = 74249,
            frmSchiffe2_1033 = 74250,
            frmSchiffe2_1034 = 74251,
            frmSchiffe2_1035 = 74252,
            /// <summary>
            /// 0001 to 0004 take 74401 to 74404, and 1001 is 74406, leaving 74405 unused.
            /// </summary>
            frmPersons_0001 = 74401,
            frmPersons_0002 = 74402,
            frmPersons_0003 = 74403,
            frmPersons_0004 = 74404,
            frmPersons_1001 = 74406,
            frmPersons_1002 = 74407,
            frmPersons_1003 = 74408,
            frmPersons_1004 = 74409,
            frmPersons_1005 = 74410,
            frmPersons_1006 = 74411,
            frmPersons_1007 = 74412,
            frmPersons_1008 = 74413,
            frmPersons_1009 = 74414,
            frmPersons_1010 = 74415,
            frmParameter2_0001 = 74501,
            frmParameter2_0002 = 74502,
            frmParameter2_0003 = 74503,
            frmParameter2_0004 = 74505,
            frmParameter2_0005 = 74506,
            frmParameter2_1001 = 74504,
            frmParameter2_1002 = 74505,
            frmParameter2_1003 = 74506,
            frmParameter2_1004 = 74507,
            frmParameter2_1005 = 74508,
            frmParameter2_1006 = 74509,
            frmParameter2_1008 = 74511,
            frmParameter2_1010 = 74513,
            /// <summary>
            /// Trip end texts are 74601, 74602 and 74603 up; 1003 has no entry.
            /// </summary>
            frmEndTrip_0001 = 74601,
            frmEndTrip_0002 = 74602,
            frmEndTrip_1001 = 74603,
            frmEndTrip_1002 = 74604,
            frmEndTrip_1004 = 74606,
            /// <summary>
            /// The image dialog takes 74650 to 74655; 1002, which would be 74653, is missing.
            /// </summary>
            frmAddImage_0001 = 74650,
            frmAddImage_0002 = 74651,
            frmAddImage_1001 = 74652,
            frmAddImage_1003 = 74654,
            frmAddImage_1004 = 74655,
            /// <summary>
            /// 0001 to 0024 take 75000 to 75023, but later entries interleave across the two runs.
            /// Look these up by name rather than by a formula.
            /// </summary>
            frmConfig_0001 = 75000,
            frmConfig_0002 = 75001,
            frmConfig_0003 = 75002,
            frmConfig_0004 = 75003,
            frmConfig_0005 = 75004,
            frmConfig_0006 = 75005,
            frmConfig_0007 = 75006,
            frmConfig_0008 = 75007,
            frmConfig_0009 = 75008,
            frmConfig_0011 = 75010,
            frmConfig_0012 = 75011,
            frmConfig_0013 = 75012,
            frmConfig_0014 = 75013,
            frmConfig_0015 = 75014,
            frmConfig_0016 = 75015,
            frmConfig_0017 = 75016,
            frmConfig_0018 = 75017,
            frmConfig_0019 = 75018,
            frmConfig_0020 = 75019,
            frmConfig_0021 = 75020,
            frmConfig_0022 = 75021,
            frmConfig_0023 = 75022,
            frmConfig_0024 = 75023,
            /// <summary>
            /// 0025 is 75081, well after 1057 at 75080. The numbers of the 0xxx and 1xxx names mix
            /// from here on.
            /// </summary>
            frmConfig_0025 = 75081,
            frmConfig_0026 = 75082,
            frmConfig_0027 = 75083,
            frmConfig_0028 = 75086,
            frmConfig_0029 = 75087,
            frmConfig_0030 = 75097,
            frmConfig_0031 = 75098,
            /// <summary>
            /// Is 75024, directly after 0024; the 1xxx run then holds 75024 to 75080 before
            /// jumping.
            /// </summary>
            frmConfig_1001 = 75024,
            frmConfig_1002 = 75025,
            frmConfig_1003 = 75026,
            frmConfig_1004 = 75027,
            frmConfig_1005 = 75028,
            frmConfig_1006 = 75029,
            frmConfig_1007 = 75030,
            frmConfig_1008 = 75031,
            frmConfig_1009 = 75032,
            frmConfig_1010 = 75033,
            frmConfig_1011 = 75034,
            frmConfig_1012 = 75035,
            frmConfig_1013 = 75036,
            frmConfig_1014 = 75037,
            frmConfig_1015 = 75038,
            frmConfig_1016 = 75039,
            frmConfig_1017 = 75040,
            frmConfig_1018 = 75041,
            frmConfig_1019 = 75042,
            frmConfig_1020 = 75043,
            frmConfig_1021 = 75044,
            frmConfig_1022 = 75045,
            frmConfig_1023 = 75046,
            frmConfig_1024 = 75047,
            frmConfig_1025 = 75048,
            frmConfig_1026 = 75049,
            frmConfig_1027 = 75050,
            frmConfig_1028 = 75051,
            frmConfig_1029 = 75052,
            frmConfig_1030 = 75053,
            frmConfig_1031 = 75054,
            frmConfig_1032 = 75055,
            frmConfig_1033 = 75056,
            frmConfig_1034 = 75057,
            frmConfig_1035 = 75058,
            frmConfig_1036 = 75059,
            frmConfig_1037 = 75060,
            frmConfig_1038 = 75061,
            frmConfig_1039 = 75062,
            frmConfig_1040 = 75063,
            frmConfig_1041 = 75064,
            frmConfig_1042 = 75065,
            frmConfig_1043 = 75066,
            frmConfig_1044 = 75067,
            frmConfig_1046 = 75069,
            frmConfig_1047 = 75070,
            frmConfig_1048 = 75071,
            frmConfig_1049 = 75072,
            frmConfig_1050 = 75073,
            frmConfig_1051 = 75074,
            frmConfig_1052 = 75075,
            frmConfig_1053 = 75076,
            frmConfig_1054 = 75077,
            frmConfig_1055 = 75078,
            frmConfig_1056 = 75079,
            frmConfig_1057 = 75080,
            frmConfig_1058 = 75084,
            frmConfig_1059 = 75085,
            frmConfig_1060 = 75088,
            frmConfig_1061 = 75089,
            frmConfig_1062 = 75090,
            frmConfig_1063 = 75091,
            frmConfig_1064 = 75092,
            frmConfig_1065 = 75093,
            frmConfig_1066 = 75094,
            frmConfig_1067 = 75095,
            frmConfig_1068 = 75096,
            frmConfig_1069 = 75099,
            frmConfig_1070 = 75100,
            frmConfig_1071 = 75101,
            frmConfig_1072 = 75102,
            frmConfig_1073 = 75103,
            frmConfig_1074 = 75104,
            frmConfig_1075 = 75105,
            frmConfig_1076 = 75106,
            frmConfig_1077 = 75107,
            frmConfig_1078 = 75108,
            frmConfig_1079 = 75109,
            frmConfig_1080 = 75110,
            frmConfig_1081 = 75111,
            frmConfig_1082 = 75112,
            frmConfig_1083 = 75113,
            frmConfig_1084 = 75114,
            frmConfig_1085 = 75115,
            frmConfig_1086 = 75116,
            frmConfig_1087 = 75117,
            frmConfig_1088 = 75118,
            frmConfig_1089 = 75119,
            frmConfig_1090 = 75120,
            frmConfig_1091 = 75121,
            frmConfig_1092 = 75122,
            frmConfig_1093 = 75123,
            /// <summary>
            /// The camera dialog takes 75500 to 75503.
            /// </summary>
            frm_AddCamera_1001 = 75500,
            frm_AddCamera_1002 = 75501,
            frm_AddCamera_1003 = 75502,
            frm_AddCamera_1004 = 75503,
            /// <summary>
            /// 1001 to 1007 take 75601 to 75607. Then 0001 to 0004 take 75608 to 75611, and 1008
            /// and 1009 resume at 75612.
            /// </summary>
            frm_UploadQueue_1001 = 75601,
            frm_UploadQueue_1002 = 75602,
            frm_UploadQueue_1003 = 75603,
            frm_UploadQueue_1004 = 75604,
            frm_UploadQueue_1005 = 75605,
            frm_UploadQueue_1006 = 75606,
            frm_UploadQueue_1007 = 75607,
            /// <summary>
            /// The 0xxx names here come after the 1xxx names in value, 75608 to 75611.
            /// </summary>
            frm_UploadQueue_0001 = 75608,
            frm_UploadQueue_0002 = 75609,
            frm_UploadQueue_0003 = 75610,
            frm_UploadQueue_0004 = 75611,
            frm_UploadQueue_1008 = 75612,
            frm_UploadQueue_1009 = 75613,
            /// <summary>
            /// The value is 75700 plus the suffix, 75701 to 75712.
            /// </summary>
            frm_Refueling_0001 = 75701,
            frm_Refueling_0002 = 75702,
            frm_Refueling_0003 = 75703,
            frm_Refueling_0004 = 75704,
            frm_Refueling_0005 = 75705,
            frm_Refueling_0006 = 75706,
            frm_Refueling_0007 = 75707,
            frm_Refueling_0008 = 75708,
            frm_Refueling_0009 = 75709,
            frm_Refueling_0010 = 75710,
            frm_Refueling_0011 = 75711,
            frm_Refueling_0012 = 75712,
            /// <summary>
            /// For 0001 to 0070 the value is 75999 plus the suffix; after that the suffixes skip
            /// while the values keep counting by one.
            /// </summary>
            frmMain_0001 = 76000,
            frmMain_0002 = 76001,
            frmMain_0003 = 76002,
            frmMain_0004 = 76003,
            frmMain_0005 = 76004,
            frmMain_0006 = 76005,
            frmMain_0007 = 76006,
            frmMain_0008 = 76007,
            frmMain_0009 = 76008,
            frmMain_0010 = 76009,
            frmMain_0011 = 76010,
            frmMain_0012 = 76011,
            frmMain_0013 = 76012,
            frmMain_0014 = 76013,
            frmMain_0015 = 76014,
            frmMain_0016 = 76015,
            frmMain_0017 = 76016,
            frmMain_0018 = 76017,
            frmMain_0019 = 76018,
            frmMain_0020 = 76019,
            frmMain_0021 = 76020,
            frmMain_0023 = 76022,
            frmMain_0024 = 76023,
            frmMain_0025 = 76024,
            frmMain_0026 = 76025,
            frmMain_0027 = 76026,
            frmMain_0028 = 76027,
            frmMain_0029 = 76028,
            frmMain_0030 = 76029,
            frmMain_0031 = 76030,
            frmMain_0032 = 76031,
            frmMain_0033 = 76032,
            frmMain_0034 = 76033,
            frmMain_0035 = 76034,
            frmMain_0036 = 76035,
            frmMain_0037 = 76036,
            frmMain_0038 = 76037,
            frmMain_0039 = 76038,
            frmMain_0040 = 76039,
            frmMain_0041 = 76040,
            frmMain_0042 = 76041,
            frmMain_0043 = 76042,
            frmMain_0044 = 76043,
            frmMain_0045 = 76044,
            frmMain_0046 = 76045,
            frmMain_0047 = 76046,
            frmMain_0048 = 76047,
            frmMain_0049 = 76048,
            frmMain_0050 = 76049,
            frmMain_0051 = 76050,
            frmMain_0052 = 76051,
            frmMain_0053 = 76052,
            frmMain_0054 = 76053,
            frmMain_0055 = 76054,
            frmMain_0056 = 76055,
            frmMain_0057 = 76056,
            frmMain_0058 = 76057,
            frmMain_0059 = 76058,
            frmMain_0060 = 76059,
            frmMain_0061 = 76060,
            frmMain_0062 = 76061,
            frmMain_0063 = 76062,
            frmMain_0064 = 76063,
            frmMain_0065 = 76064,
            frmMain_0066 = 76065,
            frmMain_0067 = 76066,
            frmMain_0068 = 76067,
            frmMain_0069 = 76068,
            frmMain_0070 = 76069,
            /// <summary>
            /// Breaks the plus-75999 rule: 0072 is 76070, directly after 0070 at 76069.
            /// </summary>
            frmMain_0072 = 76070,
            frmMain_0073 = 76071,
            frmMain_0074 = 76072,
            frmMain_0075 = 76073,
            frmMain_0076 = 76074,
            frmMain_0077 = 76075,
            frmMain_0078 = 76076,
            frmMain_0079 = 76077,
            frmMain_0080 = 76078,
            frmMain_0086 = 76084,
            frmMain_0087 = 76085,
            frmMain_0088 = 76086,
            frmMain_0089 = 76087,
            frmMain_0092 = 76088,
            frmMain_0093 = 76089,
            frmMain_0094 = 76090,
            frmMain_0095 = 76091,
            frmMain_0096 = 76092,
            frmMain_0097 = 76093,
            frmMain_0098 = 76094,
            frmMain_0099 = 76095,
            frmMain_0100 = 76096,
            frmMain_0101 = 76097,
            frmMain_0102 = 76098,
            frmMain_0103 = 76099,
            frmMain_0104 = 76100,
            frmMain_0105 = 76101,
            frmMain_0106 = 76102,
            frmMain_0107 = 76103,
            frmMain_0109 = 76104,
            frmMain_0110 = 76105,
            frmMain_0111 = 76106,
            frmMain_0112 = 76107,
            frmMain_0113 = 76108,
            frmMain_0114 = 76109,
            frmMain_0115 = 76110,
            frmMain_0116 = 76111,
            frmMain_0120 = 76112,
            frmMain_0121 = 76113,
            frmMain_0122 = 76114,
            frmMain_0123 = 76115,
            frmMain_0124 = 76116,
            frmMain_0125 = 76117,
            frmMain_0126 = 76118,
            frmMain_0127 = 76119,
            frmMain_0128 = 76120,
            frmMain_0129 = 76121,
            frmMain_0130 = 76122,
            frmMain_0131 = 76123,
            frmMain_0132 = 76124,
            frmMain_0133 = 76125,
            frmMain_0134 = 76126,
            frmMain_0135 = 76127,
            frmMain_0136 = 76128,
            frmMain_0137 = 76129,
            frmMain_0138 = 76130,
            frmMain_0139 = 76131,
            frmMain_0140 = 76132,
            frmMain_0141 = 76133,
            frmMain_0142 = 76134,
            frmMain_0143 = 76135,
            frmMain_0144 = 76136,
            frmMain_0145 = 76137,
            frmMain_0146 = 76138,
            frmMain_0148 = 76139,
            frmMain_0149 = 76140,
            /// <summary>
            /// From 0152 on, the 0xxx values jump to 76298 and above, between and after numbers of
            /// the 1xxx run.
            /// </summary>
            frmMain_0152 = 76298,
            frmMain_0153 = 76299,
            frmMain_0154 = 76305,
            frmMain_0155 = 76306,
            frmMain_0156 = 76307,
            frmMain_0157 = 76309,
            frmMain_0158 = 76310,
            frmMain_0159 = 76311,
            frmMain_0160 = 76312,
            frmMain_0161 = 76313,
            frmMain_0162 = 76314,
            frmMain_0163 = 76315,
            frmMain_0164 = 76316,
            frmMain_0165 = 76317,
            frmMain_0166 = 76318,
            frmMain_0167 = 76319,
            frmMain_0168 = 76320,
            frmMain_0169 = 76321,
            frmMain_0170 = 76322,
            frmMain_0171 = 76323,
            frmMain_0172 = 76324,
            frmMain_0173 = 76325,
            frmMain_0174 = 76326,
            frmMain_0175 = 76327,
            frmMain_0176 = 76328,
            frmMain_0177 = 76329,
            /// <summary>
            /// 1001 is 76143, and later 1xxx names take numbers up to 76364, interleaved with 0152
            /// to 0177.
            /// </summary>
            frmMain_1001 = 76143,
            frmMain_1006 = 76148,
            frmMain_1008 = 76150,
            frmMain_1009 = 76151,
            frmMain_1010 = 76152,
            frmMain_1011 = 76153,
            frmMain_1012 = 76154,
            frmMain_1013 = 76155,
            frmMain_1014 = 76156,
            frmMain_1015 = 76157,
            frmMain_1016 = 76158,
            frmMain_1017 = 76159,
            frmMain_1018 = 76160,
            frmMain_1019 = 76161,
            frmMain_1020 = 76162,
            frmMain_1021 = 76163,
            frmMain_1022 = 76164,
            frmMain_1023 = 76165,
            frmMain_1024 = 76166,
            frmMain_1025 = 76167,
            frmMain_1026 = 76168,
            frmMain_1027 = 76169,
            frmMain_1028 = 76170,
            frmMain_1029 = 76171,
            frmMain_1030 = 76172,
            frmMain_1031 = 76173,
            frmMain_1032 = 76174,
            frmMain_1033 = 76175,
            frmMain_1034 = 76176,
            frmMain_1035 = 76177,
            frmMain_1036 = 76178,
            frmMain_1037 = 76179,
            frmMain_1038 = 76180,
            frmMain_1039 = 76181,
            frmMain_1040 = 76182,
            frmMain_1041 = 76183,
            frmMain_1042 = 76184,
            frmMain_1043 = 76185,
            frmMain_1044 = 76186,
            frmMain_1046 = 76188,
            frmMain_1047 = 76189,
            frmMain_1048 = 76190,
            frmMain_1049 = 76191,
            frmMain_1050 = 76192,
            frmMain_1051 = 76193,
            frmMain_1052 = 76194,
            frmMain_1053 = 76195,
            frmMain_1054 = 76196,
            frmMain_1055 = 76197,
            frmMain_1056 = 76198,
            frmMain_1057 = 76199,
            frmMain_1058 = 76200,
            frmMain_1059 = 76201,
            frmMain_1060 = 76202,
            frmMain_1061 = 76203,
            frmMain_1062 = 76204,
            frmMain_1063 = 76205,
            frmMain_1064 = 76206,
            frmMain_1065 = 76207,
            frmMain_1066 = 76208,
            frmMain_1067 = 76209,
            frmMain_1068 = 76210,
            frmMain_1069 = 76211,
            frmMain_1070 = 76212,
            frmMain_1071 = 76213,
            frmMain_1072 = 76214,
            frmMain_1073 = 76215,
            frmMain_1074 = 76216,
            frmMain_1075 = 76217,
            frmMain_1076 = 76218,
            frmMain_1077 = 76219,
            frmMain_1078 = 76220,
            frmMain_1079 = 76221,
            frmMain_1080 = 76222,
            frmMain_1081 = 76223,
            frmMain_1082 = 76224,
            frmMain_1083 = 76225,
            frmMain_1084 = 76226,
            frmMain_1085 = 76227,
            frmMain_1086 = 76228,
            frmMain_1087 = 76229,
            frmMain_1088 = 76230,
            frmMain_1089 = 76231,
            frmMain_1090 = 76232,
            frmMain_1091 = 76233,
            frmMain_1092 = 76234,
            frmMain_1093 = 76235,
            frmMain_1094 = 76236,
            frmMain_1095 = 76237,
            frmMain_1096 = 76238,
            frmMain_1097 = 76239,
            frmMain_1098 = 76240,
            frmMain_1099 = 76241,
            frmMain_1100 = 76242,
            frmMain_1101 = 76243,
            frmMain_1102 = 76244,
            frmMain_1103 = 76245,
            frmMain_1104 = 76246,
            frmMain_1105 = 76247,
            frmMain_1106 = 76248,
            frmMain_1107 = 76249,
            frmMain_1108 = 76250,
            frmMain_1109 = 76251,
            frmMain_1110 = 76252,
            frmMain_1111 = 76253,
            frmMain_1112 = 76254,
            frmMain_1113 = 76255,
            frmMain_1114 = 76256,
            frmMain_1115 = 76257,
            frmMain_1116 = 76258,
            frmMain_1117 = 76259,
            frmMain_1126 = 76268,
            frmMain_1127 = 76269,
            frmMain_1128 = 76270,
            frmMain_1129 = 76271,
            frmMain_1130 = 76272,
            frmMain_1131 = 76273,
            frmMain_1132 = 76274,
            frmMain_1133 = 76275,
            frmMain_1134 = 76276,
            frmMain_1137 = 76279,
            frmMain_1138 = 76280,
            frmMain_1139 = 76281,
            frmMain_1140 = 76282,
            frmMain_1141 = 76283,
            frmMain_1142 = 76284,
            frmMain_1143 = 76285,
            frmMain_1144 = 76286,
            frmMain_1145 = 76287,
            frmMain_1146 = 76288,
            frmMain_1147 = 76289,
            frmMain_1148 = 76290,
            frmMain_1149 = 76291,
            frmMain_1150 = 76292,
            frmMain_1151 = 76293,
            frmMain_1152 = 76294,
            frmMain_1153 = 76295,
            frmMain_1154 = 76296,
            frmMain_1155 = 76297,
            frmMain_1156 = 76300,
            frmMain_1157 = 76301,
            frmMain_1158 = 76302,
            frmMain_1159 = 76303,
            frmMain_1160 = 76304,
            frmMain_1161 = 76308,
            /// <summary>
            /// 1162 is 76330, after 0177 at 76329; from here to 1196 at 76364, the numbers count up
            /// by one.
            /// </summary>
            frmMain_1162 = 76330,
            frmMain_1163 = 76331,
            frmMain_1164 = 76332,
            frmMain_1165 = 76333,
            frmMain_1166 = 76334,
            frmMain_1167 = 76335,
            frmMain_1168 = 76336,
            frmMain_1169 = 76337,
            frmMain_1170 = 76338,
            frmMain_1171 = 76339,
            frmMain_1172 = 76340,
            frmMain_1173 = 76341,
            frmMain_1174 = 76342,
            frmMain_1175 = 76343,
            frmMain_1176 = 76344,
            frmMain_1177 = 76345,
            frmMain_1178 = 76346,
            frmMain_1179 = 76347,
            frmMain_1180 = 76348,
            frmMain_1181 = 76349,
            frmMain_1182 = 76350,
            frmMain_1183 = 76351,
            frmMain_1184 = 76352,
            frmMain_1185 = 76353,
            frmMain_1186 = 76354,
            frmMain_1187 = 76355,
            frmMain_1188 = 76356,
            frmMain_1189 = 76357,
            frmMain_1190 = 76358,
            frmMain_1191 = 76359,
            frmMain_1192 = 76360,
            frmMain_1193 = 76361,
            frmMain_1194 = 76362,
            frmMain_1195 = 76363,
            frmMain_1196 = 76364,

            // Names TripCon (038) uses for labels above.
            Add = Button_Add,
            /// <summary>
            /// Bewoelkung and the names around it are aliases of members above and add no new
            /// numbers. A text stored for Label__Bewoelkung, 70, therefore appears under every name
            /// that points at it.
            /// </summary>
            Bewoelkung = Label__Bewoelkung,
            /// <summary>
            /// Cancel, Cap_Cancel, Common_btn_Cancel, LABEL_CANCEL, Str_Cancel, lid_Cancel and
            /// others all resolve to Button_Cancel, 10003.
            /// </summary>
            Cancel = Button_Cancel,
            Cap_Cancel = Button_Cancel,
            Common_OK = Button_OK,
            Common_btn_Cancel = Button_Cancel,
            Common_btn_Delete = Button_Delete,
            Common_btn_Ok = Button_OK,
            Common_btn_Save = Button_Save,
            Depth_Keel = Label_Depth_Keel,
            Depth_Surface = Label_Depth_Surface,
            Depth_Transducer = Label_Depth_Transducer,
            Dialog_Accept = Button_Accept,
            Dialog_Cancel = Button_Cancel,
            Dialog_OK = Button_OK,
            Dialog_lbl_Tanks = Label__Tanks,
            /// <summary>
            /// Names ending in a number carry the value of the member they point at: General__10000
            /// is Button_OK, 10000, and _76007 is frmMain_0008, 76007.
            /// </summary>
            General__10000 = Button_OK,
            General__10003 = Button_Cancel,
            LABEL_CANCEL = Button_Cancel,
            LABEL_SAVE = Button_Save,
            Logevent = Label__LogEvent,
            Motor_Aus = Label_Motor_Aus,
            Niederschlag = Label__Niederschlag,
            OK = Button_OK,
            OilPressure = Label_OilPressure,
            Speed = Label_Speed,
            Str_Cancel = Button_Cancel,
            Str_OK = Button_OK,
            Str_Yes = Button_Yes,
            Str_no = Button_No,
            Value_10003 = Button_Cancel,
            Value_10006 = Button_CreateReport,
            Value_10700 = Error_FileNotFound,
            Value_10750 = CreatingReport,
            /// <summary>
            /// Value_66000 equals frm_QuestRptToernbericht_0001, 66000. The Value_ names below
            /// repeat the number of their target, such as Value_66008, which is 0010.
            /// </summary>
            Value_66000 = frm_QuestRptToernbericht_0001,
            Value_66001 = frm_QuestRptToernbericht_0002,
            Value_66003 = frm_QuestRptToernbericht_0004,
            Value_66005 = frm_QuestRptToernbericht_0006,
            Value_66006 = frm_QuestRptToernbericht_0007,
            Value_66008 = frm_QuestRptToernbericht_0010,
            Value_66009 = frm_QuestRptToernbericht_0011,
            _10009 = Button_Print,
            /// <summary>
            /// Again the number in the name is the value: m_Classes_0004 is 59003.
            /// </summary>
            _59003_Teilnehmer = m_Classes_0004,
            _59004_Job = m_Classes_0005,
            _59005_Crew = m_Classes_0006,
            _59006_Steuermann = m_Classes_0007,
            _59007_NewPerson_Btn = m_Classes_0008,
            _59008_Error_No_Members = m_Classes_0009,
            _59009_Error_No_Skipper = m_Classes_0010,
            _59010_Error_No_Helmsman = m_Classes_0011,
            /// <summary>
            /// frmMain_0008 is 76007, as the name says, while frmMain_0027 on the next line gives
            /// 76026.
            /// </summary>
            _76007 = frmMain_0008,
            _76026 = frmMain_0027,
            _76115 = frmMain_0123,
            _76116 = frmMain_0124,
            _76117 = frmMain_0125,
            _76118 = frmMain_0126,
            _76119 = frmMain_0127,
            _76120 = frmMain_0128,
            _76121 = frmMain_0129,
            _76128 = frmMain_0136,
            _76129 = frmMain_0137,
            _76130 = frmMain_0138,
            _76131 = frmMain_0139,
            _76132 = frmMain_0140,
            _76353 = frmMain_1185,
            _76354 = frmMain_1186,
            _76357 = frmMain_1189,
            _Common_OK = Button_OK,
            _OK = Button_OK,
            btn_Cancel = Button_Cancel,
            btn_CreateReport = Button_CreateReport,
            /// <summary>
            /// frm_EtappenFoto_0001 is 73501, so the alias spells its own value.
            /// </summary>
            frm_EtappenFoto__73501 = frm_EtappenFoto_0001,
            frm_EtappenFoto__73503 = frm_EtappenFoto_1002,
            frm_Lite__72201 = frm_Lite_1001,
            frm_Lite__72202 = frm_Lite_1002,
            frm_Lite__72203 = frm_Lite_1003,
            frm_Lite__72204 = frm_Lite_1004,
            frm_Lite__72205 = frm_Lite_1005,
            frm_Lite__72208 = frm_Lite_1008,
            frm_Lite__72209 = frm_Lite_1009,
            frm_Lite__72210 = frm_Lite_1010,
            frm_Lite__72212 = frm_Lite_1012,
            frm_Lite__72213 = frm_Lite_1013,
            lid_Cancel = Button_Cancel,
            lid_Ok = Button_OK,
            // Labels TripCon (038) uses that have no entry above; they have no text yet.
            AL_EntriesInAutouploadQueue = 80000,
            /// <summary>
            /// Many entries in this block are aliases of unit and label numbers above rather than
            /// new numbers; AL_UnitBft, for example, is Unit_WindSpeed_bft, 141.
            /// </summary>
            AL_UnitBft = Unit_WindSpeed_bft,
            AL_UnitFahrenheit = Unit_Temperatur_F,
            AL_UnitFath = Unit_Depth_Faden,
            AL_UnitFeet = Unit_Depth_Feet,
            AL_UnitKMH = Unit_Speed_kmh,
            AL_UnitLuftdruck_Torr = Unit_Luftdruck_Torr,
            AL_UnitMS = Unit_WindSpeed_ms,
            AL_UnitMtr = Unit_Depth_Meter,
            /// <summary>
            /// The values of new entries in this block mostly equal 80000 plus the entry's
            /// position, counting alias lines as well. AL_UnitNM, the tenth line, is 80009, and
            /// aliases leave their positional number unused.
            /// </summary>
            AL_UnitNM = 80009,
            AL_UnitWindKMH = Unit_WindSpeed_kmh,
            ANKERAUF = Label_LogEvent_Etappenstart,
            ANKERFALLEN = Label_LogEvent_Dienstwechsel,
            /// <summary>
            /// Position 13 in the block gives 80013.
            /// </summary>
            Abbrechen = 80013,
            Abwasser = Label_Tanks_Feces,
            ActivateOnscreenKeyboard = 80015,
            AddPicToEachEntry = 80016,
            AddPicture = 80017,
            Air = 80018,
            AllgemeinConfig = 80019,
            AnalyzeNMEADS = 80020,
            AntriebFrm_Bezeichnung = 80021,
            AntriebFrm_Drehzahl = 80022,
            AntriebFrm_Oeldruck = 80023,
            Anzahl = 80024,
            ApparentWind = 80025,
            Aufnahmeabspielen = 80026,
            Aufnahmebeenden = 80027,
            AutolOffMeldung = 80028,
            Bars = 80029,
            Base_Done = 80030,
            Beaufort = Unit_WindSpeed_bft,
            Bezeichnung = 80032,
            Bft = Unit_WindSpeed_bft,
            Bild = 80034,
            Bildername_erweiterung = 80035,
            BindReefTyp = Label_Reff_Binde,
            Bindereff = Label_Reff_Binde,
            Binderiff = Label_Reff_Binde,
            Breite_N = 80039,
            Breite_S = 80040,
            Btn_ClipboardContent = 80041,
            Btn_ClipboardContentImage = 80042,
            CC_Crew = 80043,
            CC_DutyChanges = 80044,
            CC_LatitudeNorthIndicator = 80045,
            CC_LatitudeSouthIndicator = 80046,
            CC_LongitudeEastIndicator = 80047,
            CC_LongitudeWestIndicator = 80048,
            CELL_Temperature = Unit_Temperatur_C,
            CameraComment = 80050,
            CameraName = 80051,
            CameraSettings = 80052,
            CancelButton = 80053,
            /// <summary>
            /// Lies outside the 80000 run: these names take 90004, 90007 and 90009, and
            /// Message_90000 and Message_90001 further down take 90000 and 90001; the suffix equals
            /// the value each time.
            /// </summary>
            Capt_90004 = 90004,
            Capt_90007 = 90007,
            Capt_90009 = 90009,
            Certification = 80054,
            ChangeDir = 80055,
            ChgCrew = 80056,
            ClearEreignis = 80057,
            Close = 80058,
            CloseTrip = 80059,
            CloseTripBeforeAction = 80060,
            Cloud = 80061,
            Clouds = 80062,
            CoG = 80063,
            Comment = 80064,
            CommonExpressions_13 = 80065,
            Common_Hints = 80066,
            Common_Kilometer = Unit_Distance_km,
            Common_NauticalMiles = Unit_Distance_nm,
            Common_ShouldBeSaved = 80069,
            Common_UnitText_Ah = 80070,
            Common_UnitText_l = 80071,
            Common_UnitText_m = 80072,
            Common_UnitText_t = 80073,
            Common_btn_Close = 80074,
            Common_btn_TestFTP = 80075,
            Config = 80076,
            Config_btn_add = 80077,
            Course = 80078,
            CreateGoogleTorn_LabelingLogevent = 80079,
            CreateGoogleTorn_LabelingStartAndDestination = 80080,
            Crew = 80081,
            CrewMember = 80082,
            CrewWechsel = Label_LogEvent_Dienstwechsel,
            DBAutoBackup = 80084,
            DBBackupErfolgsmeldung = 80085,
            DBCleanupErfolgsmeldung = 80086,
            DBCleanupFrage = 80087,
            DBCleanupVorgang = 80088,
            DBDeleteFrage = 80089,
            DBDeleteStammFrage = 80090,
            DBFilesTCDB = 80091,
            DBRestoreFrage = 80092,
            DBRestorePhase1 = 80093,
            Day = 80094,
            Days = 80095,
            DelPicture = 80096,
            DeleteWetter = 80097,
            /// <summary>
            /// Refers to WTSurface, WTTransducer and WTKeel, which are declared further down. C#
            /// resolves such forward references inside an enum, so these three are 80564, 80565 and
            /// 80563.
            /// </summary>
            DepthView_BelowSurface = WTSurface,
            DepthView_BelowTransducer = WTTransducer,
            DepthView_UK = WTKeel,
            DialogActivation_Success = 80101,
            Dialog_AddLog = 80102,
            Dialog_AddLogAfter = 80103,
            Dialog_AddLog_AnotherLogBefore = 80104,
            Dialog_AddLog_FirstTripEntry = 80105,
            Dialog_LogEntryDeleteQuestion = 80106,
            Dialog_LogEntryProtectedDeleteReport = 80107,
            Dialog_MissingLicence = 80108,
            Dialog_SearchTripWithLog = 80109,
            Dialog_TripDeleteQuestion = 80110,
            Dialog_TripError_NoMultisFound = 80111,
            Dialog_TripOpen = 80112,
            Dialog_TripOpenEdit = 80113,
            Dialog_btn_Modify = 80114,
            Dialog_btn_NewShip = 80115,
            Dialog_btn_Photo = 80116,
            Dialog_btn_Refuel = 80117,
            Dialog_frmSchiffe2 = 80118,
            Dialog_gbx_Pool = 80119,
            Dialog_gbx_Schiff = 80120,
            Dialog_gbx_StatDat = 80121,
            Dialog_gbx_dynDat = 80122,
            Dialog_lbl_Akkus = 80123,
            Dialog_lbl_CallSign = 80124,
            Dialog_lbl_Capacity = 80125,
            Dialog_lbl_CorrFactLog = 80126,
            Dialog_lbl_Displace = 80127,
            Dialog_lbl_DraftMax = 80128,
            Dialog_lbl_Equipment = 80129,
            Dialog_lbl_FlagOf = 80130,
            Dialog_lbl_Imp = 80131,
            Dialog_lbl_KeelType = 80132,
            Dialog_lbl_LoA = 80133,
            Dialog_lbl_MMSI = 80134,
            Dialog_lbl_PassHeight = 80135,
            Dialog_lbl_PortOfRegistry = 80136,
            Dialog_lbl_ShipNumber = 80137,
            Dialog_lbl_ShipType = 80138,
            Dialog_lbl_Shipname = 80139,
            Dialog_lbl_TransInstDepth = 80140,
            Dialog_lbl_Volumen = 80141,
            Dialog_lbl_WoA = 80142,
            Dienstbeginn = 80143,
            DieselTankLabel = Label_Tanks_Fuel,
            DirBackups = 80145,
            DirExportAudio = 80146,
            DirExportDiashow = 80147,
            DirExportGoogleEarth = 80148,
            DirExportPictures = 80149,
            DirImportRemoteFoto = 80150,
            DirImportWetterberichte = 80151,
            DirLogfiles = 80152,
            DirSettings = 80153,
            DlgDelYes = 80154,
            DlgFloppyPictureFile = 80155,
            DlgMotorboot = 80156,
            DlgNoCamera = 80157,
            DlgQuickInfo = 80158,
            DlgSaveNo = 80159,
            DlgSaveYes = 80160,
            DlgSegelboot = 80161,
            DlgStarttripYes = 80162,
            DlgYesEnde = 80163,
            Dlg_ImportPictureOrScreenshot = 80164,
            DriveInfo = 80165,
            ERR_INVALID_IP = 80166,
            ERR_NO_VALID_DEV_AVAILABLE = 80167,
            East = 80168,
            EditLogFrom = 80169,
            /// <summary>
            /// Sail percentages in steps of 25 map onto the sail state labels: 0 to
            /// Label_Sail_eingeholt 45, 25 to Reff3 44, 50 to Reff2 43, 75 to Reff1 42 and 100 to
            /// VollGesetzt 41.
            /// </summary>
            Einheiten_0 = Label_Sail_eingeholt,
            Einheiten_100 = Label_Sail_VollGesetzt,
            Einheiten_25 = Label_Sail_Reff3,
            Einheiten_50 = Label_Sail_Reff2,
            Einheiten_75 = Label_Sail_Reff1,
            EndTrip = 80175,
            EndTrip_Err_FromLocationEmpty = 80176,
            EndTrip_Err_Invalid_Characters = 80177,
            EndTrip_FromLocation = 80178,
            EndTrip_btnEndTrip = 80179,
            EndTrip_toLocation = 80180,
            EntfernenKnopfText = 80181,
            EntityField_png = 80182,
            Err_EndHour_MustHetHigher_Than_StartPoint = 80183,
            Err_FileFormatCantProcessReport = 80184,
            Err_FilenameContainsInvalidCharacter = 80185,
            Err_MustEnterReportName = 80186,
            Error_NoMFDFound = 80187,
            Export_OpenWith = 80188,
            Exporting_SaveInLocalDirectory = 80189,
            FAHRENHEIT_Temperature = Unit_Temperatur_F,
            /// <summary>
            /// These four point at frmConfig texts, 1092 at 75122, 1091 at 75121, 1090 at 75120 and
            /// 1086 at 75116. str_PleaseWait and the two permission labels further down reuse the
            /// same numbers.
            /// </summary>
            FBPermission_Caption = frmConfig_1092,
            FBPermission_Disallow = frmConfig_1091,
            FBPermission_Permission = frmConfig_1090,
            FBPermission_PleaseWait = frmConfig_1086,
            FORM_ADD_CAMERA_CAPTION = 80195,
            FORM_ADD_IMAGE_CAPTION = 80196,
            FUP_Label_ViewLogevent = 80197,
            FUP_Label_ViewStartAndEnd = 80198,
            Faden = Unit_Depth_Faden,
            Fahren = Unit_Temperatur_F,
            Fahrenheit = Unit_Temperatur_F,
            FaraBackupErstellen = 80202,
            Fehlerbeimversuchdasmultimediaobjektaufzuzeichnen = 80203,
            Foot = Unit_Depth_Feet,
            Foto = 80205,
            Foto_DefaultFileExtension = 80206,
            Foto_IconFileExtension = 80207,
            FromCamera = 80208,
            FromClipboard = 80209,
            FromFile = 80210,
            Ft = Unit_Depth_Feet,
            GEN_UTCindicator = 80212,
            GEN_WP = 80213,
            GE_Etappenbericht = 80214,
            GE_labelCloud = 80215,
            GE_labelDisplayWithGE = 80216,
            GE_labelExtKML = 80217,
            GE_labelExtPng = 80218,
            GE_labelSaveAsZip = 80219,
            GE_msgNoGEApp = 80220,
            GLT_BacktoMain = 80221,
            GLT_COG = 80222,
            GLT_SOG = 80223,
            GLT_Template = 80224,
            GPS_KnotPerHour = 80225,
            Geborgen = Label_Sail_NichtGesetzt,
            Gen_Abbruch = 80227,
            Gen_Maximal = 80228,
            Gen_Speichern = 80229,
            Gen_Step = 80230,
            Gen_UnitPressureBar = 80231,
            Gen_UnitRPM = 80232,
            General_BTN_CLOSE = 80233,
            General_BTN_OK = 80234,
            Gesetzt = Label_Sail_Gesetzt,
            GoProHero5_NotAvailable = 80236,
            Grad_Celsius = 80237,
            Grad_Fahreinheit = Unit_Temperatur_F,
            GroundCourse = 80239,
            GroundSpeed = 80240,
            Groß = Label_Antrieb_Gros,
            HinzufügenKnopfText = 80242,
            IDC_BUTTON_E = 80243,
            IDC_BUTTON_N = 80244,
            IDC_BUTTON_S = 80245,
            IDC_BUTTON_W = 80246,
            IDC_FORMTEXT_TRIP_ADD = 80247,
            IDC_FORMTEXT_TRIP_EDIT = 80248,
            IDC_FORMTEXT_TRIP_VIEW = 80249,
            IDC_LABEL_AT_DESTINATION = 80250,
            IDC_LABEL_AT_START = 80251,
            IDC_LABEL_CANCEL = 80252,
            IDC_LABEL_COURSE = 80253,
            IDC_LABEL_COURSE_ABOVE_GROUND = 80254,
            IDC_LABEL_CREW = 80255,
            IDC_LABEL_DESTINATION = 80256,
            IDC_LABEL_EDIT_TRIP = 80257,
            IDC_LABEL_ERROR_NOT_SELECTED = 80258,
            IDC_LABEL_ERROR_NO_SHIP_SELECTED = 80259,
            IDC_LABEL_ERROR_NO_STARTLOCATION = 80260,
            IDC_LABEL_ERROR_VALUE_DATE_TO_SMALL = 80261,
            IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER = 80262,
            IDC_LABEL_ERROR_VALUE_NOT_EXIST = 80263,
            IDC_LABEL_ERROR_VALUE_TRIP_INTERSECT = 80264,
            IDC_LABEL_LATITUDE = 80265,
            IDC_LABEL_LOCALTIME = 80266,
            IDC_LABEL_LOG_COMMENT_TRIP_ADDED = 80267,
            IDC_LABEL_LONGITUDE = 80268,
            IDC_LABEL_MAX_SPEED_IN_TRIP = 80269,
            IDC_LABEL_POSITION = 80270,
            IDC_LABEL_SAVE_CHANGES = 80271,
            IDC_LABEL_SAVE_TRIP = 80272,
            IDC_LABEL_SHIP = 80273,
            IDC_LABEL_SPEED_ABOVE_GROUND = 80274,
            IDC_LABEL_STARTLOCATION = 80275,
            IDC_LABEL_TRIP_PICTURE = 80276,
            IDC_LABEL_WEATHER = 80277,
            IDC_LOG_ERROR_VALUE_ENGHOURS_TO_SMALL = 80278,
            IDC_NMEA_INLAND = 80279,
            IDC_NMEA_PICTURE = 80280,
            IDC_NMEA_SEA = 80281,
            IDC_ObjectType_Diesel = Label_Tanks_Fuel,
            IDC_ObjectType_TrinkWater = Label_Tanks_Water,
            IDC_ObjectType_Waste = Label_Tanks_Feces,
            IDC_UNIT_KN = 80285,
            IGEN_Cancel = 80286,
            IMG_Report_Create = 80287,
            INFO_TEXT2 = 80288,
            IT_DisplayIn = 80289,
            IT_EnterTripName = 80290,
            IT_InvalidChar = 80291,
            IT_LabelingStartAndDestination = 80292,
            IT_Local = 80293,
            IT_Log_Summary = 80294,
            IT_NoAppFound = 80295,
            IT_Overview = 80296,
            IT_OverviewTitle = 80297,
            IT_SaveLocaly = 80298,
            IT_UTC = 80299,
            IdentityHasNoWriteAccessToThisDirectory = 80300,
            ImTrip_BerichtTitel = 80301,
            ImagesPosition = 80302,
            ImportFromTCL = 80303,
            Info_Etappenbericht_CreateReport = 80304,
            Info_NoMoreImage = 80305,
            Info_QuestRptEtappenbericht_ViewAutolog = 80306,
            Info_WeatherForecastFilled = 80307,
            Info_got8DaysForecast = 80308,
            JPEG = 80309,
            Job_Skipper = Label_Job_Steuermann,
            Jobs = 80311,
            Keel = 80312,
            KeinWert = 80313,
            Kilometer = Unit_Distance_km,
            Kilometer_pro_Stunde = Unit_Speed_kmh,
            Kilometer_pro_Stunde_Wind = Unit_WindSpeed_kmh,
            Klein = Label_Antrieb_Vor,
            Knoten = 80318,
            Kommentar = 80319,
            Konntekeinentonaufgezeichnetwerden = 80320,
            KursMissweisenderKurs = 80321,
            KursRechtweisenderKurs = Label_Kurs_Recht,
            LABEL_CAMERA_ADD_COMMENT = 80323,
            LABEL_CAMERA_ADD_IP = 80324,
            LABEL_CAMERA_ADD_USB = 80325,
            LABEL_TRANSFER = 80326,
            LFF_IPAddress_Not_Avalible = 80327,
            LID_AdminPrefix = 80328,
            LID_BackupCreateRestoreSQL = 80329,
            LID_BackupDBCopy = 80330,
            LID_Beaufort = Unit_WindSpeed_bft,
            LID_Celsius = Unit_Temperatur_C,
            LID_FTPError2AdressNotReachable = 80333,
            LID_Fahrenheit = Unit_Temperatur_F,
            LID_Fathoms = Unit_Depth_Faden,
            LID_Feets = Unit_Depth_Feet,
            LID_Hectopascals = Unit_Luftdruck_hPa,
            LID_ImportEasyLogbook = 80338,
            LID_ImportEasyLogbookInsertSD = 80339,
            LID_ImportEasyLogbookSD = 80340,
            LID_ImportMagicplexNoLogsFound = 80341,
            LID_ImportMagicplexlogfile = 80342,
            LID_ImportNoValidData = 80343,
            LID_KPH = Unit_WindSpeed_kmh,
            LID_Kmh = Unit_Speed_kmh,
            LID_Knots = Unit_WindSpeed_kn,
            LID_Latitude = 80347,
            LID_LinkErrorUnknown = 80348,
            LID_LinkMayTransmitDirectly = 80349,
            LID_LinkMayTransmitPicturesIndirectly = 80350,
            LID_LinkMayTransmitTextsDirectly = 80351,
            LID_LinkMayTransmitTextsIndirectly = 80352,
            LID_Longitude = 80353,
            LID_MeterPerSecond = Unit_WindSpeed_ms,
            LID_Meters = Unit_Depth_Meter,
            LID_MilliMeterOfMercury = Unit_Luftdruck_Torr,
            LID_Millibar = Unit_Luftdruck_mBar,
            LID_NM = Unit_Distance_nm,
            /// <summary>
            /// Despite its name, it points at the knots speed unit, 112. The nautical-mile distance
            /// unit is 102, which LID_NM and NM use.
            /// </summary>
            LID_NauticMile = Unit_Speed_kn,
            LID_Routineeintrag = Label_LogEvent_Routineeintrag,
            LID_TitleBarCaption = 80361,
            LID_TitleBarCaptionEnterprise = 80362,
            LID_TitleBarCaptionTCBasic = 80363,
            LID_TitleBarCaptionTCCompleteJahreslizenz = 80364,
            LID_TitleBarCaptionTCLite = 80365,
            LID_TitleBarCaptionTCPRO = 80366,
            LID_eLoggen = 80367,
            Laenge_E = 80368,
            Laenge_W = 80369,
            Landfall = 80370,
            LanguageSkill = 80371,
            LastLogentry = 80372,
            LicenseDlgActivated = 80373,
            LicenseDlgEMailAdress = 80374,
            LicenseDlgEmailError = 80375,
            LicenseDlgSerialNumber = 80376,
            LicenseDlgSystemcode = 80377,
            LicenseDlgTitle = 80378,
            LicenseDlgTripCon = 80379,
            LiveReporting_SendToFacebook = 80380,
            Lizenz_konnte_nicht_gedeutet_werden = 80381,
            LogEdit = 80382,
            LogWrite = 80383,
            Logbuch_AutologeintraegeAnzeigen = 80384,
            LuftDruck = 80385,
            LuftTemp = 80386,
            LuftTempDruck = 80387,
            Lufttemperatur = 80389,
            MF_MsgMustCheck = 80390,
            MF_MsgTripDZ = 80391,
            MF_MsgTripLog = 80392,
            MF_MsgTripLog2 = 80393,
            MISSING_OPTION = 80394,
            MSGID_ExternalControl_FeatureNotAvailable = 80395,
            MSGID_ExternalControl_Menu = 80396,
            MSGID_ExternalControl_MirroringCopyright = 80397,
            MSGID_ExternalControl_Page = 80398,
            MSGID_ExternalControl_RemoteDisconnected = 80399,
            MSGID_ExternalControl_ZoomIn = 80400,
            MSGID_ExternalControl_ZoomOut = 80401,
            MULTIMEDIA_REQUIRED = 80402,
            MagicPlexIPAddress = 80403,
            MagicPlex_import = 80404,
            MagneticCourse = 80405,
            Measure_btn_Remove = 80406,
            Message_9 = 80407,
            /// <summary>
            /// The suffix is the value: 90000, and 90001 on the next line.
            /// </summary>
            Message_90000 = 90000,
            Message_90001 = 90001,
            Meter = Unit_Depth_Meter,
            Meter_pro_Sekunde = Unit_WindSpeed_ms,
            MissKurs_Magnetisch = Label_Kurs_Miss,
            MissKurs_Rechtweisend = Label_Kurs_Recht,
            Mninf_CheckJob = 80412,
            Mninf_Routine = 80413,
            Motor_100 = Label_Motor_Ein,
            Motor_Kreuzer = 80415,
            Motorschiff = 80416,
            Msg_NoGoogleReportTBDefined = 80417,
            Msg_NoLogEntrySelected = 80418,
            Msg_NoMMSINumberForTbConfigured = 80419,
            Msg_NoValidDZInGoogleReportTB = 80420,
            Msg_WeatherInfoDirNotDefined = 80421,
            Multimediadateiaufnehmen = 80422,
            Murkel = Label_Reff_Roll,
            Muskelkraft = Label_Antrieb_Motor,
            N = 80425,
            NM = Unit_Distance_nm,
            NN_KPa = Unit_Luftdruck_hPa,
            NN_inHG = Unit_Luftdruck_Torr,
            NN_mBar = Unit_Luftdruck_mBar,
            NO_SAVE_POSSIBLE = 80430,
            NO_UPGRADE2 = 80431,
            Navigationsdaten = Label_LogEvent_Routineeintrag,
            NeueWindGeschwindigkeitsEinheit_0 = Unit_WindSpeed_bft,
            NeueWindGeschwindigkeitsEinheit_kmh = Unit_WindSpeed_kmh,
            NeueWindGeschwindigkeitsEinheit_kn = Unit_WindSpeed_kn,
            NeueWindGeschwindigkeitsEinheit_ms = Unit_WindSpeed_ms,
            NewLogFrom = 80437,
            NoConnectionTo_MFD_ = 80439,
            North = 80440,
            NraTn = Label_Job_Steuermann,
            NraTnInfo = 80442,
            O = 80443,
            OKButton = 80444,
            ONLY_CONFIGURE = 80445,
            Ohne_Reff = Label_Reff_None,
            OnlineStreaming_GoPro_GroupBox_Lbl_11 = 80447,
            PIC_16 = 80448,
            Par2_Hide = 80449,
            Par2_Parameter = 80450,
            Par2_Show = 80451,
            Par_Antrieb = Label__Antrieb,
            Par_Ausstattung = Label__Schiffsausstattung,
            Picture = 80454,
            PlayAudio = 80455,
            Position = 80456,
            PowerBoat = 80457,
            Preview_Images = 80458,
            Propulsion = 80459,
            QM_RadioLT = 80460,
            QM_RadioUTC = 80461,
            RPT_CreateReports = 80462,
            ReallyClose = 80463,
            ReffArt = 80464,
            ReffTyp_In_Steps = Label_Reff_Binde,
            ReffTyp_linear = Label_Reff_Roll,
            ReffTyp_ohne = Label_Reff_None,
            Reff_InnerForstay = 80468,
            Reff_NoRoller = 80469,
            Reff_SailLuff = 80470,
            RemindForBackup = 80471,
            Remove = 80472,
            Report_WindowTitle = 80473,
            ResType_blackWater = Label_Tanks_Feces,
            ResType_blueWater = Label_Tanks_Water,
            ResType_fuel = Label_Tanks_Fuel,
            RevCounter = 80477,
            RollReefTyp = Label_Reff_Roll,
            Rollreff = Label_Reff_Roll,
            S = 80480,
            SailBezeichnung = 80481,
            SailType_Genna = Label_Antrieb_Vor,
            SailType_Motor = Label_Antrieb_Motor,
            SailType_Wing = Label_Antrieb_Gros,
            Sailing = 80485,
            SchmutzWasserTankLabel = Label_Tanks_Feces,
            Seegang = 80487,
            Seegelyacht = 80488,
            Segelschiff = 80489,
            Settings_MagicplexFTPImport = 80490,
            Sicherung_Alter_Sicherung = 80491,
            Sicherung_Erinnerung = 80492,
            Sicherung_Jetzt_Sichern = 80493,
            Sicherung_Ohne_weiterfahren = 80494,
            Sichtweite = 80495,
            Sight = 80496,
            Skipper = 80497,
            South = 80498,
            Speed_GroundSpeed = Label_Speed_Ground,
            Speed_WaterSpeed = Label_Speed_Water,
            Speedbar_ThrowTheWater = 80501,
            Speedbar_UG = 80502,
            Stage = 80503,
            Start = Label_LogEvent_Etappenstart,
            StartTrip = 80505,
            Status_DB_Check = 80506,
            Strom = 80507,
            SüsswasserTankLabel = Label_Tanks_Water,
            TTMSG_InitContextmenu = 80509,
            TTMSG_InitNMEA = 80510,
            TTMSG_InitVariables = 80511,
            TTMSG_InitWeather = 80512,
            TTMSG_InitWithoutDBTriggerAndPlausiCheck = 80513,
            TXT_DialogBox_AddPicToEachEntry = 80514,
            TXT_ErrorInvalidPath1Path2IsInvalid75019 = 80515,
            TankVolListe_Motor = 80516,
            TankVolumeInputTypeConfigTitle = 80517,
            TankVolumeInputTypePercent = 80518,
            TankVolumeInputTypeSteps = 80519,
            TimeZone = 80520,
            Toern = 80521,
            Torn_CreateBericht = 80522,
            Torn_CreateGoogleTorn = 80523,
            Torn_KmlDescriptionEntireDistance = 80524,
            Torr = Unit_Luftdruck_Torr,
            Transducer = 80526,
            Treibstoff = Label_Tanks_Fuel,
            Trinkwasser = Label_Tanks_Water,
            TripDZ = 80529,
            TripIsOpen = 80530,
            TripLog = 80531,
            TripReopen = 80532,
            TrueWind = 80534,
            UD_BaroPressure = 80535,
            UD_Distance = 80536,
            UD_Distance_km = Unit_Distance_km,
            UD_Distance_nm = Unit_Distance_nm,
            UD_Speed_kmh = Unit_Speed_kmh,
            UD_Speed_kn = Unit_Speed_kn,
            UD_Temperature = 80541,
            UD_WaterDepth = 80542,
            UD_WindSpeed = 80543,
            UD_speed = 80544,
            UEberschreiben = 80545,
            UPGRADES = 80546,
            UPGRADE_POSSIBLE = 80547,
            UnitDepth_fathom = Unit_Depth_Faden,
            UnitDepth_ft = Unit_Depth_Feet,
            UnitDepth_m = Unit_Depth_Meter,
            /// <summary>
            /// Lies outside the run of its neighbours, at 80785, one below 80786, where the further
            /// labels further down continue.
            /// </summary>
            Units = 80785,
            UserManagerKeyRequest = 80551,
            VL_Cancel = 80552,
            VL_labelAutolog = 80553,
            VehicleForm_EngineAdd_Title = 80554,
            ViewAudio = 80555,
            ViewFrom = 80556,
            ViewLogState = 80557,
            ViewPictures = 80558,
            Vollsegel = Label_Reff_None,
            W = 80560,
            WIBheightCorrection = 80561,
            WMFAufzeichnungsdatum = 80562,
            /// <summary>
            /// WTKeel, WTSurface and WTTransducer take 80563 to 80565; the DepthView aliases above
            /// resolve to them.
            /// </summary>
            WTKeel = 80563,
            WTSurface = 80564,
            WTTransducer = 80565,
            Wassertemperatur = 80566,
            Wassertiefe = 80567,
            WaterLine = 80568,
            WaterSpeed = 80569,
            Webcam_aktiviert = 80570,
            West = 80571,
            WiederherstellungGrafikbeschreibung = 80572,
            Wind = 80573,
            WindAbsolut = 80574,
            WindLabel = 80575,
            WindRelativ = 80576,
            Wind_WindApparent = Label_Wind_Scheinbar,
            Wind_WindTrue = Label_Wind_Wahr,
            Windanzeiger_Spoerwind = 80579,
            Windanzeiger_Wahrwind = 80580,
            WithOutUnits = 80581,
            WithoutReefTyp = Label_Reff_None,
            WmfnichtinstalliertVideoAudio = 80583,
            Zeit = 80584,
            Zeit_Min = 80585,
            _1007_x2D_TripCon_BASIS = 80586,
            _171_SysJobSKIPPER = Label_Job_Steuermann,
            _311 = Report_Etappenbericht,
            _312 = Report_Fahrtenbuch,
            _314 = Report_Toernuebersicht,
            _315 = Report_Toernbericht,
            _316 = Report_Einzelbericht,
            /// <summary>
            /// Takes 37568, the number in its name, which lies in none of the ranges above.
            /// </summary>
            _37568_Enterprise = 37568,
            _Auto_Hinzufuegen = 80593,
            _Einheit_Seemeilen = Unit_Distance_nm,
            _Error_KeinSnapShot = 80595,
            _Error_Mouse_right_QuickStart = 80596,
            _Error_Mouse_right_Start_Trip = 80597,
            _Error_Multimedia_Tripdatabase = 80598,
            _Error_RemoteFoto_Tripdatabase = 80599,
            _Error_Snapshot_Tripdatabase = 80600,
            _Functions_Delete = 80601,
            _Functions_DeleteThis = 80602,
            _Functions_First = 80603,
            _Functions_Last = 80604,
            _Functions_Next = 80605,
            _Functions_Previous = 80606,
            _Keine_ShipPicture = 80607,
            _Log_ErforderlichJobwechsel = 80608,
            _Log_FehlerLogEvent = 80609,
            _Log_Kommentar_AL_ChangeCourseCorrectSpeed = 80610,
            _Log_Kommentar_AL_ChangeCourseCorrectSpeed_Aver = 80611,
            _Log_Kommentar_AL_CorrectGPSSpeed = 80612,
            _Log_Kommentar_AL_KorrigierterKompass = 80613,
            _Log_Kommentar_AL_MagnetischeAblenkung = 80614,
            _Log_Kommentar_AL_MinimaleWasserTiefeInMeter = 80615,
            _Log_Kommentar_AL_SetWaypoint = 80616,
            _Log_Kommentar_AL_Wassertiefe = 80617,
            _Log_Kommentar_Standard = 80618,
            _NewValue = 80619,
            _Par_Antrieb = Label__Antrieb,
            _Par_Binnenrevier = Label__Binnenrevier,
            _Par_Dienst = Label__Dienst,
            _Par_LogEvent = Label__LogEvent,
            _Par_Seerevier = Label__Seerevier,
            _Par_ShipEquipType = Label__Schiffsausstattung,
            _Tooltip_Reffarten = 80626,
            _Wechsel = Label_LogEvent_Dienstwechsel,
            _neu_Par_Bewoelkung = Label__Bewoelkung,
            _neu_Par_Niederschlag = Label__Niederschlag,
            _neu_Par_Sicht = Label__Sicht,
            bitteauswaehlen = 80632,
            btn_Abbrechen = 80634,
            butAccept = 80635,
            butClose = 80636,
            cap_NoApp = 80637,
            cap_TripTimeUtc = 80638,
            cap_Utc = 80639,
            cap_Utc2LocalTime = 80640,
            captioncheck_8daysForecast = 80641,
            dbwaterdepth = 80642,
            eLang_Button_Close = 80643,
            eLang_Button_Print = 80644,
            eLang_QuestRpts_ToernberichtJPG = 80645,
            eLang_ReportModuleNotInstalled = 80646,
            eLang_ReportNoInformation = 80647,
            eLang_Report_ShowAutologEntrys = 80648,
            eLang_Report_ShowWetterberichte = 80649,
            eLang_Report_ToernBezeichnungUI = 80650,
            eLang_Report_ToernbezeichnungInvalid = 80651,
            eLang_Report_ToernbezeichnungMissing = 80652,
            errFileNotFound = 80653,
            fathom = Unit_Depth_Faden,
            feet = Unit_Depth_Feet,
            frmMain_InvalidSpeed = 80656,
            frmMain_MissingRowInConfig = 80657,
            frmMain_NoAutologSpecified = 80658,
            frmMain_NoDepthchart000 = 80659,
            frmMain_NoNMEA_DataAvailable0 = 80660,
            frmMain_NoNMEA_GroundSpeed = 80661,
            frmMain_NoNMEA_GroundSpeed0 = 80662,
            frmMain_NoNMEA_Position0 = 80663,
            frmMain_NoNMEA_WaterSpeed = 80664,
            frm_AutoUploadQueue_RemoveQuestion = 80665,
            frm_AutoUploadQueue_Text = 80666,
            frm_AutoUploadQueue_btn_NextTry = 80667,
            frm_AutoUploadQueue_btn_NextTry_StartNow = 80668,
            frm_AutoUploadQueue_col_Logevent = 80669,
            frm_AutoUploadQueue_col_Size = 80670,
            frm_AutoUploadQueue_col_Status = 80671,
            frm_AutoUploadQueue_col_Target = 80672,
            frm_AutoUploadQueue_col_TripDZ = 80673,
            frm_AutoUploadQueue_lbl_TxBytes = 80674,
            frm_AutoUploadQueue_processing = 80675,
            frm_AutoUploadQueue_remove = 80676,
            frm_AutoUploadQueue_waiting = 80677,
            frm_CreateReport_CPB_label = 80678,
            frm_CreateReport_SEnderNotExists = 80679,
            frm_Info_Label1 = 80680,
            frm_Info_Lbl_1001 = 80681,
            frm_Info_Lbl_1002 = 80682,
            frm_Info_Lbl_1003 = 80683,
            frm_Info_Lbl_1004 = 80684,
            frm_Info_Lbl_1005 = 80685,
            frm_Info_Lbl_1006 = 80686,
            frm_Info_Title = 80687,
            frm_LiveReportCustomFTP_Name = 80688,
            frm_LiveReportCustomFTP_SuccessfullTest_Text = 80689,
            frm_LiveReportCustomFTP_TestFailed_Text = 80690,
            frm_LiveReportSendToFacebook_Info = 80691,
            frm_LiveReportSendToTwitter_Info = 80692,
            frm_LiveReportSendToTwitter_Name = 80693,
            frm_QuestRptEtappenbericht_ReportName = 80694,
            frm_ViewWetterCaption = 80695,
            gbx_Inhaber = 80696,
            gps_Distance = 80697,
            halbe = Label_Reff_Binde,
            hectopascal = 80699,
            hr_Schwarzwasser = Label_Tanks_Feces,
            hr_Treibstoff = Label_Tanks_Fuel,
            hr_Trinkwasser = Label_Tanks_Water,
            idActionNotCompleted = 80703,
            idNoBasicVersion = 80704,
            idNoEmailClientFound = 80705,
            idVersionDetectionSerialError = 80706,
            keine = Label_Reff_None,
            km = Unit_Distance_km,
            km_Unit = 80709,
            km_hour = Unit_Speed_kmh,
            kmh = Unit_Speed_kmh,
            kml_local = 80712,
            kn = 80713,
            latitude = 80714,
            lblComment = 80715,
            lblDelete = 80716,
            lblStamp3 = 80717,
            lbl_Account = 80718,
            lbl_Speichern = 80719,
            lbl_Verein = 80720,
            lbl_ViewWetter = 80721,
            lbl_unconfigured = 80722,
            lbtn_Close = 80723,
            lbtn_CreateBericht = 80724,
            lid_Apply = 80725,
            lid_ButtonDelete = 80726,
            lid_ButtonOK = 80727,
            lid_ButtonPrintReport = 80728,
            lid_ButtonSave = 80729,
            lid_CrewInfo_Permanent = 80730,
            lid_Crew_sEdit = 80731,
            lid_Edit = 80732,
            lid_FrmCrewinfoFormCaption = 80733,
            lid_FrmCrewinfoGbxTitle = 80734,
            lid_RefuelAT_MotorStunden = 80735,
            lid_RefuelAVGConsumption = 80736,
            lid_RefuelData = 80737,
            lid_RefuelDate = 80738,
            lid_RefuelFulUp = 80739,
            lid_RefuelQuantity = 80740,
            lid_RefuelTime = 80741,
            lid_RefuelingOverview = 80742,
            lid_RefuelingTitle = 80743,
            lid_UnitHour = 80744,
            lid_UnitLitre = 80745,
            longitude = 80746,
            ltvt_Fäkalien = Label_Tanks_Feces,
            ltvt_Kraftstoff = Label_Tanks_Fuel,
            ltvt_MotorSB = Label_Antrieb_Motor,
            ltvt_Schiffe_EnterNewShipName = 80750,
            ltvt_Shipssammlung_SchiffeAnsicht = 80751,
            ltvt_Shipssammlung_SchiffeBearbeitung = 80752,
            ltvt_Spannung = 80753,
            ltvt_VolumenEinheit = 80754,
            ltvt_Wasser = Label_Tanks_Water,
            m_second = Unit_WindSpeed_ms,
            metern = 80757,
            mmHG = Unit_Luftdruck_Torr,
            mps = 80759,
            ms = Unit_WindSpeed_ms,
            msg_Triplog_Waveband_closed = 80761,
            msg_bgwThread_ImportData = 80762,
            msg_errorWhileDeleting = 80763,
            msg_featureNotAvaiable = 80764,
            msg_weatherInfoAlreadyExists = 80765,
            mtx_Akku = 80766,
            mtx_NeuerTypeEintrag = 80767,
            mtx_NoSelection = 80768,
            mtx_Schiffsfoto = 80769,
            mtx_Tank = 80770,
            p027_Msg_DeleteRefuelings = 80772,
            sm_Unit = Unit_Distance_nm,
            time_hint = 80774,
            txtKnots = 80775,
            type_Picture = 80776,
            type_Video = 80777,
            unitHours = 80778,
            unitLiter = 80779,
            unitNull = 80780,
            unitOverflow = 80781,
            watertemperature = 80782,
            windBeaufort = Unit_WindSpeed_bft,
            windKmh = Unit_WindSpeed_kmh,
            // Further names TripCon (038) uses for labels above.
            butt_OK = Button_OK,
            /// <summary>
            /// Points at Close, which is itself 80058, so an alias can lead to another member of
            /// this block as well as to the older labels.
            /// </summary>
            butt_Close = Close,
            CreateReport = Button_CreateReport,
            str_ReportIsBeingCreated = CreatingReport,
            MB_File_CantOpenRenamePath = Error_FileNotFound,
            kmh_Wind = Unit_WindSpeed_kmh,
            /// <summary>
            /// Points at frmMain_1178, 76346, and the next line at frmMain_1179, 76347.
            /// </summary>
            str_SelectDevice = frmMain_1178,
            str_PleaseSelectDeviceForSearching = frmMain_1179,
            str_PleaseWait = frmConfig_1086,
            lbl_RequiredPermissionsDescription = frmConfig_1090,
            lbl_DisallowPermissionDescription = frmConfig_1091,
            frm_TwitterPermissions = frmConfig_1092,
            _Par_Tanks = Label__Tanks,
            _Par_Stromversorgung = Label__Stromversorgung,
            _Dim_Names_Besegelung = Label_Antrieb_Gros,
            _Dim_Names_Segel = Label_Antrieb_Vor,
            _Dim_Names_Motor = Label_Antrieb_Motor,
            _Dim_Names_Normal = Label_Reff_None,
            _Dim_Names_Bindereff = Label_Reff_Binde,
            _Dim_Names_Rollreff = Label_Reff_Roll,
            // Label IDs from here up are the user's own entries (S000_Translation).
            _StartOfUserDefinedEntries = 100000,
            // Further labels TripCon (038) uses that have none above.
            Autofill_Message = 80786,
            /// <summary>
            /// Continues the 80000 block after Units at 80785, running from Autofill_Message at
            /// 80786 to str_FuelReportTitle at 80812.
            /// </summary>
            DGWActive_CMSTSI_Send_As_EMail = 80787,
            LicenceDoesNotAllowLiveReport = 80788,
            List_MinuteFull = 80789,
            LiveReportConfig = 80790,
            LiveReportConfig_SendAybeFromToLogentriesTo = 80791,
            LiveReportConfig_SendLiveReportToCustomEMail = 80792,
            LiveReportConfig_SendLiveReportToCustomFTP = 80793,
            LiveReportConfig_SendLiveReportToFTPServer = 80794,
            LiveReportConfig_SendLiveReportToTripCon = 80795,
            LiveReportConfig_SendLiveReportToTripConEMail = 80796,
            LiveReportConfig_SendToTripConError = 80797,
            LiveReport_FacebookAuthentificationFailed = 80798,
            LiveReport_TwitterAuthentificationFailed = 80799,
            Lizenzierung_FalscheSerienNr = 80800,
            SendAllPictures = 80801,
            SendDefaultPictureOnly = 80802,
            SendNoPicture = 80803,
            SendTo = 80804,
            SendToTwitter = 80805,
            ShowMessageDialog = 80806,
            SocialNetworks_Facebook = 80807,
            SocialNetworks_Twitter = 80808,
            TCWebAutoUpload = 80809,
            TCWebAutoUploadRetryInterval = 80810,
            lbl_StartDate = 80811,
            str_FuelReportTitle = 80812,
            // The same labels under another spelling.
            Luftdruck = LuftDruck,
            /// <summary>
            /// C# names are case-sensitive, so Nm, nm and NM are three distinct names. All of them
            /// are Unit_Distance_nm, 102, just as Luftdruck and LuftDruck are both 80385.
            /// </summary>
            Nm = NM,
            /// <summary>
            /// Triplog is the same label as TripLog, 80531, under a spelling that differs only in
            /// case.
            /// </summary>
            Triplog = TripLog,
            bft = Bft,
            breite_N = Breite_N,
            nm = NM,
        }

        /// <summary>
        /// Names the kind of a binary attachment in DV_BinDat.BinType. Implicit values are unknown
        /// 0, jpg 1, wma 2, wmv 3, mxg 4 and mp4 5. After the aliases, PDA is set to 6 explicitly;
        /// left implicit after PWEBM, it would be 4 and share its number with mxg.
        /// </summary>
        public enum eBinType
        {
            /// <summary>
            /// Is value 0, which is also the BinType of a default DV_BinDat.
            /// </summary>
            unknown,
            /// <summary>
            /// Images
            /// </summary>
            jpg,
            /// <summary>
            /// Sounds
            /// </summary>
            wma,
            /// <summary>
            /// Videos
            /// </summary>
            wmv,
            /// <summary>
            /// Binary Positions
            /// </summary>
            mxg,
            /// <summary>
            /// Newer Videos
            /// </summary>
            mp4,
            // Names TripCon (038) uses
            None = unknown,
            /// <summary>
            /// Foto, Picture and Logimage all equal jpg, 1.
            /// </summary>
            Foto = jpg,
            Picture = jpg,
            Logimage = jpg,
            WAV = wma,
            /// <summary>
            /// Shares 3 with wmv.
            /// </summary>
            PWEBM = wmv,
            // the first media type of the main form, before anything is recorded
            PDA = 6,
        }

        /// <summary>
        ///  Logevent types
        /// </summary>
        public enum eLogEvent
        {
            /// <summary>
            /// Manual entries use 0. The automatic kinds reuse their label numbers from eLabelID,
            /// so (int)eLogEvent.Distanz is 245, the number of its text.
            /// </summary>
            Manuell = 0,
            /// <summary>
            /// Intervall is 231, the same number as Label_LogEvent_Intervall.
            /// </summary>
            Intervall = (int)eLabelID.Label_LogEvent_Intervall,
            GroundSpeed = (int)eLabelID.Label_LogEvent_GroundSpeed,
            Distanz = (int)eLabelID.Label_LogEvent_Distanz,
            WaterSpeed = (int)eLabelID.Label_LogEvent_WaterSpeed,
            SpeedDelay = (int)eLabelID.Label_LogEvent_SpeedDelay,
            Wassertiefe = (int)eLabelID.Label_LogEvent_Wassertiefe,
            Kurswechsel = (int)eLabelID.Label_LogEvent_Kurswechsel,
            /// <summary>
            /// Etappenstart is 248 and Dienstwechsel 247. Declaration order is not numeric order
            /// here.
            /// </summary>
            Etappenstart = (int)eLabelID.Label_LogEvent_Etappenstart,
            Dienstwechsel = (int)eLabelID.Label_LogEvent_Dienstwechsel,
            RemoteEntry = (int)eLabelID.Label_LogEvent_RemoteEntry,
            // Names TripCon (038) uses
            Antrieb = Manuell,
            AutoLog_Interval = Intervall,
            /// <summary>
            /// Several aliases group different triggers under one number. ALbis1mWaterdepth shares
            /// 231 with Intervall, and AutoLog and Etappe_starten share 248 with Etappenstart, so
            /// code cannot tell them apart by value.
            /// </summary>
            ALbis1mWaterdepth = Intervall,
            Autolog_GroundSpeed = GroundSpeed,
            ALMagnetischeAblenkungKorrigiert = GroundSpeed,
            Autolog_WaterSpeed = WaterSpeed,
            ALKorrigierterKompass = WaterSpeed,
            Autolog_SpeedDelay = SpeedDelay,
            CorrectGPSSpeed = SpeedDelay,
            Autolog_WaterDepth = Wassertiefe,
            ALMinimaleWasserTiefeInMeter = Wassertiefe,
            Au_ALChangeCourse = Kurswechsel,
            ChangeCourseCorrectSpeed = Kurswechsel,
            ChangeGroundCourse = Kurswechsel,
            OdometerDistance = Distanz,
            Etappe_starten = Etappenstart,
            /// <summary>
            /// AutoLog shares 248 with Etappenstart, so an entry stored as AutoLog reads back as
            /// Etappenstart.
            /// </summary>
            AutoLog = Etappenstart,
            FotofromDICON_or_Playlooger = Etappenstart,
            AutoLog_NewPicture = RemoteEntry,
            SetWaypoint = RemoteEntry,
            // the closing entry of a trip and the harbour entry or exit, which have no label
            Stop_Log = -1,
            /// <summary>
            /// Negative values lie outside every label number, so Stop_Log -1 and this -2 cannot
            /// collide with a log event label.
            /// </summary>
            Enter_or_Exit_Harbor = -2,
        }

        /// <summary>
        /// Sets the style of a point in DC_GoogleLog.Style: 0 manual, 1 automatic and 2 man
        /// overboard.
        /// </summary>
        public enum eLogeventStyle
        {
            manuell = 0,
            Autolog = 1,
            MOB = 2
        }

        /// <summary>
        /// Names the state of an engine. NotDefined is 0, the default of any unset status field;
        /// off and on reuse the label numbers 11 and 12; Bremse is -1. The names in between are
        /// aliases of 0, 11 and 12, so Start and AufDieserUeberfahrt both mean on.
        /// </summary>
        public enum eMotorStatus
        {
            /// <summary>
            /// Is 0. DV_Log.Merge treats only this value as missing and replaces it with the other
            /// entry's status.
            /// </summary>
            NotDefined,
            /// <summary>
            /// Is 11, Label_Motor_Aus, so (eLabelID)(int)off finds the matching text.
            /// </summary>
            off = (int)eLabelID.Label_Motor_Aus,
            on = (int)eLabelID.Label_Motor_Ein,
            // Names TripCon (038) uses
            kA = NotDefined,
            _nicht_definiert = NotDefined,
            Auto = NotDefined,
            Aus = off,
            Motor_Aus = off,
            Maschine_Aus = off,
            Motor__aus_alle_Motoren_aus = off,
            Motor = on,
            /// <summary>
            /// Start, Motor and AufDieserUeberfahrt all equal on, 12.
            /// </summary>
            Start = on,
            AufDieserUeberfahrt = on,
            // the first state of an engine the log view shows, before its stored state is set
            Bremse = -1,
        }

        /// <summary>
        /// Is a parameter header row, and ToString shows PName. It has no Equals override, so
        /// DV_ParamValue.Equals compares it with the default struct equality, which checks every
        /// field.
        /// </summary>
        public struct DV_Parameter
        {
            public int ID;
            public string PName;
            public string Comment;
            public int MaxLen;
            public DateTime CreateDZ;

            public override string ToString()
            {
                return this.PName;
            }
        }

        /// <summary>
        /// Is one selectable value of a parameter, such as a cloud cover option, with its label
        /// number, its translated Label and its place among the values. Clouds, Precipitation,
        /// Sight and LogEvent in DV_Log hold instances of it.
        /// </summary>
        public class DV_ParamValue
        {
            public int ID;
            /// <summary>
            /// Defaults to 0, which is eLabelID.Language, for a value whose label was never set.
            /// ToString compares it with Unit_WindSpeed_bft.
            /// </summary>
            public eLabelID LabelID;
            /// <summary>
            /// Is a struct held by value, so each DV_ParamValue carries its own copy of the
            /// parameter header.
            /// </summary>
            public DV_Parameter Parameter;
            public int Master;
            public int Sort;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            public string Label;

            /// <summary>
            /// Info-Flag
            /// 'true'  -->  Wert wird normal verarbeitet  --> Field-Name wird auch bei (0) NULL-Datum normal verarbeitet
            /// 'false' -->  Return keinen Wert             --> Field-Name wird bei (0) NULL-Datum nicht verarbeitet
            /// </summary>
            public bool IsNull = true;

            /// <summary>
            /// Only the Beaufort unit gets a suffix: LabelID 141 adds "  (Beaufort-Scala)" with two
            /// leading spaces. Every other value shows Label alone, which may be null.
            /// </summary>
            public override string ToString()
            {
                if (this.LabelID == eLabelID.Unit_WindSpeed_bft)
                    return this.Label + "  (Beaufort-Scala)";
                return this.Label;
            }

            /// <summary>
            /// Compares all fields except IsNull. Label is compared null-safe, and Parameter goes
            /// through the default struct comparison of DV_Parameter.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                    return false;
                DV_ParamValue value = obj as DV_ParamValue;
                if (value != null)
                {
                    bool retValue = true;
                    retValue &= this.ID.Equals(value.ID);
                    retValue &= this.Active.Equals(value.Active);
                    retValue &= this.CreateDZ.Equals(value.CreateDZ);
                    retValue &= this.EditDZ.Equals(value.EditDZ);
                    // Guards only this side: two null labels are equal, while a null on one side
                    // and text on the other make the values unequal.
                    if (this.Label != null)
                        retValue &= this.Label.Equals(value.Label);
                    else
                        retValue &= value.Label == null;
                    retValue &= this.LabelID.Equals(value.LabelID);
                    retValue &= this.Master.Equals(value.Master);
                    retValue &= this.Parameter.Equals(value.Parameter);
                    retValue &= this.Sort.Equals(value.Sort);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a person record used as skipper, crew member and log writer. The strings start as
        /// empty text rather than null, and Foto starts as an empty stream, so ToString and Equals
        /// can read them on a fresh instance.
        /// </summary>
        public class DC_Person
        {
            public int ID;
            public string LastName = "";
            public string FirstName = "";
            public string Email = "";
            public string Nationality = "";
            public string Passport_Nr = "";
            public string Address = "";
            public string ZipCode = "";
            public string City = "";
            public string PlaceOfBirth = "";
            public DateTime Birthday;
            /// <summary>
            /// Starts as an empty MemoryStream, so Length is 0 and Equals can read it. Nothing in
            /// this class disposes the stream.
            /// </summary>
            public MemoryStream Foto = new MemoryStream();
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;

            /// <summary>
            /// Both lists start empty and are never compared by Equals.
            /// </summary>
            public List<DV_ParamValue> languageSkills = new List<DV_ParamValue>();
            public List<DV_ParamValue> certifications = new List<DV_ParamValue>();

            public bool Unused;     // Bei Package Trash können Kompatibilitäts-Probleme mit den alten Versionen entstehen. Daher soll das Feld einmalig gefüllt werden

            /// <summary>
            /// Builds "Last, First" from the trimmed names and falls back to whichever name is set.
            /// Last name L and first name F give "L, F", and only first name F gives "F".
            /// </summary>
            public override string ToString()
            {
                string lastname = tools.myTrim(this.LastName);
                if (!string.IsNullOrEmpty(tools.myTrim(this.FirstName)))
                {
                    if (!string.IsNullOrEmpty(lastname))
                        lastname = lastname + ", " + tools.myTrim(this.FirstName);
                    else
                        lastname = tools.myTrim(this.FirstName);
                }
                // A person with neither name shows as "---", so such entries still have visible
                // text in lists.
                if (lastname == string.Empty)
                    lastname = "---";
                return lastname;
            }

            /// <summary>
            /// Compares the identity, address and date fields, Active and both timestamps, plus the
            /// photo size. The skill and certification lists and Unused are left out.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                DC_Person left = obj as DC_Person;
                if (left != null)
                {
                    retValue &= this.ID.Equals(left.ID);
                    // string.Compare with two strings compares in the current culture and accepts
                    // null on either side; two nulls give 0 and count as equal.
                    retValue &= string.Compare(this.LastName, left.LastName) == 0;
                    retValue &= string.Compare(this.FirstName, left.FirstName) == 0;
                    retValue &= string.Compare(this.Email, left.Email) == 0;
                    retValue &= string.Compare(this.Nationality, left.Nationality) == 0;
                    retValue &= string.Compare(this.Passport_Nr, left.Passport_Nr) == 0;
                    retValue &= string.Compare(this.Address, left.Address) == 0;
                    retValue &= string.Compare(this.ZipCode, left.ZipCode) == 0;
                    retValue &= string.Compare(this.City, left.City) == 0;
                    retValue &= string.Compare(this.PlaceOfBirth, left.PlaceOfBirth) == 0;
                    retValue &= this.Birthday.Equals(left.Birthday);
                    retValue &= this.Active.Equals(left.Active);
                    retValue &= this.CreateDZ.Equals(left.CreateDZ);
                    retValue &= this.EditDZ.Equals(left.EditDZ);
                    // Only stream lengths are compared, so a photo replaced by another of the same
                    // byte count leaves the two persons equal.
                    retValue &= this.Foto.Length.Equals(left.Foto.Length);
                    return retValue;
                }
                return false;
            }

            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a flattened sail row: the sail, its sail type and its reef type, each as text with a
        /// label number and an ID, plus a sort position. ToString shows the sail text.
        /// </summary>
        public class DC_SailReduced
        {
            public string Sail;
            public int SailID;
            public int SailLabelID;
            public string SailType;
            public int SailTypeLabelID;
            public int SailTypeID;
            public string ReefType;
            public int ReefTypeLabelID;
            public int ReefTypeID;
            public int Sort;

            public override string ToString()
            {
                return this.Sail;
            }
        }

        /// <summary>
        /// Names one weather report content with its code, report type, group and obligation.
        /// ToString shows Name.
        /// </summary>
        public struct DV_WFC_Content
        {
            public int ID;
            public string Name;
            public eWettercode Code;
            public eWetterberichtstyp ReportType;
            public string Group;
            public eObligation Obligation;

            public override string ToString()
            {
                return this.Name;
            }

        }

        /// <summary>
        /// Couples a content row with a FileInfo. FileInfo keeps the file data it read until
        /// Refresh is called, so later changes to the file are not seen automatically.
        /// </summary>
        public struct DV_WFC_Content_Details
        {
            public DV_WFC_Content Content;
            public FileInfo FileInfo;
        }

        /// <summary>
        /// Describes an engine with its rev counter and oil pressure ranges and its running hours.
        /// ToString shows Comment, which is also what DV_ShipEngine.ToString prints.
        /// </summary>
        public class DC_Engine
        {
            public int ID;
            public string Comment;
            /// <summary>
            /// Both ranges are class references and may be null on an engine created without them.
            /// </summary>
            public DC_MiniMaxi RevCounter;
            public DC_MiniMaxi OilPressure;
            public decimal MotorHours;
            public int Sort;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;

            public override string ToString()
            {
                return this.Comment;
            }

        }

        /// <summary>
        /// Describes a camera by name, comment, type and state. ToString shows Comment, not Name.
        /// </summary>
        public class DC_Camera
        {
            public int ID;
            public string Name;
            public string Comment;
            public eCameraType Type;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;

            public override string ToString()
            {
                return this.Comment;
            }
        }

        /// <summary>
        /// Values 0 to 5 are the base kinds. 6 has no name, networkCam starts the further kinds at
        /// 7, and they run to 15. Every alias shares one of these numbers; RTSP and RTSPStream, for
        /// example, share 5.
        /// </summary>
        public enum eCameraType
        {
            none = 0,
            WebCam = 1,
            Mobotix = 2,
            gofree = 3,
            fromfile = 4,
            /// <summary>
            /// Is 5, the last base value, and the target of the stream aliases.
            /// </summary>
            GoProHero5 = 5,
            // Names TripCon (038) uses
            CAM_NO = none,
            Undefined = none,
            CAM_WEBCAM = WebCam,
            VideoCaptureDevice = WebCam,
            VideoCamera = WebCam,
            CAM_MXPEG = Mobotix,
            MXPEG_IP = Mobotix,
            MobotixIP = Mobotix,
            CAM_GOFREE = gofree,
            GoFreeDevice = gofree,
            MFD = gofree,
            MFDVision = gofree,
            CAM_MANUEL = fromfile,
            CAM_GOPROHERO5 = GoProHero5,
            GoPro = GoProHero5,
            // the GoPro's live stream, which TripCon shows, captures and records through its RTSP control
            RTSP = GoProHero5,
            RTSPStream = GoProHero5,
            // camera kinds that have no value above
            networkCam = 7,
            /// <summary>
            /// Netzwerk is networkCam, 7; the kinds after it count on implicitly from 8 to 15.
            /// </summary>
            Netzwerk = networkCam,
            mobotixV2 = 8,
            picture = 9,
            video = 10,
            background = 11,
            isDocumentCamera = 12,
            istTripCamera = 13,
            istFishCam = 14,
            isUserSelectableCamera = 15,
        }

        /// <summary>
        /// Is the base class of the single-reading classes used by DV_Log. Only AutoRecord is
        /// stored, and ManualRecord is its negation, so a reading is always exactly one of the two,
        /// and a new reading with AutoRecord false counts as manual.
        /// </summary>
        public abstract class ManualOrAutoRecord
        {
            public bool AutoRecord;     // Autolog

            /// <summary>
            /// Has no setter; changing AutoRecord is the only way to change it.
            /// </summary>
            public bool ManualRecord    // !(Autolog)
            {
                get { return !AutoRecord; }
            }
        }

        /// <summary>
        /// Holds the trip log reading of one log entry; LogID links it to that entry.
        /// </summary>
        public class DC_VTriplog:ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        public class DC_VSpeed : ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        /// <summary>
        /// Keeps both coordinates in one reading, so a position is either complete or, as a null
        /// reference in DV_Log, absent.
        /// </summary>
        public class DC_VPosition : ManualOrAutoRecord
        {
            public int LogID;
            public double Latitude;
            public double Longitude;
        }

        /// <summary>
        /// Stores the course as whole degrees, unlike the double-valued readings.
        /// </summary>
        public class DC_VCourse : ManualOrAutoRecord
        {
            public int LogID;
            public int Value;
        }

        public class DC_VAirPressure : ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        public class DC_VTemperature : ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        /// <summary>
        /// Holds the direction as a whole number and the speed as a double. DV_Log uses one
        /// instance for apparent and one for true wind.
        /// </summary>
        public class DC_VWind : ManualOrAutoRecord
        {
            public int LogID;
            public int Direction;
            public double Speed;
        }

        public class DC_VWaterDepth : ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        public class DC_VSea : ManualOrAutoRecord
        {
            public int LogID;
            public double Value;
        }

        /// <summary>
        /// Is an equipment item of a ship. EquipType and Equipment are parameter values, and
        /// ToString shows the equipment.
        /// </summary>
        public struct DV_ShipConfig
        {
            public int ID;
            public int ShipID;
            public DV_ParamValue EquipType;
            public DV_ParamValue Equipment;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            public override string ToString()
            {
                // Without an equipment value, ToString shows "???" instead of failing on a null.
                if (this.Equipment != null)
                    return this.Equipment.ToString();
                else
                    return "???";
            }
        }

        /// <summary>
        /// Is a tank of a ship: its kind as a parameter value, its capacity as a whole number, and
        /// its Name, which ToString shows.
        /// </summary>
        public struct DV_Reservoir
        {
            public int ID;
            public int ShipID;
            public DV_ParamValue ResType;
            public int Capacity;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            public string Name;
            public override string ToString()
            {
                return this.Name;
            }
        }

        /// <summary>
        /// Is a trip record with start and end place and time, ship, area, skipper and the motor
        /// hour readings. The readings are kept in one list and split by timestamp:
        /// MotorHoursOnStart and MotorHoursOnEnd pick those whose CreateDZ equals FromDZ or ToDZ
        /// exactly.
        /// </summary>
        public struct DV_Trip
        {
            public int ID;
            public string FromLocation;
            public DateTime FromDZ;
            public string ToLocation;
            public DateTime ToDZ;
            public DC_Ship Ship;
            public DV_ParamValue Territory;
            public DC_Person Skipper;
            public int MaxSpeed;
            /// <summary>
            /// Is null in a default trip; the property creates an empty list on the first read.
            /// </summary>
            private List<DC_HoursOfMotoring> _HoursOfMotoring;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            public eActive Active;
            public eStatus Status;

            /// <summary>
            /// Gets or sets the HoursOfMotoring
            /// </summary>
            public List<DC_HoursOfMotoring> HoursOfMotoring
            {
                // Reads never return null: a missing list is created and stored before it is
                // returned.
                get
                {
                    if (this._HoursOfMotoring == null)
                    {
                        this._HoursOfMotoring = new List<DC_HoursOfMotoring>();
                    }
                    return this._HoursOfMotoring;
                }
                // A null value is ignored, so assigning null keeps the current list rather than
                // clearing it; an empty list clears the readings.
                set
                {
                    if (value != null)
                    {
                        this._HoursOfMotoring = value;
                    }
                }
            }

            /// <summary>
            /// Joins start and end place with " - ", so A and B give "A - B", and a null place
            /// leaves its side empty.
            /// </summary>
            public override string ToString()
            {
                return FromLocation + " - " + ToLocation;
            }

            /// <summary>
            /// Zählerstände zu Start der Reise
            /// </summary>
            /// <remarks>Es kann mehrere Zählerstände zur Fahrtbeginn geben, wenn auf dem Schiff mehrere Motoren verbaut sind</remarks>
            public List<DC_HoursOfMotoring> MotorHoursOnStart
            {
                // Matches the exact DateTime, down to the tick, so a reading made one second after
                // FromDZ is not returned.
                get { return GetListeHoursOfMotoring(this.FromDZ); }
            }

            /// <summary>
            /// Zählerstände zu Ende der Reise
            /// </summary>
            /// <remarks>Es kann mehrere Zählerstände zur Fahrtbeginn geben, wenn auf dem Schiff mehrere Motoren verbaut sind</remarks>
            public List<DC_HoursOfMotoring> MotorHoursOnEnd
            {
                // Works like MotorHoursOnStart, but with ToDZ; a trip without an end time has ToDZ
                // at its default, so only readings with that same timestamp come back.
                get { return GetListeHoursOfMotoring(this.ToDZ); }
            }

            /// <summary>
            /// Builds the whole grouping on every call and returns the group stored under DZ, or a
            /// new empty list. The returned list belongs only to that temporary grouping, so adding
            /// to it does not change HoursOfMotoring.
            /// </summary>
            private List<DC_HoursOfMotoring> GetListeHoursOfMotoring(DateTime DZ)
            {
                Dictionary<DateTime, List<DC_HoursOfMotoring>> dictHM = GetDictHoursOfMotoring();
                if (dictHM.ContainsKey(DZ))
                    return dictHM[DZ];
                else
                    return new List<DC_HoursOfMotoring>();
            }

            /// <summary>
            /// Groups the readings by CreateDZ, keeping list order inside each group. Readings at
            /// T1, T1 and T2 give T1 with two readings and T2 with one, which is how a ship with
            /// two engines gets two start readings.
            /// </summary>
            private Dictionary<DateTime, List<DC_HoursOfMotoring>> GetDictHoursOfMotoring()
            {
                Dictionary<DateTime, List<DC_HoursOfMotoring>> dict = new Dictionary<DateTime, List<DC_HoursOfMotoring>>();
                foreach (DC_HoursOfMotoring dcHM in this.HoursOfMotoring)
                {
                    if (dict.ContainsKey(dcHM.CreateDZ) == false)
                        dict.Add(dcHM.CreateDZ, new List<DC_HoursOfMotoring>());
                    // Each reading joins the group of its own timestamp, so two engines read at
                    // the same moment land in one group.
                    dict[dcHM.CreateDZ].Add(dcHM);
                }
                return dict;
            }
        }

        /// <summary>
        /// Holds the photo of a leg with its times, places, area and comment. The photo is a stream
        /// owned by the instance.
        /// </summary>
        public class DC_Etappenfoto
        {
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime Trip_Startzeit;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime Trip_EndeZeit;
            public string Trip_Startort;
            public string Trip_Zielort;
            public string Revier;
            public string Comment;
            public MemoryStream Foto;
        }

        /// <summary>
        /// Holds the readings at a trip's top speed. Every reading is nullable, so a missing sensor
        /// value stays distinct from zero. The three direction properties normalise values when
        /// written.
        /// </summary>
        public struct DV_MaxSpeed
        {
            public int ID;
            public double? Latitude;
            public double? Longitude;
            public double? GroundSpeed;
            private int? _GroundCourse;
            public double? WaterSpeed;
            public double? Triplog;
            public double? WaterTemp;
            public double? AirTemp;
            /// <summary>
            /// Air pressure is a whole number here, unlike the double in LC_LogDetails.
            /// </summary>
            public int? AirPressure;
            public double? WaterDepth;
            private int? _WindQD;
            public double? WindQS;
            private int? _WindTD;
            public double? WindTS;
            public DateTime CreateDZ;

            /// <summary>
            /// Values above 359 are reduced by 360 until they fit, so 725 becomes 365 and then 5,
            /// and 360 becomes 0. Values at or below 359, negatives included, are stored as given,
            /// and null clears the course.
            /// </summary>
            public int? GroundCourse
            {
                get
                {
                    return _GroundCourse;
                }
                set
                {
                    if (value.HasValue)
                    {
                        int _Value = value.Value;
                        // Repeats the subtraction rather than using the remainder, which gives the
                        // same result for positive values: 1085 becomes 5 after three passes.
                        while (_Value > 359)
                            _Value = _Value - 360;
                        _GroundCourse = _Value;
                    }
                    else
                        _GroundCourse = null;
                }
            }

            /// <summary>
            /// Applies the same normalisation as GroundCourse, so 400 is stored as 40.
            /// </summary>
            public int? WindQD
            {
                get
                {
                    return _WindQD;
                }
                set
                {
                    if (value.HasValue)
                    {
                        int _Value = value.Value;
                        while (_Value > 359)
                            _Value = _Value - 360;
                        _WindQD = _Value;
                    }
                    else
                        _WindQD = null;
                }
            }

            /// <summary>
            /// Applies the same normalisation again; only values above 359 change.
            /// </summary>
            public int? WindTD
            {
                get
                {
                    return _WindTD;
                }
                set
                {
                    if (value.HasValue)
                    {
                        int _Value = value.Value;
                        while (_Value > 359)
                            _Value = _Value - 360;
                        _WindTD = _Value;
                    }
                    else
                        _WindTD = null;
                }
            }

            /// <summary>
            /// Is true only when both ground speed and ground course are present; any other reading
            /// may be missing.
            /// </summary>
            public bool IsAvailable
            {
                get
                {
                    if (this.GroundSpeed.HasValue)
                        return this.GroundCourse.HasValue;
                    return false;
                }
            }

            /// <summary>
            /// Formats the ground speed with one decimal and " kn", so 7.46 gives "7.5 kn". When
            /// GroundSpeed is null, the interpolation gives empty text, which leaves " kn".
            /// </summary>
            public override string ToString()
            {
                return $"{GroundSpeed:0.0} kn";
            }
        }

        /// <summary>
        /// Records a person's membership in the crew of one trip, with that person's jobs.
        /// </summary>
        public struct DV_Crew
        {
            public int ID;
            public DC_Person Person;
            public int TripID;
            public List<DV_Job> Job;
            public DateTime CreateDZ;
            public eActive Active;

            /// <summary>
            /// Only the first name decides whether a name is shown: without a first name the result
            /// is "[leer]", whatever the last name holds. With both names set it gives "L, F", as
            /// DC_Person does.
            /// </summary>
            public override string ToString()
            {
                string lastname = tools.myTrim(this.Person.LastName);
                if (!string.IsNullOrEmpty(tools.myTrim(this.Person.FirstName)))
                {
                    if (!string.IsNullOrEmpty(lastname))
                        lastname = lastname + ", " + tools.myTrim(this.Person.FirstName);
                    else
                        lastname = tools.myTrim(this.Person.FirstName);
                }
                else
                    lastname = "[leer]";

                return lastname;
            }
        }

        /// <summary>
        /// Is one job assignment, valid from FromDZ. ToString shows the job parameter's text.
        /// </summary>
        public struct DV_Job
        {
            public int ID;
            public int LogID;
            public int Member;
            public DV_ParamValue Job;
            public DateTime FromDZ;

            /// <summary>
            /// Uses DV_ParamValue.ToString, so a Beaufort-labelled value would get its suffix here
            /// as well.
            /// </summary>
            public override string ToString()
            {
                return this.Job.ToString();
            }

        }

        /// <summary>
        /// Is a log entry in which each reading is its own object derived from ManualOrAutoRecord,
        /// and a null reading means no value. Merge fills gaps from another entry, SetAllIsNullTrue
        /// drops the readings, and SetAllRecordTypeManual flags the present ones as manual.
        /// </summary>
        public struct DV_Log
        {
            public int ID;
            public DV_Trip Trip;
            public List<DV_SetSail> Sails;
            public DC_Person LogWriter;
            public DC_VTriplog TripLog;
            public DC_VSpeed WaterSpeed;
            public DC_VSpeed GroundSpeed;
            public DC_VPosition Position;
            public DC_VCourse MagneticCourse;
            public DC_VCourse GroundCourse;
            public eMotorStatus MotorStatus;
            public List<DC_EngineState> EngineState;
            public DV_ParamValue LogEvent;
            public DC_VAirPressure AirPressure;
            public DC_VTemperature AirTemp;
            public DV_ParamValue Clouds;
            public DV_ParamValue Precipitation;
            public DV_ParamValue Sight;
            public DC_VWind ApparentWind;
            public DC_VWind TrueWind;
            public DC_VSea Sea;
            public DC_VWaterDepth DepthBelowSurface;
            public DC_VTemperature WaterTemp;
            public eStatus Status;
            public int ParentID;
            public DateTime TripDZ;
            public DateTime CreateDZ;

            /// <summary>
            /// Für die Entryliste von außeninstrumenten werden pro Satz Einträge per Zeit zusammengestellt.
            /// Hierbei werden bisherige Werte erhalten wenn neue nicht da sind. 
            /// Dies war nachträglich notwendig geworden und sonst hätte die komplette Struktur angepasst werden müssen.
            /// </summary>
            /// <param name="entry"></param>
            /// <returns></returns>
            public DV_Log Merge(DV_Log entry)
            {
                // Works on a copy: DV_Log is a struct, so source is a separate value, the instance
                // Merge is called on stays unchanged, and the caller must use the returned entry.
                // The readings are class references, so the result shares them with entry instead
                // of copying them.
                DV_Log source = this;
                // An entry without a positive ID adds nothing, and the copy is returned unchanged.
                // Merging an entry with ID 0 that holds a Position leaves a missing Position
                // missing.
                if (entry.ID > 0)
                {
                    // Each line fills a field only where the copy lacks it and never overwrites a
                    // present value. A copy with GroundSpeed 6 kn and no Position, merged with
                    // entry ID 42 holding 5 kn and a Position, keeps 6 kn, takes the Position, and
                    // takes ID 42 if its own ID was 0.
                    if (source.ID == 0) source.ID = entry.ID;
                    // A trip counts as missing when its ID is 0, the value of a default DV_Trip.
                    if (source.Trip.ID == 0) source.Trip = entry.Trip;
                    if (source.LogWriter == null) source.LogWriter = entry.LogWriter;
                    if (source.TripLog == null) source.TripLog = entry.TripLog;
                    if (source.WaterSpeed == null) source.WaterSpeed = entry.WaterSpeed;
                    if (source.GroundSpeed == null) source.GroundSpeed = entry.GroundSpeed;
                    if (source.Position == null) source.Position = entry.Position;
                    if (source.MagneticCourse == null) source.MagneticCourse = entry.MagneticCourse;
                    if (source.GroundCourse == null) source.GroundCourse = entry.GroundCourse;
                    // Replaces only NotDefined, 0; a status of off or on is kept even when entry
                    // has another one.
                    if (source.MotorStatus == eMotorStatus.NotDefined) source.MotorStatus = entry.MotorStatus;
                    // A list counts as missing when it is null or empty, so an empty list on one
                    // side does not block the other side's states. After assignment, the list is
                    // shared with entry.
                    if (source.EngineState == null || source.EngineState.Count == 0) source.EngineState = entry.EngineState;
                    if (source.Sails == null || source.Sails.Count == 0) source.Sails = entry.Sails;
                    if (source.AirPressure == null) source.AirPressure = entry.AirPressure;
                    if (source.AirTemp == null) source.AirTemp = entry.AirTemp;
                    // A null Clouds, Precipitation or Sight counts as missing and gets replaced.
                    // A DV_ParamValue that
                    // has been created but never filled has IsNull true and therefore gets
                    // replaced.
                    if (source.Clouds == null || source.Clouds.IsNull) source.Clouds = entry.Clouds;
                    if (source.Precipitation == null || source.Precipitation.IsNull) source.Precipitation = entry.Precipitation;
                    if (source.Sight == null || source.Sight.IsNull) source.Sight = entry.Sight;
                    if (source.LogWriter == null) source.LogWriter = entry.LogWriter;
                    if (source.ApparentWind == null) source.ApparentWind = entry.ApparentWind;
                    if (source.TrueWind == null) source.TrueWind = entry.TrueWind;
                    if (source.Sea == null) source.Sea = entry.Sea;
                    if (source.DepthBelowSurface == null) source.DepthBelowSurface = entry.DepthBelowSurface;
                    if (source.WaterTemp == null) source.WaterTemp = entry.WaterTemp;
                }
                return source;
            }

            /// <summary>
            /// Sets AutoRecord to false on every reading object present and skips null ones. The
            /// readings are shared references, so doing this on an entry produced by Merge also
            /// changes the readings of the entry they came from.
            /// </summary>
            public void SetAllRecordTypeManual()
            {
                if (this.TripLog != null) { this.TripLog.AutoRecord = false; }
                if (this.WaterSpeed != null) { this.WaterSpeed.AutoRecord = false; }
                if (this.GroundSpeed != null) { this.GroundSpeed.AutoRecord = false; }
                if (this.Position != null) { this.Position.AutoRecord = false; }
                if (this.MagneticCourse != null) { this.MagneticCourse.AutoRecord = false; }
                if (this.GroundCourse != null) { this.GroundCourse.AutoRecord = false; }
                if (this.AirPressure != null) { this.AirPressure.AutoRecord = false; }
                if (this.AirTemp != null) { this.AirTemp.AutoRecord = false; }
                if (this.ApparentWind != null) { this.ApparentWind.AutoRecord = false; }
                if (this.TrueWind != null) { this.TrueWind.AutoRecord = false; }
                if (this.Sea != null) { this.Sea.AutoRecord = false; }
                if (this.DepthBelowSurface != null) { this.DepthBelowSurface.AutoRecord = false; }
                if (this.WaterTemp != null) { this.WaterTemp.AutoRecord = false; }
            }

            /// <summary>
            /// Drops the thirteen reading references by setting them to null; the objects
            /// themselves are unchanged, and other entries holding them keep them. Weather
            /// parameters, sails, engine states, LogWriter and LogEvent stay as they were.
            /// </summary>
            public void SetAllIsNullTrue()
            {
                this.TripLog = null;
                this.WaterSpeed = null;
                this.GroundSpeed = null;
                this.Position = null;
                this.MagneticCourse = null;
                this.GroundCourse = null;
                this.AirPressure = null;
                this.AirTemp = null;
                this.ApparentWind = null;
                this.TrueWind = null;
                this.Sea = null;
                this.DepthBelowSurface = null;
                this.WaterTemp = null;
            }

            /// <summary>
            /// Gives no display text, like oldDV_Log.
            /// </summary>
            public override string ToString()
            {
                return "";
            }

        }

        /// <summary>
        /// Holds one raw NMEA sentence with its time of receipt.
        /// </summary>
        public class DC_NMEARawData
        {
            public int ID;
            public int SOLROTORTargetID;
            public DateTime ReceiveDZ;
            public string Rawdata;

            public DC_NMEARawData()
            {
            }

            /// <summary>
            /// Sets only time and text; ID and SOLROTORTargetID stay 0.
            /// </summary>
            public DC_NMEARawData(DateTime received, string rawdata)
            {
                this.ReceiveDZ = received;
                this.Rawdata = rawdata;
            }

            /// <summary>
            /// Shows the time as year, month and day without separators, then 24-hour time, then "
            /// --&gt; " and the raw text; a null Rawdata leaves the tail empty.
            /// </summary>
            public override string ToString()
            {
                return string.Format("{0:yyyyMMdd HH:mm:ss} --> {1}", this.ReceiveDZ, this.Rawdata);
            }
        }

        /// <summary>
        /// Is a binary attachment of a log entry or a trip: its kind, its content stream and the
        /// IDs it belongs to.
        /// </summary>
        public struct DV_BinDat
        {
            public int ID;
            public eBinType BinType;
            public MemoryStream Value;
            public int LogID;
            public int TripID;
            public eActive Active;
            public DateTime CreateDZ;
            public int DefBinDat;

            public override string ToString()
            {
                return this.BinType + " - " + this.CreateDZ;
            }

            /// <summary>
            /// Compares all scalar fields, and the content only by stream length when both streams
            /// exist. Two missing streams are equal, and one missing stream makes the values
            /// unequal.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                    return false;
                if (obj is DV_BinDat)
                {
                    DV_BinDat left = (DV_BinDat)obj;
                    bool retValue = true;
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.TripID.Equals(left.TripID);
                    retValue &= this.Active.Equals(left.Active);
                    retValue &= this.BinType.Equals(left.BinType);
                    retValue &= this.CreateDZ.Equals(left.CreateDZ);
                    retValue &= this.DefBinDat.Equals(left.DefBinDat);
                    retValue &= this.LogID.Equals(left.LogID);
                    // Two different pictures of equal byte length pass this check, since no bytes
                    // are read.
                    if (this.Value != null && left.Value != null)
                        retValue &= (this.Value.Length == left.Value.Length);
                    else
                        retValue &= this.Value == null && left.Value == null;
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a sail fitted to a ship. ToString shows the sail name, or "???" when SailNameReduced
        /// is null.
        /// </summary>
        public struct DV_ShipSail
        {
            public int ID;
            public int ShipID;
            public DC_SailReduced SailNameReduced;
            public eActive Active;
            public DateTime CreateDZ;
            public DateTime EditDZ;
            public override string ToString()
            {
                if (this.SailNameReduced != null)
                    return this.SailNameReduced.Sail;
                else
                    return "???";
            }
        }

        /// <summary>
        /// Is an engine attached to a ship and, through TripID, to a trip. ToString shows the
        /// engine's Comment, or "???" when no engine is set.
        /// </summary>
        public struct DV_ShipEngine
        {
            public int ID;
            public int ShipID;
            public int TripID;
            public DC_Engine Engine;
            public eActive Active;
            public DateTime CreateDZ;
            /// <summary>
            /// Änderungszeit darf bei einer internen Änderung nicht angezeigt werden
            /// </summary>
            public DateTime EditDZ;
            public override string ToString()
            {
                if (this.Engine != null)
                    return this.Engine.Comment;
                else
                    return "???";
            }
        }

        /// <summary>
        /// Holds the state of one engine at one log entry: its power state, oil pressure and
        /// revolutions.
        /// </summary>
        public class DC_EngineState
        {
            public int ID;
            public int LogID;
            public DC_Engine Engine;
            public eMotorStatus Power;
            public double OilPressure;
            public int RevCount;
            public DateTime CreateDZ;
        }

        /// <summary>
        /// Is the older form of the engine state, with oil pressure and revolutions as oldDV_Value,
        /// each carrying its own null flag.
        /// </summary>
        public struct oldDV_EngineState
        {
            public int ID;
            public int LogID;
            public DC_Engine Engine;
            public eMotorStatus Power;
            public oldDV_Value OilPressure;
            public oldDV_Value RevCount;
            public DateTime CreateDZ;
        }

        /// <summary>
        /// Is a weather report item. It owns the decoded Bitmap in Image and implements IDisposable
        /// to release it; ValueImage and the text fields hold the raw data.
        /// </summary>
        public class DC_Weather : IDisposable
        {
            public int ID;
            public string Comment;      // Comment sollte einmalig (DV_BinDat) wegen Performance (Tabellen-Anzeige) nicht bei der Auswahl direkt befüllt werden!!!
            public eWeatherValueType ValueType;
            public string ValueTxt;
            /// <summary>
            /// Is reached only through the Image property, whose setter disposes the previous
            /// bitmap.
            /// </summary>
            private Bitmap _Image;
            public MemoryStream ValueImage;
            public DateTime ReportDZ;
            public string Filepath;
            public string Filename;
            public DateTime CreateDZ;
            public eActive Active;
            public string Revier;
            public string Startort;
            public string ZielOrt;

            /// <summary>
            /// Shows Filename only; string.Format turns a null Filename into empty text.
            /// </summary>
            public override string ToString()
            {
                return string.Format("{0}", this.Filename);
            }

            /// <summary>
            /// BackgroundImage wird im frmMain genutzt
            /// </summary>
            public Bitmap Image
            {
                get { return _Image; }
                // Disposes the bitmap currently held before storing the new one, so code still
                // holding the previous bitmap after assigning a new one works on a disposed
                // object.
                set
                {
                    if (Image != null)
                        Image.Dispose();
                    _Image = value;
                }
            }
            /// <summary>
            /// Releases only the bitmap; the ValueImage stream is left to the caller. Setting Image
            /// to null afterwards goes through the setter above.
            /// </summary>
            public void Dispose()
            {
                if (this.Image != null)
                {
                    this.Image.Dispose();
                    this.Image = null;
                }
            }
        }

        /// <summary>
        /// Is a track point of a trip: its position, optional speed and course, time, and a
        /// distance in nautical miles in TripNM.
        /// </summary>
        public struct DV_TrackInfo
        {
            public int ID;
            public int TripID;
            public double Latitude;
            public double Longitude;
            public double? Speed;   // Kann es geben wenn man z.B. GoGreed sammelt und nicht in den Tripconfiguration auswertet
            public int? CoG;        // Kann es geben wenn man z.B. GoGreed sammelt und nicht in den Tripconfiguration auswertet
            public DateTime CreateDZ;
            /// <summary>
            /// Verwendung im Etappenbericht (prinzipiell auch Toernbericht möglich)
            /// </summary>
            public double TripNM;

            /// <summary>
            /// Formats the result of converter.convertDateTime on CreateDZ as a short date and a
            /// long time, both in the current culture.
            /// </summary>
            public override string ToString()
            {
                DateTime localTimeVBKonvertiertUtcToLocal = converter.convertDateTime(this.CreateDZ);
                return localTimeVBKonvertiertUtcToLocal.ToShortDateString() + " " + localTimeVBKonvertiertUtcToLocal.ToLongTimeString();
            }

            /// <summary>
            /// Compares IDs, position, time and TripNM exactly. Optional speed and course are
            /// compared by value only when both sides have one, so Speed 5.0 against null passes,
            /// while 5.0 against 5.1 fails.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                    return false;
                if (obj is DV_TrackInfo)
                {
                    DV_TrackInfo left = (DV_TrackInfo)obj;
                    bool retValue = true;
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.TripID.Equals(left.TripID);
                    // With a value on only one side, the else branch adds true, so a missing
                    // course never makes two points unequal.
                    if (this.CoG.HasValue && left.CoG.HasValue)
                        retValue &= this.CoG.Value.Equals(left.CoG.Value);
                    else
                        retValue &= !this.CoG.HasValue || !left.CoG.HasValue;
                    retValue &= this.CreateDZ.Equals(left.CreateDZ);
                    retValue &= this.Latitude.Equals(left.Latitude);
                    retValue &= this.Longitude.Equals(left.Longitude);
                    if (this.Speed.HasValue && left.Speed.HasValue)
                        retValue &= this.Speed.Value.Equals(left.Speed.Value);
                    else
                        retValue &= !this.Speed.HasValue || !left.Speed.HasValue;
                    retValue &= this.TripNM.Equals(left.TripNM);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Holds a weather forecast text attached to a log entry, with its station and report time.
        /// </summary>
        public struct DV_WFC
        {
            public int ID;
            public string ForeCast;
            public int LogID;
            public string TransStation;
            public DateTime ReportDZ;
            public DateTime CreateDZ;

            /// <summary>
            /// Shows station and report time on one line, then an empty line, then the forecast
            /// text.
            /// </summary>
            public override string ToString()
            {
                return this.TransStation + " - " + this.ReportDZ.ToString() + "\n\n" + this.ForeCast;
            }
        }

        /// <summary>
        /// Holds a free comment on a log entry; ToString shows the text itself.
        /// </summary>
        public struct DV_Comment
        {
            public int ID;
            public string Comment;
            public int LogID;
            public DateTime CreateDZ;

            public override string ToString()
            {
                return this.Comment;
            }
        }

        /// <summary>
        /// type arg 'eDriveType'
        /// </summary>
        public struct TDrive
        {
            /// <summary>
            /// ToString joins Comment and Status with one space, so a null Comment leaves a leading
            /// space.
            /// </summary>
            public int LogID;
            public string Comment;
            public string Status;
            public eDriveType Type;
            public bool hidden;
            public override string ToString()
            {
                return this.Comment + " " + this.Status;
            }
        }

        /// <summary>
        /// Is an engine hour reading for one engine on one trip. CreateDZ is the key DV_Trip uses
        /// to tell start readings from end readings.
        /// </summary>
        public class DC_HoursOfMotoring
        {
            public decimal HoursOfMotoring;
            public int TripID;
            public DC_Engine Engine;
            public DateTime CreateDZ;

            /// <summary>
            /// Prints the hours with one decimal, followed by the text of Unit_h, so 123.47 gives
            /// "123.5" and the unit.
            /// </summary>
            public override string ToString()
            {
                return string.Format("{0:0.0} {1}", this.HoursOfMotoring, converter.GetText(eLabelID.Unit_h));
            }
        }

        /// <summary>
        /// Enum for Translation and others...
        /// </summary>
        public enum eFilter
        {
            /// <summary>
            /// Filed belonging to the structure DC_....ID
            /// </summary>
            ID,
            /// <summary>
            /// Filed belonging to the structure DC_....LabelID
            /// </summary>
            LabelID,
            // Names TripCon (038) uses
            Ohne = ID,
            /// <summary>
            /// Ohne and None are other names for ID, 0; the last alias shares 1 with LabelID.
            /// </summary>
            None = ID,
            t_TripCon = LabelID,
        }

        /// <summary>
        /// Records the setting of one ship sail at one log entry: the sail, its position label and
        /// a percentage. The Einheiten aliases in eLabelID map 0, 25, 50, 75 and 100 percent onto
        /// the sail state labels.
        /// </summary>
        public struct DV_SetSail
        {
            public int ID;
            public int LogID;
            public DV_ShipSail Sail;
            public DV_ParamValue SailPosID;
            /// <summary>
            /// Is a plain int with no range check here; 0 to 100 in steps of 25 are the values that
            /// have matching labels.
            /// </summary>
            public int SailPosPercent;
            public DateTime CreateDZ;
        }

        /// <summary>
        /// Carries the data for adding a parameter value: the parameter, the master, a name and a
        /// state.
        /// </summary>
        public struct DV_ParamValueAdd
        {
            public int PID;
            public int MasterID;
            public string Name;
            public eActive Active;
        }

        /// <summary>
        /// Carries the data for adding a sail: the sail type and reef type as numbers, and a name.
        /// </summary>
        public struct DV_SailAdd
        {
            public int SailType;
            public int ReefType;
            public string Name;
        }

        /// <summary>
        /// Is laid out as a grid from 1 to 12: 1 to 4 manual, 5 to 8 automatic and 9 to 12 remote,
        /// each group running unchanged, changed, added, added and changed. So (value - 1) / 4
        /// gives the origin and (value - 1) % 4 the edit state; AutologAddedChanged, 8, gives
        /// origin 1 and state 3. Values from 13 up do not follow the grid.
        /// </summary>
        public enum eStatus
        {
            /// <summary>Log erfasst Manuell und Unverändert</summary>
            Manuell = 1,
            /// <summary>Log erfasst Manuell und verändert</summary>
            ManuellChanged = 2,
            /// <summary>Log erfasst Manuell und Hinzugefügt</summary>
            ManuellAdded = 3,
            /// <summary>Log erfasst Manuell und Hinzugefügt und verändert</summary>
            ManuellAddedChanged = 4,
            /// <summary>Log erfasst durch Autolog und von keinem Benutzer verändert</summary>
            Autolog = 5,
            /// <summary>Log erfasst durch Autolog und dann von einem Benutzer verändert</summary>
            AutologChanged = 6,
            /// <summary>Log erfasst durch Autolog und nachträglich Hinzugefügt</summary>
            AutologAdded = 7,
            /// <summary>Log erfasst durch Autolog und nachträglich Hinzugefügt und verändert</summary>
            AutologAddedChanged = 8,
            /// <summary>Log wurde durch dritte erfasst und von keinem Benutzer verändert</summary>
            Remote = 9,
            /// <summary>
            /// The remote group continues the pattern: 10 changed, 11 added, 12 added and changed.
            /// </summary>
            RemoteChanged = 10,
            RemoteAdded = 11,
            RemoteAddedChanged = 12,
            // Names TripCon (038) uses: its log entry and trip kinds, each with its edited form
            Hand = Manuell,
            Start = Manuell,
            /// <summary>
            /// The aliases map other sets of kinds onto the same grid, four per origin; Start,
            /// Stop, Pause and End take 1 to 4. A stored number alone cannot tell them from the
            /// manual entry states.
            /// </summary>
            Stop = ManuellChanged,
            Pause = ManuellAdded,
            End = ManuellAddedChanged,
            NewObj = Manuell,
            Normal = Manuell,
            Changed = ManuellChanged,
            Open = ManuellAdded,
            Segel = Manuell,
            Segel_manuell = ManuellChanged,
            Dienst = ManuellAdded,
            Dienst_manuell = ManuellAddedChanged,
            DB_inserted = ManuellAdded,
            /// <summary>
            /// MOBStatus and Routinebeginn share 5 with Autolog, so they fall in the automatic
            /// column of the grid.
            /// </summary>
            MOBStatus = Autolog,
            Routinebeginn = Autolog,
            Routine = AutologChanged,
            Manoever = AutologAdded,
            Manoever_manuell = AutologAddedChanged,
            LatLongChange = Remote,
            Ereignis = Remote,
            Ereignis_manuell = RemoteChanged,
            Polizeiboarding = RemoteAdded,
            Polizeiboarding_manuell = RemoteAddedChanged,
            // states that have no value above
            Invalid = 13,
            /// <summary>
            /// The states without a grid place take 13 to 17; the link states follow from 18.
            /// </summary>
            Cancelled = 14,
            Automatic_interrupted = 15,
            Aktiv = 16,
            Gesperrt = 17,
            /// <summary>
            /// The link states from 18 to 29 come in threes: directly, online and indirectly. So
            /// (value - 18) % 3 picks the path and (value - 18) / 3 the outcome; 25 gives path 1,
            /// online, and outcome 2, not allowed to receive files.
            /// </summary>
            LinkStatusDirectly_OK = 18,
            LinkStatusOnline_OK = 19,
            LinkStatusIndirect_OK = 20,
            LinkStatusDirectly_OtherPersonCannotSend = 21,
            LinkStatusOnline_OtherPersonCannotSend = 22,
            LinkStatusIndirect_OtherPersonCannotSend = 23,
            LinkStatusDirectly_NotAllowedToReceiveFiles = 24,
            LinkStatusOnline_NotAllowedToReceiveFiles = 25,
            LinkStatusIndirect_NotAllowedToReceiveFiles = 26,
            LinkStatusDirectly_NotAllowedToReceiveTexts = 27,
            LinkStatusOnline_NotAllowedToReceiveTexts = 28,
            LinkStatusIndirect_NotAllowedToReceiveTexts = 29,
        }

        /// <summary>
        /// Names the filters for log entries: 1 current, 2 changed and 3 deleted.
        /// </summary>
        public enum eLCLogentryFilter
        {
            /// <summary>Log ist der eingestellten aktuellen Log</summary>
            Current = 1,
            /// <summary>Log ist änderbar</summary>
            Changed = 2,
            /// <summary>Log der gelöscht wurde, wird eine pseudo änderung für die Google Kalkulation angelegt.Er führt aber nicht zur anhaltenden änderung da die group by status das wieder wegnimmt.</summary>
            Deleted = 3
        }

        /// <summary>
        /// Is a row for log entry lists: one entry flattened into display fields, counts of
        /// pictures and media, and flags for automatic logging and upload.
        /// </summary>
        public class DC_LogDetails
        {
            public int ID;
            public int TripID;
            public DateTime TripDZ;
            public string LogEvent;
            public string Motor;
            public double GroundSpeed;
            public int? GroundCourse;
            public double? TripLog;
            public int Bilder;
            public int Multimedia;
            public int LogEventID;
            public double? Latitude;
            public double? Longitude;
            public bool FirstTripEntry;
            public string Comment;
            public int PictureID;
            public bool Autolog;
            public bool Uploaded;

            /// <summary>
            /// Compares every field. Nullable fields use Nullable.Equals, so null equals only null
            /// and 5 against null is unequal.
            /// </summary>
            public override bool Equals(object obj)
            {
                bool retValue = true;
                if (obj == null)
                    return false;
                DC_LogDetails left = obj as DC_LogDetails;
                if (left != null)
                {
                    retValue &= this.ID.Equals(left.ID);
                    retValue &= this.TripID.Equals(left.TripID);
                    retValue &= this.TripDZ.Equals(left.TripDZ);
                    retValue &= this.LogEvent.Equals(left.LogEvent);
                    retValue &= this.Motor.Equals(left.Motor);
                    retValue &= this.GroundSpeed.Equals(left.GroundSpeed);
                    retValue &= this.GroundCourse.Equals(left.GroundCourse);
                    retValue &= this.TripLog.Equals(left.TripLog);
                    retValue &= this.Bilder.Equals(left.Bilder);
                    retValue &= this.Multimedia.Equals(left.Multimedia);
                    retValue &= this.LogEventID.Equals(left.LogEventID);
                    retValue &= this.Latitude.Equals(left.Latitude);
                    retValue &= this.Longitude.Equals(left.Longitude);
                    retValue &= this.FirstTripEntry.Equals(left.FirstTripEntry);
                    retValue &= this.Comment.Equals(left.Comment);
                    retValue &= this.PictureID.Equals(left.PictureID);
                    retValue &= this.Autolog.Equals(left.Autolog);
                    retValue &= this.Uploaded.Equals(left.Uploaded);
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Is a point of a track export: position, display strings for speed, course and weather, a
        /// style, an opaque StyleUrl and the trip the point belongs to.
        /// </summary>
        public class DC_GoogleLog
        {
            public int LogID;
            public int TripID;
            public double? Latitude;
            public double? Longitude;
            public string SoG;
            public string CoG;
            public string LogEvent;
            public bool? Motor;
            public eLogeventStyle Style;
            public DateTime TripDZ;
            public string Comment;
            public MemoryStream DefaultPicture;
            /// <summary>
            /// Is typed object, so any value fits; DC_GoogleTrip.Equals compares such fields with
            /// object.Equals.
            /// </summary>
            public object StyleUrl;
            public DC_GoogleTrip TripInfo;
            public string Waterdepth;
            public string Watertemp;
            public double Triplog_NM;
            public string Wind;
            public string Luftdruck;
            public string Lufttemp;
            public string Seegang;
            public string Bewoelkung;
            public string Niederschlag;
            public string Sicht;
            public DateTime? NextTripDZ;
            public int PicCount;
            public string Logwriter_Lastname;
            public string Logwriter_Firstname;


            /// <summary>
            /// Joins the trimmed log writer names as "Last, First". With no first name it returns
            /// the trimmed last name, which may be empty; with no last name it returns just the
            /// first name.
            /// </summary>
            public string Logwriter
            {
                get
                {
                    string lastname = tools.myTrim(this.Logwriter_Lastname);
                    if (!string.IsNullOrEmpty(tools.myTrim(this.Logwriter_Firstname)))
                    {
                        if (!string.IsNullOrEmpty(lastname))
                            lastname = lastname + ", " + tools.myTrim(this.Logwriter_Firstname);
                        else
                            lastname = tools.myTrim(this.Logwriter_Firstname);
                    }

                    return lastname;
                }
            }

            public override string ToString()
            {
                return this.LogEvent;
            }
        }

        /// <summary>
        /// Is the header of one trip in a track export, with its ship, places, times, end
        /// coordinates, first and last flags, picture and total distance.
        /// </summary>
        public class DC_GoogleTrip
        {
            public int TripID;
            public string Shipname;
            public string StartOrt;
            public string ZielOrt;
            public DateTime VonDZ;
            public DateTime BisDZ;
            public double VonLatitude;
            public double VonLongitude;
            public double BisLatitude;
            public double BisLongitude;
            public bool IsFirst;
            public bool IsLast;
            public byte[] Picture;
            public double GesamtNM;
            public object StartStyleUrl;
            public object ZielStyleUrl;

            public override string ToString()
            {
                return this.StartOrt;
            }

            /// <summary>
            /// Compares IDs, names, times, coordinates, flags and distance, then the two style
            /// objects and the picture, each null-safe: two nulls are equal, one null makes the
            /// trips unequal.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                    return false;
                DC_GoogleTrip left = obj as DC_GoogleTrip;
                if (left != null)
                {
                    bool retValue = true;
                    retValue &= this.TripID.Equals(left.TripID);
                    retValue &= this.Shipname.Equals(left.Shipname);
                    retValue &= this.StartOrt.Equals(left.StartOrt);
                    retValue &= this.VonDZ.Equals(left.VonDZ);
                    retValue &= this.BisDZ.Equals(left.BisDZ);
                    retValue &= this.VonLatitude.Equals(left.VonLatitude);
                    retValue &= this.VonLongitude.Equals(left.VonLongitude);
                    retValue &= this.BisLatitude.Equals(left.BisLatitude);
                    retValue &= this.BisLongitude.Equals(left.BisLongitude);
                    retValue &= this.IsFirst.Equals(left.IsFirst);
                    retValue &= this.IsLast.Equals(left.IsLast);
                    retValue &= this.GesamtNM.Equals(left.GesamtNM);
                    // The style objects compare with their own Equals, so the result depends on
                    // what type was stored in them.
                    if (this.StartStyleUrl != null && left.StartStyleUrl != null)
                        retValue &= this.StartStyleUrl.Equals(left.StartStyleUrl);
                    else
                        retValue &= this.StartStyleUrl == null && left.StartStyleUrl == null;
                    if (this.ZielStyleUrl != null && left.ZielStyleUrl != null)
                        retValue &= this.ZielStyleUrl.Equals(left.ZielStyleUrl);
                    else
                        retValue &= this.ZielStyleUrl == null && left.ZielStyleUrl == null;
                    if (this.Picture != null && left.Picture != null)
                        retValue &= this.Picture.Equals(left.Picture);
                    else
                        retValue &= this.Picture == null && left.Picture == null;
                    return retValue;
                }
                return false;
            }
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }


        /// <summary>
        /// Records a refuelling for one ship's engine: the time, the quantity, whether the tank was
        /// filled up, and the engine hour reading.
        /// </summary>
        public class DC_Refueling
        {
            public int ID;
            public int ShipID;
            public int EngineID;
            public DateTime TimeOfRefuel;
            public decimal Quantity;
            public bool FullUp;
            public decimal HoursOfMotoring;

            /// <summary>
            /// Shows only the engine hours, in the current culture's number format.
            /// </summary>
            public override string ToString()
            {
                return HoursOfMotoring.ToString();
            }
        }

        /// <summary>
        /// Is a recipient of live reports; ToString shows "Name (Email)".
        /// </summary>
        public class DC_LiveReportReceiver
        {
            public int ID;
            public string Name;
            public string Email;
            public eActive Active;

            public override string ToString()
            {
                return string.Format("{0} ({1})", this.Name, this.Email);
            }
        }

        /// <summary>
        /// Is a flat view of one log entry for reports, with the trip header repeated. Readings sit
        /// in fixed base units; the formatters below convert them to the requested unit, append its
        /// translated text, and return "---" when their reading is missing.
        /// </summary>
        public class LC_LogDetails
        {
            public int TripID;
            public int LogID;
            public double? Triplog_NM;
            public eMotorStatus? MotorStatus;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime Trip_Startzeit;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime Trip_Endezeit;
            public string Trip_Startort;
            public string Trip_Zielort;
            public string Revier;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime TripDZ;
            public string Logevent;
            public string Logwriter_Lastname;
            public string Logwriter_Firstname;
            public double? Latitude;
            public double? Longitude;
            public double? SoG_kn;
            public string CoG;
            public double? WindSpeed;
            public string WindDirection;
            public string Seegang;
            public double? Wassertiefe;
            public double? Luftdruck;
            public double? LuftTemp;
            public double? WaterTemp;
            public string Bewoelkung;
            public string Niederschlag;
            public string Sicht;
            /// <summary>
            /// Kann für 'Multimedia' aufgerufen werden meint aber den kleinsten Bin-Datensatz in Verbindung mit einem Log
            /// </summary>
            public byte[] FirstSnapShot = new byte[0];
            /// <summary>
            /// Is a raw int, not eStatus, so the grid rule of eStatus applies only after a cast.
            /// </summary>
            public int Status;
            public string Comment;
            public eActive Active;
            /// <summary>
            /// false bed in tbl_TripSum = 2
            /// </summary>
            public bool hasEtappenfoto;
            /// <summary>
            /// false bed in  tbl_TripSum = 3
            /// </summary>
            public bool hasEngines;

            /// <summary>
            /// E.g. "15 kn, W"
            /// </summary>
            public string getWindspeedAndDirection(eLabelID unit)
            {
                // Needs both a speed and a direction text; if either is missing, the result is
                // "---".
                string retValue = "---";
                // A direction of empty text counts as missing, even when a speed is present.
                if (this.WindSpeed.HasValue && !string.IsNullOrEmpty(this.WindDirection))
                {
                    double windspeed = this.WindSpeed.Value;
                    // The speed is held in knots and is converted with tools factors for Beaufort,
                    // km/h and m/s.
                    switch (unit)
                    {
                        case eLabelID.Unit_WindSpeed_bft:
                            windspeed = tools.getWindspeedAsBft(windspeed);
                            break;
                        case eLabelID.Unit_WindSpeed_kmh:
                            windspeed = windspeed * tools.knToKmh;
                            break;
                        case eLabelID.Unit_WindSpeed_ms:
                            windspeed = windspeed * tools.knToMs;
                            break;
                        case eLabelID.Unit_WindSpeed_kn:    // Kein Umrechnungsbedarf
                            break;
                        // Any other unit leaves the number in knots, while the printed text is
                        // that unit's label.
                        default:
                            break;
                    }
                    // Prints without decimals, so 15.4 kn with the knots unit and direction W
                    // gives "15", the unit text and ", W".
                    retValue = string.Format("{0:0} {1}, {2}", windspeed, converter.GetText(unit), this.WindDirection);
                }
                return retValue;
            }

            /// <summary>
            /// Formatiert eine Geschwindigkeit in einen String
            /// </summary>
            public string getFormattedSpeed(eLabelID unit)
            {
                // Prints "---" when SoG_kn is null. Otherwise the speed is shown in knots or, for
                // Unit_Speed_kmh only, in km/h, with two decimals.
                string retValue = "---";
                if (this.SoG_kn.HasValue)
                {
                    double knSpeedVal = this.SoG_kn.Value;
                    // Speeds below 0.01 kn, negative readings included, print as a plain 0 with no
                    // decimals.
                    if (knSpeedVal < 0.01)
                        retValue = string.Format("0 {0}", converter.GetText(unit));
                    else
                    {
                        // With the knots unit, 5.257 kn prints as 5.26 and the unit text; with
                        // km/h it prints as 9.74 and the unit text.
                        if (unit == eLabelID.Unit_Speed_kmh)
                            retValue = string.Format("{0:0.00} {1}", knSpeedVal * tools.knToKmh, converter.GetText(unit));
                        else
                            retValue = string.Format("{0:0.00} {1}", knSpeedVal, converter.GetText(unit));
                    }
                }

                return retValue;
            }

            /// <summary>
            /// Formatiert einen hPa Luftdruckwert
            /// </summary>
            public string getFormattedLuftdruck(eLabelID unit)
            {
                // Pressure is held in hPa. Only Torr converts; hPa and mBar print the stored
                // number, since the two units are equal.
                string retValue = "---";
                if (this.Luftdruck.HasValue)
                {
                    // Prints without decimals, so 1013.4 hPa shows as 1013 in hPa or mBar.
                    if (unit == eLabelID.Unit_Luftdruck_Torr)
                        retValue = string.Format("{0:0} {1}", this.Luftdruck.Value * tools.hPaToTorr, converter.GetText(unit));
                    else                                       // Kein Umrechnungsbedarf -->  == eLabelID.Unit_Luftdruck_hPa || == eLabelID.Unit_Luftdruck_mBar
                        retValue = string.Format("{0:0} {1}", this.Luftdruck.Value, converter.GetText(unit));
                }
                return retValue;
            }

            /// <summary>
            /// Formatiert einen Temperatur-Wert
            /// </summary>
            private static string getFormattedTemperature(double? value, eLabelID unit)
            {
                // Is the shared helper for air and water temperature. It takes Celsius, converts
                // only for Unit_Temperatur_F, and rounds to whole degrees.
                string retValue = "---";
                if (value.HasValue)
                {
                    // No space separates the number and the unit text, unlike in the other
                    // formatters, so 21.6 prints as 22 followed directly by the unit text.
                    if (unit == eLabelID.Unit_Temperatur_F)
                        retValue = string.Format("{0:0}{1}", tools.celsiusToFahrenheit(value.Value), converter.GetText(unit));
                    else                                       // Kein Umrechnungsbedarf -->  == eLabelID.Unit_Temperatur_C
                        retValue = string.Format("{0:0}{1}", value.Value, converter.GetText(unit));
                }
                return retValue;
            }

            /// <summary>
            /// Luft-Temperatur formatieren
            /// </summary>
            public string getFormattedLuftTemperature(eLabelID unit)
            {
                // Passes LuftTemp to the shared helper, so null gives "---".
                return getFormattedTemperature(this.LuftTemp, unit);
            }

            /// <summary>
            /// Wasser-Temperatur formatieren
            /// </summary>
            public string getFormattedWaterTemperature(eLabelID unit)
            {
                // Passes WaterTemp to the same helper, with the same rules as air temperature.
                return getFormattedTemperature(this.WaterTemp, unit);
            }

            /// <summary>
            /// Formatiert eine Wassertiefe als String mit angehängter Einheit
            /// </summary>
            public string getFormattedWassertiefe(eLabelID unit)
            {
                // Depth is held in metres and printed with two decimals in every unit, so 3.456 m
                // prints as 3.46.
                string retValue = "---";
                if (this.Wassertiefe.HasValue)
                {
                    double meterAngabe = this.Wassertiefe.Value;
                    // Feet and fathoms convert with tools factors; every other unit, Meter
                    // included, prints the metre value.
                    switch (unit)
                    {
                        case eLabelID.Unit_Depth_Feet:
                            retValue = string.Format("{0:0.00} {1}", meterAngabe * tools.meterToFeet, converter.GetText(unit));
                            break;
                        case eLabelID.Unit_Depth_Faden:
                            retValue = string.Format("{0:0.00} {1}", meterAngabe * tools.meterToFaden, converter.GetText(unit));
                            break;
                        default:   // case eLabelID.Unit_Depth_Meter
                            retValue = string.Format("{0:0.00} {1}", meterAngabe, converter.GetText(unit));
                            break;
                    }
                }
                return retValue;
            }

            /// <summary>
            /// Formatiert eine NM-Distanz als string mit angehängter Einheit
            /// </summary>
            /// <param name="unit"></param>
            /// <returns></returns>
            public string getFormattedDistance(eLabelID unit)
            {
                // The trip log is held in nautical miles and printed with one decimal, so 12.34
                // prints as 12.3.
                string retValue = "---";
                if (this.Triplog_NM.HasValue)
                {
                    double NMAngabe = this.Triplog_NM.Value;
                    // Only Unit_Distance_km converts, multiplying by tools.nmToKm; every other
                    // unit prints the nautical-mile figure.
                    if (unit == eLabelID.Unit_Distance_km)
                        retValue = string.Format("{0:0.0} {1}", NMAngabe * tools.nmToKm, converter.GetText(unit));
                    else                                       // Kein Umrechnungsbedarf -->  == eLabelID.Unit_Distance_nm
                        retValue = string.Format("{0:0.0} {1}", NMAngabe, converter.GetText(unit));
                }
                return retValue;
            }
        }

        /// <summary>
        /// Holds the summary of one trip for reports: times, drive type, ship, places, area,
        /// distance, and whether a track and engines exist.
        /// </summary>
        public struct DV_TripDetails
        {
            public int ID;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime StartDZ;
            /// <summary>
            /// Utc
            /// </summary>
            public DateTime ZielDZ;
            public eDriveType TypeOfDrive;
            public string ShipName;
            public string FromLocation;
            public string ToLocation;
            /// <summary>
            /// Binnenrevier oder Seerevier
            /// </summary>
            public string Revier;
            /// <summary>
            /// Is a plain double with no unit conversion here.
            /// </summary>
            public double TripDistance;
            public bool HasTrackinfo;
            public bool HasEngines;
        }

        /// <summary>
        /// Pairs an optional trip log value with an optional motor status; both may be missing
        /// independently.
        /// </summary>
        public struct TTriplogInfo
        {
            public double? triplog;
            public eMotorStatus? driven;
        }

        /// <summary>
        /// Holds the names of parameter groups as strings. They are static readonly fields rather
        /// than const, so they cannot serve as case labels or attribute arguments, and the text,
        /// not the field name, is what matters.
        /// </summary>
        public class TParameter
        {
            public TParameter()
            {
            }

            public static readonly string Sprache = "Sprache";
            public static readonly string Dienst = "Dienst";

            public static readonly string Binnenrevier = "Binnenrevier";
            public static readonly string Seerevier = "Seerevier";
            /// <summary>
            /// Motor
            /// </summary>
            public static readonly string Motor = "Motor";
            /// <summary>
            /// Windsegel Positionen (Kreuzer- + Rennyachten)
            /// </summary>
            public static readonly string SegelPos = "SegelPos";
            public static readonly string NoneReffPos = "NoneReffPos";
            /// <summary>
            /// The text is "Bewölkung" with an umlaut, unlike the field name, so a lookup typed
            /// with "oe" will not match.
            /// </summary>
            public static readonly string Bewoelkung = "Bewölkung";
            public static readonly string Niederschlag = "Niederschlag";
            public static readonly string Sicht = "Sicht";
            public static readonly string ShipEquipType = "ShipEquipType";
            public static readonly string ShipEquipName = "ShipEquipName";
            /// <summary>
            /// Tank für 'Fäkal', 'Trink-Wasser', 'Treibstoff'
            /// </summary>
            public static readonly string Tanks = "Tanks";
            public static readonly string Stromversorgung = "Stromversorgung";
            public static readonly string Antrieb = "Antrieb";
            public static readonly string LogEvent = "LogEvent";
            public static readonly string Reffart = "Reffart";
            public static readonly string Berichte = "Berichte";
            public static readonly string Zertifizierungen = "Zertifizierungen";
            public static readonly string Sprachkenntnisse = "Sprachkenntnisse";
        }

        /// <summary>
        /// Holds the key strings of configuration rows. Several field names differ from their text:
        /// Sprache is "Language", ALIntervall is "AutoLogIntervall", NMEA_Conf_OutPort is
        /// "NMEA_OutPort" and FoundTrips_TripLogs_Splitter is "FoundTrips_TripLogs_Split". Renaming
        /// a field is harmless, while changing a string changes the key itself.
        /// </summary>
        public class TConfig
        {
            public TConfig()
            {
            }

            /// <summary>
            /// Always 'True'; can't be Disbaled
            /// </summary>
            public static readonly string LiveReportSendToFacebook = "LiveReportSendToFacebook";
            /// <summary>
            /// Always 'True'; can't be Disbaled
            /// </summary>
            public static readonly string LiveReportSendToTwitter = "LiveReportSendToTwitter";
            /// <summary>
            /// Always 'True'; can't be Disbaled
            /// </summary>
            public static readonly string LiveReportSendToTripConFTP = "LiveReportSendToTripConFTP";
            public static readonly string LiveReportSendToCustomFTP = "LiveReportSendToCustomFTP";
            /// <summary>
            /// Always 'True'; can't be Disbaled
            /// </summary>
            public static readonly string LiveReportSendToTripConEmail = "LiveReportSendToTripConEmail";
            public static readonly string LiveReportSendToCustomEmail = "LiveReportSendToCustomEmail";
            /// <summary>
            /// 0 = Never Image, 1 = only New Images, 2 = Always Image
            /// </summary>
            public static readonly string LiveReportImageFilterFacebook = "LiveReportImageFilterFacebook";
            /// <summary>
            /// = Legacy, won't be used
            /// </summary>
            public static readonly string LiveReportImageFilterTwitter = "LiveReportImageFilterTwitter";
            /// <summary>
            /// Always checked, can't be disabled
            /// </summary>
            public static readonly string LiveReportImageFilterFTP = "LiveReportImageFilterFTP";
            public static readonly string LiveReportImageFilterEmail = "LiveReportImageFilterEmail";
            public static readonly string FacebookAutofillMessage = "FacebookAutofillMessage";
            /// <summary>
            /// = Legacy, won't be used
            /// </summary>
            public static readonly string TwitterAutofillMessage = "TwitterAutofillMessage";
            public static readonly string FacebookShowMessageDialog = "FacebookShowMessageDialog";
            /// <summary>
            /// = Legacy, won't be used
            /// </summary>
            public static readonly string TwitterShowMessageDialog = "TwitterShowMessageDialog";
            /// <summary>
            /// Each key is a separate string field; two fields holding the same text would address
            /// the same key, and nothing here prevents that.
            /// </summary>
            public static readonly string ShortTripconUrl = "ShortTripconUrl";
            public static readonly string DefaultTimeZone = "DefaultTimeZone";
            public static readonly string UseInternalGPS = "UseInternalGPS";
            public static readonly string TankVolumeInputType = "TankVolumeInputType";
            /// <summary>
            /// Alternating
            /// </summary>
            public static readonly string GoFreePreferredMacAddress = "GoFreePreferredMacAddress";
            /// <summary>
            /// Alternating
            /// </summary>
            public static readonly string UsingGoFree = "UsingGoFree";
            public static readonly string BarometerHeightNN = "BarometerHeightNN";
            /// <summary>
            /// Utc
            /// </summary>
            public static readonly string LastCleanup = "LastCleanup";
            public static readonly string CustomFTPServer = "CustomFTPServer";
            public static readonly string CustomFTPUser = "CustomFTPUser";
            public static readonly string CustomFTPPassword = "CustomFTPPassword";
            public static readonly string CustomFTPMode = "CustomFTPMode";
            public static readonly string EnableOnScreenKeyboard = "EnableOnScreenKeyboard";
            /// <summary>
            /// Utc
            /// </summary>
            public static readonly string LastManualBackup = "LastManualBackup";
            public static readonly string MagicplexFTPMode = "MagicplexFTPMode";
            public static readonly string MagicplexFTPUser = "MagicplexFTPUser";
            public static readonly string MagicplexFTPPassword = "MagicplexFTPPassword";
            public static readonly string MagicplexFTPIPAddress = "MagicplexFTPIPAddress";
            public static readonly string NMEA_Listener = "NMEA_Listener";
            public static readonly string NMEA_TCPConfig = "NMEA_TCPConfig";
            public static readonly string NMEA_UDPConfig = "NMEA_UDPConfig";
            public static readonly string LastMicrophone = "LastMicrophone";

            /// <summary>
            /// 0 = off; 1 = on
            /// </summary>
            public static readonly string TCWebHighlightUploads = "TCWebHighlightUploads";
            /// <summary>
            /// Currently unused
            /// </summary>
            public static readonly string TCWebAutoUpload = "TCWebAutoUpload";

            /// <summary>
            /// Matches the eConfig member DBVersion, whose name spells this key.
            /// </summary>
            public static readonly string DBVersion = "DBVersion";
            public static readonly string Ereignistotzeit = "Ereignistotzeit";
            public static readonly string CrewReportMainLanguage = "CrewReportMainLanguage";
            public static readonly string CrewReportSubLanguage = "CrewReportSubLanguage";
            public static readonly string LastShip = "LastShip";
            public static readonly string LastSkipper = "LastSkipper";
            /// <summary>
            /// Shows specific Gefühl, Bilder in Reports
            /// </summary>
            public static readonly string ExtendedPersonInfo = "ExtendedPersonInfo";
            public static readonly string LogCalcGPSModFaktor = "LogCalcGPSModFaktor";
            public static readonly string WEDeleteSource = "WEDeleteSource";
            /// <summary>
            /// for internal use; shows NMEA Log
            /// </summary>
            public static readonly string WriteNMEALog = "WriteNMEALog";
            public static readonly string GroundCourseTimeSpan = "GroundCourseTimeSpan";
            public static readonly string AddPicToEachEntry = "AddPicToEachEntry";
            public static readonly string KursWerteMitteln = "KursWerteMitteln";
            public static readonly string UseWebcam = "UseWebcam";
            /// <summary>
            /// The field name contains Conf, but the key text is "NMEA_OutPort".
            /// </summary>
            public static readonly string NMEA_Conf_OutPort = "NMEA_OutPort";
            /// <summary>
            /// True = 'Internen UDP Port Weiterleitung' angekommen
            /// </summary>
            public static readonly string CreateVPort = "CreateVPort";
            /// <summary>
            /// Intern Hack um localhost <--> :8080
            /// </summary>
            public static readonly string UdpRedirection = "UdpRedirection";

            /// <summary>
            /// The key is "Language". TParameter.Sprache, with the same field name, holds "Sprache"
            /// instead, so the two classes must not be mixed up.
            /// </summary>
            public static readonly string Sprache = "Language";
            public static readonly string OpenTrip = "OpenTrip";
            
            /// <summary>
            /// All automatic-log keys start with "AutoLog", although the field names use the short
            /// prefix AL.
            /// </summary>
            public static readonly string Autolog = "AutoLog";
            public static readonly string ALIntervall = "AutoLogIntervall";
            public static readonly string ALGroundSpeed = "AutoLogGroundSpeed";
            public static readonly string ALWaterSpeed = "AutoLogWaterSpeed";
            public static readonly string ALDepthSurface = "AutoLogDepthSurface";
            public static readonly string ALChangeCourse = "AutoLogChangeCourse";
            public static readonly string ALSpeedDelay = "AutoLogSpeedDelay";
            /// <summary>
            /// Remote Foto
            /// </summary>
            public static readonly string ALRemoteFoto = "AutoLogRemoteFoto";
            public static readonly string ALDistanz = "AutoLogDistanz";
            
            /// <summary>
            /// 1= true
            /// </summary>
            public static readonly string BackupOnClose = "BackupOnClose";
            public static readonly string NMEA_Position = "NMEA_Position";
            public static readonly string NMEA_DepthTransducer = "NMEA_DepthTransducer";
            public static readonly string NMEA_GroundSpeed = "NMEA_GroundSpeed";
            public static readonly string NMEA_WaterSpeed = "NMEA_WaterSpeed";
            public static readonly string NMEA_GroundCourse = "NMEA_GroundCourse";
            public static readonly string NMEA_TripLog = "NMEA_TripLog";
            public static readonly string NMEA_WaterTemp = "NMEA_WaterTemp";
            public static readonly string NMEA_WindRelativ = "NMEA_WindRelativ";
            public static readonly string NMEA_LuftTemp = "NMEA_LuftTemp";
            public static readonly string NMEA_Luftdruck = "NMEA_Luftdruck";
            /// <summary>
            /// The key texts drop the Conf part: "NMEA_Port", "NMEA_Baudrate", "NMEA_Parity" and
            /// "NMEA_Intervall".
            /// </summary>
            public static readonly string NMEA_Conf_Port = "NMEA_Port";
            public static readonly string NMEA_Conf_Baudrate = "NMEA_Baudrate";
            public static readonly string NMEA_Conf_Parity = "NMEA_Parity";
            public static readonly string NMEA_Conf_Intervall = "NMEA_Intervall";

            /// <summary>
            /// The last chosen unit of each reading kind is kept under its own key.
            /// </summary>
            public static readonly string LastSpeedUnit = "LastSpeedUnit";
            public static readonly string LastLogUnit = "LastLogUnit";
            public static readonly string LastLuftdruckUnit = "LastLuftdruckUnit";
            public static readonly string LastTemperaturUnit = "LastTemperaturUnit";
            public static readonly string LastWindspeedUnit = "LastWindspeedUnit";
            public static readonly string LastWaterDepthUnit = "LastWaterDepthUnit";

            public static readonly string LastDepth = "LastDepth";
            public static readonly string LastSpeed = "LastSpeed";
            public static readonly string LastWind = "LastWind";
            public static readonly string LastKurs = "LastKurs";
            public static readonly string LastTimeType = "LastTimeType";
            public static readonly string LastMagVarUnit = "LastMagVarUnit";
            /// <summary>
            /// Column keys are numbered from 0: the found-trips list has 0 to 6 and the trip log
            /// list 0 to 8.
            /// </summary>
            public static readonly string FoundTrips_Column0 = "FoundTrips_Column0";
            public static readonly string FoundTrips_Column1 = "FoundTrips_Column1";
            public static readonly string FoundTrips_Column2 = "FoundTrips_Column2";
            public static readonly string FoundTrips_Column3 = "FoundTrips_Column3";
            public static readonly string FoundTrips_Column4 = "FoundTrips_Column4";
            public static readonly string FoundTrips_Column5 = "FoundTrips_Column5";
            public static readonly string FoundTrips_Column6 = "FoundTrips_Column6";
            public static readonly string TripLogs_Column0 = "TripLogs_Column0";
            public static readonly string TripLogs_Column1 = "TripLogs_Column1";
            public static readonly string TripLogs_Column2 = "TripLogs_Column2";
            public static readonly string TripLogs_Column3 = "TripLogs_Column3";
            public static readonly string TripLogs_Column4 = "TripLogs_Column4";
            public static readonly string TripLogs_Column5 = "TripLogs_Column5";
            public static readonly string TripLogs_Column6 = "TripLogs_Column6";
            public static readonly string TripLogs_Column7 = "TripLogs_Column7";
            public static readonly string TripLogs_Column8 = "TripLogs_Column8";
            /// <summary>
            /// The key text ends in "Split", not "Splitter".
            /// </summary>
            public static readonly string FoundTrips_TripLogs_Splitter = "FoundTrips_TripLogs_Split";
        }

        /// <summary>
        /// Holds unit keys kept apart from TConfig; TConfig itself has LastTemperaturUnit and
        /// LastWindspeedUnit, with different strings.
        /// </summary>
        public class TConfig_Obsolete
        {
            public TConfig_Obsolete()
            {
            }

            public static readonly string LastLuftTempUnit = "LastLuftTempUnit";
            public static readonly string LastWaterTempUnit = "LastWaterTempUnit";
            public static readonly string LastWindUnit = "LastWindUnit";
        }
    }
}
