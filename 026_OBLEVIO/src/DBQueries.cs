using System;
using System.Collections.Generic;

namespace OBLEVIO {
    /// <summary>
    /// Database access kept behind an interface so callers do not depend on one engine.
    /// </summary>
    public interface IDBQuery {

        IDBReader ExecReader(string sql);

        /// <summary>
        /// Values are passed by name in Parameters rather than joined into the SQL text.
        /// </summary>
        IDBReader ExecReader(string sql, System.Collections.Generic.IDictionary<string, object> Parameters);

        // Similar to above option but with a callback for capturing the resulting object from the asynchronous operation.
        IDBReader ExecReader(string sql, IDictionary<string, object> Parameters, AsyncCallback callback);

		// open Database
		bool Open();

		// execute a query and get back the LastInsertedID / LastInsertedRowID
		int ExecuteIdentity(string sql);

        // execute a Command and return the number of affected Rows
        int Execute(string sql);

        // execute a Command and return the number of affected Rows
        int Execute(string sql, System.Collections.Generic.IDictionary<string, object> Parameters);

        // execute a Command and return the number of affected Rows
        int Execute(string sql, System.Collections.Generic.IDictionary<string, object> Parameters, AsyncCallback callback);
	}

    /// <summary>
    /// Results can be read by row index with getValue, or row by row with getNext and Field.
    /// </summary>
    public interface IDBReader {

        // get Field 
        IDBItem getValue(int row, string columnname);
		// Use only when in row based Mode 
		IDBItem Field(string columnname);

        // check if more Records exist
        bool hasRows();

        // move to next Row
        bool getNext();

        long Count {
            get;
        }
    }

    /// <summary>
    /// One field value with typed views; IsNULL tells a database null from a default value.
    /// </summary>
    public interface IDBItem {
        TypeCode FieldType {
            get;
            set;
        }
        
        string AsString {
            get;
            set;
        }
        
        int AsInteger {
            get;
            set;
        }
        
        float AsSingle {
            get;
            set;
        }
        
        double AsDouble {
            get;
            set;
        }
        
        decimal AsDecimal {
            get;
            set;
        }
        
        DateTime AsDateTime {
            get;
            set;
        }

        byte[] AsByteArray {
            get;
            set;
        }

        bool AsBoolean {
            get;
            set;
        }
         
        bool IsNULL {
            get;
            set;
        }
    }
}
