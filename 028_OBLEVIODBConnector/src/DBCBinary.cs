/*
 * Stores and reads binary attachments in table B104_BinDat. Each attachment belongs to a log entry
 * or a trip, can be flagged as that owner's default, and is soft-deleted through Active. Methods
 * build SQL text and run it on the Query object from DatabaseConnectorBase. Most of them catch
 * exceptions, print the method name, message and SQL builder to the console, and return -1, an
 * empty object or the rows read so far. Writes call Commit only when the caller passes commit
 * true, so several calls can be grouped. Row reads, except GetEtappenfotoByTripID, turn each
 * reader row into a DV_BinDat through GetBinary.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Collections.Generic;
using static DBAccess.SQLite;
using System.Text;

using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCBinary : DatabaseConnectorBase
    {
        public DBCBinary(string fn_Database)
            : base(fn_Database)
        {
        }

        /// <summary>
        /// Takes an existing DatabaseQuery instead of a database file name and stores it in _query,
        /// so this connector issues its statements on that query object.
        /// </summary>
        public DBCBinary(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        /// <summary>
        /// Runs one UPDATE and returns what ExecuteUsingTransaction returns, or -1 on an exception.
        /// It never calls Commit itself, so the change is committed only by a later Commit on the
        /// same query, as in Insert.
        /// </summary>
        private int ResetDefaultPicture(string sql)
        {
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                return query.ExecuteUsingTransaction(sql);
            }
            catch (Exception ex)
            {
                Console.WriteLine("ResetDefaultPicture");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return -1;
        }

        public int Insert(ref def.DV_BinDat obj, bool commit)
        {
            // An ID of zero or below is written as the SQL literal NULL, not as 0. For example,
            // LogID 0 and TripID 12 give "NULL" and "12".
            string sLogID = (obj.LogID > 0 ? obj.LogID.ToString() : "NULL");
            string sTripID = (obj.TripID > 0 ? obj.TripID.ToString() : "NULL");
            // Before a row flagged as default is inserted, the flag is cleared on the owner's
            // existing rows of the same BinType. The new row should then be the only default. A
            // failed reset is only printed, and the insert still goes ahead.
            if (obj.DefBinDat > 0)
            {
                // A positive LogID takes precedence: the reset is scoped by log, and only
                // otherwise by trip.
                if (obj.LogID > 0)
                {
                    ResetDefaultPicture(string.Format(
                        "UPDATE B104_BinDat SET DefBinDat=0 WHERE LogID={0} AND BinType={1}",
                        sLogID,
                        (int)obj.BinType));
                }
                else
                {
                    ResetDefaultPicture(string.Format(
                        "UPDATE B104_BinDat SET DefBinDat=0 WHERE TripID={0} AND BinType={1}",
                        sTripID,
                        (int)obj.BinType));
                }
            }
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("INSERT INTO B104_BinDat");
                sbSQL.AppendLine("(BinType, Value, LogID, TripID, Active, DefBinDat, CreateDZ)");
                // Active is always inserted as 1. CreateDZ comes from the object and is formatted
                // as UTC text with exact accuracy.
                sbSQL.AppendLine(string.Format("SELECT {0}, @Value, {1}, {2}, {3}, {4}, '{5}'",
                    (int)obj.BinType,
                    sLogID,
                    sTripID,
                    1,
                    obj.DefBinDat,
                    getUTCTimeString(obj.CreateDZ, eTimeAccuracy.exact)));
                List<DatabaseQuery.TParamDetails> paramList = new List<DatabaseQuery.TParamDetails>();
                // The bytes go in as the @Value parameter rather than as SQL text. ToArray copies
                // the whole MemoryStream content, whatever its current position.
                paramList.Add(getParam("@Value", obj.Value.ToArray()));
                // The identity of the new row is written back into the caller's object through the
                // ref parameter. On an exception before this point, obj.ID keeps its old value.
                obj.ID = query.ExecuteIdentityUsingTransaction(sbSQL.ToString(), paramList);
                if (commit)
                {
                    query.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Soft delete: sets Active to 0 and stamps EditDZ, leaving the row in place. Returns the
        /// affected row count, or -1 when id is not positive or the statement fails.
        /// </summary>
        public int Delete(int id, bool commit)
        {
            if (id > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbSQL = new StringBuilder();
                try
                {
                    // The placeholders are out of order on purpose: {2} is the timestamp and {1}
                    // the id, matching the argument list.
                    sbSQL.AppendLine(string.Format(
                        "UPDATE B104_BinDat SET Active={0}, EditDZ='{2}' WHERE ID={1}",
                        0,
                        id,
                        getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
                    int result = query.ExecuteUsingTransaction(sbSQL.ToString());
                    if (commit)
                    {
                        query.Commit();
                    }
                    return result;
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Delete");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sbSQL.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// Returns the row with this ID whatever its Active value. If id is not positive, no row
        /// matches or reading fails, it returns a new, unfilled DV_BinDat.
        /// </summary>
        public def.DV_BinDat GetBinDat(int id)
        {
            def.DV_BinDat obj = new def.DV_BinDat();
            if (id > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbSQL = new StringBuilder();
                try
                {
                    sbSQL.AppendLine("SELECT * FROM B104_BinDat WHERE ID = " + id.ToString());
                    OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                    if (dr.getNext())
                    {
                        obj = GetBinary(dr);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetBinDat");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sbSQL.ToString());
                }
            }
            return obj;
        }
        public def.DV_BinDat GetTripPicture(int tripId)
        {
            // Only an active row flagged as default is taken. LIMIT 0, 1 means offset 0 and count
            // 1. With no such row, a new, unfilled DV_BinDat is returned.
            List<def.DV_BinDat> lTemp = GetListeBinDat(string.Format("SELECT * FROM B104_BinDat WHERE DefBinDat = 1 AND TripID = {0} AND Active = {1} LIMIT 0, 1",
                tripId,
                1));
            if (lTemp.Count > 0)
            {
                return lTemp[0];
            }
            return new def.DV_BinDat();
        }
        /// <summary>
        /// Shorthand for the active rows of a log.
        /// </summary>
        public List<def.DV_BinDat> GetListeBinDat(int LogID)
        {
            return GetListeBinDat(LogID, def.eActive.active);
        }

        public List<def.DV_BinDat> GetListeBinDat(int LogID, def.eActive Active)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine("SELECT * FROM B104_BinDat");
            sbSQL.AppendLine(string.Format("WHERE LogID={0} AND Active={1}",
                LogID,
                (int)Active));
            // Sorting by DefBinDat descending puts the default row first, so a caller can take
            // element 0 as the log's default.
            sbSQL.AppendLine("ORDER BY DefBinDat DESC");
            return GetListeBinDat(sbSQL.ToString());
        }

        /// <summary>
        /// Joins the numeric enum values for an SQL IN list. For [2, 5], the loop builds ", 2, 5",
        /// and Substring(2) drops the leading separator to give "2, 5". The array must not be
        /// empty, because Substring(2) on an empty string throws; both callers check this first.
        /// </summary>
        private string GetBinTypes(def.eBinType[] BinType)
        {
            string binTypes = string.Empty;
            foreach (def.eBinType type in BinType)
            {
                binTypes += ", " + ((int)type).ToString();
            }
            return binTypes.Substring(2);
        }

        public List<def.DV_BinDat> GetListeBinDat(int LogID, def.eBinType[] BinType)
        {
            // Without a log, with no types, or with a null array, an empty list is returned and no
            // query runs.
            if ((LogID <= 0) || (BinType == null) || (BinType.Length == 0))
            {
                return new List<def.DV_BinDat>();
            }
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine("SELECT * FROM B104_BinDat");
            sbSQL.AppendLine("WHERE LogID=" + LogID.ToString());
            // Unlike the Active-only overload, this one also skips rows whose Value is NULL.
            sbSQL.AppendLine(string.Format("AND (Active={0}) AND (NOT Value IS NULL)",
                1));
            sbSQL.AppendLine(string.Format("AND BinType IN ({0})", GetBinTypes(BinType)));
            sbSQL.AppendLine("ORDER BY DefBinDat DESC");
            return GetListeBinDat(sbSQL.ToString());
        }

        public List<def.DV_BinDat> GetListeBinDatByTripId(int tripId, def.eBinType[] BinType)
        {
            if ((tripId <= 0) || (BinType == null) || (BinType.Length == 0))
            {
                return new List<def.DV_BinDat>();
            }
            // The returned text is placed unchanged inside IN (...). An empty or null result means
            // the trip has no log entries, so the method returns early.
            string logIds = Logentries.getLogIdsByTripId(tripId);
            if (string.IsNullOrEmpty(logIds))
            {
                return new List<def.DV_BinDat>();
            }
            StringBuilder sbSQL = new StringBuilder();
            // The join to B105_Trips has no condition on bd, so every attachment row receives the
            // same trip's FromDZ column. If the trip ID does not exist, the inner join yields no
            // rows at all. The result has no ORDER BY.
            sbSQL.AppendLine("SELECT bd.*, t.FromDZ FROM B104_BinDat bd");
            sbSQL.AppendLine(string.Format("JOIN B105_Trips t ON (t.ID = {0})", tripId));
            sbSQL.AppendLine(string.Format("WHERE bd.logid IN ({0})", logIds));
            sbSQL.AppendLine(string.Format("AND bd.BinType IN ({0})", GetBinTypes(BinType)));
            sbSQL.AppendLine(string.Format("AND bd.Active={0}",
                1));
            sbSQL.AppendLine("AND (NOT bd.Value IS NULL)");
            return GetListeBinDat(sbSQL.ToString());
        }

        /// <summary>
        /// Shared reader for the public list methods. It appends one DV_BinDat per row. If an
        /// exception occurs mid-read, it returns the rows collected so far.
        /// </summary>
        private List<def.DV_BinDat> GetListeBinDat(string sql)
        {
            List<def.DV_BinDat> lObj = new List<def.DV_BinDat>();
            Stopwatch sw = new Stopwatch();
            sw.Start();
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                OBLEVIODatabaseReader dr = query.getReader(sql);
                while (dr.getNext())
                {
                    lObj.Add(GetBinary(dr));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeBinDat");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            finally
            {
                // The elapsed time is printed in finally, so it appears for failed queries too.
                sw.Stop();
                Console.WriteLine(string.Format("GetListeBinDat:  {0} ms", sw.ElapsedMilliseconds));
            }
            return lObj;
        }




        /// <summary>
        /// Builds the data for one trip's photo card. It combines the trip's times and places, the
        /// translated territory label, the trip's active default picture, and the comment of the
        /// trip's earliest log entry by TripDZ.
        /// </summary>
        public def.DC_Etappenfoto GetEtappenfotoByTripID(int TripID)
        {
            def.DC_Etappenfoto objData = new def.DC_Etappenfoto();
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("SELECT Value, t.FromDZ Trip_Startzeit, t.ToDz Trip_Endezeit, t.FromLocation Trip_Startort, t.ToLocation Trip_Zielort, tRevier.Label Revier, cmt.Comment ");
                sbSQL.AppendLine("FROM B105_Trips t ");
                sbSQL.AppendLine("LEFT JOIN S005_ParamValue\tpvRevier ON (pvRevier.ID=t.Territory) ");
                // Translations with LabelID 100000 or above match in any language. Lower IDs match
                // only in the current language from getLanguage.
                sbSQL.AppendLine(string.Format("LEFT JOIN S000_Translation tRevier ON (tRevier.LabelID=pvRevier.LabelID AND ((tRevier.LabelID>=100000)OR(tRevier.LabelID<100000 AND tRevier.LangID={0}))) ", this.getLanguage));
                sbSQL.AppendLine("LEFT JOIN B104_BinDat bin ON (bin.TripID = t.ID AND bin.Active=1 AND bin.DefBinDat=1) ");
                sbSQL.AppendLine(string.Format("LEFT JOIN B103_Comment cmt ON (cmt.LogID = (SELECT ID FROM B100_Log WHERE Trip= {0} Order by TripDZ Limit 1)) ",TripID));
                sbSQL.AppendLine(string.Format("WHERE t.ID = {0} AND t.Active = 1 ", TripID));

                OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                // The loop overwrites objData on each row, so if the left joins return several
                // rows, the last one wins. With no row, or on an exception, a new, unfilled
                // DC_Etappenfoto is returned.
                while (dr.getNext())
                {
                    objData = new def.DC_Etappenfoto
                    {
                        Trip_Startzeit = dr.Field("Trip_Startzeit").AsDateTime,
                        Trip_EndeZeit = dr.Field("Trip_Endezeit").AsDateTime,
                        Trip_Startort = dr.Field("Trip_Startort").AsString,
                        Trip_Zielort = dr.Field("Trip_Zielort").AsString,
                        Revier = dr.Field("Revier").AsString,
                        Comment = dr.Field("Comment").AsString,
                        Foto = new MemoryStream(dr.Field("Value").AsByteArray)
                    };
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetEtappenfotoByTripID");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return objData;
        }
        /// <summary>
        /// Maps one reader row to a DV_BinDat. BinType and Active are converted from their integer
        /// columns by the base class helpers GetBinType and GetActive.
        /// </summary>
        internal def.DV_BinDat GetBinary(OBLEVIODatabaseReader q)
        {
            def.DV_BinDat dv = new def.DV_BinDat();
            dv.ID = q.Field("ID").AsInteger;
            dv.LogID = q.Field("LogID").AsInteger;
            dv.TripID = q.Field("TripID").AsInteger;
            dv.BinType = GetBinType(q.Field("BinType").AsInteger);
            dv.CreateDZ = q.Field("CreateDZ").AsDateTime;
            // The blob bytes are wrapped in a new MemoryStream, which Insert later reads back with
            // ToArray.
            dv.Value = new MemoryStream(q.Field("Value").AsByteArray);
            dv.Active = GetActive(q.Field("Active").AsInteger);
            dv.DefBinDat = q.Field("DefBinDat").AsInteger;
            return dv;
        }
    }
}
