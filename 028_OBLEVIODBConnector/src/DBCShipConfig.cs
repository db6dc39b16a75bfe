/*
 * Links ship equipment to ships through the B004_ShipConfig table and links configurations to
 * trips through B005_TripShipConf. Each configuration row points to an equipment parameter value.
 * Reads also join that value's master parameter value, so the equipment type comes back with it.
 * Removing equipment sets it inactive and does not delete the row. Insert and Delete commit only
 * when asked to, so several calls can be grouped in one transaction.
 */
using System;
using System.Collections.Generic;
using static DBAccess.SQLite;
using System.Text;
using System.Windows.Forms;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    #region DBCShipConfig
    public class DBCShipConfig : DatabaseConnectorBase
    {
        #region Konstruktoren
        public DBCShipConfig(string fn_Database) :
            base(fn_Database)
        {
        }

        public DBCShipConfig(DatabaseQuery query) :
            base(null)
        {
            _query = query;
        }

        #endregion

        /// <summary>
        /// Stores the new identity in obj.ID and also returns it, or returns -1 on an exception.
        /// obj.Equipment must be set, because its ID is read while the statement is built.
        /// </summary>
        public int Insert(ref DV_ShipConfig obj, bool commit)
        {
            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine(
                    "INSERT INTO B004_ShipConfig");
                test.AppendLine(
                    "(Ship, Equipment, Active, CreateDZ)");
                test.AppendLine(string.Format(
                    "SELECT {0}, {1}, {2}, @CreateDZ",
                  obj.ShipID, obj.Equipment.ID, (int)obj.Active));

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
        /// Adds one row linking a configuration to a trip. It takes no commit flag and never calls
        /// Commit, so the insert stays in the query's pending transaction until another call
        /// commits it. Returns the execute result, or -1 on an exception.
        /// </summary>
        public int SetTripShipConf(int ShipConfID, int TripID)
        {
            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine(
                    "INSERT INTO B005_TripShipConf (ShipConfig, Trip)");
                test.AppendLine(string.Format(
                    "SELECT {0}, {1}",
                  ShipConfID, TripID));
                return qdb.ExecuteUsingTransaction(test.ToString());
            }
            catch (Exception ex)
            {
                Console.WriteLine("SetTripShipConf");
                Console.WriteLine(ex.Message);
                Console.WriteLine(test.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Matches by ship and equipment and not by row ID, so every row for that pair is marked
        /// inactive, including duplicates.
        /// </summary>
        public int Delete(DV_ShipConfig obj, bool commit)
        {
            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine(string.Format(
                    "UPDATE B004_ShipConfig SET Active={0}, EditDZ=@EditDZ WHERE Ship={1} AND Equipment={2}"
                    , (int)eActive.inactive, obj.ShipID, obj.Equipment.ID));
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
            return -1;
        }


        /// <summary>
        /// Returns the active configurations of one ship. A shipId of zero or less gives an empty
        /// list without querying, and an exception gives the rows read so far.
        /// </summary>
        public List<DV_ShipConfig> GetListeShipConfigByShip(int shipId)
        {
            var Liste = new List<DV_ShipConfig>();
            if (shipId > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    test.AppendLine("SELECT sc.*, pv2.ID Type FROM B004_ShipConfig sc");
                    test.AppendLine("JOIN S005_ParamValue pv ON (sc.Equipment=pv.ID)");
                    // The second join goes from the equipment parameter value to its master entry,
                    // whose ID is returned as Type. Equipment without a matching master row is
                    // left out of the result.
                    test.AppendLine("JOIN S005_ParamValue pv2 ON (pv2.ID=pv.MasterID)");
                    test.AppendLine(string.Format(
                        "WHERE (sc.Ship={0}) AND (sc.Active={1})", shipId, (int)eActive.active));

                    var q = qdb.getReader(test.ToString());
                    while (q.getNext())
                    {
                        Liste.Add(this.GetShipConfig(q));
                    }
                }

                catch (Exception ex)
                {
                    Console.WriteLine("GetListeShipConfigByShip");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(test.ToString());
                }
            }
            return Liste;
        }
        /// <summary>
        /// Turns the stored equipment ID and its master ID back into parameter value objects
        /// through ParamValue.GetParamValue, and reads every column of the row, including the Type
        /// alias added in GetListeShipConfigByShip.
        /// </summary>
        private DV_ShipConfig GetShipConfig(OBLEVIODatabaseReader q)
        {
            var Config = new DV_ShipConfig();
            Config.ID = q.Field("ID").AsInteger;
            Config.ShipID = q.Field("Ship").AsInteger;
            var EquipType = q.Field("Type").AsInteger;
            Config.EquipType = ParamValue.GetParamValue(EquipType);
            var Equip = q.Field("Equipment").AsInteger;
            Config.Equipment = ParamValue.GetParamValue(Equip);
            Config.Active = GetActive(q.Field("Active").AsInteger);
            Config.CreateDZ = q.Field("CreateDZ").AsDateTime;
            Config.EditDZ = q.Field("EditDZ").AsDateTime;
            return Config;
        }
    }
    #endregion
}
