/*
 * Keeps NMEA TCP endpoints in the NMEA_TCPConnections table, where an endpoint is the pair of IP
 * address and port. Rows are never removed: Insert switches off earlier rows for the same pair
 * before adding the new one as active, and Delete clears Active for one ID and stamps EditDZ. The
 * read methods return only active rows, oldest CreateDZ first. Failures are printed to the console
 * together with the SQL text and turned into -1 or a possibly partial list.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static OBLEVIO.Tools.tools;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCNmeaTcpConnections : DatabaseConnectorBase
    {
        #region Constructor/Destructor
        /// <summary>
        /// initializes a new instance of the DBCNmeaTcpConnections class
        /// </summary>
        /// <param name="fn_Database">database file name</param>
        public DBCNmeaTcpConnections(string fn_Database) : base(fn_Database)
        { 
        }
        ///<summary>
        /// Initializes the DBCNmeaTcpConnections class
        ///</summary>
        public DBCNmeaTcpConnections(DatabaseQuery query) : base(null)
        {
            // No file name reaches the base; the given query is kept in _query instead.
            _query = query;
        }
        #endregion

        /// <summary>
        /// Creates an item for the address and port and saves it with an immediate commit.
        /// </summary>
        public int Insert(string ipaddress, int port)
        {
            def.DC_NMEA_TCPConnections obj = new def.DC_NMEA_TCPConnections(ipaddress,port);
            return Insert(ref obj, true);
        }
        /// <summary>
        /// Inserts a new item to the TcpConnections table
        /// </summary>
        /// <param name="obj">A DC_NMEA_TCPConnections item to be saved</param>
        public int Insert(ref def.DC_NMEA_TCPConnections obj, bool commit)
        {
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Matches on both IPAddress and Port, so the same address on another port keeps
                // its own active row; only an exact repeat of the pair is switched off.
                sb.AppendLine("UPDATE NMEA_TCPConnections SET [Active] = " + 0.ToString() + " WHERE [IPAddress] = " + SQLStr(obj.IPAddress) + " AND [Port] = " + obj.Port + ";");
                sb.AppendLine("INSERT INTO NMEA_TCPConnections");
                sb.AppendLine("([IPAddress], [Port], [Description], [Active], [CreateDZ])");
                // Writes address, port, description, Active=1 and the current UTC time as
                // CreateDZ; EditDZ stays unset until a later Delete.
                sb.AppendLine("SELECT " + SQLStr(obj.IPAddress) + ", " + obj.Port + ", " + SQLStr(obj.Description) + ", " + 1 + ", '" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                // The ID returned for the batch is written into obj.ID and returned, so the
                // caller's object carries its new database ID.
                obj.ID = connection.ExecuteIdentityUsingTransaction(sb.ToString());
                // When commit is false the caller decides when the work is committed.
                if (commit) connection.Commit();
                return obj.ID;
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("Insert");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // Only reached through the catch block; -1 signals failure to both Insert overloads.
            return -1;
        }
        /// <summary>
        /// Deletes a TcpConnection item
        /// </summary>
        /// <param name="id">An ID of the TCPConnection</param>
        public int Delete(int id)
        {
            return Delete(id, true);
        }
        /// <summary>
        /// Deletes a TcpConnection item
        /// </summary>
        /// <param name="id">An ID of the TCPConnection</param>
        public int Delete(int id, bool commit)
        {
            // A non-positive ID returns -1 at once and sends no SQL.
            if (id > 0)
            {
                DatabaseQuery connection = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    // Marks the row inactive instead of deleting it and records the time of the
                    // change in EditDZ, so the row remains for history while the list methods skip
                    // it.
                    sb.AppendLine("UPDATE NMEA_TCPConnections SET");
                    sb.AppendLine("Active=" + 0.ToString() + ", EditDZ='" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                    sb.AppendLine("WHERE ID=" + id.ToString());
                    int erg = connection.ExecuteUsingTransaction(sb.ToString());
                    if (commit) connection.Commit();
                    // The value from ExecuteUsingTransaction is passed through unchanged.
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
        /// Wraps the active items as ITCPConnection, keeping their order.
        /// </summary>
        public List<ITCPConnection> getTCPConnections()
        {
            List<ITCPConnection> lst = new List<ITCPConnection>();
            foreach (def.DC_NMEA_TCPConnections o in GetListeTcpConnections())
            {
                lst.Add((ITCPConnection)o);
            }
            return lst;
        }
        /// <summary>
        /// returns a list of TcpConnection items
        /// </summary>
        /// <returns></returns>
        public List<def.DC_NMEA_TCPConnections> GetListeTcpConnections()
        {
            List<def.DC_NMEA_TCPConnections> list = new List<def.DC_NMEA_TCPConnections>();
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Only Active=1 rows are read, ascending by CreateDZ.
                sb.AppendLine("SELECT * FROM NMEA_TCPConnections WHERE Active=" + 1 + "");
                sb.AppendLine("ORDER BY CreateDZ");
                OBLEVIODatabaseReader reader = connection.getReader(sb.ToString()); ;
                while (reader.getNext())
                {
                    list.Add(GetObject(reader));
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("GetListeTcpConnections");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // On an exception the items collected up to that point are returned.
            return list;
        }
        /// <summary>
        /// Builds an item from one reader row; Active passes through GetActive.
        /// </summary>
        private def.DC_NMEA_TCPConnections GetObject(OBLEVIODatabaseReader q)
        {
            def.DC_NMEA_TCPConnections obj = new def.DC_NMEA_TCPConnections()
            {
                ID = q.Field("ID").AsInteger,
                IPAddress = q.Field("IPAddress").AsString,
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
