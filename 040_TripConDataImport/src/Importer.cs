/*
 * Rebuilds a SQLite database from an exported data folder. import reads "TripConData.xml.gz"
 * through TripConDataSerializer.Decompress2 and copies every exported table into the nested
 * TTable, TTablecolumn and TTableRow classes, turning the text values into database values as it
 * goes. It then creates a temporary database file and hands the tables to
 * createTablesAndInsertValues, which runs createTable, createIndex and insertTableContent for each
 * one. Those methods share the connection in q, which only createDatabase sets, so they must run
 * after it has succeeded. Progress and errors go through LogMessage to the console and to
 * OnTripConDataMessage subscribers.
 */
using static DBAccess.SQLite;
using System;
using System.Collections.Generic;
using System.Text;
using TripConExportSerialisation;

namespace TripConDataImport {

    /// <summary>
    /// Carries one text message to OnTripConDataMessage handlers; LogMessage is the only place that
    /// creates it.
    /// </summary>
    public class TripConDataMessageEventArgs : EventArgs {
        public readonly string Message;

        public TripConDataMessageEventArgs(string msg) {
            Message = msg;
        }
    }

    public class Importer {
        public delegate void TripConDataMessageHandler(object o, TripConDataMessageEventArgs e);

        /// <summary>
        /// Set as soon as the export deserialises to a non-null object, so it is filled even when
        /// creating the database or inserting rows fails afterwards.
        /// </summary>
        public TripConLizenseInformation ImportedLicInf;

        /// <summary>
        /// Path of the temporary SQLite file; null until createDatabase succeeds. It is set before
        /// the inserts run, so a caller can get a path even when import returns false.
        /// </summary>
        string _DatabaseFilename;
        /// <summary>
        /// Query wrapper bound to the database file; createTable, insertTableContent, ExecuteQuery
        /// and createTablesAndInsertValues all dereference it.
        /// </summary>
        DatabaseQuery q;

        public string getDatabaseFilename() {
            return _DatabaseFilename;
        }

        /// <summary>
        /// Raised synchronously by LogMessage on the thread that runs import.
        /// </summary>
        public event TripConDataMessageHandler OnTripConDataMessage;

        /// <summary>
        /// Returns true only when the archive exists and deserialises to a non-null object, the
        /// database is created, at least one table exists, and every table is created and filled; a
        /// missing archive simply returns false.
        /// </summary>
        public bool import(String ImportFolder) {
            bool b = false;
            string s = System.IO.Path.Combine(ImportFolder, "TripConData.xml.gz");
            if (System.IO.File.Exists(s)) {
                TripConDataExport exp = TripConDataSerializer.Decompress2(s);
                if (exp != null) {
                    ImportedLicInf = exp.licinf;
                    List<TTable> tables = new List<TTable>();
                    foreach (TripConTable tct in exp.Tables) {
                        TTable t = new TTable(tct.TableName, tct.Rowcount);
                        foreach (TripConTableRow tctr in tct.Rows) {
                            TTableRow tr = new TTableRow();
                            foreach (TripConTableColumn tcc in tctr.Columns) {
                                // For the table B107_MaxSpeed (name matched case-insensitively)
                                // every column except one named exactly "ID" is forced to TEXT.
                                // The TEXT branch below also skips Base64 decoding for this table,
                                // so its values are stored as exported. This changes the
                                // deserialised object itself.
                                if ((tct.TableName.Equals("B107_MaxSpeed", StringComparison.InvariantCultureIgnoreCase)) && (!tcc.ColumnName.Equals("ID"))) {
                                    tcc.ColumnType = "TEXT";
                                }
                                // The schema is built from the rows: the first row that names a
                                // column fixes its type and autoincrement flag, and later rows
                                // with a different type for the same name are ignored.
                                TTablecolumn tc = new TTablecolumn(tcc.ColumnName, getColType(tcc.ColumnType), tcc.ColumnAutoincrement);
                                if (!t.containsColumn(tc)) {
                                    t.AddColumn(tc);
                                }
                                Object v = null;
                                // Values are only converted when the export declares a row count
                                // above zero; otherwise they stay null, and insertTableContent
                                // skips such tables anyway.
                                if (t.getRowCount() > 0) {
                                    v = tcc.ColumnValue;
                                    switch (tc.ColType) {
                                        // A BLOB value is a file name relative to the import
                                        // folder, and the file holds Base64 text. A name that
                                        // resolves outside the folder gives an empty array. An
                                        // empty or null name leaves the raw value unchanged.
                                        case eColType.BLOB: {
                            if (!String.IsNullOrEmpty(tcc.ColumnValue)) {
                                                    String dfx = System.IO.Path.Combine(ImportFolder, tcc.ColumnValue);
                                                    if (isInsideFolder(ImportFolder, dfx)) {
                                                        v = getBytes(dfx);
                                                    }
                                                    else {
                                                        v = new byte[0];
                                                    }
                                                }
                                            }
                                            break;
                                        // TEXT values are Base64 of UTF-8 text; when decoding
                                        // fails, the raw value is kept.
                                        case eColType.TEXT: {
                                                if (!tct.TableName.Equals("B107_MaxSpeed", StringComparison.InvariantCultureIgnoreCase)) {
                                                    v = getDecodedStringFromBase64(tcc.ColumnValue);
                                                }
                                            }
                                            break;
                                        // INTEGER, REAL, NUMERIC and datetime values go to the
                                        // database as the raw exported string.
                                        default:
                                            break;
                                    }
                                }
                                // When a row repeats a column name, addValue keeps only the first
                                // value.
                                tr.addValue(tcc.ColumnName, v);
                            }
                            t.AddRow(tr);
                        }
                        tables.Add(t);
                    }
                    // Path.GetTempFileName creates an empty, uniquely named file and returns its
                    // path, which becomes the database file.
                    string dbfn = System.IO.Path.GetTempFileName();
                    if (createDatabase(dbfn)) {
                        _DatabaseFilename = dbfn;
                        b = createTablesAndInsertValues(tables);
                    }
                }
            }
            return b;
        }

