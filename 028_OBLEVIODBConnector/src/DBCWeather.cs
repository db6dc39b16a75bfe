/*
 * Stores, lists and deactivates weather products in table B109_Weather, each holding either text
 * or binary image data. Insert first asks WeatherAlreadyExists whether an active row with the same
 * file name and creation time exists, then writes the row with its payload bound as the @Value
 * parameter. Deletion only sets Active to 0, and the list queries and the duplicate check filter
 * on Active = 1. Both time-window queries reach 12 hours before FromDZ and use the current UTC
 * time as the end when start and end are equal; GetWeatherByDZ also joins trips and their
 * translated territory labels. Each method catches its own errors, writes them to the console and
 * returns -1, false, null or a partial list.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

using static OBLEVIO.DBConnector.def;

using static DBAccess.SQLite;

using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCWeather : DatabaseConnectorBase
    {
        public DBCWeather(String fn_Database) : base(fn_Database) { }

        /// <summary>
        /// Constructor used for transactions
        /// </summary>
        /// <param name="query"></param>
        public DBCWeather(DatabaseQuery query) : base(null)
        {
            // Insert's commit parameter lets a caller using this constructor keep several inserts
            // in one transaction and commit them later.
            _query = query;
        }

        /// <summary>
        /// - Wetterdaten eintragen
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="commit">if commit then use new transaction and commit, otherwise use existing transaction</param>
        /// <returns></returns>
        public Int32 Insert(ref DC_Weather obj, bool commit)
        {
            // -2 marks a duplicate, distinct from -1 for an error; if the check itself fails it
            // answers false, so the insert still runs.
            if (WeatherAlreadyExists(obj))
            {
                return -2;
            }
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine("INSERT INTO B109_Weather");
                var valuePlaceholder = "@Value";
                // Text payloads go to the TextValue column and every other type to Value; the
                // column list here and the parameter below must take the same branch.
                if (obj.ValueType == eWeatherValueType.txt)
                {
                    sbCmd.AppendLine("(Comment, ValueType, TextValue, ReportDZ, Filename, CreateDZ, Active)");
                }
                else
                {
                    sbCmd.AppendLine("(Comment, ValueType, Value, ReportDZ, Filename, CreateDZ, Active)");
                }
                // Only the payload is bound through @Value; the other values are inlined, with
                // strings quoted via tools.SQLStr and both times converted to UTC and formatted at
                // exact accuracy, the same string WeatherAlreadyExists compares CreateDZ against.
                // New rows are always active.
                sbCmd.AppendLine(String.Format(@"SELECT {0}, {1}, {2}, {3}, {4}, {5}, {6}",
                                               tools.SQLStr(obj.Comment),
                                               (int)obj.ValueType,
                                               valuePlaceholder,
                                               tools.SQLStr(getUTCTimeString(obj.ReportDZ.ToUniversalTime(), eTimeAccuracy.exact)),
                                               tools.SQLStr(obj.Filename),
                                               tools.SQLStr(getUTCTimeString(obj.CreateDZ.ToUniversalTime(), eTimeAccuracy.exact)),
                                               1));
                var paramList = new List<DatabaseQuery.TParamDetails>();
                if (obj.ValueType == eWeatherValueType.txt)
                {
                    paramList.Add(getParam(valuePlaceholder, obj.ValueTxt));
                }
                else
                {
                    // Non-text types send the ValueImage content as a byte array obtained via
                    // ToArray.
                    paramList.Add(getParam(valuePlaceholder, obj.ValueImage.ToArray()));
                }
                obj.ID = query.ExecuteIdentityUsingTransaction(sbCmd.ToString(), paramList);
                // With commit false, the row stays in the open transaction and the caller must
                // commit; obj.ID is set either way.
                if (commit == true)
                {
                    query.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }

            return -1;
        }

        /// <summary>
        /// - Liefert eine Liste der Wetterdaten, mit einem Zeitfenster von 12 Stunden bevor der Törn begann.
        /// </summary>
        /// <param name="FromDZ">Beginn des Zeitfensters</param>
        /// <param name="ToDZ">Ende des Zeitfensters</param>
        /// <returns></returns>
        public List<DC_Weather> GetWeatherByDZ(DateTime FromDZ, DateTime ToDZ)
        {
            if (getUTCTimeString(FromDZ, eTimeAccuracy.floor).Equals(getUTCTimeString(ToDZ, eTimeAccuracy.floor)))
            { // Törns ohne Beendigungsdatum können nicht verglichen werden, deshalb wird das aktuelle Datum verwendet.
                ToDZ = DateTime.UtcNow;
            }

            List<DC_Weather> liste = new List<DC_Weather>();
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                // The trip columns come from the join, so a weather row appears once for each trip
                // whose window contains it. A missing start location falls back to a translated
                // label in the current language, and a missing destination or territory becomes an
                // empty string.
                sbCmd.AppendLine(string.Format(@"SELECT w.TextValue, w.Filename, w.CreateDZ, w.ID, w.ReportDZ, w.ValueType, w.Comment, IFNULL(tRevier.Label, '') AS Trip_Revier, IFNULL(t.FromLocation, (SELECT Label FROM S000_Translation WHERE LabelID=57582 AND LangID={0})) AS Trip_Startort, IFNULL(t.ToLocation, '') AS Trip_Zielort, t.FromDZ Trip_FromDZ, t.ToDZ Trip_ToDZ ", getLanguage));
                sbCmd.AppendLine("FROM B109_Weather w ");
                sbCmd.AppendLine("JOIN B105_Trips t ");
                // A trip's window starts 12 hours before its FromDZ: strftime with the modifier
                // '-12:00:00.000' shifts the time back, so a trip from 08:00 to 18:00 matches
                // reports from 20:00 the day before up to 18:00.
                sbCmd.AppendLine("ON (w.ReportDZ BETWEEN strftime('%Y-%m-%dT%H:%M:%f', t.FromDZ ,'-12:00:00.000') AND t.ToDZ) ");
                sbCmd.AppendLine("JOIN S005_ParamValue	pvRevier ");
                sbCmd.AppendLine("ON (pvRevier.ID = t.Territory) ");
                sbCmd.AppendLine("JOIN S000_Translation tRevier ");
                // Labels with an ID of 100000 or higher match in any language; lower IDs must
                // match the language from getLanguage.
                sbCmd.AppendLine(string.Format("ON (tRevier.LabelID = pvRevier.LabelID AND ((tRevier.LabelID>=100000)OR(tRevier.LabelID<100000 AND tRevier.LangID={0}))) ", getLanguage));
                // The outer filter runs from FromDZ minus 12 hours, rounded down, to ToDZ, rounded
                // up; for example, FromDZ 10:00 gives a lower bound of 22:00 on the previous day.
                sbCmd.AppendLine(String.Format("WHERE w.ReportDZ >= '{0}' AND ReportDZ <= '{1}' ", getUTCTimeString(FromDZ.AddHours(-12), eTimeAccuracy.floor), getUTCTimeString(ToDZ, eTimeAccuracy.ceil)));
                sbCmd.AppendLine("AND w.Active = 1 ");
                sbCmd.AppendLine("ORDER BY w.ReportDZ");

                var reader = query.getReader(sbCmd.ToString());
                while (reader.getNext())
                {
                    // This resolves to the private overload that takes a reader and maps the
                    // joined row.
                    liste.Add(GetWeatherByDZ(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetWeatherByDZ");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }
            return liste;
        }

        /// <summary>
        /// Maps rows of the joined query above. Types 2 and 3 get only their type, because that
        /// query selects no Value column, and the trip columns fill Revier, Startort and ZielOrt.
        /// </summary>
        private DC_Weather GetWeatherByDZ(OBLEVIODatabaseReader q)
        {
            DC_Weather wett = new DC_Weather();
            wett.ID = q.Field("ID").AsInteger;
            wett.ReportDZ = q.Field("ReportDZ").AsDateTime;
            switch (q.Field("ValueType").AsInteger)
            {
                case 1:
                    wett.ValueType = eWeatherValueType.txt;
                    wett.ValueTxt = q.Field("TextValue").AsString;
                    break;
                case 2:
                case 3:
                    wett.ValueType = eWeatherValueType.image;
                    break;
                default:
                    wett.ValueType = eWeatherValueType.unknown;
                    break;
            }
            wett.Comment = q.Field("Comment").AsString;

            // Trip related data
            wett.Revier = q.Field("Trip_Revier").AsString;
            wett.Startort = q.Field("Trip_Startort").AsString;
            wett.ZielOrt = q.Field("Trip_Zielort").AsString;

            return wett;
        }

        /// <summary>
        /// - Wetterdaten mit der angegebenen ID löschen.
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public Int32 Delete(Int32 id)
        {
            // IDs of zero or below return -1, the same as an error.
            if (id > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sbCmd = new StringBuilder();
                try
                {
                    // Soft delete: the row stays, but Active=0 hides it from the list queries and
                    // from the duplicate check, so the same file can be inserted again;
                    // GetWeather(id) does not filter on Active and still finds it.
                    sbCmd.AppendLine(string.Format("UPDATE B109_Weather SET Active={0} WHERE ID={1}", 0, id));
                    return query.ExecuteUsingTransaction(sbCmd.ToString());
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Delete");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sbCmd.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// - Prüft ob ein Wetterobjekt mit zugehörigem Dateinamen und Erstelldatum schon existiert.
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        private bool WeatherAlreadyExists(DC_Weather obj)
        {
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                // COUNT yields a single row, so getNext normally succeeds and the count decides
                // the answer.
                sbCmd.AppendLine("SELECT COUNT(ID) Anz FROM B109_Weather");
                // This check compares the stored CreateDZ against the creation time of the object.
                sbCmd.AppendLine(string.Format("WHERE Active={0} AND Filename = {1} AND CreateDZ = '{2}'",
                                               1,
                                               tools.SQLStr(obj.Filename),
                                               getUTCTimeString(obj.CreateDZ.ToUniversalTime(), eTimeAccuracy.exact)));

                var reader = query.getReader(sbCmd.ToString());
                if (reader.getNext())
                {
                    return reader.Field("Anz").AsInteger > 0;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("WeatherAlreadyExists");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }

            // Reached only when the query fails or returns no row.
            return false;
        }

        /// <summary>
        /// - Liefert ein Wetterprodukt mit der angegebenen ID
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public DC_Weather GetWeather(Int32 id)
        {
            // Stays null when no row has this ID or reading fails.
            DC_Weather fuel = null;
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine("SELECT * FROM B109_Weather");
                sbCmd.AppendLine(String.Format(@"WHERE ID={0}", id));

                var reader = query.getReader(sbCmd.ToString());
                if (reader.getNext())
                {
                    fuel = GetWeather(reader);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetWeather");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }
            return fuel;
        }

        /// <summary>
        /// - Alle aktiven Wetterprodukte laden
        /// </summary>
        /// <returns></returns>
        public List<DC_Weather> GetListeWeather()
        {
            List<DC_Weather> liste = new List<DC_Weather>();
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine("SELECT * FROM B109_Weather");
                // Unlike the window query, no ORDER BY is given, so row order is left to SQLite.
                sbCmd.AppendLine(string.Format("WHERE Active={0}", 1));

                var reader = query.getReader(sbCmd.ToString());
                while (reader.getNext())
                {
                    liste.Add(GetWeather(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeWeather");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }

            return liste;
        }

        /// <summary>
        /// - Alle aktiven Wetterprodukte in ein Zeitfenster laden. Das Zeitfenster wird vom
        ///   Beginn des Törns um 12 Stunden nach vorne verschoben um zum Törn passende
        ///   Wetterdaten aus dem Zeitfenster zu bekommen.
        /// </summary>
        /// <param name="FromDZ"></param>
        /// <param name="ToDZ"></param>
        /// <returns></returns>
        public List<DC_Weather> GetListeWeather(DateTime FromDZ, DateTime ToDZ)
        {
            // Same rule as GetWeatherByDZ: bounds that are equal at floor accuracy make the window
            // end at the current UTC time.
            if (getUTCTimeString(FromDZ, eTimeAccuracy.floor).Equals(getUTCTimeString(ToDZ, eTimeAccuracy.floor)))
            { // Törns ohne Beendigungsdatum können nicht verglichen werden, deshalb wird das aktuelle Datum verwendet.
                ToDZ = DateTime.UtcNow;
            }
            
            List<DC_Weather> liste = new List<DC_Weather>();
            DatabaseQuery query = Query;
            StringBuilder sbCmd = new StringBuilder();
            try
            {
                sbCmd.AppendLine("SELECT * FROM B109_Weather");
                // BETWEEN includes both bounds. Without the trip join, each active weather row in
                // the window appears exactly once.
                sbCmd.AppendLine(String.Format(@"WHERE Active={0} AND ReportDZ BETWEEN '{1}' AND '{2}'", 1, getUTCTimeString(FromDZ.AddHours(-12), eTimeAccuracy.floor), getUTCTimeString(ToDZ, eTimeAccuracy.ceil)));
                sbCmd.AppendLine("ORDER BY ReportDZ");

                var reader = query.getReader(sbCmd.ToString());
                while (reader.getNext())
                {
                    liste.Add(GetWeather(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeWeather");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbCmd.ToString());
            }

            return liste;
        }

        /// <summary>
        /// wird immer nur innerhalb des bestehenden try-catch aufgerufen - daher kein eigenes
        /// </summary>
        /// <param name="q"></param>
        /// <returns></returns>
        private DC_Weather GetWeather(OBLEVIODatabaseReader q)
        {
            DC_Weather wett = new DC_Weather();
            wett.ID = q.Field("ID").AsInteger;
            wett.Comment = q.Field("Comment").AsString;
            // Types 2, 3, 4 and 9 load the Value bytes into a MemoryStream and decode them with
            // tools.GetImageFromStream; an exception from decoding leaves this method and ends the
            // caller's read loop.
            switch (q.Field("ValueType").AsInteger)
            {
                case 1:
                    wett.ValueType = eWeatherValueType.txt;
                    wett.ValueTxt = q.Field("TextValue").AsString;
                    break;
                case 2:
                    wett.ValueType = eWeatherValueType.image;
                    wett.ValueImage = new MemoryStream(q.Field("Value").AsByteArray);
                    wett.Image = tools.GetImageFromStream(wett.ValueImage);
                    break;
                case 3:
                    wett.ValueType = eWeatherValueType.opg;
                    wett.ValueImage = new MemoryStream(q.Field("Value").AsByteArray);
                    wett.Image = tools.GetImageFromStream(wett.ValueImage);
                    break;
                case 4:
                    wett.ValueType = eWeatherValueType.url;
                    wett.ValueImage = new MemoryStream(q.Field("Value").AsByteArray);
                    wett.Image = tools.GetImageFromStream(wett.ValueImage);
                    break;
                case 9:
                    wett.ValueImage = new MemoryStream(q.Field("Value").AsByteArray);
                    wett.Image = tools.GetImageFromStream(wett.ValueImage);
                    break;
                default:
                    wett.ValueType = eWeatherValueType.unknown;
                    break;
            }
            // Filename and CreateDZ are read here, unlike in the trip mapper above, so objects
            // from this path carry the fields WeatherAlreadyExists compares.
            wett.ReportDZ = q.Field("ReportDZ").AsDateTime;
            wett.Filename = q.Field("Filename").AsString;
            wett.CreateDZ = q.Field("CreateDZ").AsDateTime;

            return wett;
        }
    }
}
