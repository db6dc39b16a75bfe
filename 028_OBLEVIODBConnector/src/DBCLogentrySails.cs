using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for B106_Sails: which of the ship's sails a log entry records, in which
    /// position.
    /// </summary>
    public class DBCLogentrySails : DatabaseConnectorBase
    {
        public DBCLogentrySails(string fn_Database) : base(fn_Database) { }

        public DBCLogentrySails(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Writes the new ID back into obj and returns it, or -1.
        /// </summary>
        public int Insert(ref DV_SetSail obj, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = "INSERT INTO B106_Sails (LogID, Sail, SailPosID, SailPosPercent, CreateDZ) SELECT @LogID, @Sail, @SailPosID, @SailPosPercent, @CreateDZ";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@LogID", obj.LogID));
                param.Add(getParam("@Sail", obj.Sail.ID));
                param.Add(getParam("@SailPosID", obj.SailPosID == null ? 0 : obj.SailPosID.ID));
                param.Add(getParam("@SailPosPercent", obj.SailPosPercent));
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
        /// The sails of the log entry in the order they were written.
        /// </summary>
        public List<DV_SetSail> GetListeLogentrySails(int logId)
        {
            List<DV_SetSail> liste = new List<DV_SetSail>();
            DatabaseQuery query = this.Query;
            string sql = "SELECT * FROM B106_Sails WHERE LogID=@LogID ORDER BY ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@LogID", logId));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                while (reader.getNext())
                {
                    liste.Add(new DV_SetSail()
                    {
                        ID = reader.Field("ID").AsInteger,
                        LogID = reader.Field("LogID").AsInteger,
                        Sail = ShipSails.GetShipSail(reader.Field("Sail").AsInteger),
                        SailPosID = ParamValue.GetParamValue(reader.Field("SailPosID").AsInteger),
                        SailPosPercent = reader.Field("SailPosPercent").AsInteger,
                        CreateDZ = reader.Field("CreateDZ").AsDateTime
                    });
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeLogentrySails");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return liste;
        }
    }
}
