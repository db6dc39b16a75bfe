/*
 * Saves and loads the geographic position of a log entry in VPosition: latitude, longitude and a
 * flag for automatic recording. Insert places the values straight into an INSERT ... SELECT run
 * inside a transaction. GetPosition reads the first row for a log id, and the private overload
 * maps it to DC_VPosition. Nothing is thrown to the caller; errors go to the console and become
 * false or null.
 */
using OBLEVIO.Tools;
using static DBAccess.SQLite;
using System;
using System.Data;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVPosition : DatabaseConnectorBase
    {
        public DBCVPosition(string fn_Database) : base(fn_Database) { }
        public DBCVPosition(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// A null obj or any exception returns false; obj.LogID is assigned only after a successful
        /// execute.
        /// </summary>
        public bool Insert(int LogID, def.DC_VPosition obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("INSERT INTO VPosition");
                    sb.AppendLine("(LogID, Latitude, Longitude, AutoRecord)");
                    // Both coordinates go through tools.DblToStr, and AutoRecord is written as 1
                    // or 0.
                    sb.AppendLine(string.Format("select {0}, {1}, {2}, {3}"
                        , LogID, tools.DblToStr(obj.Latitude), tools.DblToStr(obj.Longitude), Convert.ToInt32(obj.AutoRecord)));
                    // The identity returned here is not used; only the LogID column connects the
                    // row to its log.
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
        public def.DC_VPosition GetPosition(int logid)
        {
            def.DC_VPosition obj = null;
            if (logid > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("SELECT * FROM VPosition");
                    sb.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    // null covers three cases: an id that is not positive, no row, or an error.
                    // Only the first row of a log is mapped.
                    if (oReader.getNext())
                    {
                        obj = GetPosition(oReader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetPosition");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return obj;
        }
        private def.DC_VPosition GetPosition(OBLEVIODatabaseReader q)
        {
            // Coordinates come back as doubles; AutoRecord is true only when the column holds 1.
            return new def.DC_VPosition()
            {
                LogID = q.Field("LogID").AsInteger
                ,
                Latitude = q.Field("Latitude").AsDouble
                ,
                Longitude = q.Field("Longitude").AsDouble
                ,
                AutoRecord = q.Field("AutoRecord").AsInteger == 1
            };
        }
    }
}