        /// <summary>
        /// Converts Base64 to a UTF-8 string, e.g. "SGk=" gives "Hi". Invalid input is returned
        /// unchanged, and null is returned as null because the exception is swallowed.
        /// </summary>
        private string getDecodedStringFromBase64(String base64) {
            string s = base64;
            try {
                byte[] plainTextBytes = System.Convert.FromBase64String(base64);
                s = System.Text.Encoding.UTF8.GetString(plainTextBytes);
            }
            catch {
            }
            return s;
        }

        /// <summary>
        /// Resolves both paths to absolute form and checks a case-insensitive prefix. The trailing
        /// separator keeps a folder "C:\imp" from matching "C:\import2\x". With folder "C:\imp" and
        /// value "..\other", the full path "C:\other" fails the test. Path.Combine returns a rooted
        /// value unchanged, so an absolute name is checked as is. Any path exception gives false.
        /// </summary>
        private static bool isInsideFolder(string folder, string path) {
            try {
                string root = System.IO.Path.GetFullPath(String.IsNullOrEmpty(folder) ? "." : folder);
                string sep = System.IO.Path.DirectorySeparatorChar.ToString();
                if (!root.EndsWith(sep)) {
                    root += sep;
                }
                string full = System.IO.Path.GetFullPath(path);
                return full.StartsWith(root, StringComparison.OrdinalIgnoreCase);
            }
            catch {
                return false;
            }
        }

        /// <summary>
        /// Reads the whole file as UTF-8 text and Base64-decodes it; a missing file or invalid
        /// Base64 gives an empty array rather than an exception.
        /// </summary>
        private byte[] getBytes(string filename) {
            byte[] b = new byte[0];
            if (System.IO.File.Exists(filename)) {
                string s;
                using (System.IO.StreamReader sw = new System.IO.StreamReader(filename, System.Text.Encoding.UTF8)) {
                    s = sw.ReadToEnd();
                }
                try {
                    b = System.Convert.FromBase64String(s);
                }
                catch {

                }
            }
            return b;
        }

        /// <summary>
        /// The return value reports whether q is set, not only whether this call created the file.
        /// </summary>
        private bool createDatabase(string filename) {
            if (DBAccess.SQLite.CreateDatabase(filename)) {
                q = new DatabaseQuery(getConnectionStringSQLite(filename));
            }
            return (q != null);
        }
        /// <summary>
        /// Builds a SQLiteConnectionStringBuilder string with the file as Data Source and
        /// Version=3.
        /// </summary>
        private String getConnectionStringSQLite(string filename) {
            System.Data.SQLite.SQLiteConnectionStringBuilder sqliteConnectionStringBuilder;
            sqliteConnectionStringBuilder = new System.Data.SQLite.SQLiteConnectionStringBuilder();
            sqliteConnectionStringBuilder.DataSource = filename;
            sqliteConnectionStringBuilder.Version = 3;
            return sqliteConnectionStringBuilder.ToString();
        }

