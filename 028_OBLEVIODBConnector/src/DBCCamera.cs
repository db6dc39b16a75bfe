/*
 * Manages camera definitions in table S012_Camera: inserting them, soft-deleting them one by one,
 * hard-deleting every camera of type 3, and listing the active ones. Statements are built as SQL
 * text and run on the shared Query object. Commit is called only when the caller asks for it.
 * Exceptions are printed to the console, and the method returns -1, an empty list, or nothing.
 */
using System;
using System.Collections.Generic;
using static DBAccess.SQLite;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCCamera : DatabaseConnectorBase
    {
        public DBCCamera(string fn_Database)
            : base(fn_Database)
        {
        }

        /// <summary>
        /// Uses an existing DatabaseQuery instead of opening a database file, so statements run on
        /// that query object.
        /// </summary>
        public DBCCamera(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        /// <summary>
        /// Name and Comment pass through SQLStr before being placed into the SQL text, while Type
        /// is written as its integer value. Active starts at 1, and CreateDZ is the current UTC
        /// time. The new identity is written back into obj.ID and returned, or -1 on failure.
        /// </summary>
        public int Insert(ref def.DC_Camera obj, bool commit)
        {
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("INSERT INTO S012_Camera");
                sbSQL.AppendLine("([Name], Comment, [Type], Active, CreateDZ)");
                sbSQL.AppendLine(string.Format("SELECT {0}, {1}, {2}, {3}, '{4}'",
                    Tools.tools.SQLStr(obj.Name),
                    Tools.tools.SQLStr(obj.Comment),
                    (int)obj.Type,
                    1,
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
        /// Soft delete: sets Active to 0 and EditDZ to now, and returns the number of affected
        /// rows. Returns -1 when id is not positive or the statement fails.
        /// </summary>
        public int Delete(int id, bool commit)
        {
            if (id > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbSQL = new StringBuilder();
                try
                {
                    sbSQL.AppendLine("UPDATE S012_Camera SET");
                    sbSQL.AppendLine(string.Format("Active={0}, EditDZ='{1}'",
                        0,
                        getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
                    sbSQL.AppendLine(string.Format("WHERE ID={0}", id));
                    int result = query.ExecuteUsingTransaction(sbSQL.ToString());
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
                    Console.WriteLine(sbSQL.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// Unlike Delete, this physically removes rows. It removes all of them whose Type is 3, the
        /// value that GetCamera maps to eCameraType.gofree. The parameter list is empty because the
        /// statement has no parameters. The affected count is discarded.
        /// </summary>
        public void DeleteGoFree(bool commit)
        {
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                List<DatabaseQuery.TParamDetails> paramList = new List<DatabaseQuery.TParamDetails>();
                sbSQL.AppendLine("DELETE FROM S012_Camera");
                sbSQL.AppendLine(string.Format("WHERE [Type]={0}",
                    3));

                query.ExecuteUsingTransaction(sbSQL.ToString(), paramList);
                if (commit)
                {
                    query.Commit();
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
        }

        /// <summary>
        /// Only active cameras are returned, ordered by Comment. If reading fails partway, the rows
        /// read so far are returned.
        /// </summary>
        public List<def.DC_Camera> GetListeCamera()
        {
            List<def.DC_Camera> lDV = new List<def.DC_Camera>();
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine(string.Format("SELECT * FROM S012_Camera WHERE Active={0}",
                    1));
                sbSQL.AppendLine("ORDER BY Comment");
                OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                while (dr.getNext())
                {
                    lDV.Add(GetCamera(dr));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeCamera");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return lDV;
        }

        private def.DC_Camera GetCamera(OBLEVIODatabaseReader q)
        {
            def.DC_Camera dv = new def.DC_Camera();
            dv.ID = q.Field("ID").AsInteger;
            dv.Name = q.Field("Name").AsString;
            dv.Comment = q.Field("Comment").AsString;
            // Stored integers 0 to 5 map to the enum members below. Any other value falls back to
            // none rather than failing.
            switch (q.Field("Type").AsInteger)
            {
                case 0:
                    dv.Type = def.eCameraType.none;
                    break;
                case 1:
                    dv.Type = def.eCameraType.WebCam;
                    break;
                case 2:
                    dv.Type = def.eCameraType.Mobotix;
                    break;
                case 3:
                    dv.Type = def.eCameraType.gofree;
                    break;
                case 4:
                    dv.Type = def.eCameraType.fromfile;
                    break;
                case 5:
                    // GoProHero5
                    dv.Type = def.eCameraType.GoProHero5;
                    break;
                default:
                    dv.Type = def.eCameraType.none;
                    break;
            }
            dv.Active = GetActive(q.Field("Active").AsInteger);
            dv.CreateDZ = q.Field("CreateDZ").AsDateTime;
            dv.EditDZ = q.Field("EditDZ").AsDateTime;
            return dv;
        }
    }
}
