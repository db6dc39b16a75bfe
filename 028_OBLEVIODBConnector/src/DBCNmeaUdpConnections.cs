/*
 * Manages NMEA UDP listening ports in the NMEA_UDPConnections table, where the port number alone
 * identifies an entry. Insert switches off earlier rows for the same port and then adds the new
 * one as active; Delete clears Active on one row and records EditDZ, leaving the row in place. The
 * list methods return only active rows, ascending by CreateDZ. Errors are written to the console
 * with the SQL that failed and reported as -1 or the rows read before the error.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static OBLEVIO.Tools.tools;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCNmeaUdpConnections : DatabaseConnectorBase
    {
        #region Constructor/Destructor
        /// <summary>
        /// initializes a new instance of the DBCNmeaUdpConnections class
        /// </summary>
        /// <param name="fn_Database">database file name</param>
        public DBCNmeaUdpConnections(string fn_Database) : base(fn_Database)
        { 
        }
        ///<summary>
        /// Initializes the DBCNmeaUdpConnections class
        ///</summary>
        public DBCNmeaUdpConnections(DatabaseQuery query) : base(null)
        {
            // The base is given null as file name; work goes through the query stored in _query.
            _query = query;
        }
        #endregion

        /// <summary>
        /// Saves a new entry for the port and commits immediately.
        /// </summary>
        public int Insert(int port)
        {
            def.DC_NMEA_UDPConnections obj = new def.DC_NMEA_UDPConnections(port);
            return Insert(ref obj, true);
        }
        /// <summary>
        /// Inserts a new item to the UdpConnections table
        /// </summary>
        /// <param name="obj">A DC_NMEA_UDPConnections item to be saved</param>
        public int Insert(ref def.DC_NMEA_UDPConnections obj, bool commit)
        {
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // With only the port to match, any earlier row for port 10110 is switched off when
                // 10110 is inserted again, leaving one active row for it.
                sb.AppendLine("UPDATE NMEA_UDPConnections SET [Active] = " + 0.ToString() + " WHERE [Port] = " + obj.Port + ";");
                sb.AppendLine("INSERT INTO NMEA_UDPConnections");
                sb.AppendLine("([Port], [Description], [Active], [CreateDZ])");
                // No address column exists here; the row stores port, description, Active=1 and
                // the current UTC time.
                sb.AppendLine("SELECT " + obj.Port + ", " + SQLStr(obj.Description) + ", " + 1 + ", '" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                // The new ID is placed in obj.ID and returned to the caller.
                obj.ID = connection.ExecuteIdentityUsingTransaction(sb.ToString());
                // Skipping the commit leaves it to the caller to commit.
                if (commit) connection.Commit();
                return obj.ID;
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("Insert");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // -1 means the insert failed and the error was printed.
            return -1;
        }
        /// <summary>
        /// Deletes a UdpConnection item
        /// </summary>
        /// <param name="id">An ID of the UDPConnection</param>
        public int Delete(int id)
        {
            return Delete(id, true);
        }
        /// <summary>
        /// Deletes a UdpConnection item
        /// </summary>
        /// <param name="id">An ID of the UDPConnection</param>
        public int Delete(int id, bool commit)
        {
            // Zero and negative IDs are rejected with -1 before any SQL is built.
            if (id > 0)
            {
                DatabaseQuery connection = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    // Soft delete: Active becomes 0 and EditDZ gets the current UTC time for the
                    // row with this ID.
                    sb.AppendLine("UPDATE NMEA_UDPConnections SET");
                    sb.AppendLine("Active=" + 0.ToString() + ", EditDZ='" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                    sb.AppendLine("WHERE ID=" + id.ToString());
                    int erg = connection.ExecuteUsingTransaction(sb.ToString());
                    if (commit) connection.Commit();
                    // Passes on the result of ExecuteUsingTransaction.
                    return erg;
                }
                catch (Exception ex)
                {
                    System.Console.WriteLine("Delete");
                    System.Console.WriteLine(ex.Message);
                    System.Console.WriteLine(sb.ToString());
                }
            }
            return -1;
        }

        /// <summary>
        /// Exposes the active entries as IUDPConnection in the same order.
        /// </summary>
        public List<IUDPConnection> getUDPConnections()
        {
            List<IUDPConnection> lst = new List<IUDPConnection>();
            foreach (def.DC_NMEA_UDPConnections o in GetListeUdpConnections())
            {
                lst.Add((IUDPConnection)o);
            }
            return lst;
        }

        /// <summary>
        /// returns a list of UdpConnection items
        /// </summary>
        /// <returns></returns>
        public List<def.DC_NMEA_UDPConnections> GetListeUdpConnections()
        {
            List<def.DC_NMEA_UDPConnections> list = new List<def.DC_NMEA_UDPConnections>();
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Filters to Active=1 and sorts by CreateDZ, oldest first.
                sb.AppendLine("SELECT * FROM NMEA_UDPConnections WHERE Active=" + 1 + "");
                sb.AppendLine("ORDER BY CreateDZ");
                OBLEVIODatabaseReader reader = connection.getReader(sb.ToString()); ;
                while (reader.getNext())
                {
                    list.Add(GetObject(reader));
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("GetListeUdpConnections");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // Any rows read before an error remain in the returned list.
            return list;
        }
        /// <summary>
        /// Copies the columns of the current row into a new item, turning Active into its stored
        /// form with GetActive.
        /// </summary>
        private def.DC_NMEA_UDPConnections GetObject(OBLEVIODatabaseReader q)
        {
            def.DC_NMEA_UDPConnections obj = new def.DC_NMEA_UDPConnections()
            {
                ID = q.Field("ID").AsInteger,
                Port = q.Field("Port").AsInteger,
                Description = q.Field("Description").AsString,
                Active = GetActive(q.Field("Active").AsInteger),
                CreateDZ = q.Field("CreateDZ").AsDateTime,
                EditDZ = q.Field("EditDZ").AsDateTime,
            };
            return obj;
        }

    }

}
