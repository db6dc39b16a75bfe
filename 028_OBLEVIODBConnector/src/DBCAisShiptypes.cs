/*
 * Reads and updates the AisShiptypes table of ship types, each with an ID, a Description and an
 * Active flag. getAllShiptypes loads every row through getAisShiptype, and updateShiptypeState
 * stores a changed Active flag for one ID. Failures in either method are printed to the console
 * and are not passed on.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static DBAccess.SQLite;
using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCAisShiptypes : DatabaseConnectorBase
    {
        #region Methods

        /// <summary>
        /// Hands the database file name to the base class.
        /// </summary>
        public DBCAisShiptypes(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Konstruktor mit fester QueryInfo
        /// </summary>
        public DBCAisShiptypes(DatabaseQuery query)
            : base(null)
        {
            // No file name reaches the base; the given query is stored in _query.
            this._query = query;
        }

        /// <summary>
        /// Aktualisiert die Auswahl für den angegebenen Datenstatz
        /// </summary>
        /// <param name="value">Neue Auswahl in den Datenwerten</param>
        public void updateShiptypeState(def.DC_Ais_Shiptype value)
        {
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // The flag is written as 1 for true and 0 for false, matching the check in
                // getAisShiptype; only the Active column changes.
                sb.AppendLine(string.Format("UPDATE AisShiptypes SET Active = {0} WHERE ID = {1};", Convert.ToInt32(value.Active), value.ID));
                q.ExecuteAndCommit(sb.ToString());
            }
            catch (Exception ex)
            {
                // After the console output the method returns as if nothing happened; it has no
                // return value that could signal the failure.
                Console.WriteLine("updateShiptypeState");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
        }

        public List<def.DC_Ais_Shiptype> getAllShiptypes()
        {
            List<def.DC_Ais_Shiptype> retValue = new List<def.DC_Ais_Shiptype>();
            DatabaseQuery query = this.Query;
            StringBuilder sqlCommand = new StringBuilder();
            try
            {
                sqlCommand.AppendLine("SELECT * FROM AisShiptypes;");
                OBLEVIODatabaseReader reader = query.getReader(sqlCommand.ToString());
                // An exception while reading keeps the types read so far, so the list may be
                // incomplete; no rows give an empty list.
                while (reader.getNext())
                {
                    retValue.Add(this.getAisShiptype(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getAllShiptypes");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }
            return retValue;
        }

        private def.DC_Ais_Shiptype getAisShiptype(OBLEVIODatabaseReader q)
        {
            // Only a stored 1 counts as active; every other value gives false.
            return new def.DC_Ais_Shiptype()
            {
                ID = q.Field("ID").AsInteger,
                Description = q.Field("Description").AsString,
                Active = q.Field("Active").AsInteger == 1
            };
        }

        #endregion
    }
}
