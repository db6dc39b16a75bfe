using System;
using System.Data.SQLite;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;

namespace DBAccess
{
    /// <summary>
    /// This is intended to be an internal OBLEVIO class
    /// </summary>
    public class SQLite
    {
        private string _ConnStr;
        public SQLite(string ConnStr, ref string ErrorMessage)
        {
            _ConnStr = ConnStr;
        }
        public string ConnectionString { get { return _ConnStr; } set { _ConnStr = value; } }

        /// <summary>
        /// Creates a new database (Old data will be deleted if exists)
        /// </summary>
        /// <param name="fn_Database">File and field to be created</param>
        /// <returns></returns>
        public static bool CreateDatabase(string fn_Database)
        {
            bool Return = false;

            try
            {
                // Any existing file at this path is removed first, so its data is lost even if
                // CreateFile then fails.
                if (System.IO.File.Exists(fn_Database)) { System.IO.File.Delete(fn_Database); }
                SQLiteConnection.CreateFile(fn_Database);
                // Success is judged only by the file existing after creation.
                Return = System.IO.File.Exists(fn_Database);
            }
            catch (Exception ex)
            {
                // Exceptions are written to the console and the method returns false, so callers
                // must check the result.
                System.Console.WriteLine($"DBAccess.CreateDatabase():\n{fn_Database}\n{ex.ToString()}");
            }
            return Return;
        }

        /// <summary>
        /// Creates a database interaction object
        /// </summary>
        /// <returns></returns>
        public DatabaseQuery DBQuery()
        {
            // Only the empty string is rejected here. A null connection string still produces a
            // DatabaseQuery, which fails when it opens.
            if (ConnectionString != string.Empty)
            {
                return new DatabaseQuery(_ConnStr);
            }

            return null;
        }

        /// <summary>
        /// Utility class for query/executing query using static SQLite class
        /// </summary>
        public class DatabaseQuery : IDisposable
        {
            private string _ConnStr;
            private SQLiteCommand _Command;
            private SQLiteConnection _Connection;
            private bool disposedValue;

            public DbCommand DbCommand { get { return _Command; } }

            public string getCommandText()
            {
                if (_Command != null)
                {
                    return _Command.CommandText;
                }
                return string.Empty;
            }

            private object lockConnection = new object();
            private object lockCommand = new object();
            public DatabaseQuery(string ConnStr)
            {
                _ConnStr = ConnStr;
            }
            private SQLiteConnection NewSQLConnection()
            {
                return new SQLiteConnection(_ConnStr);
            }
            internal bool OpenConnection()
            {
                // Starting from a closed state means no earlier connection or transaction survives
                // into the new one.
                CloseConnection();
                _Connection = new SQLiteConnection(_ConnStr);
                _Connection.Open();
                return true;
            }
            /// <summary>
            /// Opens a SQL connection.
            /// </summary>
            private bool Open()
            {
                // A connection is only created when none exists or it is closed. An open
                // connection is kept and shared by every call on this object.
                if (_Connection == null || _Connection.State == ConnectionState.Closed)
                {
                    OpenConnection();
                }
                return (_Connection.State == ConnectionState.Open);
            }
            /// <summary>
            /// Obtain a Database reader
            /// </summary>
            /// <param name="sql"></param>
            /// <returns>OBLEVIODatabaseReader</returns>
            public OBLEVIODatabaseReader getReader(string sql)
            {
                return getReader(sql, null);
            }
            /// <summary>
            /// Obtain a Database reader
            /// </summary>
            /// <param name="sql"></param>
            /// <param name="parameters"></param>
            /// <returns>OBLEVIODatabaseReader</returns>
            public OBLEVIODatabaseReader getReader(string sql, IList<TParamDetails> parameters)
            {
                // lockConnection serialises use of the shared connection within this object. Only
                // calls that take it are ordered against each other.
                lock (lockConnection)
                {
                    OBLEVIODatabaseReader Return = null;

                    if (sql != string.Empty)
                    {
                        if (Open())
                        {
                            using (SQLiteCommand oSQL = _Connection.CreateCommand())
                            {
                                oSQL.CommandText = sql;

                                if (parameters != null)
                                {
                                    foreach (TParamDetails detail in parameters)
                                    {
                                        oSQL.Parameters.AddWithValue(detail.getName(), detail.getValue());
                                    }
                                }
                                // The reader loads all rows and closes in its constructor. So the
                                // command can be disposed at the end of the using block without
                                // losing results.
                                Return = new OBLEVIODatabaseReader(oSQL.ExecuteReader(), sql);
                            }
                        }
                    }
                    return Return;
                }
            }

