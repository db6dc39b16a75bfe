/*
 * Stores received NMEA raw sentences in the AisRawData table and reads them back by a window of
 * receive times. Insert writes one sentence with its receive time. The GetListeAisRawdata
 * overloads narrow an end time plus seconds down to a start/end pair, then to an SQL string, and
 * the private string overload runs that string and maps each row through GetRawdata. Times pass
 * through getUTCTimeString with exact accuracy both when written and when filtered, so stored and
 * compared strings share one format. Errors are printed to the console rather than thrown.
 */
using static DBAccess.SQLite;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;
using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCAisRawData : DatabaseConnectorBase
    {
        #region Methods

        public DBCAisRawData(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Konstruktor mit fester QueryInfo
        /// </summary>
        public DBCAisRawData(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Speichert das übergebene Objekt in der Datenbank.
        /// </summary>
        /// <param name="rawData">zu speicherndes Objekt</param>
        public bool Insert(def.DC_NMEARawData rawData)
        {
            // A null object or an empty Rawdata returns false without touching the database.
            if ((rawData != null) && (!string.IsNullOrEmpty(rawData.Rawdata)))
            {
                DatabaseQuery q = this.Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("INSERT INTO AisRawData");
                    sb.AppendLine("(Value, ReceiveDZ)");
                    // INSERT ... SELECT with literal values adds one row; the text goes through
                    // tools.SQLStr and the time through getUTCTimeString before they are placed in
                    // the statement.
                    sb.AppendLine(string.Format("SELECT {0}, '{1}'", tools.SQLStr(rawData.Rawdata), getUTCTimeString(rawData.ReceiveDZ, DatabaseConnectorBase.eTimeAccuracy.exact)));

                    // Success means ExecuteAndCommit reported at least one affected row; an
                    // exception falls through to return false.
                    return q.ExecuteAndCommit(sb.ToString()) > 0;
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Insert");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return false;
        }

        public List<def.DC_NMEARawData> GetListeAisRawdata(DateTime dt, int seconds)
        {
            // The window ends at dt and reaches back the given number of seconds, so dt 12:00:30
            // with seconds 30 gives 12:00:00 to 12:00:30. A negative count puts the start after
            // the end, and BETWEEN then matches nothing.
            DateTime start = dt.AddSeconds(-seconds);
            DateTime ende = dt;

            return GetListeAisRawdata(start, ende);
        }

        public List<def.DC_NMEARawData> GetListeAisRawdata(DateTime start, DateTime ende)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT * FROM AisRawData ");
            // BETWEEN includes both ends of the window; the rows come back newest first.
            sql.AppendLine(string.Format("WHERE [ReceiveDZ] BETWEEN '{0}' AND '{1}'",
                getUTCTimeString(start, eTimeAccuracy.exact), getUTCTimeString(ende, eTimeAccuracy.exact)));
            sql.AppendLine("ORDER BY [ReceiveDZ] DESC;");

            return GetListeAisRawdata(sql.ToString());
        }

        List<def.DC_NMEARawData> GetListeAisRawdata(string sql)
        {
            List<def.DC_NMEARawData> retValue = new List<def.DC_NMEARawData>();

            //Messzeit
            Stopwatch timer = new Stopwatch();
            // Started before the query, so the logged time covers both reading and mapping every
            // row.
            timer.Start();

            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                OBLEVIODatabaseReader reader = q.getReader(sql);

                while (reader.getNext())
                {
                    // Rows read before an exception remain, so a failure can return a partial
                    // list.
                    retValue.Add(this.GetRawdata(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeAisRawdata");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
            finally
            {
                //Messzeit
                timer.Stop();
                // Runs in finally, so the timing line is printed on success and on failure alike.
                Console.WriteLine(string.Format("GetListeAisRawdata:  {0} ms", timer.ElapsedMilliseconds));
            }

            return retValue;
        }

        internal def.DC_NMEARawData GetRawdata(OBLEVIODatabaseReader q)
        {
            // The column Value maps to Rawdata; ID and ReceiveDZ keep their names.
            return new def.DC_NMEARawData()
            {
                ID = q.Field("ID").AsInteger,
                Rawdata = q.Field("Value").AsString,
                ReceiveDZ = q.Field("ReceiveDZ").AsDateTime
            };
        }

        #endregion
    }
}