        /// <summary>
        /// Wraps a name in square brackets and doubles every ']' inside it, so a]b becomes [a]b]].
        /// Null or empty names come back unchanged, without brackets.
        /// </summary>
        private static string quoteIdentifier(string name) {
            if (String.IsNullOrEmpty(name)) {
                return name;
            }
            return "[" + name.Replace("]", "]]") + "]";
        }

        /// <summary>
        /// ForCreate writes these member names straight into CREATE TABLE, so each name except
        /// datetime must be a valid SQLite type name; datetime is written as TEXT.
        /// </summary>
        enum eColType {
            BLOB,
            TEXT,
            INTEGER,
            REAL,
            NUMERIC,
            datetime
        }

        /// <summary>
        /// Matching is case-sensitive: "integer", null or any unknown string maps to TEXT.
        /// </summary>
        private eColType getColType(string value) {
            eColType c = eColType.TEXT;
            switch (value) {
                case "BLOB": c = eColType.BLOB; break;
                case "INTEGER": c = eColType.INTEGER; break;
                case "REAL": c = eColType.REAL; break;
                case "NUMERIC": c = eColType.NUMERIC; break;
                case "datetime": c = eColType.datetime; break;
            }
            return c;
        }

        /// <summary>
        /// An empty list gives false. A failed table sets the result to false but the loop goes on;
        /// insertTableContent is called before "&amp;&amp; b", so it still runs after an earlier
        /// failure. The connection is closed at the end, so q cannot be used after this method
        /// returns.
        /// </summary>
        private bool createTablesAndInsertValues(List<TTable> tables) {
            bool b = tables.Count > 0;
            foreach (TTable t in tables) {
                if (createTable(t)) {
                    b = insertTableContent(t) && b;
                }
                else {
                    b = false;
                }
            }
            q.Commit();
            q.CloseConnection();
            return b;
        }

        class TTable {
            String _Tablename;
            List<TTablecolumn> _Columns = new List<TTablecolumn>();
            int _RowCount;
            List<TTableRow> _Rows = new List<TTableRow>();

            public TTable(String Tablename, int Rowcount) {
                _Tablename = Tablename;
                _RowCount = Rowcount;
            }

            public String Tablename {
                get { return _Tablename; }
            }

            public int getRowCount() {
                return _RowCount;
            }

            public List<TTablecolumn> Columns {
                get { return _Columns; }
            }

            /// <summary>
            /// For ID (INTEGER, autoincrement) and Name (TEXT), the loop builds ", [ID] INTEGER
            /// PRIMARY KEY AUTOINCREMENT\r\n, [Name] TEXT\r\n"; Substring(2) drops the first ", "
            /// and the text is wrapped in "( … )". SQLite accepts AUTOINCREMENT only on an INTEGER
            /// PRIMARY KEY, so a flagged column of another type makes CREATE TABLE fail. With no
            /// columns the result is empty.
            /// </summary>
            public string strColumnsForCreate {
                get {
                    String s = String.Empty;
                    foreach (TTablecolumn c in Columns) {
                        s += ", " + c.ForCreate;
                        if (c.PK) {
                            s += " PRIMARY KEY AUTOINCREMENT";
                        }
                        s += "\r\n";
                    }
                    if (!String.IsNullOrEmpty(s)) {
                        s = "( " + s.Substring(2) + ")";
                    }
                    return s;
                }
            }

            /// <summary>
            /// Quoted column list in parentheses, in schema order, for the INSERT header.
            /// </summary>
            public string strColumnsForInsert {
                get {
                    String s = String.Empty;
                    foreach (TTablecolumn c in Columns) {
                        s += ", " + quoteIdentifier(c.Columnname) + "\r\n";
                    }
                    if (!String.IsNullOrEmpty(s)) {
                        s = "( " + s.Substring(2) + ")";
                    }
                    return s;
                }
            }