            /// <summary>
            /// Just wrap two statements "query;select(nnn) as IDENTITY"
            /// </summary>
            /// <param name="sql"></param>
            /// <returns></returns>
            public int ExecuteIdentityUsingTransaction(string sql)
            {
                return ExecuteIdentityUsingTransaction(sql, null);
            }

            /// <summary>
            /// Just wrap two statements "query;select(nnn) as IDENTITY"
            /// </summary>
            /// <param name="sql"></param>
            /// <param name="dbParameters"></param>
            /// <returns></returns>
            public int ExecuteIdentityUsingTransaction(string sql, IList<TParamDetails> parameters)
            {
                // ExecuteUsingTransaction takes lockCommand inside this lock, and that lock order
                // must stay the same to avoid deadlock with Commit.
                lock (lockConnection)
                {
                    ExecuteUsingTransaction(sql, parameters);

                    // LastInsertRowId is a long, and the cast keeps only its low 32 bits in an
                    // unchecked context. The id is read inside lockConnection, so another call on
                    // this object that also takes lockConnection cannot run between the insert and
                    // the read.
                    return (int)_Connection.LastInsertRowId;
                }
            }

            /// <summary>
            /// Just wrap two statements "query;select(nnn) as IDENTITY"
            /// </summary>
            /// <param name="sql"></param>
            /// <param name="dbParameters"></param>
            /// <returns></returns>
            public int ExecuteIdentity(string sql)
            {
                ExecuteAndCommit(sql);
                // The id comes from the connection used by ExecuteAndCommit. It is read outside
                // any lock, so another thread's insert on this object may come first.
                return (int)_Connection.LastInsertRowId;
            }

            /// <summary>
            /// Execute sql single shot
            /// </summary>
            /// <param name="sql"></param>
            /// <returns>Affected rows</returns>
            public int ExecuteAndCommit(string sql)
            {
                return ExecuteAndCommit(sql, null);
            }

            /// <summary>
            /// Execute a single-shot sql command
            /// </summary>
            /// <param name="sql">sql query (possibly with named arguments)</param>
            /// <param name="dbParameters">Argument parameters</param>
            /// <returns>Affected rows</returns>
            public int ExecuteAndCommit(string sql, IList<TParamDetails> parameters)
            {
                lock (lockConnection)
                {
                    int Return = 0;
                    // An empty statement returns 0 without opening a connection. A null statement
                    // is not equal to the empty string, so it passes this check.
                    if (sql != string.Empty)
                    {
                        if (Open())
                        {
                            using (SQLiteCommand oSQL = _Connection.CreateCommand())
                            {
                                oSQL.CommandText = sql;
                                if (parameters != null)
                                {
                                    foreach (TParamDetails detail in parameters)
                                    {
                                        oSQL.Parameters.AddWithValue(detail.getName(), detail.getValue());
                                    }
                                }

                                // Each call runs without an explicit transaction, so SQLite
                                // commits the statement on its own.
                                Return = oSQL.ExecuteNonQuery();
                            }
                        }
                    }
                    return Return;
                }
            }

            /// <summary>
            /// Execute SQL commands that are NOT allowed to run concurrently.
            /// </summary>
            /// <param name="sql"></param>
            /// <returns></returns>
            public int ExecuteUsingTransaction(string sql)
            {
                return ExecuteUsingTransaction(sql, null);
            }

