/*
 * Saves and reads trip log values in the VTriplog table, keyed by log entry ID, with a numeric
 * value and an automatic-recording flag. Each public method takes its DatabaseQuery from the
 * inherited Query property, builds SQL text, and catches exceptions by printing the method name,
 * the message and the SQL. The mapper treats a stored 1 as true, which matches what Insert writes.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVTriplog : DatabaseConnectorBase
    {
        public DBCVTriplog(string fn_Database)
            : base(fn_Database)
        {
        }
        /// <summary>
        /// Calls the base with null and then sets _query to the given query object.
        /// </summary>
        public DBCVTriplog(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// false when obj is null or the statement throws; obj.LogID is updated only after the
        /// insert ran without error.
        /// </summary>
        public bool Insert(int LogID, def.DC_VTriplog obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VTriplog");
                    stringBuilder.AppendLine("(LogID, Value, AutoRecord)");
                    // One row from literal values: the value text goes into the SQL unquoted, and
                    // the flag is stored as 1 or 0.
                    stringBuilder.AppendLine(string.Format("select {0}, {1}, {2}",
                        LogID,
                        tools.DblToStr(obj.Value),
                        Convert.ToInt32(obj.AutoRecord)));
                    query.ExecuteIdentityUsingTransaction(stringBuilder.ToString());
                    obj.LogID = LogID;
                    return true;
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Insert");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return false;
        }

        /// <summary>
        /// Skips the query and returns null for logid ≤ 0; it also returns null if no row matches
        /// or an exception was logged.
        /// </summary>
        public def.DC_VTriplog GetTriplog(int logid)
        {
            def.DC_VTriplog result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VTriplog");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    // Only the first matching row is mapped.
                    if (reader.getNext())
                    {
                        result = GetTriplog(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetTriplog");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Maps by column name; AutoRecord is true only when the column holds 1.
        /// </summary>
        private def.DC_VTriplog GetTriplog(OBLEVIODatabaseReader q)
        {
            def.DC_VTriplog result = new def.DC_VTriplog
            {
                LogID = q.Field("LogID").AsInteger,
                Value = q.Field("Value").AsDouble,
                AutoRecord = (q.Field("AutoRecord").AsInteger == 1)
            };
            return result;
        }
    }
}
