/*
 * Reads the parameter table S004_Parameters and turns its rows into DV_Parameter objects through a
 * single private row mapper. The public lookups, for the full list, for IDs by name and for one
 * parameter by name or by ID, each build SQL text, open a reader on Query and pass each row to
 * that mapper. Any exception is caught and printed to the console along with the SQL text, and the
 * caller gets whatever was built so far rather than an error.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using System.Text;
using static OBLEVIO.DBConnector.def;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCParameters : DatabaseConnectorBase
    {
        public DBCParameters(string fn_Database) : base(fn_Database) { }

        /// <summary>
        /// Builds the connector around an existing query; the base constructor is given no file
        /// name.
        /// </summary>
        public DBCParameters(DatabaseQuery query) : base(null)
        {
            // Stores the supplied query in the inherited _query field.
            this._query = query;
        }


        public List<DV_Parameter> GetListeParameters()
        {
            var li = new List<DV_Parameter>();

            var q = Query;
            StringBuilder sqlCommand = new StringBuilder();

            try
            {

                sqlCommand.AppendLine("SELECT * FROM S004_Parameters ORDER BY PName");

                OBLEVIODatabaseReader reader = q.getReader(sqlCommand.ToString());
                // If a row fails to map, the catch ends the loop and the rows already added are
                // still returned.
                while (reader.getNext())
                {
                    li.Add(GetParameter(reader));

                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParameters");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }

            return li;
        }



        public List<int> GetListeParameterIDs(List<string> pname)
        {
            var li = new List<int>();

            var q = Query;
            StringBuilder sqlCommand = new StringBuilder();

            try
            {

                // The IDs come back sorted by PName, not in the order of the input list, and names
                // with no matching row are simply left out.
                sqlCommand.AppendLine($"SELECT ID FROM S004_Parameters WHERE PName IN ({OBLEVIO.Tools.tools.SQLListToString(pname)}) ORDER BY PName");

                OBLEVIODatabaseReader reader = q.getReader(sqlCommand.ToString());
                while (reader.getNext())
                {
                    li.Add(reader.Field("ID").AsInteger);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeParameterIDs");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }

            return li;
        }

        public DV_Parameter GetParameter(string name)
        {
            DV_Parameter par = new DV_Parameter();

            var q = Query;
            StringBuilder sqlCommand = new StringBuilder();

            try
            {

                // The name goes through SQLStr before being placed in the SQL text.
                sqlCommand.AppendLine($"SELECT * FROM S004_Parameters WHERE PName={OBLEVIO.Tools.tools.SQLStr(name)}");

                OBLEVIODatabaseReader reader = q.getReader(sqlCommand.ToString());
                // Only the first matching row is read; with no match, the freshly constructed
                // DV_Parameter is returned.
                if (reader.getNext())
                {
                    par = GetParameter(reader);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetParameter");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }

            return par;
        }


        public DV_Parameter GetParameter(int id)
        {
            DV_Parameter par = new DV_Parameter();

            var q = Query;
            StringBuilder sqlCommand = new StringBuilder();

            try
            {
                sqlCommand.AppendLine($"SELECT * FROM S004_Parameters WHERE ID={id}");

                OBLEVIODatabaseReader reader = q.getReader(sqlCommand.ToString());
                if (reader.getNext())
                {
                    par = GetParameter(reader);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetParameter");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sqlCommand.ToString());
            }

            return par;
        }


        /// <summary>
        /// Reads the five columns by name from the reader's current row; a missing column or failed
        /// conversion throws into the calling method's catch.
        /// </summary>
        private DV_Parameter GetParameter(OBLEVIODatabaseReader q)
        {

            var par = new DV_Parameter()
            {
                ID = q.Field("ID").AsInteger,
                PName = q.Field("PName").AsString,
                Comment = q.Field("Comment").AsString,
                MaxLen = q.Field("MaxLen").AsInteger,
                CreateDZ = q.Field("CreateDZ").AsDateTime,
            };

            return par;

        }
    }
}
