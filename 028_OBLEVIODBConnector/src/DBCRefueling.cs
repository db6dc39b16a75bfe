/*
 * Stores and reads refueling records in table S015_Refueling. Insert and Delete build SQL text,
 * run it through the DatabaseQuery taken from Query inside a transaction, and commit.
 * GetListeRefueling reads a ship's rows back through the private GetRefueling mapper. Each method
 * catches its own exceptions, writes the method name, message and SQL to the console, and returns
 * a fallback value (-1, or an empty or partial list) instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static OBLEVIO.DBConnector.def;

using static DBAccess.SQLite;

using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCRefueling : DatabaseConnectorBase
    {
        public DBCRefueling(String fn_Database) : base(fn_Database) { }

        /// <summary>
        /// Constructor used for transactions
        /// </summary>
        /// <param name="query"></param>
        public DBCRefueling(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// - Erstellen neuer Betankungs-Informationen
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public Int32 Insert(ref DC_Refueling obj)
        {
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine("INSERT INTO S015_Refueling");
                sbCmd.AppendLine("(ShipID,  EngineID, TimeOfRefuel, Quantity, FullUp, HoursOfMotoring)");
                // Values are formatted into the SQL text: doubles via DblToStr, the time as a
                // quoted UTC string at exact accuracy, and FullUp as 1 or 0 (Convert.ToInt32(true)
                // is 1), which GetRefueling turns back into a bool.
                sbCmd.AppendLine(String.Format(@"SELECT {0}, {1}, '{2}', {3}, {4}, {5}", obj.ShipID, obj.EngineID, getUTCTimeString(obj.TimeOfRefuel, eTimeAccuracy.exact), obj.Quantity.DblToStr(), Convert.ToInt32(obj.FullUp), obj.HoursOfMotoring.DblToStr()));
                
                // The value returned by ExecuteIdentityUsingTransaction is written into obj, which
                // is why obj is passed by ref, and it is also returned; Commit runs only after
                // that call succeeded.
                obj.ID = query.ExecuteIdentityUsingTransaction(sbCmd.ToString());
                query.Commit();
                
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }

            // -1 means building, executing or committing failed; if only Commit threw, obj.ID has
            // already been set.
            return -1;
        }

        /// <summary>
        /// - Liefert eine Liste aller Betankungs-Informationen nach ShipID
        /// </summary>
        /// <param name="shipId"></param>
        /// <returns></returns>
        public List<DC_Refueling> GetListeRefueling(Int32 shipId)
        {
            List<DC_Refueling> liste = new List<DC_Refueling>();
            // Ship IDs of zero or below yield an empty list without touching the database.
            if (shipId > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbCmd = new StringBuilder();
                try
                {
                    sbCmd.AppendLine("SELECT * FROM S015_Refueling");
                    sbCmd.AppendLine(String.Format(@"WHERE ShipID = {0}", shipId));
                    sbCmd.AppendLine("ORDER BY TimeOfRefuel");

                    var reader = query.getReader(sbCmd.ToString());
                    // If reading fails partway through, the catch below leaves the rows read so
                    // far in the returned list.
                    while (reader.getNext())
                    {
                        liste.Add(GetRefueling(reader));
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetListeRefueling");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sbCmd.ToString());
                }
            }

            return liste;
        }

        /// <summary>
        /// - Delete all Refueling with the IDs in the given list.
        /// </summary>
        /// <param name="IDs"></param>
        /// <returns>
        /// -1: SQL Error occured.
        ///  0: Nothing to delete.
        ///  1 or greater: the number of deleted records.
        /// </returns>
        public Int32 Delete(List<Int32> IDs)
        {
            // Null and empty lists are not treated as errors and return 0 before any SQL is built.
            if ((IDs == null) || (IDs.Count == 0))
            {
                return 0; //nothing deleted wich is ok.
            }

            string sqlIDs = string.Empty;
            foreach (var id in IDs)
            {
                sqlIDs += ", " + id.ToString();
            }
            // Each ID was prefixed with ", ", so dropping the first two characters leaves the bare
            // list: [3, 7] builds ", 3, 7" and becomes "3, 7".
            sqlIDs = sqlIDs.Substring(2);

            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine(String.Format(@"DELETE FROM S015_Refueling WHERE ID IN ({0})", sqlIDs));
                var ok = query.ExecuteUsingTransaction(sbCmd.ToString());
                query.Commit();
                // ok is the value ExecuteUsingTransaction returned, passed through unchanged after
                // the commit.
                return ok;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }
            return -1;
        }

        private DC_Refueling GetRefueling(OBLEVIODatabaseReader q)
        {
            // FullUp is true only when the stored integer is exactly 1; Quantity and
            // HoursOfMotoring are read as decimals.
            return new DC_Refueling()
            {
                ID = q.Field("ID").AsInteger,
                ShipID = q.Field("ShipID").AsInteger,
                EngineID = q.Field("EngineID").AsInteger,
                TimeOfRefuel = q.Field("TimeOfRefuel").AsDateTime,
                Quantity = q.Field("Quantity").AsDecimal,
                FullUp = q.Field("FullUp").AsInteger == 1,
                HoursOfMotoring = q.Field("HoursOfMotoring").AsDecimal
            };
        }
    }
}
