/*
 * Saves and reads true wind readings in the VTrueWind table, each with a direction, a speed and an
 * automatic-recording flag per log entry ID. It also lists a trip's wind rows. Every public method
 * takes its DatabaseQuery from the inherited Query property, builds SQL text, and on an exception
 * prints the method name, the message and the SQL instead of throwing. The private mapper serves
 * both the single lookup and the trip list, and reads only a stored 1 as true.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Collections.Generic;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVTrueWind : DatabaseConnectorBase
    {
        /// <summary>
        /// True Wind.
        /// </summary>
        public DBCVTrueWind(string fn_Database)
            : base(fn_Database)
        {
        }
        /// <summary>
        /// Passes null to the base, then stores the supplied query in the inherited _query field.
        /// </summary>
        public DBCVTrueWind(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false for a null obj or a thrown exception; obj.LogID is set only after the
        /// insert executes.
        /// </summary>
        public bool Insert(int LogID, def.DC_VWind obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("INSERT INTO VTrueWind");
                    stringBuilder.AppendLine("(LogID, Direction, Speed, AutoRecord)");
                    // Direction is formatted directly by string.Format, while Speed goes through
                    // DblToStr unquoted; the flag becomes 1 or 0, and the call's identity result
                    // is ignored.
                    stringBuilder.AppendLine(string.Format("select {0}, {1}, {2}, {3}",
                        LogID,
                        obj.Direction,
                        tools.DblToStr(obj.Speed),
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
        /// Returns null for logid 0 or below without a query, and also for no match or a caught
        /// exception; only the first row is mapped.
        /// </summary>
        public def.DC_VWind GetTrueWind(int logid)
        {
            def.DC_VWind result = null;
            if (logid > 0)
            {
                DatabaseQuery query = this.Query;
                StringBuilder stringBuilder = new StringBuilder();
                try
                {
                    stringBuilder.AppendLine("SELECT * FROM VTrueWind");
                    stringBuilder.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader reader = query.getReader(stringBuilder.ToString());
                    if (reader.getNext())
                    {
                        result = GetTrueWind(reader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetTrueWind");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(stringBuilder.ToString());
                }
            }
            return result;
        }

        /// <summary>
        /// Reads Direction as an integer and Speed as a double by column name; AutoRecord is true
        /// only when it equals 1.
        /// </summary>
        private def.DC_VWind GetTrueWind(OBLEVIODatabaseReader q)
        {
            def.DC_VWind result = new def.DC_VWind
            {
                LogID = q.Field("LogID").AsInteger,
                Direction = q.Field("Direction").AsInteger,
                Speed = q.Field("Speed").AsDouble,
                AutoRecord = q.Field("AutoRecord").AsInteger == 1
            };
            return result;
        }

        /// <summary>
        /// Returns every wind row of the trip's active log entries whose direction is above 0, not
        /// only a minimum and maximum. The list is empty if nothing matches, and any rows read
        /// before an exception stay in it.
        /// </summary>
        public List<def.DC_VWind> GetTrueWindMinMaxByTripID(int TripID)
        {
            List<def.DC_VWind> result = new List<def.DC_VWind>();
            DatabaseQuery query = this.Query;
            StringBuilder stringBuilder = new StringBuilder();
            try
            {
                stringBuilder.AppendLine(string.Format(@"SELECT w.* 
                                                FROM B100_Log l
                                                JOIN VTrueWind w ON (w.logid = l.id)
                                                WHERE
                                                l.Trip = @TripID
                                                AND l.Active = 1
                                                AND w.Direction > 0;
                                                "));
                string newCommandText = stringBuilder.ToString();
                // The @TripID placeholder is replaced in the text with the trip number, e.g. trip
                // 7 gives "l.Trip = 7".
                newCommandText = newCommandText.Replace("@TripID", TripID.ToString());
                OBLEVIODatabaseReader obleVioDatabaseReader = query.getReader(newCommandText);
                // Each row is mapped through the same private mapper as GetTrueWind.
                while (obleVioDatabaseReader.getNext())
                {
                    result.Add(this.GetTrueWind(obleVioDatabaseReader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetTrueWindMinMaxByTripID");
                Console.WriteLine(ex.Message);
                Console.WriteLine(stringBuilder.ToString());
            }
            return result;
        }
    }
}
