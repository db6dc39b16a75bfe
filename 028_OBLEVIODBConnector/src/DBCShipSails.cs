using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for B003_ShipSails: the sails (S008_Sails) a ship carries.
    /// </summary>
    public class DBCShipSails : DatabaseConnectorBase
    {
        public DBCShipSails(string fn_Database) : base(fn_Database) { }

        public DBCShipSails(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Adds the sail to the ship in the state obj gives and writes the new ID back into obj.
        /// Returns the ID, or -1.
        /// </summary>
        public int Insert(ref DV_ShipSail obj, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = "INSERT INTO B003_ShipSails (Ship, SailName, Active, CreateDZ) SELECT @Ship, @SailName, @Active, @CreateDZ";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Ship", obj.ShipID));
                param.Add(getParam("@SailName", obj.SailNameReduced.SailID));
                param.Add(getParam("@Active", (int)obj.Active));
                param.Add(getParam("@CreateDZ", getUTCTimeString(DateTime.UtcNow)));
                onBeforeSqlExec(sql);
                obj.ID = query.ExecuteIdentityUsingTransaction(sql, param);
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
        /// Soft delete: the row stays for the log entries that name it and is marked inactive.
        /// </summary>
        public int Delete(int id, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = "UPDATE B003_ShipSails SET Active=@Active, EditDZ=@EditDZ WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Active", (int)eActive.inactive));
                param.Add(getParam("@EditDZ", getUTCTimeString(DateTime.UtcNow)));
                param.Add(getParam("@ID", id));
                onBeforeSqlExec(sql);
                int result = query.ExecuteUsingTransaction(sql, param);
                if (commit)
                {
                    query.Commit();
                }
                return result;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        /// <summary>
        /// The active sails of the ship, in the sort order of the sails.
        /// </summary>
        public List<DV_ShipSail> GetListeShipSails(int shipId)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@Ship", shipId));
            param.Add(getParam("@Active", (int)eActive.active));
            return getListe("SELECT ss.* FROM B003_ShipSails ss JOIN S008_Sails s ON (s.ID=ss.SailName) WHERE ss.Ship=@Ship AND ss.Active=@Active ORDER BY s.Sort", param);
        }

        /// <summary>
        /// The ship's sail with this ID, active or not; an empty one when there is none.
        /// </summary>
        public DV_ShipSail GetShipSail(int id)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@ID", id));
            List<DV_ShipSail> liste = getListe("SELECT * FROM B003_ShipSails WHERE ID=@ID", param);
            return liste.Count > 0 ? liste[0] : new DV_ShipSail();
        }

        private List<DV_ShipSail> getListe(string sql, List<DatabaseQuery.TParamDetails> param)
        {
            List<DV_ShipSail> liste = new List<DV_ShipSail>();
            DatabaseQuery query = this.Query;
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                while (reader.getNext())
                {
                    liste.Add(new DV_ShipSail()
                    {
                        ID = reader.Field("ID").AsInteger,
                        ShipID = reader.Field("Ship").AsInteger,
                        SailNameReduced = Sails.GetSegelReduced(reader.Field("SailName").AsInteger),
                        Active = GetActive(reader.Field("Active").AsInteger),
                        CreateDZ = reader.Field("CreateDZ").AsDateTime,
                        EditDZ = reader.Field("EditDZ").AsDateTime
                    });
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeShipSails");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return liste;
        }
    }
}
