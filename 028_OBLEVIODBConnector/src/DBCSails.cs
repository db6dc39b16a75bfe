/*
 * Stores and reads sail records in the S008_Sails table, with their names kept as translation
 * labels. Insert first reuses the label of an active sail with the same name, sail type and reef
 * type, and creates a new translation label only when none is found. Reads join each sail to its
 * own translated label and to the labels of its sail type and reef type parameter values.
 * Single-sail lookups load the full list and search it in memory. Write methods run inside the
 * query's transaction and commit only when asked to, so several calls can be grouped and committed
 * together.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    #region DBCSails
    public class DBCSails : DatabaseConnectorBase
    {
        #region Konstruktoren
        public DBCSails(string fn_Database) :
            base(fn_Database)
        { }

        /// <summary>
        /// Uses an existing query object in place of opening a database file, so this connector
        /// shares that query's transaction with whoever created it.
        /// </summary>
        public DBCSails(DatabaseQuery query) :
            base(null)
        {
            _query = query;
        }

        #endregion

        /// <summary>
        /// Returns the new row's identity, or -1 if building or running the insert throws. The
        /// translation insert runs before the sail insert, so if the sail insert fails, a label
        /// created here is not removed by this method.
        /// </summary>
        public int Insert(ref DV_SailAdd obj, bool commit)
        {
            var intLabelID = this.GetSegelLabelId(obj);
            // GetSegelLabelId returns -1 both when no row matches and on error, so either case
            // leads to creating a new label from obj.Name.
            if (intLabelID <= 0)
            {
                intLabelID = this.Translation.Insert(obj.Name, false);
            }

            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                var detailsParam = new List<DatabaseQuery.TParamDetails>();

                // The new sail's Sort value is set to its label ID, so a freshly inserted sail is
                // ordered by label ID until Update changes it.
                var sort = intLabelID;
                test.AppendLine("INSERT INTO S008_Sails (SailType, ReefType, LabelID, Active, Sort, CreateDZ)");
                test.AppendLine("SELECT @SailType, @ReefType, @LabelID, 1, @sort,	@CreateDZ");

                detailsParam.Add(this.getParam("@SailType", obj.SailType));
                detailsParam.Add(this.getParam("@ReefType", obj.ReefType));
                detailsParam.Add(this.getParam("@LabelID", intLabelID));
                detailsParam.Add(this.getParam("@sort", sort));
                detailsParam.Add(this.getParam("@CreateDZ", System.DateTime.UtcNow));

                int result = qdb.ExecuteIdentityUsingTransaction(test.ToString(), detailsParam);

                // With commit false the insert is left uncommitted in the query's transaction, for
                // the caller or a later call with commit true to finish.
                if (commit)
                {
                    qdb.Commit();
                }
                return result;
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
        /// Changes only the Sort value and the edit timestamp of one sail. Returns -1 without
        /// touching the database when SailID is zero or negative, and -1 on an exception.
        /// </summary>
        public int Update(DC_SailReduced obj, bool commit)
        {
            if (obj.SailID > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    var detailsParam = new List<DatabaseQuery.TParamDetails>();

                    test.AppendLine(string.Format("UPDATE S008_Sails SET Sort={0}, EditDZ=@EditDZ WHERE ID={1}", obj.Sort, obj.SailID));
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
                    Console.WriteLine("Update");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(test.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// Deletes softly: the row stays and only Active is set to the inactive value, which
        /// removes it from every read in this class because they all filter on active sails.
        /// </summary>
        public int Delete(int id, bool commit)
        {
            if (id > 0)
            {
                var qdb = this.Query;
                var test = new StringBuilder();
                try
                {
                    var detailsParam = new List<DatabaseQuery.TParamDetails>();

                    test.AppendLine(string.Format("UPDATE S008_Sails SET Active={0}, EditDZ=@EditDZ WHERE ID={1}", (int)eActive.inactive, id));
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
        /// Finds the label ID of an active sail whose translated name in the current language
        /// equals obj.Name and whose sail type and reef type match. Returns the first such label
        /// ID, or -1 when there is none or the query fails.
        /// </summary>
        public int GetSegelLabelId(DV_SailAdd obj)
        {
            int langID = this.getLanguage;

            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                var detailsParam = new List<DatabaseQuery.TParamDetails>();

                test.AppendLine("SELECT s.LabelID FROM S008_Sails s");
                test.AppendLine("JOIN S000_Translation t ON (s.LabelID=t.LabelID)");
                test.AppendLine(string.Format("WHERE t.LangID={0} AND t.Label=@Name", langID));
                test.AppendLine("AND (SailType=@SailType) AND (ReefType=@ReefType) AND (Active=1)");
                test.AppendLine("LIMIT 0, 1");

                detailsParam.Add(this.getParam("@Name", obj.Name));
                detailsParam.Add(this.getParam("@SailType", obj.SailType));
                detailsParam.Add(this.getParam("@ReefType", obj.ReefType));

                var q = qdb.getReader(test.ToString(), detailsParam);
                // The loop returns on the first row, and LIMIT 0, 1 means at most one row is read
                // anyway.
                while (q.getNext())
                {
                    return q.Field("LabelID").AsInteger;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetSegel");
                Console.WriteLine(ex.Message);
                Console.WriteLine(test.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Builds the list of active sails whose sail type parameter is also active, ordered by the
        /// sail type's Sort and then by the sail's own Sort. On an exception it returns the rows
        /// read so far, which may be an empty list, and never null.
        /// </summary>
        public List<DC_SailReduced> GetListeSegel()
        {
            var Liste = new List<DC_SailReduced>();
            int langID = this.getLanguage;

            var qdb = this.Query;
            var test = new StringBuilder();
            try
            {
                test.AppendLine("SELECT tSail.Label Sail_Label, s.ID Sail_ID, s.LabelID Sail_LabelID, ");
                test.AppendLine("tSailType.Label SailType_Label, s.SailType SailType_ID, pvSailType.LabelID SailType_LabelID,");
                test.AppendLine("tReefType.Label ReefType_Label, s.ReefType ReefType_ID, pvReefType.LabelID ReefType_LabelID");
                test.AppendLine("FROM S008_Sails s");
                // Each translation join accepts a row in the current language, or any row whose
                // LabelID is 100000 or higher whatever its language. If several translation rows
                // pass for one label, the sail appears once per matching row.
                test.AppendLine(string.Format("JOIN S000_Translation tSail ON (s.LabelID=tSail.LabelID AND (tSail.LangID={0} OR tSail.LabelID >= 100000))", langID));
                test.AppendLine("JOIN S005_ParamValue pvSailType ON (pvSailType.ID = s.SailType)");
                test.AppendLine(string.Format("JOIN S000_Translation tSailType ON (tSailType.LabelID=pvSailType.LabelID AND (tSailType.LangID={0} OR tSailType.LabelID >= 100000))", langID));
                test.AppendLine("JOIN S005_ParamValue pvReefType ON (pvReefType.ID = s.ReefType)");
                test.AppendLine(string.Format("JOIN S000_Translation tReefType ON (tReefType.LabelID=pvReefType.LabelID AND (tReefType.LangID={0} OR tReefType.LabelID >= 100000))", langID));
                test.AppendLine(string.Format("WHERE ((s.Active = {0}) And (pvSailType.Active = {0}))", (int)eActive.active));
                test.AppendLine("ORDER BY pvSailType.Sort, s.Sort");


                var q = qdb.getReader(test.ToString());
                while (q.getNext())
                {
                    Liste.Add(this.GetSailReduced(q));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeSegel");
                Console.WriteLine(ex.Message);
                Console.WriteLine(test.ToString());
            }

            return Liste;
        }

        /// <summary>
        /// Maps one result row to a DC_SailReduced using the column aliases set in GetListeSegel,
        /// so changing an alias there requires the same change here.
        /// </summary>
        private DC_SailReduced GetSailReduced(OBLEVIODatabaseReader q)
        {
            var Sail = new DC_SailReduced
            {
                Sail = q.Field("Sail_Label").AsString,
                SailID = q.Field("Sail_ID").AsInteger,
                SailLabelID = q.Field("Sail_LabelID").AsInteger,
                ReefType = q.Field("ReefType_Label").AsString,
                ReefTypeID = q.Field("ReefType_ID").AsInteger,
                ReefTypeLabelID = q.Field("ReefType_LabelID").AsInteger,
                SailType = q.Field("SailType_Label").AsString,
                SailTypeID = q.Field("SailType_ID").AsInteger,
                SailTypeLabelID = q.Field("SailType_LabelID").AsInteger
            };
            return Sail;
        }

        public DC_SailReduced GetSegelReduced(int id)
        {
            return this.GetSegelReduced(id, eFilter.ID);
        }

        /// <summary>
        /// Runs the full GetListeSegel query on each call and returns the first sail whose SailID
        /// (eFilter.ID) or SailLabelID (eFilter.LabelID) equals id. For example, GetSegelReduced(5,
        /// eFilter.LabelID) returns the sail with label ID 5. Any other filter value, or no match,
        /// gives null. Inactive sails are never found.
        /// </summary>
        public DC_SailReduced GetSegelReduced(int id, eFilter Filter)
        {
            foreach (DC_SailReduced item in this.GetListeSegel())
            {
                switch (Filter)
                {
                    case eFilter.ID:
                        if (item.SailID == id)
                        {
                            return item;
                        }
                        break;
                    case eFilter.LabelID:
                        if (item.SailLabelID == id)
                        {
                            return item;
                        }
                        break;
                }
            }
            return null;
        }
    }
    #endregion
}
