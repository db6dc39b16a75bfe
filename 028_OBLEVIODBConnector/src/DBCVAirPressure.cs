/*
 * Saves and reads air pressure readings in the VAirPressure table, one row per log entry ID with a
 * numeric value and a 0/1 automatic-recording flag, and sums up a trip's pressure range. Each
 * public method gets its DatabaseQuery from the inherited Query property and builds the SQL in a
 * StringBuilder. On an exception it writes the method name, the message and the SQL to the console
 * instead of throwing. Insert stores the flag as 1 or 0, and the private mapper reads only 1 back
 * as true.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVAirPressure : DatabaseConnectorBase
    {
        public DBCVAirPressure(string fn_Database)
            : base(fn_Database)
        {
        }
        /// <summary>
        /// The base constructor receives null, so no file name is used there; the supplied query is
        /// then stored in the inherited _query field.
        /// </summary>
        public DBCVAirPressure(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false without touching the database when obj is null, and false after logging if
        /// the statement throws; obj.LogID is set only after a successful execution.
        /// </summary>
        public bool Insert(int LogID, def.DC_VAirPressure obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VAirPressure");
                    stringBuilder.AppendLine("(LogID, Value, AutoRecord)");
                    // INSERT with a SELECT of literal values adds one row; DblToStr's text goes in
                    // unquoted, so it must form a valid numeric literal, and true becomes 1.
                    stringBuilder.AppendLine(string.Format("select {0}, {1}, {2}",
                        LogID,
                        tools.DblToStr(obj.Value),
                        Convert.ToInt32(obj.AutoRecord)));
                    // The returned identity is discarded; the row's key is the LogID argument.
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
        /// Returns null for logid 0 or below without querying, and also when no row matches or the
        /// query throws.
        /// </summary>
        public def.DC_VAirPressure GetAirPressure(int logid)
        {
            def.DC_VAirPressure result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VAirPressure");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    if (reader.getNext())
                    {
                        result = GetAirPressure(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetAirPressure");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Returns the trip's minimum and maximum pressure as text joined by "|"; the result stays
        /// "|" when the query throws.
        /// </summary>
        public string GetAirPressureByTrip(int TripID)
        {
            string result = "|";
            DatabaseQuery query = this.Query;
            StringBuilder stringBuilder = new StringBuilder();
            try
            {
                // With no GROUP BY, the aggregates cover all of the trip's pressure rows in one
                // result row; LogID and AutoRecord are selected but not used.
                stringBuilder.AppendLine("SELECT p.LogID LogID, p.AutoRecord AutoRecord, min(p.Value) Pressure_Min, max(p.Value) Pressure_Max ");
                stringBuilder.AppendLine("FROM B100_Log l JOIN VAirPressure p ON (p.LogID=l.ID) ");
                stringBuilder.AppendLine(string.Format("WHERE l.Trip={0}", TripID));
                OBLEVIODatabaseReader obleVioDatabaseReader = query.getReader(stringBuilder.ToString());
                if (obleVioDatabaseReader.getNext())
                {
                    result = new StringBuilder().Append(obleVioDatabaseReader.Field("Pressure_Min").AsString).Append("|").Append(obleVioDatabaseReader.Field("Pressure_Max").AsString).ToString();
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetAirPressureByTrip");
                Console.WriteLine(ex.Message);
                Console.WriteLine(stringBuilder.ToString());
            }
            return result;
        }

        /// <summary>
        /// Maps the current row by column name; any AutoRecord integer other than 1 gives false.
        /// </summary>
        private def.DC_VAirPressure GetAirPressure(OBLEVIODatabaseReader q)
        {
            def.DC_VAirPressure result = new def.DC_VAirPressure
            {
                LogID = q.Field("LogID").AsInteger,
                Value = q.Field("Value").AsDouble,
                AutoRecord = (q.Field("AutoRecord").AsInteger == 1)
            };
            return result;
        }
    }
}