            /// <summary>
            /// Same quoted column list as for INSERT, but without parentheses.
            /// </summary>
            public string strColumnsForUpdateSelect {
                get {
                    String s = String.Empty;
                    foreach (TTablecolumn c in Columns) {
                        s += ", " + quoteIdentifier(c.Columnname) + "\r\n";
                    }
                    if (!String.IsNullOrEmpty(s)) {
                        s = s.Substring(2);
                    }
                    return s;
                }
            }

            public string strColumnsForInsertValues {
                get {
                    String s = String.Empty;
                    int i = 0;
                    foreach (TTablecolumn c in Columns) {
                        s += ", @p" + i;
                        i++;
                    }
                    if (!String.IsNullOrEmpty(s)) {
                        s = s.Substring(2);
                    }
                    return s;
                }
            }

            public bool containsColumn(TTablecolumn column) {
                bool b = false;
                if (column != null) {
                    b = containsColumn(column.Columnname);
                }
                return b;
            }

            /// <summary>
            /// Uses ordinal, case-sensitive comparison, so "Name" and "name" become two separate
            /// columns.
            /// </summary>
            public bool containsColumn(String ColumnName) {
                bool b = false;
                foreach (TTablecolumn t in _Columns) {
                    if (t.Columnname.Equals(ColumnName)) {
                        b = true;
                        break;
                    }
                }
                return b;
            }

            /// <summary>
            /// Columns with a null or empty name are not added, but import still stores their
            /// values in the row.
            /// </summary>
            public void AddColumn(TTablecolumn column) {
                if (!String.IsNullOrEmpty(column.Columnname)) {
                    _Columns.Add(column);
                }
            }

            /// <summary>
            /// A row is dropped without any notice when its count of distinct value names differs
            /// from the current column count. For example, a row that also carries an empty-named
            /// value has one value too many.
            /// </summary>
            public void AddRow(TTableRow row) {
                if (row.Columns.Count == _Columns.Count) {
                    _Rows.Add(row);
                }
            }

            public List<List<DatabaseQuery.TParamDetails>> getRows() {
                List<List<DatabaseQuery.TParamDetails>> l = new List<List<DatabaseQuery.TParamDetails>>();
                foreach (TTableRow r in _Rows) {
                    List<DatabaseQuery.TParamDetails> l2 = new List<DatabaseQuery.TParamDetails>();
                    int i = 0;
                    foreach (TTablecolumn c in _Columns) {
                        DatabaseQuery.TParamDetails p = new DatabaseQuery.TParamDetails("@p" + i, r.getValue(c.Columnname));
                        l2.Add(p);
                        i++;
                    }
                    l.Add(l2);
                }
                return l;
            }
        }

        class TTablecolumn {
            String _Columnname;
            eColType _ColType;
            bool _PK;

            public TTablecolumn(String Columnname, eColType coltype, bool pk) {
                _Columnname = Columnname;
                _ColType = coltype;
                _PK = pk;
            }

            public String Columnname {
                get { return _Columnname; }
            }

            public eColType ColType {
                get { return _ColType; }
            }

            public bool PK {
                get { return _PK; }
            }

            /// <summary>
            /// Returns the column name in brackets without quoteIdentifier's escaping; only the
            /// name appears in the result.
            /// </summary>
            public override string ToString() {
                return String.Format("[{0}]", Columnname, ColType);
            }

            /// <summary>
            /// A datetime column named Logged becomes "[Logged] TEXT"; other types keep their enum
            /// name, e.g. "[ID] INTEGER".
            /// </summary>
            public string ForCreate {
                get {
                    eColType c = ColType;
                    if (this.ColType == eColType.datetime) {
                        c = eColType.TEXT;
                    }
                    return String.Format("{0} {1}", quoteIdentifier(Columnname), c);
                }
            }
        }

        /// <summary>
        /// Holds one row's values by column name; the schema itself is kept in TTable.
        /// </summary>
        class TTableRow {
            public readonly Dictionary<String, Object> Columns = new Dictionary<String, Object>();

            public TTableRow() {
            }

            public void addValue(String ColumnName, Object Value) {
                if (!Columns.ContainsKey(ColumnName)) {
                    Columns.Add(ColumnName, Value);
                }
            }

            /// <summary>
            /// A missing column yields String.Empty, not null, so it is inserted as an empty
            /// string.
            /// </summary>
            public Object getValue(String ColumnName) {
                object v = String.Empty;
                if (Columns.ContainsKey(ColumnName)) {
                    v = Columns[ColumnName];
                }
                return v;
            }
        }

