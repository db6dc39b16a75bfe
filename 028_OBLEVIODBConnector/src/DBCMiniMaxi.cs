using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for S002_MiniMaxi: a range with step, as used for the rev counter and oil
    /// pressure of an engine.
    /// </summary>
    public class DBCMiniMaxi : DatabaseConnectorBase
    {
        public DBCMiniMaxi(string fn_Database) : base(fn_Database) { }

        public DBCMiniMaxi(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Inserts the range and writes the new ID back into obj. Returns the ID, or -1 on error.
        /// </summary>
        public int Insert(ref DC_MiniMaxi obj, bool commit)
        {
            DatabaseQuery query = this.Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                sql.AppendLine("INSERT INTO S002_MiniMaxi (Mini, Maxi, Step, CreateDZ, EditDZ)");
                sql.AppendLine("SELECT @Mini, @Maxi, @Step, @CreateDZ, @CreateDZ");
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Mini", obj.Mini));
                param.Add(getParam("@Maxi", obj.Maxi));
                param.Add(getParam("@Step", obj.Step));
                param.Add(getParam("@CreateDZ", getUTCTimeString(DateTime.UtcNow)));
                onBeforeSqlExec(sql.ToString());
                obj.ID = query.ExecuteIdentityUsingTransaction(sql.ToString(), param);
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
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return -1;
        }

        /// <summary>
        /// Returns the range with the ID, or an empty range when there is none.
        /// </summary>
        public DC_MiniMaxi GetMiniMaxi(int id)
        {
            DC_MiniMaxi result = new DC_MiniMaxi();
            foreach (DC_MiniMaxi mm in getListe(id))
            {
                result = mm;
            }
            return result;
        }

        public List<DC_MiniMaxi> GetListeMiniMaxi()
        {
            return getListe(0);
        }

        private List<DC_MiniMaxi> getListe(int id)
        {
            List<DC_MiniMaxi> liste = new List<DC_MiniMaxi>();
            DatabaseQuery query = this.Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                sql.AppendLine("SELECT * FROM S002_MiniMaxi");
                if (id > 0)
                {
                    sql.AppendLine("WHERE ID=@ID");
                }
                sql.AppendLine("ORDER BY ID");
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@ID", id));
                onBeforeSqlExec(sql.ToString());
                OBLEVIODatabaseReader reader = query.getReader(sql.ToString(), param);
                while (reader.getNext())
                {
                    liste.Add(new DC_MiniMaxi()
                    {
                        ID = reader.Field("ID").AsInteger,
                        Mini = reader.Field("Mini").AsInteger,
                        Maxi = reader.Field("Maxi").AsInteger,
                        Step = reader.Field("Step").AsDecimal,
                        CreateDZ = reader.Field("CreateDZ").AsDateTime,
                        EditDZ = reader.Field("EditDZ").AsDateTime
                    });
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeMiniMaxi");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return liste;
        }
    }
}
