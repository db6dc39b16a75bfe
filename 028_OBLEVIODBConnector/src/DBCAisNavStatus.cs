/*
 * Reads and updates the AisNavStatus table, whose rows hold an ID, a Description and an Active
 * flag. getAllNavStatus selects every row and maps each one through getAisNavStatus.
 * updateNavStatus writes back only the Active flag of one row, found by its ID. Both work through
 * the base connector's Query and print failures to the console instead of throwing them.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCAisNavStatus : DatabaseConnectorBase
    {
        #region Methods

        /// <summary>
        /// Opens the connector on the given database file through the base class.
        /// </summary>
        public DBCAisNavStatus(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Konstruktor mit fester QueryInfo
        /// </summary>
        public DBCAisNavStatus(DatabaseQuery query)
            : base(null)
        {
            // The base gets no file name; the supplied query object is kept in _query instead.
            this._query = query;
        }

        /// <summary>
        /// Aktualisiert die Auswahl für den angegebenen Datenstatz
        /// </summary>
        /// <param name="value">Neue Auswahl in den Datenwerten</param>
        public void updateNavStatus(def.DC_Ais_NavStatus value)
        {
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Convert.ToInt32 turns the flag into 1 or 0, the same encoding getAisNavStatus
                // reads back; Description stays unchanged.
                sb.AppendLine(string.Format("UPDATE AisNavStatus SET Active = {0} WHERE ID = {1};", Convert.ToInt32(value.Active), value.ID));
                q.ExecuteAndCommit(sb.ToString());
            }
            catch (Exception ex)
            {
                // The statement text is printed and the method returns normally, so a failed
                // update is visible only on the console.
                Console.WriteLine("updateNavStatus");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
        }

        public List<def.DC_Ais_NavStatus> getAllNavStatus()
        {
            List<def.DC_Ais_NavStatus> retValue = new List<def.DC_Ais_NavStatus>();
            DatabaseQuery query = this.Query;
            StringBuilder sqlCommand = new StringBuilder();
            try
            {
                sqlCommand.AppendLine("SELECT * FROM AisNavStatus;");
                OBLEVIODatabaseReader reader = query.getReader(sqlCommand.ToString());
                // Rows added before an exception stay in the list, so a failed read can return a
                // partial list; an empty table gives an empty list.
                while (reader.getNext())
                {
                    retValue.Add(this.getAisNavStatus(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getAllNavStatus");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }
            return retValue;
        }

        private def.DC_Ais_NavStatus getAisNavStatus(OBLEVIODatabaseReader q)
        {
            // Active is true only for a stored 1; 0 or any other number reads as false.
            return new def.DC_Ais_NavStatus()
            {
                ID = q.Field("ID").AsInteger,
                Description = q.Field("Description").AsString,
                Active = q.Field("Active").AsInteger == 1
            };
        }

        #endregion
    }
}
