/*
 * Builds the ship header for a fuel report by chaining three lookups: the ship's most recent trip,
 * the engine recorded for that trip, and that engine's comment text. It then adds the ship name
 * and drive type from Ships. Each lookup runs its own query through the inherited Query. On no
 * match or an exception, a lookup returns 0 or an empty string, so a failure early in the chain
 * passes id 0 to the next step instead of stopping it.
 */
using System;
using System.Data;
using System.Text;
using static DBAccess.SQLite;
using OBLEVIO.Tools;


namespace OBLEVIO.DBConnector
{
    public class DBCReportFuelReport : DatabaseConnectorReportBase
    {
        public DBCReportFuelReport(string fn_Database) : base(fn_Database) { }
        /// <summary>
        /// Passes null to the base and stores the given query in the inherited _query field, so
        /// several connectors can share one DatabaseQuery.
        /// </summary>
        public DBCReportFuelReport(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Runs the trip, engine and engine-text lookups in that order, each feeding its id into
        /// the next. If the ship has no trip, id 0 flows down and the engine text ends up empty.
        /// </summary>
        public def.DC_FuelReportShipInfo getShipinfo(int ShipID)
        {
            def.DC_FuelReportShipInfo fuelReportShipInfo = new def.DC_FuelReportShipInfo();
            int lastTripID = getLastTripID(ShipID);
            int engineIDByTripID = getEngineIDByTripID(lastTripID);
            string engine = getEngine(engineIDByTripID);

            string shipName = string.Empty;
            // Segel is what the report shows if Ships.getShipinfo leaves the ref value unchanged.
            def.eDriveType typeOfDrive = def.eDriveType.Segel;
            Ships.getShipinfo(ShipID, ref shipName, ref typeOfDrive);

            fuelReportShipInfo.setShipname(shipName);
            fuelReportShipInfo.setTypeOfDrive(typeOfDrive);
            fuelReportShipInfo.setEngine(engine);

            return fuelReportShipInfo;
        }
        public int getLastTripID(int ShipID)
        {
            int ReturnValue = 0;
            DatabaseQuery query = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT ID FROM B105_Trips");
                sb.AppendLine(string.Format("WHERE Ship = {0}", ShipID));
                // Sorts by FromDZ, newest first, and LIMIT 0, 1 keeps one row. When two trips
                // share the newest FromDZ, either may be returned.
                sb.AppendLine("ORDER BY FromDZ DESC");
                sb.AppendLine("LIMIT 0, 1");
                OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                if (oReader.getNext())
                {
                    ReturnValue = oReader.Field("ID").AsInteger;
                }
            }
            catch (Exception ex)
            {
                // Errors only reach the console; the caller gets 0, the same as for a ship without
                // trips, and cannot tell the two apart.
                Console.WriteLine(ex.Message);
            }
            return ReturnValue;
        }
        public int getEngineIDByTripID(int TripID)
        {
            int ReturnValue = 0;
            DatabaseQuery query = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT Engine FROM B011_ShipEngine");
                sb.AppendLine(string.Format("WHERE TripID = {0}", TripID));
                OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                // Only the first matching row is read, so a trip with several engine rows yields
                // whichever the database returns first.
                if (oReader.getNext())
                {
                    ReturnValue = oReader.Field("Engine").AsInteger;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }
            return ReturnValue;
        }

        public string getEngine(int id)
        {
            string ReturnValue = string.Empty;
            DatabaseQuery query = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT Comment FROM S011_Engine");
                sb.AppendLine(string.Format("WHERE ID = {0}", id));
                OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                if (oReader.getNext())
                {
                    // The engine's Comment is the text shown as the engine; id 0 or an unknown id
                    // leaves the empty string.
                    ReturnValue = oReader.Field("Comment").AsString;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }
            return ReturnValue;
        }

    }
}
