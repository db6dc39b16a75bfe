using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for B107_MaxSpeed: all values at the moment of a trip's highest ground speed.
    /// The trip names its row in B105_Trips.MaxSpeed.
    /// </summary>
    public class DBCMaxSpeed : DatabaseConnectorBase
    {
        private static readonly string[] columns = { "Latitude", "Longitude", "GroundSpeed", "WaterSpeed", "GroundCourse", "Triplog",
            "WaterTemp", "AirTemp", "AirPressure", "WaterDepth", "WindQD", "WindQS", "WindTD", "WindTS" };

        public DBCMaxSpeed(string fn_Database) : base(fn_Database) { }

        public DBCMaxSpeed(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Stores the values, links them to the trip and returns the new ID, or -1.
        /// </summary>
        public int Insert(ref DV_MaxSpeed obj, int tripId, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = String.Format("INSERT INTO B107_MaxSpeed ({0}, CreateDZ) SELECT @{1}, @CreateDZ",
                String.Join(", ", columns), String.Join(", @", columns));
            try
            {
                object[] values = { obj.Latitude, obj.Longitude, obj.GroundSpeed, obj.WaterSpeed, obj.GroundCourse, obj.Triplog,
                    obj.WaterTemp, obj.AirTemp, obj.AirPressure, obj.WaterDepth, obj.WindQD, obj.WindQS, obj.WindTD, obj.WindTS };
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                for (int i = 0; i < columns.Length; i++)
                {
                    param.Add(getParam("@" + columns[i], values[i] ?? DBNull.Value));
                }
                param.Add(getParam("@CreateDZ", getUTCTimeString(DateTime.UtcNow)));
                onBeforeSqlExec(sql);
                obj.ID = query.ExecuteIdentityUsingTransaction(sql, param);
                Trips.UpdateMaxSpeed(tripId, obj.ID, false);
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
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        /// <summary>
        /// The values linked to the trip; empty ones when the trip has none.
        /// </summary>
        public DV_MaxSpeed GetMaxSpeed(int tripId)
        {
            DV_MaxSpeed result = new DV_MaxSpeed();
            DatabaseQuery query = this.Query;
            string sql = "SELECT m.* FROM B107_MaxSpeed m JOIN B105_Trips t ON (t.MaxSpeed=m.ID) WHERE t.ID=@TripID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@TripID", tripId));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader q = query.getReader(sql, param);
                if (q.getNext())
                {
                    result.ID = q.Field("ID").AsInteger;
                    result.Latitude = getDouble(q, "Latitude");
                    result.Longitude = getDouble(q, "Longitude");
                    result.GroundSpeed = getDouble(q, "GroundSpeed");
                    result.WaterSpeed = getDouble(q, "WaterSpeed");
                    result.GroundCourse = getInt(q, "GroundCourse");
                    result.Triplog = getDouble(q, "Triplog");
                    result.WaterTemp = getDouble(q, "WaterTemp");
                    result.AirTemp = getDouble(q, "AirTemp");
                    result.AirPressure = getInt(q, "AirPressure");
                    result.WaterDepth = getDouble(q, "WaterDepth");
                    result.WindQD = getInt(q, "WindQD");
                    result.WindQS = getDouble(q, "WindQS");
                    result.WindTD = getInt(q, "WindTD");
                    result.WindTS = getDouble(q, "WindTS");
                    result.CreateDZ = q.Field("CreateDZ").AsDateTime;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetMaxSpeed");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return result;
        }

        private static double? getDouble(OBLEVIODatabaseReader q, string column)
        {
            return q.Field(column).IsNULL ? (double?)null : q.Field(column).AsDouble;
        }

        private static int? getInt(OBLEVIODatabaseReader q, string column)
        {
            return q.Field(column).IsNULL ? (int?)null : q.Field(column).AsInteger;
        }
    }
}
