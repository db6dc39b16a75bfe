/*
 * Keeps the PersonalCertifications link table, which pairs a person (FS_Person) with parameter
 * values (FS_ParamValue). updateCertifications replaces a person's whole set: it deletes the
 * existing rows and inserts the new ones in one statement string handed to executeStatement.
 * hasCertification tests a single pair by counting rows, and GetListeCertifications turns each
 * stored FS_ParamValue back into an object through ParamValue.GetParamValue. Failures are printed
 * to the console, and none of the methods passes them on.
 */
using static DBAccess.SQLite;
using System;
using System.Collections.Generic;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCPersonalCertifications : DatabaseConnectorBase
    {
        #region Methods

        public DBCPersonalCertifications(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Konstruktor mit fester QueryInfo
        /// </summary>
        public DBCPersonalCertifications(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        public void updateCertifications(int fs_Person, List<def.DV_ParamValue> certs)
        {
            // A person ID of zero or below leaves the table untouched.
            if (fs_Person > 0)
            {
                if ((certs != null) && (certs.Count > 0))
                {
                    string sqlInsert = string.Empty;
                    // Builds one SELECT chain for INSERT ... SELECT: person 7 with IDs 3 and 5
                    // gives "SELECT 7 AS FS_Person, 3 AS FS_ParamValue UNION SELECT 7, 5". UNION
                    // drops identical rows, so an ID listed twice is inserted once.
                    foreach (def.DV_ParamValue t in certs)
                    {
                        if (string.IsNullOrEmpty(sqlInsert))
                        {
                            sqlInsert += string.Format("SELECT {0} AS FS_Person, {1} AS FS_ParamValue", fs_Person, t.ID);
                        }
                        else
                        {
                            sqlInsert += string.Format(" UNION SELECT {0}, {1}", fs_Person, t.ID);
                        }
                    }
                    // The delete comes first so that the insert replaces the previous set instead
                    // of adding to it; both statements go as one string to
                    // ExecuteUsingTransaction.
                    this.executeStatement(string.Format("DELETE FROM PersonalCertifications WHERE FS_Person={0};INSERT INTO PersonalCertifications {1};",
                                                         fs_Person, sqlInsert));
                }
                else
                {
                    // A null or empty list clears every certification of the person.
                    this.executeStatement(string.Format("DELETE FROM PersonalCertifications WHERE FS_Person={0};", fs_Person));
                }
            }
        }

        private void executeStatement(string sql)
        {
            if (!string.IsNullOrEmpty(sql))
            {
                DatabaseQuery q = this.Query;
                try
                {
                    // Exceptions are logged and not rethrown, so updateCertifications returns
                    // normally even when nothing was changed.
                    q.ExecuteUsingTransaction(sql);
                }
                catch (Exception ex)
                {
                    Console.WriteLine("DBCPersonalCertifications.executeStatement");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sql);
                }
            }
        }

        public bool hasCertification(int fs_Person, int fs_ParamValue)
        {
            def.DC_Person t = new def.DC_Person();
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // COUNT(*) yields one row, aliased Anz, so the result is true for one or more
                // matching rows.
                sb.AppendLine("SELECT COUNT(*) Anz FROM PersonalCertifications");
                sb.AppendLine(string.Format("WHERE FS_Person={0} AND FS_ParamValue={1}", fs_Person, fs_ParamValue));

                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                if (reader.getNext())
                {
                    return reader.Field("Anz").AsInteger > 0;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("hasCertification");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }

            // Reached when no row comes back or the query failed; both read as no certification.
            return false;
        }

        public List<def.DV_ParamValue> GetListeCertifications(int fs_Person)
        {
            List<def.DV_ParamValue> retValue = new List<def.DV_ParamValue>();
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT FS_ParamValue FROM PersonalCertifications");
                sb.AppendLine(string.Format("WHERE FS_Person={0}", fs_Person));
                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                while (reader.getNext())
                {
                    // Each ID is resolved by ParamValue.GetParamValue; the SELECT has no ORDER BY,
                    // so the order is whatever the database returns.
                    retValue.Add(ParamValue.GetParamValue(reader.Field("FS_ParamValue").AsInteger));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeCertifications");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
            return retValue;
        }

        #endregion
    }
}
