/*
 * Writes and reads the apparent wind, direction and speed, attached to a log entry in
 * VApparentWind. Insert builds an INSERT ... SELECT with the values placed in the SQL text and
 * runs it in a transaction. GetApparentWind reads the first row for a log id and maps it through
 * the private overload. Failures go only to the console and show up as false or null.
 */
using OBLEVIO.Tools;
using static DBAccess.SQLite;
using System;
using System.Data;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVApparentWind : DatabaseConnectorBase
    {
        public DBCVApparentWind(string fn_Database) : base(fn_Database) { }
        public DBCVApparentWind(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false for a null obj or any exception. obj.LogID is set only after the statement
        /// ran, so a failed insert leaves obj untouched.
        /// </summary>
        public bool Insert(int LogID, def.DC_VWind obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("INSERT INTO VApparentWind");
                    sb.AppendLine("(LogID, Direction, Speed, AutoRecord)");
                    // Direction goes in as is, Speed passes through tools.DblToStr, and the bool
                    // AutoRecord becomes 1 or 0.
                    sb.AppendLine(string.Format("select {0}, {1}, {2}, {3}"
                        , LogID, obj.Direction, tools.DblToStr(obj.Speed), Convert.ToInt32(obj.AutoRecord)));
                    // The identity value this call produces is not used; the row is linked to the
                    // log only by its LogID column.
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
        public def.DC_VWind GetApparentWind(int logid)
        {
            def.DC_VWind obj = null;
            if (logid > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("SELECT * FROM VApparentWind");
                    sb.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    // Only the first row counts if a log has several. null stands for no row, a
                    // non-positive id or an error.
                    if (oReader.getNext())
                    {
                        obj = GetApparentWind(oReader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetApparentWind");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return obj;
        }
        private def.DC_VWind GetApparentWind(OBLEVIODatabaseReader q)
        {
            // AutoRecord is true only for a stored 1; any other value reads as false.
            return new def.DC_VWind()
            {
                LogID = q.Field("LogID").AsInteger
                ,
                Direction = q.Field("Direction").AsInteger
                ,
                Speed = q.Field("Speed").AsDouble
                ,
                AutoRecord = q.Field("AutoRecord").AsInteger == 1
            };
        }

    }
}
