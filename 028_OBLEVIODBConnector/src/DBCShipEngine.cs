/*
 * Records which engines belong to a ship in the B011_ShipEngine table, where each row also carries
 * a trip ID. Rows marked active describe the ship's current engine set. SetEnginesOnStartTrip
 * copies those rows into new rows tagged with a trip and marked Running, so each trip keeps its
 * own engine list. Listing reads either the ship's active set or a given trip's rows, ordered by
 * the engine's Sort value. Writes go through the query's transaction, and only Insert and Delete
 * can commit.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using System.Windows.Forms;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    #region DBCShipEngine
    public class DBCShipEngine : DatabaseConnectorBase
    {
        #region Konstruktoren
        public DBCShipEngine(string fn_Database) :
            base(fn_Database)
        {
        }

        public DBCShipEngine(DatabaseQuery query) :
            base(null)
        {
            _query = query;
        }

        #endregion

        /// <summary>
        /// Stores the new identity in obj.ID and also returns it, or returns -1 on an exception.
        /// obj.Engine must be set, because its ID is read while the statement is built.
        /// </summary>
        public int Insert(ref DV_ShipEngine obj, bool commit)
        {
            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine(
                    "INSERT INTO B011_ShipEngine");
                test.AppendLine(
                    "(Ship, TripID, Engine, Active, CreateDZ)");
                test.AppendLine(string.Format(
                    "SELECT {0}, {1}, {2}, {3}, @CreateDZ",
                  obj.ShipID, obj.TripID, obj.Engine.ID, (int)obj.Active));

                var detailsParam = new List<DatabaseQuery.TParamDetails>();
                detailsParam.Add(this.getParam("@CreateDZ", System.DateTime.UtcNow));

                obj.ID = qdb.ExecuteIdentityUsingTransaction(test.ToString(), detailsParam);

                if (commit)
                {
                    qdb.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(test.ToString());
            }

            return -1;
        }

        /// <summary>
        /// Soft-deletes one row by ID by setting it inactive. An id of zero or less returns -1
        /// without a query.
        /// </summary>
        public int Delete(int id, bool commit)
        {
            if (id > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    test.AppendLine(string.Format(
                        "UPDATE B011_ShipEngine SET Active={0}, EditDZ=@EditDZ WHERE ID={1}"
                        , (int)eActive.inactive, id));
                    var detailsParam = new List<DatabaseQuery.TParamDetails>();
                    detailsParam.Add(this.getParam("@EditDZ", System.DateTime.UtcNow));

                    int erg = qdb.ExecuteUsingTransaction(test.ToString(), detailsParam);

                    if (commit)
                    {
                        qdb.Commit();
                    }
                    return erg;
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Delete");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(test.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// A tripId of 0 selects the ship's active engine rows. Any other tripId selects every row
        /// of that ship and trip, whatever its Active value, such as the Running rows written by
        /// SetEnginesOnStartTrip. The join to S011_Engine is used for ordering and also drops rows
        /// whose engine no longer exists there.
        /// </summary>
        public List<DV_ShipEngine> GetListeShipEngines(int shipId, int tripId)
        {
            var Liste = new List<DV_ShipEngine>();
            if (shipId > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    test.AppendLine("SELECT se.* FROM B011_ShipEngine se");
                    test.AppendLine("JOIN S011_Engine e ON (e.ID=se.Engine)");
                    if (tripId == 0)
                    {
                        test.AppendLine(string.Format(
                            "WHERE (se.Ship={0}) AND (se.Active={1})", shipId, (int)eActive.active));
                    }
                    else
                    {
                        test.AppendLine(string.Format(
                            "WHERE (se.Ship={0}) AND (se.TripID={1})", shipId, tripId));
                    }
                    test.AppendLine("ORDER BY e.Sort");
                    var q = qdb.getReader(test.ToString());
                    while (q.getNext())
                    {
                        Liste.Add(this.GetShipEngine(q));
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetListeShipEngines");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(test.ToString());
                }
            }
            return Liste;
        }

        /// <summary>
        /// Turns the stored engine ID back into an engine object through Engine.GetEngine and
        /// converts the stored Active number through GetActive.
        /// </summary>
        private DV_ShipEngine GetShipEngine(OBLEVIODatabaseReader q)
        {
            var Config = new DV_ShipEngine
            {
                ID = q.Field("ID").AsInteger,
                ShipID = q.Field("Ship").AsInteger,
                TripID = q.Field("TripID").AsInteger,
                Engine = Engine.GetEngine(q.Field("Engine").AsInteger),
                Active = GetActive(q.Field("Active").AsInteger),
                CreateDZ = q.Field("CreateDZ").AsDateTime,
                EditDZ = q.Field("EditDZ").AsDateTime
            };
            return Config;
        }

        /// <summary>
        /// Each item is the Engine column of a matching row, so the list holds engineId once for
        /// each active row of that ship and engine. Its Count tells how many such rows exist.
        /// Invalid IDs give an empty list.
        /// </summary>
        public List<int> GetListeShipEngineIDs(int shipId, int engineId)
        {
            var Liste = new List<int>();
            if (shipId > 0 && engineId > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    test.AppendLine("SELECT Engine FROM B011_ShipEngine");
                    test.AppendLine(string.Format(
                        "WHERE Ship={0} AND Engine={1} AND Active={2}", shipId, engineId, (int)eActive.active));
                    var q = qdb.getReader(test.ToString());
                    while (q.getNext())
                    {
                        Liste.Add(q.Field("Engine").AsInteger);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetListeShipEngineIDs");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(test.ToString());
                }
            }
            return Liste;
        }

        /// <summary>
        /// Copies each active engine row of ShipID into a new row with the given TripID, Active set
        /// to Running and one shared creation time. The time is written as a literal string in
        /// place of a parameter. There is no commit here, and the method returns the execute
        /// result, or -1 on an exception.
        /// </summary>
        public int SetEnginesOnStartTrip(int TripID, int ShipID)
        {
            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine(
                    "INSERT INTO B011_ShipEngine (Ship, TripID, Engine, Active, CreateDZ)");
                test.AppendLine(string.Format(
                    "SELECT Ship, {0}, Engine, {1}, '{2}' FROM B011_ShipEngine", TripID, (int)eActive.Running, getUTCTimeString(System.DateTime.UtcNow, eTimeAccuracy.exact)));
                test.AppendLine(string.Format(
                    "WHERE Ship={0} AND Active={1}", ShipID, (int)eActive.active));
                return qdb.ExecuteUsingTransaction(test.ToString());
            }
            catch (Exception ex)
            {
                Console.WriteLine("SetEnginesOnStartTrip");
                Console.WriteLine(ex.Message);
                Console.WriteLine(test.ToString());
            }
            return -1;
        }
    }
    #endregion
}