            /// <summary>
            /// Execute SQL commands that are NOT allowed to run concurrently.
            /// </summary>
            /// <param name="sql"></param>
            /// <param name="dbParameters"></param>
            /// <returns></returns>
            public int ExecuteUsingTransaction(string sql, IList<TParamDetails> parameters)
            {
                int Return = 0;

                if (sql != string.Empty)
                {
                    if (Open())
                    {
                        lock (lockCommand)
                        {
                            // The command and its transaction are created only on the first call
                            // after a Commit. Later calls reuse the same command, so every
                            // statement joins one transaction until Commit or CloseConnection ends
                            // it.
                            if (_Command == null)
                            {
                                _Command = _Connection.CreateCommand();
                                // The transaction begins on the connection that is open at this
                                // point. Open() must therefore run before this block so that
                                // _Connection is not null.
                                _Command.Transaction = _Connection.BeginTransaction();
                            }
                            _Command.CommandText = sql;
                            _Command.Parameters.Clear();
                            if (parameters != null)
                            {
                                foreach (TParamDetails detail in parameters)
                                {
                                    _Command.Parameters.AddWithValue(detail.getName(), detail.getValue());
                                }
                            }
                            // The result counts only rows changed by this statement, not by
                            // earlier statements in the same transaction.
                            Return = _Command.ExecuteNonQuery();
                        }
                    }
                }
                return Return;
            }

            /// <summary>
            /// This just commits the transaction currently set; this should be called if other queries after ExecuteUsingTransaction() are to be run in the same transcation
            /// </summary>
            public void Commit()
            {
                lock (lockCommand)
                {
                    if (_Command != null)
                    {
                        if (_Command.Transaction != null)
                        {
                            try
                            {
                                // A failed commit releases the transaction and command and is
                                // rethrown to the caller, and the next ExecuteUsingTransaction
                                // starts a new command and a new transaction.
                                _Command.Transaction.Commit();
                            }
                            catch (Exception)
                            {
                                _Command.Transaction.Dispose();
                                _Command.Transaction = null;
                                _Command.Dispose();
                                _Command = null;
                                throw;
                            }
                            // The transaction is disposed and the command is cleared in every
                            // case. This is so a later ExecuteUsingTransaction never reuses a
                            // finished transaction.
                            _Command.Transaction.Dispose();
                        }
                        _Command.Transaction = null;
                        _Command.Dispose();
                        _Command = null;
                    }
                }
            }

            /// <summary>
            /// Undoes the writes since SAVEPOINT name and ends the savepoint; the writes before it
            /// stay pending. After a failed commit no transaction is left, so nothing is undone.
            /// </summary>
            public void RollbackTo(string name)
            {
                if (_Command != null)
                {
                    try { ExecuteUsingTransaction("ROLLBACK TO " + name + "; RELEASE " + name); } catch (Exception) { }
                }
            }

            /// <summary>
            /// Destroy current connection.
            /// </summary>
            public void CloseConnection()
            {
                // Any pending transaction is committed before the connection closes.
                // OpenConnection calls this method, so reopening also commits the open work.
                Commit();
                if (_Connection != null)
                {
                    if (_Connection.State != ConnectionState.Closed)
                    {
                        _Connection.Close();
                    }
                    _Connection.Dispose();
                    _Connection = null;
                }
            }

            // https://learn.microsoft.com/en-us/dotnet/standard/garbage-collection/implementing-dispose
            // Dispose(bool disposing) executes in two distinct scenarios.
            // If disposing equals true, the method has been called directly or indirectly by a user's code. Managed and unmanaged resources can be disposed.
            // If disposing equals false, the method has been called by the runtime from inside the finalizer and you should not reference other objects. Only unmanaged resources can be disposed.
            protected void Dispose(bool disposing)
            {
                if (!disposedValue)
                {
                    if (disposing)
                    {
                        // dispose all managed state (managed objects)
                        if (_Command != null)
                        {
                            // The pending command is disposed without Commit, so its transaction
                            // is not committed here.
                            _Command.Dispose();
                        }
                        if (_Connection != null)
                        {
                            if (_Connection.State != ConnectionState.Closed) { _Connection.Close(); }
                            _Connection.Dispose();
                        }
                    }

                    // The flag is set so that repeated Dispose calls do nothing.
                    disposedValue = true;
                }
            }
            public void Dispose()
            {
                Dispose(disposing: true);
                GC.SuppressFinalize(this);
            }

