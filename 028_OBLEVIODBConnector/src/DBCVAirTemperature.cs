/*
 * Saves and reads air temperature readings in the VAirTemperature table, keyed by log entry ID,
 * with a value and an automatic-recording flag. Both public methods take their DatabaseQuery from
 * the inherited Query property, build SQL text, and log failures to the console instead of
 * throwing. The private mapper reads back the 1/0 flag that Insert writes.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVAirTemperature : DatabaseConnectorBase
    {
        public DBCVAirTemperature(string fn_Database)
            : base(fn_Database)
        {
        }
        /// <summary>
        /// Passes null to the base constructor, then keeps the given query in the inherited _query
        /// field.
        /// </summary>
        public DBCVAirTemperature(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// A null obj gives false with no query; an exception is logged and also gives false, and
        /// obj.LogID is assigned only after execution succeeds.
        /// </summary>
        public bool Insert(int LogID, def.DC_VTemperature obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VAirTemperature");
                    stringBuilder.AppendLine("(LogID, Value, AutoRecord)");
                    // Produces one row from literal values; the value text is put in unquoted, and
                    // the flag becomes 1 for true and 0 for false.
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
        /// A non-positive logid returns null without a query; a missing row or a thrown exception
        /// also returns null.
        /// </summary>
        public def.DC_VTemperature GetAirTemperature(int logid)
        {
            def.DC_VTemperature result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VAirTemperature");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    // Only the first row for this LogID is read.
                    if (reader.getNext())
                    {
                        result = GetAirTemperature(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetAirTemperature");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Maps columns by name; AutoRecord is true only when the stored integer equals 1.
        /// </summary>
        private def.DC_VTemperature GetAirTemperature(OBLEVIODatabaseReader q)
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
