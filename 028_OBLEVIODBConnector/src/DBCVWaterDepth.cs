/*
 * Saves and reads water depth values in the VWaterDepth table, one row per log entry ID with a
 * value and an automatic-recording flag. Both public methods get their DatabaseQuery from the
 * inherited Query property, assemble SQL in a StringBuilder, and turn exceptions into console
 * output plus a false or null result.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVWaterDepth : DatabaseConnectorBase
    {
        public DBCVWaterDepth(string fn_Database)
            : base(fn_Database)
        {
        }

        /// <summary>
        /// Null goes to the base constructor; the given query is stored in the inherited _query
        /// field afterwards.
        /// </summary>
        public DBCVWaterDepth(DatabaseQuery query) : base(null)
        {
            this._query = query;
        }

        /// <summary>
        /// A null obj gives false with no database call; a thrown exception is logged and gives
        /// false; only a successful run sets obj.LogID and returns true.
        /// </summary>
        public bool Insert(int LogID, def.DC_VWaterDepth obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VWaterDepth");
                    stringBuilder.AppendLine("(LogID, Value, AutoRecord)");
                    // The value goes into the SQL unquoted through DblToStr, so that text must be
                    // numeric; the flag maps true to 1 and false to 0.
                    stringBuilder.AppendLine(string.Format("select {0}, {1}, {2}", new object[]
                    {
                        LogID,
                        tools.DblToStr(obj.Value),
                        Convert.ToInt32(obj.AutoRecord)
                    }));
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
        /// Returns null without a query when logid is not positive, and null again if no row exists
        /// or the query fails.
        /// </summary>
        public def.DC_VWaterDepth GetWaterDepth(int logid)
        {
            def.DC_VWaterDepth result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VWaterDepth");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    // Rows beyond the first with this LogID are ignored.
                    if (reader.getNext())
                    {
                        result = GetWaterDepth(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetWaterDepth");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Fills the object by column name; any AutoRecord other than 1 reads as false.
        /// </summary>
        private def.DC_VWaterDepth GetWaterDepth(OBLEVIODatabaseReader q)
        {
            def.DC_VWaterDepth result = new def.DC_VWaterDepth
            {
                LogID = q.Field("LogID").AsInteger,
                Value = q.Field("Value").AsDouble,
                AutoRecord = (q.Field("AutoRecord").AsInteger == 1)
            };
            return result;
        }
    }
}
