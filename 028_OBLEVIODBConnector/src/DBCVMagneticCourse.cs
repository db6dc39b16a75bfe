/*
 * Keeps the magnetic course of a log entry in VMagneticCourse. Insert writes the log id, value and
 * AutoRecord flag as literal SQL inside a transaction. GetMagneticCourse returns the first row for
 * a log id, mapped to a DC_VCourse by the private overload. Errors are printed to the console and
 * surface to the caller as false or null.
 */
using OBLEVIO.Tools;
using static DBAccess.SQLite;
using System;
using System.Data;
using System.Text;

namespace OBLEVIO.DBConnector
{
    public class DBCVMagneticCourse : DatabaseConnectorBase
    {
        public DBCVMagneticCourse(string fn_Database) : base(fn_Database) { }
        public DBCVMagneticCourse(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        /// <summary>
        /// Returns false on a null obj or an exception; obj.LogID changes only once the insert has
        /// gone through.
        /// </summary>
        public bool Insert(int LogID, def.DC_VCourse obj)
        {
            if (obj != null)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("INSERT INTO VMagneticCourse");
                    sb.AppendLine("(LogID, Value, AutoRecord)");
                    // The value is formatted by tools.DblToStr before entering the SQL, and
                    // Convert.ToInt32 turns true or false into 1 or 0.
                    sb.AppendLine(string.Format("select {0}, {1}, {2}"
                        , LogID, tools.DblToStr(obj.Value), Convert.ToInt32(obj.AutoRecord)));
                    // Its identity result is not kept; the link to the log lives in the LogID
                    // column.
                    query.ExecuteIdentityUsingTransaction(sb.ToString());
                    obj.LogID = LogID;
                    return true;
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
        public def.DC_VCourse GetMagneticCourse(int logid)
        {
            def.DC_VCourse obj = null;
            if (logid > 0)
            {
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    sb.AppendLine("SELECT * FROM VMagneticCourse");
                    sb.AppendLine(string.Format("WHERE LogID={0}", logid));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    // A non-positive id, no row and a failed query all return null. Extra rows for
                    // the same log are ignored.
                    if (oReader.getNext())
                    {
                        obj = GetMagneticCourse(oReader);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetMagneticCourse");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return obj;
        }
        private def.DC_VCourse GetMagneticCourse(OBLEVIODatabaseReader q)
        {
            // A stored AutoRecord of 1 maps to true, anything else to false. Value is read as an
            // integer.
            return new def.DC_VCourse()
            {
                LogID = q.Field("LogID").AsInteger
                ,
                Value = q.Field("Value").AsInteger
                ,
                AutoRecord = q.Field("AutoRecord").AsInteger == 1
            };
        }
    }
}