            public class TParamDetails
            {
                private string _Name;
                private object _Value;
                public TParamDetails(string name, object value)
                {
                    _Name = name;
                    _Value = value;
                }
                public string getName() { return _Name; }
                public object getValue() { return _Value; }
            }
        }
        public class OBLEVIODatabaseReader : IDisposable
        {
            /// <summary>
            /// The index starts before the first row. The first getNext() moves it to row 0, and
            /// Field(name) returns null until then.
            /// </summary>
            private int index = -1;
            private SQLiteDataReader _DataReader;
            private string _sql = string.Empty;
            private bool disposedValue;

            // Object[Row][ColumnName] = Value
            private List<Dictionary<string, DBItem>> resultset = new List<Dictionary<string, DBItem>>();
            public List<Dictionary<string, DBItem>> getResultSet() { return resultset; }

            /// <summary>
            /// Constructor using SQLiteDataReader
            /// </summary>
            /// <param name="dbReader"></param>
            /// <param name="sql"></param>
            public OBLEVIODatabaseReader(SQLiteDataReader dbReader, string sql)
            {
                _sql = sql;
                _DataReader = dbReader;

                if (!_DataReader.IsClosed)
                {
                    while (_DataReader.Read())
                    {
                        Dictionary<string, DBItem> row = new Dictionary<string, DBItem>();
                        // FieldCount is read on each row, and every column becomes a DBItem keyed
                        // by its name.
                        for (int columnindex = 0; columnindex < _DataReader.FieldCount; columnindex++)
                        {
                            string colname = _DataReader.GetName(columnindex);
                            // When a result set has two columns with the same name, for example a
                            // join that selects two "id" columns without aliases, the first is kept.
                            if (!row.ContainsKey(colname)) row.Add(colname, Field(columnindex, colname));
                        }
                        resultset.Add(row);
                    }
                }
                Close();
            }

            /// <summary>
            /// Fast check whether the value is a Date time.
            /// If anything begins with \d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2} it is a datetime value
            /// </summary>
            /// <param name="value"></param>
            /// <returns></returns>
            private bool isDatetime(string value)
            {
                string pattern = @"\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}";
                return (System.Text.RegularExpressions.Regex.Match(value, pattern).Success);
            }

            /// <summary>
            /// Gets a column by row using column name
            /// </summary>
            /// <param name="row"></param>
            /// <param name="columnname"></param>
            /// <returns></returns>
            public DBItem getValue(int row, string columnname)
            {
                // A row outside 0..Count-1, or an unknown column, yields null, not an exception.
                if ((row >= 0) && (row < resultset.Count))
                {
                    Dictionary<string, DBItem> ansSet = (Dictionary<string, DBItem>)resultset[row];
                    if (ansSet.ContainsKey(columnname))
                    {
                        return (DBItem)ansSet[columnname];
                    }
                }
                return null;
            }

            /// <summary>
            /// Tests if there are rows in the memory cached resultset
            /// </summary>
            /// <returns></returns>
            public bool hasRows()
            {
                return (resultset.Count > 0);
            }

            /// <summary>
            /// Trick to behave like a sqliteConn results, pointer is incremeneted everytime
            /// </summary>
            /// <returns></returns>
            public bool getNext()
            {
                // The index keeps growing after the end. Each further call returns false, and
                // there is no way to rewind.
                index++;
                return (index < resultset.Count);
            }

            /// <summary>
            /// Gets a column by row using column name
            /// </summary>
            /// <param name="columnname"></param>
            /// <returns></returns>
            public DBItem Field(string columnname)
            {
                return getValue(this.index, columnname);
            }

