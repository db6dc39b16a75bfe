/*
 * Keeps the PersonalLanguageSkills link table of person/parameter-value pairs.
 * updateLanguageSkills swaps a person's whole set of skills with one delete-then-insert statement
 * run through executeStatement. GetListeLanguageSkills maps the stored FS_ParamValue IDs back to
 * objects through ParamValue.GetParamValue, and hasLanguageSkill checks a single pair. The read
 * methods log failures and return an empty or false result, while a failed update is logged and
 * then reaches the caller of updateLanguageSkills.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Collections.Generic;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCPersonalLanguageSkills : DatabaseConnectorBase
    {
        #region Methods

        public DBCPersonalLanguageSkills(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Konstruktor mit fester QueryInfo
        /// </summary>
        public DBCPersonalLanguageSkills(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        public void updateLanguageSkills(int fs_Person, List<def.DV_ParamValue> skills)
        {
            // Person IDs of zero or below are ignored, and no statement runs.
            if (fs_Person > 0)
            {
                if ((skills != null) && (skills.Count > 0))
                {
                    string sqlInsert = string.Empty;
                    // Chains one SELECT per skill for INSERT ... SELECT: person 4 with IDs 10 and
                    // 12 gives "SELECT 4 AS FS_Person, 10 AS FS_ParamValue UNION SELECT 4, 12".
                    // UNION collapses repeated IDs into one row.
                    foreach (def.DV_ParamValue t in skills)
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
                    // Delete and insert travel as one string, so the old skills are gone before
                    // the new ones are added; an exception here reaches the caller because
                    // executeStatement rethrows it.
                    this.executeStatement(string.Format("DELETE FROM PersonalLanguageSkills WHERE FS_Person={0};INSERT INTO PersonalLanguageSkills {1};",
                                                         fs_Person, sqlInsert));
                }
                else
                {
                    // A null or empty list only deletes, leaving the person with no language
                    // skills.
                    this.executeStatement(string.Format("DELETE FROM PersonalLanguageSkills WHERE FS_Person={0};", fs_Person));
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
                    // Failures are written to the console and passed on to the caller.
                    q.ExecuteUsingTransaction(sql);
                }
                catch (Exception ex)
                {
                    Console.WriteLine("DBCPersonalLanguageSkills.executeStatement");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sql);
                    // The bare throw keeps the original exception and its stack trace.
                    throw;
                }
            }
        }

        private bool hasLanguageSkill(int fs_Person, int fs_ParamValue)
        {
            def.DC_Person t = new def.DC_Person();
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // COUNT(*) returns a single row aliased Anz; any count above zero means the pair
                // exists.
                sb.AppendLine("SELECT COUNT(*) Anz FROM PersonalLanguageSkills");
                sb.AppendLine(string.Format("WHERE FS_Person={0} AND FS_ParamValue={1}", fs_Person, fs_ParamValue));

                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                if (reader.getNext())
                {
                    return reader.Field("Anz").AsInteger > 0;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("hasLanguageSkill");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }

            // No row or a failed query both give false; errors here are only logged, unlike in
            // executeStatement.
            return false;
        }

        public List<def.DV_ParamValue> GetListeLanguageSkills(int fs_Person)
        {
            List<def.DV_ParamValue> retValue = new List<def.DV_ParamValue>();
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT FS_ParamValue FROM PersonalLanguageSkills");
                sb.AppendLine(string.Format("WHERE FS_Person={0}", fs_Person));
                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                while (reader.getNext())
                {
                    // Each stored ID becomes an object through ParamValue.GetParamValue, in no
                    // guaranteed order since the query has no ORDER BY.
                    retValue.Add(ParamValue.GetParamValue(reader.Field("FS_ParamValue").AsInteger));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeLanguageSkills");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
            return retValue;
        }

        #endregion
    }
}
