/*
 * Reads and writes rows of S005_ParamValue: values that belong to a parameter (PID) and optionally
 * to a master value, each joined to its label in S000_Translation for the current language. Insert
 * first looks for an active value with the same label, PID and master and returns that ID instead
 * of adding a second row; otherwise it creates a label through Translation and inserts the row
 * with bound parameters. The query methods build SQL text, step through the reader and map each
 * row through the private reader overload of GetParamValue, which also loads the parent parameter.
 * Update can clear references from active ship configurations before changing the value's own row.
 */
using System;
using System.Collections.Generic;
using System.Text;


namespace OBLEVIO.DBConnector
{
    using DBConnector = DBAccess.SQLite;

    /// <summary>
    /// Datenbankabfragen zu den Parameter-Werten
    /// </summary>
    public class DBCParamValue : DatabaseConnectorBase
    {
        public DBCParamValue(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Connection für Upgrade
        /// </summary>
        /// <param name="query"></param>
        public DBCParamValue(DBConnector.DatabaseQuery query)
            : base(null)
        {
            // The base receives no file name; the caller's existing query object is stored
            // instead.
            _query = query;
        }

        #region Insert

        /// <summary>
        /// Einfügen - prüft, ob der Wert bereits vorhanden ist, und meldet stattdessen die bestehende ID
        /// </summary>
        /// <param name="obj"></param>
        /// <returns>>0: bestehende oder neu erstellte ID, -1: Fehler</returns>
        public int Insert(def.DV_ParamValueAdd obj, bool commit)
        {
            // The duplicate check sees only active values with the same PID and MasterID and
            // compares labels case-insensitively in the current culture, so inserting "Tank" where
            // "tank" exists returns that row's ID, while an inactive "Tank" does not block a new
            // row.
            int _id = GetParamValueId(obj.Name, obj.PID, obj.MasterID);
            if (_id > 0)
            {
                return _id;
            }

            // Translation.Insert is called with false as its second argument; a result of 0 or
            // below skips the insert, and the method returns -1.
            int iLalbelID = Translation.Insert(obj.Name, false);
            if (iLalbelID > 0)
            {
                DBConnector.DatabaseQuery q = Query;

                StringBuilder sSQLCommand = new StringBuilder();
                try
                {
                    // A new value's Sort starts equal to its label ID, e.g. label 4711 gives Sort
                    // 4711; the list queries order by MasterID, then Sort.
                    int iSort = iLalbelID;
                    List<DBConnector.DatabaseQuery.TParamDetails> p = new List<DBConnector.DatabaseQuery.TParamDetails>();

                    // A MasterID of 0 or below leaves the column out of the INSERT, so it takes
                    // the table default; the master-filtered list compares IFNULL(MasterID, 0), so
                    // such rows are found under master 0 when that default is NULL.
                    if (obj.MasterID > 0)
                    {
                        sSQLCommand.AppendLine("INSERT INTO S005_ParamValue (LabelID, PID, MasterID, Active, Sort, CreateDZ)");
                        sSQLCommand.AppendLine("SELECT @LabelID, @PID, @MasterID, @Active, @Sort, @CreateDZ");
                        p.Add(getParam("@MasterID", obj.MasterID));
                    }
                    else
                    {
                        sSQLCommand.AppendLine("INSERT INTO S005_ParamValue (LabelID, PID, Active, Sort, CreateDZ)");
                        sSQLCommand.AppendLine("SELECT @LabelID, @PID, @Active, @Sort, @CreateDZ");
                    }
                    p.Add(getParam("@LabelID", iLalbelID));
                    p.Add(getParam("@PID", obj.PID));
                    p.Add(getParam("@Active", (int)obj.Active));
                    p.Add(getParam("@Sort", iSort));
                    p.Add(getParam("@CreateDZ", getUTCTimeString(DateTime.UtcNow)));

                    // The result is handed back as the new row's ID; with commit false the row
                    // stays pending in the query's transaction for the caller to commit.
                    int iResult = q.ExecuteIdentityUsingTransaction(sSQLCommand.ToString(), p);
                    if (commit)
                    {
                        q.Commit();
                    }
                    return iResult;
                }
                catch (Exception ex)
                {
                    // As in the other catch blocks of this class, the error and the SQL text only
                    // go to the console, and the method falls through to its fallback return
                    // value.
                    Console.WriteLine("Insert");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sSQLCommand.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// Returns the ID of the first active value under pid and master whose label matches, in
        /// MasterID, Sort order, or 0 when none does; the labels come from the translation join, so
        /// the match uses the label text in the current language.
        /// </summary>
        private int GetParamValueId(string label, int pid, int master)
        {
            List<def.DV_ParamValue> paramvalues = GetListeParamValue(def.eActive.active, pid, master);
            foreach (def.DV_ParamValue pv in paramvalues)
            {
                if (pv.Label.Equals(label, StringComparison.CurrentCultureIgnoreCase))
                {
                    return pv.ID;
                }
            }
            return 0;
        }

        #endregion Insert

        #region Abfragen

        public def.DV_ParamValue GetParamValue(int id)
        {
            return GetParamValue(id, def.eFilter.ID);
        }

        public int GetParamValueIDByLabelId(int labelid)
        {
            // Stays -1 when labelid is 0 or below, when no row has that label, or when the query
            // fails; with several matches the first row the reader yields wins. There is no
            // translation join, so the language plays no part.
            int retvalue = -1;
            if (labelid > 0)
            {
                DBConnector.DatabaseQuery q = Query;

                StringBuilder sSQLCommand = new StringBuilder();
                try
                {
                    sSQLCommand.AppendLine("SELECT ID FROM S005_ParamValue");
                    sSQLCommand.AppendLine(string.Format("WHERE LabelID={0};", labelid));

                    DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                    if (r.getNext())
                    {
                        retvalue = r.Field("ID").AsInteger;
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetParamValueIDByLabelId");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sSQLCommand.ToString());
                }
            }
            return retvalue;
        }

        public def.DV_ParamValue GetParamValue(int id, def.eFilter Filter)
        {
            // IsNull is set up front so that a non-positive id, a missing row or an error all
            // return an object marked empty; only a found row replaces it.
            def.DV_ParamValue retData = new def.DV_ParamValue();
            int iLang = getLanguage;
            retData.IsNull = true;

            if (id > 0)
            {
                DBConnector.DatabaseQuery q = Query;

                StringBuilder sSQLCommand = new StringBuilder();
                try
                {
                    sSQLCommand.AppendLine("SELECT pv.*, t.Label FROM S005_ParamValue pv");
                    // The join keeps translations in the current language, while label IDs of
                    // 100000 or more match a translation row of any language.
                    sSQLCommand.AppendLine(string.Format("JOIN S000_Translation t ON (t.LabelID=pv.LabelID AND (t.LangID ={0} OR t.LabelID >= 100000))", iLang));
                    // eFilter.LabelID makes id a label ID; every other filter value treats it as
                    // the row ID.
                    if (Filter == def.eFilter.LabelID)
                    {
                        sSQLCommand.AppendLine(string.Format("WHERE pv.LabelID={0}", id));
                    }
                    else
                    {
                        sSQLCommand.AppendLine(string.Format("WHERE pv.ID={0}", id));
                    }

                    DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                    if (r.getNext())
                    {
                        retData = GetParamValue(r);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetParamValue");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sSQLCommand.ToString());
                }
            }
            return retData;
        }

        public def.DV_ParamValue GetParamValue(string PName, string Label)
        {
            // Searches only active values of the named parameter; without a match a
            // default-constructed object is returned, whose IsNull is not set here as it is in
            // GetParamValue(int, eFilter).
            List<def.DV_ParamValue> paramvalues = GetListeParamValue(def.eActive.active, PName);
            foreach (def.DV_ParamValue pv in paramvalues)
            {
                if (pv.Label.Equals(Label, StringComparison.CurrentCultureIgnoreCase))
                {
                    return pv;
                }
            }
            return new def.DV_ParamValue();
        }

        public List<def.DV_ParamValue> GetListeParamValue(def.eActive Active, string PName)
        {
            int iPID = Parameters.GetParameter(PName).ID;
            int iLang = getLanguage;
            List<def.DV_ParamValue> Daten = new List<def.DV_ParamValue>();

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT pv.*, t.Label FROM S005_ParamValue pv");
                sSQLCommand.AppendLine(string.Format("JOIN S000_Translation t ON (t.LabelID=pv.LabelID AND (t.LangID={0} OR t.LabelID >= 100000))", iLang));
                // Active must equal the given state exactly; values of every master are returned,
                // ordered by MasterID and then Sort.
                sSQLCommand.AppendLine(string.Format("WHERE (Active={0}) AND (PID={1})", (int)Active, iPID));
                sSQLCommand.AppendLine("ORDER BY MasterID, Sort");

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                while (r.getNext())
                {
                    Daten.Add(GetParamValue(r));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParamValue");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return Daten;
        }

        public List<def.DV_ParamValue> GetListeParamValue()
        {
            List<def.DV_ParamValue> Daten = new List<def.DV_ParamValue>();
            int iLang = getLanguage;

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT pv.*, t.Label FROM S005_ParamValue pv");
                sSQLCommand.AppendLine(string.Format("JOIN S000_Translation t ON (t.LabelID=pv.LabelID AND (t.LangID={0} OR t.LabelID >= 100000))", iLang));
                // Every value except Unused ones is returned, across all parameters.
                sSQLCommand.AppendLine(string.Format("WHERE (Active<>{0})", (int)def.eActive.Unused));
                sSQLCommand.AppendLine("ORDER BY MasterID, Sort");

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                while (r.getNext())
                {
                    Daten.Add(GetParamValue(r));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParamValue");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return Daten;
        }

        public List<def.DV_ParamValue> GetListeParamValue(List<string> pname)
        {
            // The names become parameter IDs joined into the IN list by SQLListIdToString; no
            // Active filter applies, so Unused values are included, ordered only by PID.
            List<int> pids = Parameters.GetListeParameterIDs(pname);
            int iLang = getLanguage;
            List<def.DV_ParamValue> Daten = new List<def.DV_ParamValue>();

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT pv.*, t.Label FROM S005_ParamValue pv");
                sSQLCommand.AppendLine(string.Format("JOIN S000_Translation t ON (t.LabelID=pv.LabelID AND (t.LangID={0} OR t.LabelID >= 100000))", iLang));
                sSQLCommand.AppendLine(string.Format("WHERE (PID IN ({0}))", OBLEVIO.Tools.tools.SQLListIdToString(pids)));
                sSQLCommand.AppendLine("ORDER BY pv.PID");

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                while (r.getNext())
                {
                    Daten.Add(GetParamValue(r));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParamValue");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return Daten;
        }

        public List<def.DV_ParamValue> GetListeParamValue(def.eActive Active, string PName, int MasterID)
        {
            int iPID = Parameters.GetParameter(PName).ID;
            return GetListeParamValue(Active, iPID, MasterID);
        }

        public List<def.DV_ParamValue> GetListeParamValue(def.eActive Active, int pid, int MasterID)
        {
            List<def.DV_ParamValue> Daten = new List<def.DV_ParamValue>();
            int iLang = getLanguage;

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT pv.*, t.Label FROM S005_ParamValue pv");
                sSQLCommand.AppendLine(string.Format("JOIN S000_Translation t ON (t.LabelID=pv.LabelID AND (t.LangID={0} OR t.LabelID >= 100000))", iLang));
                sSQLCommand.AppendLine(string.Format("WHERE (Active={0}) AND (PID={1})", (int)Active, pid));
                // IFNULL maps a missing MasterID to 0, so MasterID 0 selects values with no master
                // stored, while e.g. MasterID 7 returns only values whose MasterID is 7.
                sSQLCommand.AppendLine(string.Format("AND IFNULL(MasterID, 0)={0}", MasterID));
                sSQLCommand.AppendLine("ORDER BY MasterID, Sort");

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                while (r.getNext())
                {
                    Daten.Add(GetParamValue(r));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParamValue");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return Daten;
        }



        #endregion Abfragen

        #region Update

        public int Update(def.DV_ParamValue obj, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                int iPID = obj.Parameter.ID;
                string date_now = getUTCTimeString(DateTime.UtcNow);
                def.eActive ActiveNew = obj.Active;
                // When the value becomes Unused or inactive, active B004_ShipConfig rows whose
                // Equipment holds this value's ID get Equipment set to NULL first, in the same
                // command text, so they no longer point at it.
                if (ActiveNew == def.eActive.Unused || ActiveNew == def.eActive.inactive)
                {
                    sSQLCommand.AppendLine(string.Format("UPDATE B004_ShipConfig SET Equipment=NULL, EditDZ='{0}'", date_now));
                    sSQLCommand.AppendLine(string.Format("WHERE (Active={0}) AND (Equipment={1});", (int)def.eActive.active, obj.ID));
                }
                // Only LabelID, PID, Active, Sort and EditDZ are written; MasterID and CreateDZ
                // keep their stored values, and PID is read from obj.Parameter, which must be set.
                sSQLCommand.AppendLine("UPDATE S005_ParamValue SET");
                sSQLCommand.AppendLine(string.Format("LabelID={0}, PID={1}, Active={2}, Sort={3}, EditDZ='{4}'",
                    (int)obj.LabelID, iPID, (int)obj.Active, obj.Sort, date_now));
                sSQLCommand.AppendLine(string.Format("WHERE ID={0}", obj.ID));

                // Both statements go out as one command text without bound parameters; the call's
                // result is returned, or -1 after an exception.
                int iResult = q.ExecuteUsingTransaction(sSQLCommand.ToString(), null);
                if (commit)
                {
                    q.Commit();
                }
                return iResult;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        #endregion Update

        /// <summary>
        /// Expects a reader whose row also carries Label from the translation join; the parent
        /// parameter is loaded by a separate Parameters.GetParameter call for each row, and Active
        /// is converted through GetActive.
        /// </summary>
        private def.DV_ParamValue GetParamValue(DBConnector.OBLEVIODatabaseReader q)
        {
            def.DV_ParamValue retData = new def.DV_ParamValue
            {
                IsNull = false,
                ID = q.Field("ID").AsInteger,
                LabelID = (def.eLabelID)q.Field("LabelID").AsInteger,
                Parameter = Parameters.GetParameter(q.Field("PID").AsInteger),
                Master = q.Field("MasterID").AsInteger,
                Sort = q.Field("Sort").AsInteger,
                Label = q.Field("Label").AsString,
                Active = GetActive(q.Field("Active").AsInteger),
                CreateDZ = q.Field("CreateDZ").AsDateTime,
                EditDZ = q.Field("EditDZ").AsDateTime
            };
            return retData;
        }

    }
}