        /// <summary>
        /// Creates the table and its index in one step and commits. Any exception, including one
        /// rethrown from ExecuteQuery while creating the index, is logged and gives false, so
        /// createTablesAndInsertValues then skips inserting that table's rows.
        /// </summary>
        private bool createTable(TTable table) {
            bool b = false;
            StringBuilder sb = new StringBuilder();
            try {
                sb.AppendLine("CREATE TABLE " + quoteIdentifier(table.Tablename));
                String cols = table.strColumnsForCreate;
                sb.AppendLine(cols);
                q.ExecuteUsingTransaction(sb.ToString());
                createIndex(table);
                q.Commit();
                b = true;
            }
            catch (Exception e) {
                LogMessage(String.Format("ExecuteQuery {0}: {1}", sb.ToString(), e.ToString()));
            }
            return b;
        }

        /// <summary>
        /// Adds a fixed index for known table names, matched case-sensitively; other tables get
        /// none. The index exists before the rows are inserted, so a duplicate key in a unique
        /// column makes that row's INSERT throw in insertTableContent.
        /// </summary>
        private void createIndex(TTable table) {
            StringBuilder sb = new StringBuilder();
            switch (table.Tablename) {
                case "VTriplog":
                    sb.AppendLine("CREATE UNIQUE INDEX idxLogID1 ON VTriplog(LogId)");
                    break;
                case "VSpeedOverGround":
                    sb.AppendLine("CREATE UNIQUE INDEX index1 ON VSpeedOverGround(LogId)");
                    break;
                case "VSpeedThroughWater":
                    sb.AppendLine("CREATE UNIQUE INDEX index2 ON VSpeedThroughWater(LogId)");
                    break;
                case "VPosition":
                    sb.AppendLine("CREATE UNIQUE INDEX index3 ON VPosition(LogId)");
                    break;
                case "VMagneticCourse":
                    sb.AppendLine("CREATE UNIQUE INDEX index4 ON VMagneticCourse(LogId)");
                    break;
                case "VCourseOverGround":
                    sb.AppendLine("CREATE UNIQUE INDEX index5 ON VCourseOverGround(LogId)");
                    break;
                case "VAirPressure":
                    sb.AppendLine("CREATE UNIQUE INDEX index6 ON VAirPressure(LogId)");
                    break;
                case "VAirTemperature":
                    sb.AppendLine("CREATE UNIQUE INDEX index7 ON VAirTemperature(LogId)");
                    break;
                case "VApparentWind":
                    sb.AppendLine("CREATE UNIQUE INDEX index8 ON VApparentWind(LogId)");
                    break;
                case "VTrueWind":
                    sb.AppendLine("CREATE UNIQUE INDEX index9 ON VTrueWind(LogId)");
                    break;
                case "VWaterDepth":
                    sb.AppendLine("CREATE UNIQUE INDEX index10 ON VWaterDepth(LogId)");
                    break;
                case "VWaterTemperature":
                    sb.AppendLine("CREATE UNIQUE INDEX index11 ON VWaterTemperature(LogId)");
                    break;
                case "VSea":
                    sb.AppendLine("CREATE UNIQUE INDEX index12 ON VSea(LogId)");
                    break;
                case "B100_Log":
                    sb.AppendLine("CREATE INDEX index13 ON B100_Log(Trip)");
                    break;
                case "B105_Trips":
                    sb.AppendLine("CREATE UNIQUE INDEX index14 ON B105_Trips(ID);");
                    break;
                case "B106_Sails":
                    sb.AppendLine("CREATE UNIQUE INDEX index15 ON B106_Sails(ID);");
                    break;
                case "B107_MaxSpeed":
                    sb.AppendLine("CREATE UNIQUE INDEX index16 ON B107_MaxSpeed(ID);");
                    break;
                case "S005_ParamValue":
                    sb.AppendLine("CREATE UNIQUE INDEX index17 ON S005_ParamValue(ID);");
                    break;
                case "S001_Config":
                    sb.AppendLine("CREATE UNIQUE INDEX index18 ON S001_Config(Name);");
                    break;
                case "S000_Translation":
                    sb.AppendLine("CREATE UNIQUE INDEX index19 ON S000_Translation(LangID, LabelID);");
                    break;
                case "B002_Jobs":
                    sb.AppendLine("CREATE INDEX index20 ON B002_Jobs(Member);");
                    break;
                case "B103_Comment":
                    sb.AppendLine("CREATE UNIQUE INDEX index21 ON B103_Comment(LogID);");
                    break;
                case "B104_BinDat":
                    sb.AppendLine("CREATE INDEX index22 ON B104_BinDat(LogID);");
                    break;
                case "B001_Crew":
                    sb.AppendLine("CREATE INDEX index23 ON B001_Crew(Trip);");
                    break;
                case "B003_ShipSails":
                    sb.AppendLine("CREATE INDEX index24 ON B003_ShipSails(SailName);");
                    break;
                case "B004_ShipConfig":
                    sb.AppendLine("CREATE INDEX index25 ON B004_ShipConfig(Equipment);");
                    break;
                case "B005_TripShipConf":
                    sb.AppendLine("CREATE INDEX index26 ON B005_TripShipConf(Trip);");
                    break;
                case "B006_Reservoir":
                    sb.AppendLine("CREATE INDEX index27 ON B006_Reservoir(Ship);");
                    break;
                case "B007_ResTripConf":
                    sb.AppendLine("CREATE INDEX index28 ON B007_ResTripConf(Trip);");
                    break;
                case "B011_ShipEngine":
                    sb.AppendLine("CREATE INDEX index29 ON B011_ShipEngine(Ship);");
                    break;
                case "B102_WFC":
                    sb.AppendLine("CREATE INDEX index30 ON B102_WFC(LogID);");
                    break;
                case "B111_TrackInfo":
                    sb.AppendLine("CREATE INDEX index31 ON B111_TrackInfo(Trip);");
                    break;
                default:
                    break;

            }
            // The builder stays empty when no case matched, so nothing is executed.
            if (sb.Length > 0) {
                ExecuteQuery(sb.ToString());
            }
        }

