/*
 * Records and reads the sea value for a log entry in VSea. Insert writes the log id, value and
 * AutoRecord flag as literal SQL in a transaction. GetSea fetches the rows for a log id and maps
 * the first through the private overload. Errors are printed to the console only, so callers see
 * just false or null.
 */
using OBLEVIO.Tools;
using static DBAccess.SQLite;
using System;
using System.Data;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVSea : DatabaseConnectorBase
    {
        public DBCVSea(string fn_Database) : base(fn_Database) { }
        public DBCVSea(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false for a null obj or a failed statement; obj.LogID is set only after success.
        /// </summary>
        public bool Insert(int LogID, def.DC_VSea obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("INSERT INTO VSea");
                    sb.AppendLine("(LogID, Value, AutoRecord)");
                    // Value goes through tools.DblToStr here and is read back as a double;
                    // AutoRecord is stored as 1 or 0.
                    sb.AppendLine(string.Format("select {0}, {1}, {2}"
                        , LogID, tools.DblToStr(obj.Value), Convert.ToInt32(obj.AutoRecord)));
                    // Any identity this call yields is dropped.
                    query.ExecuteIdentityUsingTransaction(sb.ToString());
                    obj.LogID = LogID;
                    return true;
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Insert");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return false;
        }
        public def.DC_VSea GetSea(int logid)
        {
            def.DC_VSea obj = null;
            if (logid > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("SELECT * FROM VSea");
                    sb.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    // Uses the first row only. Returns null when the id is not positive, no row
                    // exists or the query fails.
                    if (oReader.getNext())
                    {
                        obj = GetSea(oReader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetSea");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return obj;
        }
        private def.DC_VSea GetSea(OBLEVIODatabaseReader q)
        {
            // AutoRecord reads as true only for a stored 1.
            return new def.DC_VSea()
            {
                LogID = q.Field("LogID").AsInteger
                ,
                Value = q.Field("Value").AsDouble
                ,
                AutoRecord = q.Field("AutoRecord").AsInteger == 1
            };
        }
    }
}