            /// <summary>
            /// Utility class to figure out the correct data type holder for this ResultSet
            /// </summary>
            public class DBItem
            {
                /// <summary>
                /// Data Type to distinguish between NULL res
                /// </summary>
                public System.TypeCode FieldType;
                /// Universal data type holder (Field "value" is valid for *one* type, all other type fields not initialised)
                public int AsInteger;
                public double AsDouble;
                public decimal AsDecimal;
                public bool AsBoolean;
                public string AsString = string.Empty;
                public DateTime AsDateTime = new DateTime(1900, 1, 1);
                public byte[] AsByteArray = new byte[0];
                public bool IsNULL = true;
                public DBItem() { }
            }

            /// <param name="FieldIndex"></param>
            /// <param name="columnname"></param>
            /// <returns>DBItem</returns>
            private DBItem Field(int FieldIndex, string columnname)
            {
                DBItem Return = new DBItem();
                // A negative index gives a DBItem with IsNULL true and default holders.
                if (FieldIndex >= 0)
                {
                    Object ao = _DataReader.GetValue(FieldIndex);
                    if (ao != null)
                    {
                        // DBNull leaves IsNULL true and all holders at their defaults: 0, false,
                        // the empty string, 1900-01-01 and an empty byte array.
                        if (!ao.Equals(DBNull.Value))
                        {
                            Return.IsNULL = false;
                            if (ao is string)
                            {
                                // Text values fill AsString and, when the pattern matches,
                                // AsDateTime. The numeric holders stay 0.
                                string s = ao.ToString();
                                Return.AsString = s;
                                // The pattern may match anywhere in the text, not only at the
                                // start. When TryParse fails, AsDateTime is set to
                                // DateTime.MinValue and not left at the 1900-01-01 default. When
                                // the pattern does not match, AsDateTime keeps 1900-01-01.
                                if (this.isDatetime(s)) { DateTime.TryParse(s, null, System.Globalization.DateTimeStyles.RoundtripKind, out Return.AsDateTime); }
                            }
                            else if (ao is byte[])
                            {
                                // The byte array is stored as returned by the reader. AsString
                                // stays empty.
                                Return.AsByteArray = (byte[])ao;
                            }
                            else
                            {
                                // Every numeric holder is filled from the same value. Any nonzero
                                // number gives AsBoolean true.
                                Return.AsBoolean = Convert.ToBoolean(ao);
                                Return.AsDecimal = Convert.ToDecimal(ao);
                                Return.AsDouble = Convert.ToDouble(ao);
                                // Convert.ToInt32 rounds to even, so 2.5 gives 2 and 3.5 gives 4.
                                // A value outside the int range, such as a large 64-bit integer,
                                // throws OverflowException and stops the whole load.
                                Return.AsInteger = Convert.ToInt32(ao);
                                Return.AsString = ao.ToString();
                            }
                        }
                    }
                    return Return;
                }
                return new DBItem();
            }
            void Close()
            {
                if (_DataReader != null)
                {
                    // Close is safe to call more than once because the reader is set to null after
                    // it closes.
                    if (!_DataReader.IsClosed) { _DataReader.Close(); }
                    _DataReader = null;
                }
            }
            // https://learn.microsoft.com/en-us/dotnet/standard/garbage-collection/implementing-dispose
            // Dispose(bool disposing) executes in two distinct scenarios.
            // If disposing equals true, the method has been called directly or indirectly by a user's code. Managed and unmanaged resources can be disposed.
            // If disposing equals false, the method has been called by the runtime from inside the finalizer and you should not reference other objects. Only unmanaged resources can be disposed.
            protected void Dispose(bool disposing)
            {
                // The reader is normally already closed by the constructor, so this usually only
                // sets the flag.
                if (!disposedValue) {if (disposing && _DataReader != null && !_DataReader.IsClosed) { _DataReader.Close(); }}
                disposedValue = true;
            }
            public void Dispose()
            {
                Dispose(disposing: true);
                GC.SuppressFinalize(this);
            }

        }
    }
}
