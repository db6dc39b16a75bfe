/*
 * Writes and reads free-text comments attached to log entries in table B103_Comment. It uses the
 * shared Query object with optional commit, and prints exceptions to the console instead of
 * throwing.
 */
using System;
using static DBAccess.SQLite;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCComment : DatabaseConnectorBase
    {
        public DBCComment(string fn_Database)
            : base(fn_Database)
        {
        }

        public DBCComment(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        /// <summary>
        /// The comment text is escaped with SQLStr. LogID is written as given, even when it is zero
        /// or negative, and CreateDZ is stamped with the current UTC time. Returns the new ID, also
        /// stored in obj.ID, or -1 on failure.
        /// </summary>
        public int Insert(ref def.DV_Comment obj, bool commit)
        {
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("INSERT INTO B103_Comment");
                sbSQL.AppendLine("(Comment, LogID, CreateDZ)");
                sbSQL.AppendLine(string.Format("SELECT {0}, {1}, '{2}'",
                    Tools.tools.SQLStr(obj.Comment),
                    obj.LogID,
                    getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
                obj.ID = query.ExecuteIdentityUsingTransaction(sbSQL.ToString());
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
                Console.WriteLine(sbSQL.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Returns only the first row the database yields for this log, since the query has no
        /// ORDER BY. A logId of zero or below, no match, or an error yields a new, unfilled
        /// DV_Comment.
        /// </summary>
        public def.DV_Comment GetComment(int logId)
        {
            def.DV_Comment dc= new def.DV_Comment();
            if (logId > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbSQL = new StringBuilder();
                try
                {
                    sbSQL.AppendLine("SELECT * FROM B103_Comment");
                    sbSQL.AppendLine(string.Format("WHERE LogID={0}", logId));
                    OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                    if (dr.getNext())
                    {
                        dc = GetComment(dr);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetComment");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sbSQL.ToString());
                }
            }
            return dc;
        }

        /// <summary>
        /// Maps one reader row to a DV_Comment. It is private and overloaded with the public
        /// GetComment(int), which selects by the parameter type.
        /// </summary>
        private def.DV_Comment GetComment(OBLEVIODatabaseReader q)
        {
            def.DV_Comment dc = new def.DV_Comment();
            dc.ID = q.Field("ID").AsInteger;
            dc.LogID = q.Field("LogID").AsInteger;
            dc.Comment = q.Field("Comment").AsString;
            dc.CreateDZ = q.Field("CreateDZ").AsDateTime;
            return dc;
        }
    }
}