        private bool insertTableContent(TTable table) {
            bool b = true;
            if (table.getRowCount() > 0) {
                b = false;
                string sql = "INSERT INTO {0} {1}";
                sql = String.Format(sql, quoteIdentifier(table.Tablename), table.strColumnsForInsert);
                String values = "SELECT {0}";
                values = String.Format(values, table.strColumnsForInsertValues);
                StringBuilder sb = new StringBuilder();
                try {
                    sb.AppendLine(sql);
                    sb.AppendLine(values);
                    LogMessage(String.Format("insert data into {0}", table.Tablename));
                    foreach (List<DatabaseQuery.TParamDetails> l in table.getRows()) {
                        q.ExecuteUsingTransaction(sb.ToString(), l);
                    }
                    if (table.Tablename == "B011_ShipEngine") {// B105 table lost
                        // Deletes ship-engine rows whose TripID is greater than the highest
                        // B105_Trips ID. If B105_Trips is empty, MAX returns NULL and nothing is
                        // deleted. If that table has not been created yet, because tables are
                        // processed in export order, the statement throws and the table counts as
                        // failed.
                        string d = "DELETE FROM B011_ShipEngine WHERE TripID > (SELECT MAX(ID) FROM B105_Trips)";
                        q.ExecuteUsingTransaction(d);
                    }
                    b = true;
                }
                catch (Exception e) {
                    LogMessage(String.Format("\nInsertTableContent {0}: {1}", table.Tablename, e.ToString()));
                    LogMessage(sb.ToString());
                }
            }
            return b;
        }

        /// <summary>
        /// Logs the failing SQL and rethrows it wrapped, so callers' catch blocks still see the
        /// failure. The initial -1 is never returned, because every failure throws.
        /// </summary>
        private int ExecuteQuery(string sql) {
            int n = -1;
            try {
                n = q.ExecuteUsingTransaction(sql);
            }
            catch (Exception e) {
                LogMessage(String.Format("ExecuteQuery {0}: {1}", sql, e.ToString()));
                throw new Exception("ExecuteQuery: " + sql, e);
            }
            return n;
        }

        /// <summary>
        /// Writes to the console first, then notifies subscribers if there are any; a handler's
        /// exception reaches whoever called LogMessage.
        /// </summary>
        private void LogMessage(string message) {
            Console.WriteLine(message);
            if (OnTripConDataMessage != null) {
                OnTripConDataMessage(this, new TripConDataMessageEventArgs(message));
            }
        }
    }
}
