using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for the log entries (B100_Log) with their values (V* tables), engine states
    /// (B108), sails (B106), comments (B103) and pictures (B104). An entry is never changed in
    /// place: an edit is a new entry whose Parent names the old one, which is then deleted
    /// (Active = 0) and stays until CleanupDatabase.
    /// </summary>
    public class DBCLogentries : DatabaseConnectorReportBase
    {
        /// <summary>
        /// The entry with its trip and the translated labels of its parameter values. @Lang is the
        /// language.
        /// </summary>
        private const string LOG_COLUMNS = @"SELECT l.*, pvEvent.LabelID LogEventLabelID, tEvent.Label LogEventLabel,
    pvMotor.LabelID MotorLabelID, tMotor.Label MotorLabel,
    tClouds.Label CloudsLabel, tPrecipitation.Label PrecipitationLabel, tSight.Label SightLabel, tRevier.Label RevierLabel,
    p.LastName, p.FirstName, t.FromDZ TripFromDZ, t.ToDZ TripToDZ, t.FromLocation, t.ToLocation,
    (SELECT MIN(ID) FROM B100_Log f WHERE f.Trip=l.Trip AND f.Active=1 AND f.TripDZ=(SELECT MIN(TripDZ) FROM B100_Log g WHERE g.Trip=l.Trip AND g.Active=1)) FirstLogID,
    (SELECT COUNT(*) FROM B100_Log c WHERE c.Parent=l.ID) Successors
";
        private const string LOG_FROM = @"FROM B100_Log l
JOIN B105_Trips t ON (t.ID=l.Trip)
LEFT JOIN S006_Persons p ON (p.ID=l.LogWriter)
LEFT JOIN S005_ParamValue pvEvent ON (pvEvent.ID=l.LogEvent)
LEFT JOIN S000_Translation tEvent ON (tEvent.LabelID=pvEvent.LabelID AND (tEvent.LangID=@Lang OR tEvent.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvMotor ON (pvMotor.ID=l.Motor)
LEFT JOIN S000_Translation tMotor ON (tMotor.LabelID=pvMotor.LabelID AND (tMotor.LangID=@Lang OR tMotor.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvClouds ON (pvClouds.ID=l.Clouds)
LEFT JOIN S000_Translation tClouds ON (tClouds.LabelID=pvClouds.LabelID AND (tClouds.LangID=@Lang OR tClouds.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvPrecipitation ON (pvPrecipitation.ID=l.Precipitation)
LEFT JOIN S000_Translation tPrecipitation ON (tPrecipitation.LabelID=pvPrecipitation.LabelID AND (tPrecipitation.LangID=@Lang OR tPrecipitation.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvSight ON (pvSight.ID=l.Sight)
LEFT JOIN S000_Translation tSight ON (tSight.LabelID=pvSight.LabelID AND (tSight.LangID=@Lang OR tSight.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvRevier ON (pvRevier.ID=t.Territory)
LEFT JOIN S000_Translation tRevier ON (tRevier.LabelID=pvRevier.LabelID AND (tRevier.LangID=@Lang OR tRevier.LabelID >= 100000))
";
        private const string SELECT_LOG = LOG_COLUMNS + LOG_FROM;

        public DBCLogentries(string fn_Database) : base(fn_Database) { }

        public DBCLogentries(DatabaseQuery query)
            : base()
        {
            _query = query;
        }

        #region Insert / Delete / Uploaded

        /// <summary>
        /// Writes the entry with its values and engine states and returns the new ID, or -1. An
        /// entry without a status gets Autolog when autolog is set, else Manuell. Sails and the
        /// comment are written by their own connectors.
        /// </summary>
        public int Insert(ref DV_Log obj, bool autolog, bool commit)
        {
            DatabaseQuery query = this.Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                if ((int)obj.Status == 0)
                {
                    obj.Status = autolog ? eStatus.Autolog : eStatus.Manuell;
                }
                sql.AppendLine("INSERT INTO B100_Log (Trip, LogWriter, Motor, LogEvent, Clouds, Precipitation, Sight, Status, Parent, TripDZ, CreateDZ, Active, Uploaded)");
                sql.AppendLine("SELECT @Trip, @LogWriter, @Motor, @LogEvent, @Clouds, @Precipitation, @Sight, @Status, @Parent, @TripDZ, @CreateDZ, @Active, 0");
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Trip", obj.Trip.ID));
                param.Add(getParam("@LogWriter", obj.LogWriter == null ? (object)DBNull.Value : obj.LogWriter.ID));
                object motor = DBNull.Value;
                if (obj.MotorStatus != eMotorStatus.NotDefined)
                {
                    motor = ParamValue.GetParamValueIDByLabelId((int)obj.MotorStatus);
                }
                param.Add(getParam("@Motor", motor));
                param.Add(getParam("@LogEvent", paramValueID(obj.LogEvent)));
                param.Add(getParam("@Clouds", paramValueID(obj.Clouds)));
                param.Add(getParam("@Precipitation", paramValueID(obj.Precipitation)));
                param.Add(getParam("@Sight", paramValueID(obj.Sight)));
                param.Add(getParam("@Status", (int)obj.Status));
                param.Add(getParam("@Parent", obj.ParentID > 0 ? (object)obj.ParentID : DBNull.Value));
                param.Add(getParam("@TripDZ", getUTCTimeString(obj.TripDZ)));
                param.Add(getParam("@CreateDZ", getUTCTimeString(DateTime.UtcNow)));
                param.Add(getParam("@Active", (int)eActive.active));
                onBeforeSqlExec(sql.ToString());
                int id = query.ExecuteIdentityUsingTransaction(sql.ToString(), param);
                obj.ID = id;

                VTriplog.Insert(id, obj.TripLog);
                VSpeedThroughWater.Insert(id, obj.WaterSpeed);
                VSpeedOverGround.Insert(id, obj.GroundSpeed);
                VPosition.Insert(id, obj.Position);
                VMagneticCourse.Insert(id, obj.MagneticCourse);
                VCourseOverGround.Insert(id, obj.GroundCourse);
                VAirPressure.Insert(id, obj.AirPressure);
                VAirTemperature.Insert(id, obj.AirTemp);
                VApparentWind.Insert(id, obj.ApparentWind);
                VTrueWind.Insert(id, obj.TrueWind);
                VSea.Insert(id, obj.Sea);
                VWaterDepth.Insert(id, obj.DepthBelowSurface);
                VWaterTemperature.Insert(id, obj.WaterTemp);
                if (obj.EngineState != null)
                {
                    foreach (DC_EngineState state in obj.EngineState)
                    {
                        state.LogID = id;
                        EngineState.Insert(state, false);
                    }
                }

                if (commit)
                {
                    query.Commit();
                }
                return id;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return -1;
        }

        private static object paramValueID(DV_ParamValue pv)
        {
            if (pv == null || pv.ID <= 0) { return DBNull.Value; }
            return pv.ID;
        }

        /// <summary>
        /// Soft delete of one entry (Active = 0).
        /// </summary>
        public int Delete(int id, bool commit)
        {
            return Delete(new List<int>() { id }, commit);
        }

        public int Delete(List<int> ids, bool commit)
        {
            return update("Active=0", "ID IN (" + OBLEVIO.Tools.tools.SQLListIdToString(ids) + ")", commit);
        }

        /// <summary>
        /// Soft delete of all entries of the trip.
        /// </summary>
        public int DeleteByTripId(int tripId, bool commit)
        {
            return update("Active=0", "Trip=" + tripId, commit);
        }

        /// <summary>
        /// Marks the entry as uploaded.
        /// </summary>
        public int setUploaded(int id, bool commit)
        {
            return setUploaded(new List<int>() { id }, commit);
        }

        public int setUploaded(List<int> ids, bool commit)
        {
            return update("Uploaded=1", "ID IN (" + OBLEVIO.Tools.tools.SQLListIdToString(ids) + ")", commit);
        }

        private int update(string set, string where, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = String.Format("UPDATE B100_Log SET {0}, EditDZ=@EditDZ WHERE {1}", set, where);
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@EditDZ", getUTCTimeString(DateTime.UtcNow)));
                onBeforeSqlExec(sql);
                int result = query.ExecuteUsingTransaction(sql, param);
                if (commit)
                {
                    query.Commit();
                }
                return result;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        #endregion

        #region DV_Log

        public DV_Log GetLogentry(int id)
        {
            List<DV_Log> liste = GetListeLogentry(new List<int>() { id });
            return liste.Count > 0 ? liste[0] : emptyLog();
        }

        /// <summary>
        /// The active entries of the trip in time order.
        /// </summary>
        public List<DV_Log> GetListeLogentry(int tripId)
        {
            return getLogs("l.Trip=@ID AND l.Active=1", tripId, "l.TripDZ, l.ID");
        }

        /// <summary>
        /// The entries with these IDs, active or not, in time order.
        /// </summary>
        public List<DV_Log> GetListeLogentry(List<int> ids)
        {
            return getLogs("l.ID IN (" + OBLEVIO.Tools.tools.SQLListIdToString(ids) + ")", 0, "l.TripDZ, l.ID");
        }

        /// <summary>
        /// The newest active entry up to the time; an empty entry when there is none.
        /// </summary>
        public DV_Log GetLastLogentry(DateTime dz)
        {
            List<DV_Log> liste = getLogs("l.Active=1 AND l.TripDZ <= @DZ", 0, "l.TripDZ DESC, l.ID DESC LIMIT 1", getUTCTimeString(dz));
            return liste.Count > 0 ? liste[0] : emptyLog();
        }

        /// <summary>
        /// ID of the newest active manual entry of the trip, 0 when there is none.
        /// </summary>
        public int GetLastManuellLogID(int tripId)
        {
            List<int> ids = getIDs("SELECT ID FROM B100_Log WHERE Trip=@ID AND Active=1 AND Status BETWEEN 1 AND 4 ORDER BY TripDZ DESC, ID DESC LIMIT 1", tripId);
            return ids.Count > 0 ? ids[0] : 0;
        }

        /// <summary>
        /// The newest active manual entry before the entry, in its trip or, with tripAcross, in any
        /// trip; an empty entry when there is none.
        /// </summary>
        public DV_Log GetManuallyLogBeforeAutolog(int logId, bool tripAcross)
        {
            StringBuilder where = new StringBuilder("l.Active=1 AND l.Status BETWEEN 1 AND 4");
            where.Append(" AND l.TripDZ < (SELECT TripDZ FROM B100_Log WHERE ID=@ID)");
            if (!tripAcross)
            {
                where.Append(" AND l.Trip = (SELECT Trip FROM B100_Log WHERE ID=@ID)");
            }
            List<DV_Log> liste = getLogs(where.ToString(), logId, "l.TripDZ DESC, l.ID DESC LIMIT 1");
            return liste.Count > 0 ? liste[0] : emptyLog();
        }

        /// <summary>
        /// An entry with no values, its choices empty as a stored entry without them reads (callers
        /// such as a late entry's template read its event).
        /// </summary>
        private static DV_Log emptyLog()
        {
            return new DV_Log() { LogEvent = new DV_ParamValue(), Clouds = new DV_ParamValue(), Precipitation = new DV_ParamValue(), Sight = new DV_ParamValue() };
        }

        private List<DV_Log> getLogs(string where, int id, string orderBy, string dz = null)
        {
            List<DV_Log> liste = new List<DV_Log>();
            DatabaseQuery query = this.Query;
            string sql = SELECT_LOG + "WHERE " + where + " ORDER BY " + orderBy;
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, getParams(id, dz));
                while (q.getNext())
                {
                    DV_Log log = new DV_Log();
                    log.ID = q.Field("ID").AsInteger;
                    log.Trip = new DV_Trip() { ID = q.Field("Trip").AsInteger };
                    log.LogWriter = q.Field("LogWriter").IsNULL ? null : new DC_Person() { ID = q.Field("LogWriter").AsInteger };
                    log.MotorStatus = GetMotorStatus(q.Field("MotorLabelID").AsInteger);
                    log.LogEvent = ParamValue.GetParamValue(q.Field("LogEvent").AsInteger);
                    log.Clouds = ParamValue.GetParamValue(q.Field("Clouds").AsInteger);
                    log.Precipitation = ParamValue.GetParamValue(q.Field("Precipitation").AsInteger);
                    log.Sight = ParamValue.GetParamValue(q.Field("Sight").AsInteger);
                    log.Status = GetStatus(q.Field("Status").AsInteger);
                    log.ParentID = q.Field("Parent").AsInteger;
                    log.TripDZ = q.Field("TripDZ").AsDateTime;
                    log.CreateDZ = q.Field("CreateDZ").AsDateTime;
                    liste.Add(log);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeLogentry");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            // The trip, the writer and the values each come from their own connector.
            Dictionary<int, DV_Trip> trips = new Dictionary<int, DV_Trip>();
            for (int i = 0; i < liste.Count; i++)
            {
                DV_Log log = liste[i];
                if (!trips.ContainsKey(log.Trip.ID))
                {
                    trips.Add(log.Trip.ID, Trips.GetTrip(log.Trip.ID));
                }
                log.Trip = trips[log.Trip.ID];
                if (log.LogWriter != null)
                {
                    log.LogWriter = Persons.GetPerson(log.LogWriter.ID);
                }
                log.TripLog = VTriplog.GetTriplog(log.ID);
                log.WaterSpeed = VSpeedThroughWater.GetSpeedThroughWater(log.ID);
                log.GroundSpeed = VSpeedOverGround.GetSpeedOverGround(log.ID);
                log.Position = VPosition.GetPosition(log.ID);
                log.MagneticCourse = VMagneticCourse.GetMagneticCourse(log.ID);
                log.GroundCourse = VCourseOverGround.GetCourseOverGround(log.ID);
                log.AirPressure = VAirPressure.GetAirPressure(log.ID);
                log.AirTemp = VAirTemperature.GetAirTemperature(log.ID);
                log.ApparentWind = VApparentWind.GetApparentWind(log.ID);
                log.TrueWind = VTrueWind.GetTrueWind(log.ID);
                log.Sea = VSea.GetSea(log.ID);
                log.DepthBelowSurface = VWaterDepth.GetWaterDepth(log.ID);
                log.WaterTemp = VWaterTemperature.GetWaterTemperature(log.ID);
                log.EngineState = EngineState.GetListeEngines(log.ID);
                log.Sails = LogentrySails.GetListeLogentrySails(log.ID);
                liste[i] = log;
            }
            return liste;
        }

        private List<DatabaseQuery.TParamDetails> getParams(int id, string dz)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@Lang", getLanguage));
            param.Add(getParam("@ID", id));
            param.Add(getParam("@DZ", dz ?? String.Empty));
            return param;
        }

        private List<int> getIDs(string sql, int id)
        {
            List<int> liste = new List<int>();
            DatabaseQuery query = this.Query;
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, getParams(id, null));
                while (q.getNext())
                {
                    liste.Add(q.Field("ID").AsInteger);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getIDs");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return liste;
        }

        /// <summary>
        /// The active entry that replaced the entry, following a chain of edits; the ID itself when
        /// it was not replaced.
        /// </summary>
        public int getLegacyEntryId(int id)
        {
            int result = id;
            List<int> seen = new List<int>();
            List<int> next = getIDs("SELECT ID FROM B100_Log WHERE Parent=@ID ORDER BY ID DESC", result);
            while (next.Count > 0 && !seen.Contains(next[0]))
            {
                seen.Add(result);
                result = next[0];
                next = getIDs("SELECT ID FROM B100_Log WHERE Parent=@ID ORDER BY ID DESC", result);
            }
            return result;
        }

        /// <summary>
        /// The IDs of the trip's active entries, comma-separated ("1,2,3").
        /// </summary>
        public string getLogIdsByTripId(int tripId)
        {
            return OBLEVIO.Tools.tools.SQLListIdToString(getIDs("SELECT ID FROM B100_Log WHERE Trip=@ID AND Active=1 ORDER BY TripDZ, ID", tripId));
        }

        #endregion

        #region Trip log

        /// <summary>
        /// The highest log reading of the trip before the time: the lowest value an entry at that
        /// time may have. Null when there is none.
        /// </summary>
        public double? GetMinTripLog(int tripId, DateTime tripDZ)
        {
            return getTripLogBound("MAX", "<", tripId, tripDZ);
        }

        /// <summary>
        /// The lowest log reading of the trip after the time: the highest value an entry at that
        /// time may have. Null when there is none.
        /// </summary>
        public double? GetMaxTripLog(int tripId, DateTime tripDZ)
        {
            return getTripLogBound("MIN", ">", tripId, tripDZ);
        }

        private double? getTripLogBound(string aggregate, string compare, int tripId, DateTime tripDZ)
        {
            DatabaseQuery query = this.Query;
            string sql = String.Format("SELECT {0}(v.Value) Value FROM B100_Log l JOIN VTriplog v ON (v.LogID=l.ID) WHERE l.Trip=@ID AND l.Active=1 AND l.TripDZ {1} @DZ", aggregate, compare);
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, getParams(tripId, getUTCTimeString(tripDZ)));
                if (q.getNext() && !q.Field("Value").IsNULL)
                {
                    return q.Field("Value").AsDouble;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetTripLog");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return null;
        }

        /// <summary>
        /// Log reading and drive of each active entry of the trip in time order. The drive is Motor
        /// when the motor was on or an engine ran, Segeln when the motor was off, null when the
        /// entry tells neither.
        /// </summary>
        public List<TTriplogInfo> getTriplogInfo(int tripId)
        {
            List<TTriplogInfo> liste = new List<TTriplogInfo>();
            DatabaseQuery query = this.Query;
            string sql = @"SELECT l.ID, v.Value, pvMotor.LabelID MotorLabelID,
    (SELECT COUNT(*) FROM B108_EngineState es WHERE es.LogID=l.ID AND es.Power=@On) EnginesOn
FROM B100_Log l
LEFT JOIN VTriplog v ON (v.LogID=l.ID)
LEFT JOIN S005_ParamValue pvMotor ON (pvMotor.ID=l.Motor)
WHERE l.Trip=@ID AND l.Active=1
ORDER BY l.TripDZ, l.ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = getParams(tripId, null);
                param.Add(getParam("@On", (int)eMotorStatus.on));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, param);
                while (q.getNext())
                {
                    TTriplogInfo info = new TTriplogInfo();
                    if (!q.Field("Value").IsNULL)
                    {
                        info.triplog = q.Field("Value").AsDouble;
                    }
                    eMotorStatus motor = GetMotorStatus(q.Field("MotorLabelID").AsInteger);
                    if (motor == eMotorStatus.on || q.Field("EnginesOn").AsInteger > 0)
                    {
                        info.driven = eMotorStatus.on;
                    }
                    else if (motor == eMotorStatus.off)
                    {
                        info.driven = eMotorStatus.off;
                    }
                    liste.Add(info);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getTriplogInfo");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return liste;
        }

        /// <summary>
        /// Splits the distance of the trip into miles under motor and under sail: each rise of the
        /// log reading counts for the drive of the entry before it.
        /// </summary>
        public void GetMotorMiles(int tripId, out double motor, out double sail)
        {
            motor = 0;
            sail = 0;
            double? last = null;
            bool motorOn = false;
            foreach (TTriplogInfo info in getTriplogInfo(tripId))
            {
                if (info.triplog.HasValue && info.triplog.Value > 0)
                {
                    if (last.HasValue && info.triplog.Value > last.Value)
                    {
                        if (motorOn) { motor += info.triplog.Value - last.Value; }
                        else { sail += info.triplog.Value - last.Value; }
                    }
                    last = Math.Max(info.triplog.Value, last ?? info.triplog.Value);
                }
                if (info.driven.HasValue)
                {
                    motorOn = info.driven.Value == eMotorStatus.on;
                }
            }
        }

        #endregion

        #region Drive

        /// <summary>
        /// The drives of each active entry of the trip, keyed by log ID: the sails with their
        /// position, then the engines with their state.
        /// </summary>
        public Dictionary<int, List<TDrive>> getAntriebByTripId(int tripId)
        {
            Dictionary<int, List<TDrive>> result = new Dictionary<int, List<TDrive>>();
            DatabaseQuery query = this.Query;
            string sql = @"SELECT ls.LogID, 1 Type, tSail.Label Comment,
    CASE WHEN pvPos.ID IS NULL THEN ls.SailPosPercent || ' %' ELSE tPos.Label END Status, ls.ID Sort
FROM B106_Sails ls
JOIN B100_Log l ON (l.ID=ls.LogID)
JOIN B003_ShipSails ss ON (ss.ID=ls.Sail)
JOIN S008_Sails s ON (s.ID=ss.SailName)
LEFT JOIN S000_Translation tSail ON (tSail.LabelID=s.LabelID AND (tSail.LangID=@Lang OR tSail.LabelID >= 100000))
LEFT JOIN S005_ParamValue pvPos ON (pvPos.ID=ls.SailPosID)
LEFT JOIN S000_Translation tPos ON (tPos.LabelID=pvPos.LabelID AND (tPos.LangID=@Lang OR tPos.LabelID >= 100000))
WHERE l.Trip=@ID AND l.Active=1
UNION ALL
SELECT es.LogID, 2 Type, e.Comment Comment, tPower.Label Status, es.ID Sort
FROM B108_EngineState es
JOIN B100_Log l ON (l.ID=es.LogID)
JOIN S011_Engine e ON (e.ID=es.EngineID)
LEFT JOIN S000_Translation tPower ON (tPower.LabelID=es.Power AND tPower.LangID=@Lang)
WHERE l.Trip=@ID AND l.Active=1
ORDER BY 1, 2, 5";
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, getParams(tripId, null));
                while (q.getNext())
                {
                    TDrive drive = new TDrive();
                    drive.LogID = q.Field("LogID").AsInteger;
                    drive.Type = getDriveType(q.Field("Type").AsInteger);
                    drive.Comment = q.Field("Comment").AsString;
                    drive.Status = q.Field("Status").AsString;
                    if (!result.ContainsKey(drive.LogID))
                    {
                        result.Add(drive.LogID, new List<TDrive>());
                    }
                    result[drive.LogID].Add(drive);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getAntriebByTripId");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return result;
        }

        #endregion

        #region Lists for the main window, the map and the reports

        /// <summary>
        /// The values of an entry, read in one row with the entry: @Lang, plus the pictures.
        /// </summary>
        private const string SELECT_VALUES = @", vTrip.Value Triplog, vSog.Value SoG, vCog.Value CoG, vPos.Latitude, vPos.Longitude,
    vDepth.Value WaterDepth, vWTemp.Value WaterTemp, vATemp.Value AirTemp, vPress.Value AirPressure, vSea.Value Sea,
    vWind.Direction WindDirection, vWind.Speed WindSpeed, cm.Comment CommentText,
    (SELECT COUNT(*) FROM B104_BinDat b WHERE b.LogID=l.ID AND b.Active=1 AND b.BinType=1) Pictures,
    (SELECT COUNT(*) FROM B104_BinDat b WHERE b.LogID=l.ID AND b.Active=1 AND b.BinType<>1) Multimedia,
    (SELECT MIN(b.ID) FROM B104_BinDat b WHERE b.LogID=l.ID AND b.Active=1 AND b.BinType=1) FirstPictureID,
    (SELECT b.ID FROM B104_BinDat b WHERE b.LogID=l.ID AND b.Active=1 AND b.BinType=1 ORDER BY b.DefBinDat DESC, b.ID LIMIT 1) DefaultPictureID,
    (SELECT COUNT(*) FROM B111_TrackInfo ti WHERE ti.Trip=l.Trip) TrackPoints,
    (SELECT COUNT(*) FROM B112_HoursOfMotoring hm WHERE hm.TripID=l.Trip) Engines
";
        private const string JOIN_VALUES = @"LEFT JOIN VTriplog vTrip ON (vTrip.LogID=l.ID)
LEFT JOIN VSpeedOverGround vSog ON (vSog.LogID=l.ID)
LEFT JOIN VCourseOverGround vCog ON (vCog.LogID=l.ID)
LEFT JOIN VPosition vPos ON (vPos.LogID=l.ID)
LEFT JOIN VWaterDepth vDepth ON (vDepth.LogID=l.ID)
LEFT JOIN VWaterTemperature vWTemp ON (vWTemp.LogID=l.ID)
LEFT JOIN VAirTemperature vATemp ON (vATemp.LogID=l.ID)
LEFT JOIN VAirPressure vPress ON (vPress.LogID=l.ID)
LEFT JOIN VSea vSea ON (vSea.LogID=l.ID)
LEFT JOIN VTrueWind vWind ON (vWind.LogID=l.ID)
LEFT JOIN B103_Comment cm ON (cm.LogID=l.ID)
";

        private OBLEVIODatabaseReader readDetails(string where, List<DatabaseQuery.TParamDetails> param, string name)
        {
            string sql = LOG_COLUMNS + SELECT_VALUES + LOG_FROM + JOIN_VALUES + "WHERE " + where + " ORDER BY l.TripDZ, l.ID";
            try
            {
                onBeforeSqlExec(sql);
                return this.Query.getReader(sql, param);
            }
            catch (Exception ex)
            {
                Console.WriteLine(name);
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return null;
        }

        private static double? nullableDouble(OBLEVIODatabaseReader q, string column)
        {
            return q.Field(column).IsNULL ? (double?)null : q.Field(column).AsDouble;
        }

        private static string format(OBLEVIODatabaseReader q, string column, string format)
        {
            return q.Field(column).IsNULL ? String.Empty : String.Format(format, q.Field(column).AsDouble);
        }

        /// <summary>
        /// The active entries of the trip as rows of the main window's list.
        /// </summary>
        public List<DC_LogDetails> GetListeLogdetails(string tripId)
        {
            List<DC_LogDetails> liste = new List<DC_LogDetails>();
            int id;
            if (!Int32.TryParse(tripId, out id)) { return liste; }
            OBLEVIODatabaseReader q = readDetails("l.Trip=@ID AND l.Active=1", getParams(id, null), "GetListeLogdetails");
            while (q != null && q.getNext())
            {
                DC_LogDetails d = new DC_LogDetails();
                d.ID = q.Field("ID").AsInteger;
                d.TripID = q.Field("Trip").AsInteger;
                d.TripDZ = q.Field("TripDZ").AsDateTime;
                d.LogEvent = q.Field("LogEventLabel").AsString;
                d.LogEventID = q.Field("LogEventLabelID").AsInteger;
                d.Motor = q.Field("MotorLabel").AsString;
                d.GroundSpeed = q.Field("SoG").AsDouble;
                d.GroundCourse = q.Field("CoG").IsNULL ? (int?)null : q.Field("CoG").AsInteger;
                d.TripLog = nullableDouble(q, "Triplog");
                d.Latitude = nullableDouble(q, "Latitude");
                d.Longitude = nullableDouble(q, "Longitude");
                d.Bilder = q.Field("Pictures").AsInteger;
                d.Multimedia = q.Field("Multimedia").AsInteger;
                d.PictureID = q.Field("FirstPictureID").AsInteger;
                d.FirstTripEntry = d.ID == q.Field("FirstLogID").AsInteger;
                d.Comment = q.Field("CommentText").AsString;
                d.Autolog = isAutolog(q.Field("Status").AsInteger);
                d.Uploaded = q.Field("Uploaded").AsInteger == 1;
                liste.Add(d);
            }
            return liste;
        }

        private static bool isAutolog(int status)
        {
            return status >= (int)eStatus.Autolog && status <= (int)eStatus.AutologAddedChanged;
        }

        public List<DC_GoogleLog> GetListeGoogleLog(int tripId, bool withAutolog)
        {
            return getGoogleLog("l.Trip=@ID AND l.Active=1", getParams(tripId, null), withAutolog);
        }

        /// <summary>
        /// The entries of the active trips that start in the period.
        /// </summary>
        public List<DC_GoogleLog> GetListeGoogleLog(DateTime vonDZ, DateTime bisDZ, bool withAutolog)
        {
            List<DatabaseQuery.TParamDetails> param = getParams(0, null);
            param.Add(getParam("@VonDZ", getUTCTimeString(vonDZ, eTimeAccuracy.floor)));
            param.Add(getParam("@BisDZ", getUTCTimeString(bisDZ, eTimeAccuracy.ceil)));
            return getGoogleLog("l.Active=1 AND t.Active=1 AND t.FromDZ BETWEEN @VonDZ AND @BisDZ", param, withAutolog);
        }

        /// <summary>
        /// Entries with a position, for the map; positions in degrees. Without autolog the
        /// automatic entries are left out.
        /// </summary>
        private List<DC_GoogleLog> getGoogleLog(string where, List<DatabaseQuery.TParamDetails> param, bool withAutolog)
        {
            List<DC_GoogleLog> liste = new List<DC_GoogleLog>();
            if (!withAutolog)
            {
                where += " AND NOT l.Status BETWEEN 5 AND 8";
            }
            OBLEVIODatabaseReader q = readDetails(where + " AND vPos.LogID IS NOT NULL", param, "GetListeGoogleLog");
            List<int> pictures = new List<int>();
            while (q != null && q.getNext())
            {
                DC_GoogleLog g = new DC_GoogleLog();
                g.LogID = q.Field("ID").AsInteger;
                g.TripID = q.Field("Trip").AsInteger;
                g.Latitude = q.Field("Latitude").AsDouble / 60;
                g.Longitude = q.Field("Longitude").AsDouble / 60;
                g.SoG = format(q, "SoG", "{0:0.0}");
                g.CoG = format(q, "CoG", "{0:0}");
                g.LogEvent = q.Field("LogEventLabel").AsString;
                eMotorStatus motor = GetMotorStatus(q.Field("MotorLabelID").AsInteger);
                g.Motor = motor == eMotorStatus.NotDefined ? (bool?)null : motor == eMotorStatus.on;
                g.Style = isAutolog(q.Field("Status").AsInteger) ? eLogeventStyle.Autolog
                    : (q.Field("LogEventLabelID").AsInteger == (int)eLabelID.Label_LogEvent_MOBAlarm ? eLogeventStyle.MOB : eLogeventStyle.manuell);
                g.TripDZ = q.Field("TripDZ").AsDateTime;
                g.Comment = q.Field("CommentText").AsString;
                g.Waterdepth = format(q, "WaterDepth", "{0:0.0}");
                g.Watertemp = format(q, "WaterTemp", "{0:0.0}");
                g.Triplog_NM = q.Field("Triplog").AsDouble;
                g.Wind = q.Field("WindSpeed").IsNULL ? String.Empty
                    : String.Format("{0:0.0}, {1}", q.Field("WindSpeed").AsDouble, getRichtung(q.Field("WindDirection").AsInteger));
                g.Luftdruck = format(q, "AirPressure", "{0:0}");
                g.Lufttemp = format(q, "AirTemp", "{0:0.0}");
                g.Seegang = format(q, "Sea", "{0:0.0}");
                g.Bewoelkung = q.Field("CloudsLabel").AsString;
                g.Niederschlag = q.Field("PrecipitationLabel").AsString;
                g.Sicht = q.Field("SightLabel").AsString;
                g.PicCount = q.Field("Pictures").AsInteger;
                g.Logwriter_Lastname = q.Field("LastName").AsString;
                g.Logwriter_Firstname = q.Field("FirstName").AsString;
                pictures.Add(q.Field("DefaultPictureID").AsInteger);
                liste.Add(g);
            }
            Dictionary<int, DC_GoogleTrip> trips = new Dictionary<int, DC_GoogleTrip>();
            for (int i = 0; i < liste.Count; i++)
            {
                DC_GoogleLog g = liste[i];
                if (i + 1 < liste.Count && liste[i + 1].TripID == g.TripID)
                {
                    g.NextTripDZ = liste[i + 1].TripDZ;
                }
                if (!trips.ContainsKey(g.TripID))
                {
                    trips.Add(g.TripID, Trips.GetGoogleTrip(g.TripID));
                }
                g.TripInfo = trips[g.TripID];
                if (pictures[i] > 0)
                {
                    g.DefaultPicture = Binary.GetBinDat(pictures[i]).Value;
                }
            }
            return liste;
        }

        public List<LC_LogDetails> LC_GetLogDetailsByTripId(int tripId, bool viewAutolog, eLCLogentryFilter filter)
        {
            return getLCLogDetails("l.Trip=@ID", getParams(tripId, null), viewAutolog, filter);
        }

        /// <summary>
        /// The entries of the active trips that start in the period.
        /// </summary>
        public List<LC_LogDetails> LC_GetLogDetailsByFromTo(DateTime vonDZ, DateTime bisDZ, bool viewAutolog, eLCLogentryFilter filter)
        {
            List<DatabaseQuery.TParamDetails> param = getParams(0, null);
            param.Add(getParam("@VonDZ", getUTCTimeString(vonDZ, eTimeAccuracy.floor)));
            param.Add(getParam("@BisDZ", getUTCTimeString(bisDZ, eTimeAccuracy.ceil)));
            return getLCLogDetails("t.Active=1 AND t.FromDZ BETWEEN @VonDZ AND @BisDZ", param, viewAutolog, filter);
        }

        /// <summary>
        /// Report rows. Current gives the active entries, Changed the old versions of edited
        /// entries, Deleted the entries deleted without a successor. Without viewAutolog the
        /// automatic entries are left out.
        /// </summary>
        private List<LC_LogDetails> getLCLogDetails(string where, List<DatabaseQuery.TParamDetails> param, bool viewAutolog, eLCLogentryFilter filter)
        {
            List<LC_LogDetails> liste = new List<LC_LogDetails>();
            switch (filter)
            {
                case eLCLogentryFilter.Changed:
                    where += " AND l.Active=0 AND EXISTS (SELECT 1 FROM B100_Log c WHERE c.Parent=l.ID)";
                    break;
                case eLCLogentryFilter.Deleted:
                    where += " AND l.Active=0 AND NOT EXISTS (SELECT 1 FROM B100_Log c WHERE c.Parent=l.ID)";
                    break;
                default:
                    where += " AND l.Active=1";
                    break;
            }
            if (!viewAutolog)
            {
                where += " AND NOT l.Status BETWEEN 5 AND 8";
            }
            OBLEVIODatabaseReader q = readDetails(where, param, "LC_GetLogDetails");
            List<int> pictures = new List<int>();
            while (q != null && q.getNext())
            {
                LC_LogDetails d = new LC_LogDetails();
                d.TripID = q.Field("Trip").AsInteger;
                d.LogID = q.Field("ID").AsInteger;
                d.Triplog_NM = nullableDouble(q, "Triplog");
                eMotorStatus motor = GetMotorStatus(q.Field("MotorLabelID").AsInteger);
                d.MotorStatus = motor == eMotorStatus.NotDefined ? (eMotorStatus?)null : motor;
                d.Trip_Startzeit = q.Field("TripFromDZ").AsDateTime;
                d.Trip_Endezeit = q.Field("TripToDZ").AsDateTime;
                d.Trip_Startort = q.Field("FromLocation").AsString;
                d.Trip_Zielort = q.Field("ToLocation").AsString;
                d.Revier = q.Field("RevierLabel").AsString;
                d.TripDZ = q.Field("TripDZ").AsDateTime;
                d.Logevent = q.Field("LogEventLabel").AsString;
                d.Logwriter_Lastname = q.Field("LastName").AsString;
                d.Logwriter_Firstname = q.Field("FirstName").AsString;
                d.Latitude = nullableDouble(q, "Latitude");
                d.Longitude = nullableDouble(q, "Longitude");
                d.SoG_kn = nullableDouble(q, "SoG");
                d.CoG = format(q, "CoG", "{0:000}°");
                d.WindSpeed = nullableDouble(q, "WindSpeed");
                d.WindDirection = q.Field("WindDirection").IsNULL ? String.Empty : getRichtung(q.Field("WindDirection").AsInteger);
                d.Seegang = format(q, "Sea", "{0:0.0}");
                d.Wassertiefe = nullableDouble(q, "WaterDepth");
                d.Luftdruck = nullableDouble(q, "AirPressure");
                d.LuftTemp = nullableDouble(q, "AirTemp");
                d.WaterTemp = nullableDouble(q, "WaterTemp");
                d.Bewoelkung = q.Field("CloudsLabel").AsString;
                d.Niederschlag = q.Field("PrecipitationLabel").AsString;
                d.Sicht = q.Field("SightLabel").AsString;
                d.Status = q.Field("Status").AsInteger;
                d.Comment = q.Field("CommentText").AsString;
                d.Active = GetActive(q.Field("Active").AsInteger);
                d.hasEtappenfoto = q.Field("TrackPoints").AsInteger > 0;
                d.hasEngines = q.Field("Engines").AsInteger > 0;
                pictures.Add(q.Field("FirstPictureID").AsInteger);
                liste.Add(d);
            }
            for (int i = 0; i < liste.Count; i++)
            {
                if (pictures[i] > 0)
                {
                    MemoryStream picture = Binary.GetBinDat(pictures[i]).Value;
                    liste[i].FirstSnapShot = picture == null ? null : picture.ToArray();
                }
            }
            return liste;
        }

        #endregion
    }
}
