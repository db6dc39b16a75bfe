/*
 * Saves and reads water temperature values in the VWaterTemperature table, keyed by log entry ID,
 * with a value and an automatic-recording flag. Each public method uses the DatabaseQuery from the
 * inherited Query property and builds SQL text. Exceptions are printed with the SQL and reported
 * through a false or null return instead of being thrown.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVWaterTemperature : DatabaseConnectorBase
    {
        public DBCVWaterTemperature(string fn_Database)
            : base(fn_Database)
        {
        }
        /// <summary>
        /// After the base constructor runs with null, the given query becomes the inherited _query.
        /// </summary>
        public DBCVWaterTemperature(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false for a null obj or any exception during execution; obj.LogID is assigned
        /// only once the statement has run.
        /// </summary>
        public bool Insert(int LogID, def.DC_VTemperature obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VWaterTemperature");
                    stringBuilder.AppendLine("(LogID, Value, AutoRecord)");
                    // Inserts one literal row; DblToStr's output is placed unquoted and must be a
                    // numeric literal, and true is stored as 1.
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
        /// Logid 0 or less returns null before any query; null is also returned for no match or a
        /// logged exception.
        /// </summary>
        public def.DC_VTemperature GetWaterTemperature(int logid)
        {
            def.DC_VTemperature result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VWaterTemperature");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    // Only the first row found is read.
                    if (reader.getNext())
                    {
                        result = GetWaterTemperature(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetWaterTemperature");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Maps named columns; AutoRecord becomes true only for a stored 1.
        /// </summary>
        private def.DC_VTemperature GetWaterTemperature(OBLEVIODatabaseReader q)
        {
            def.DC_VTemperature result = new def.DC_VTemperature
            {
                LogID = q.Field("LogID").AsInteger,
                Value = q.Field("Value").AsDouble,
                AutoRecord = (q.Field("AutoRecord").AsInteger == 1)
            };
            return result;
        }
    }
}
