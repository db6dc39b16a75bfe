/*
 * Stores and reads translation labels in the S000_Translation table for the current language
 * (getLanguage). Insert asks getNextAvailableLabelId for a fresh id, inserts the row and registers
 * the label with converter. It commits only when asked. getListeTranslations returns the current
 * language's rows plus every row with LabelID of 100000 or more. Errors are printed to the console
 * with the SQL text rather than thrown, so callers see -1 or a partial or empty list.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCTranslation : DatabaseConnectorBase
    {
        public DBCTranslation(string fn_Database)
            : base(fn_Database)
        {

        }

        /// <summary>
        /// Passes no database file name to the base and keeps the given DatabaseQuery in _query
        /// instead.
        /// </summary>
        public DBCTranslation(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns the new LabelID, or -1 when no row was inserted or an exception was caught; with
        /// commit false the transaction is left open for the caller to commit.
        /// </summary>
        public int Insert(string label, bool commit)
        {
            int iLabelID = -1;
            int iLangID = getLanguage;

            DatabaseQuery dbQuery = Query;
            StringBuilder _Builder = new StringBuilder();

            try
            {
                List<DatabaseQuery.TParamDetails> pd = new List<DatabaseQuery.TParamDetails>();

                // The id is taken before the insert. If the highest existing LabelID is 100004
                // this gives 100005; if it is 57 it gives 100000.
                int nextLabelId = getNextAvailableLabelId();

                _Builder.AppendLine("INSERT INTO S000_Translation (LangID, LabelID, Label)");
                _Builder.AppendLine("SELECT @LangID, @LabelID, @Name");
                
                pd.Add(getParam("@LangID", iLangID));
                pd.Add(getParam("@LabelID", nextLabelId));
                pd.Add(getParam("@Name", label));

                if (dbQuery.ExecuteUsingTransaction(_Builder.ToString(), pd) >  0 )
                {
                    //returns the LabelId of the item inserted
                    iLabelID = nextLabelId;

                    // The label is added to converter only after the insert reports at least one
                    // affected row.
                    converter.addTranslation(label, (def.eLabelID)nextLabelId);
                }
                // Inside the try, so after an exception no commit happens even when commit is
                // true.
                if (commit) dbQuery.Commit();
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("Insert");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(_Builder.ToString());
            }

            return iLabelID;
        }

        public List<def.DV_Translation> getListeTranslations()
        {
            List<def.DV_Translation> retVal = new List<def.DV_Translation>();

            int iLangID = getLanguage;

            DatabaseQuery dbQuery = Query;
            StringBuilder _Builder = new StringBuilder();

            try
            {

                _Builder.AppendLine("SELECT * FROM S000_Translation");
                // iLangID is an int, so formatting it into the SQL text yields only a number.
                _Builder.AppendLine(string.Format("WHERE LangID={0} OR LabelID >= 100000", iLangID));

                OBLEVIODatabaseReader reader = dbQuery.getReader(_Builder.ToString());
                while (reader.getNext())
                {
                    def.DV_Translation trans;
                    trans = new def.DV_Translation();

                    trans.LabelID = reader.Field("LabelID").AsInteger;
                    trans.Label = reader.Field("Label").AsString;

                    retVal.Add(trans);
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("getListeTranslations");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(_Builder.ToString());
            }

            return retVal;
        }

        #region Utilitaires
        internal int getNextAvailableLabelId()
        {
            DatabaseQuery dbQuery = Query;
            StringBuilder _Builder = new StringBuilder();

            try
            {
                _Builder.AppendLine("SELECT MAX(LabelID) + 1  NewLabelId FROM S000_Translation");

                OBLEVIODatabaseReader reader = dbQuery.getReader(_Builder.ToString());
                if (reader.getNext())
                {
                    // returns the greater value between the next id and the minimum user label id
                    return Math.Max(reader.Field("NewLabelId").AsInteger, 100000);
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("getNextAvailableLabelId");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(_Builder.ToString());
            }

            // Reached when the reader returns no row or the query throws.
            return -1;
        }
        #endregion
    }
}
