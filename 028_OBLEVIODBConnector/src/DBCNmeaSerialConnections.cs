/*
 * Stores and reads NMEA serial port settings in the NMEA_SerialConnections table, switching rows
 * off through the Active flag instead of removing them. Insert first marks older rows with the
 * same port name inactive and then adds the new row as active, so after an insert only that row is
 * active for its port name. GetListeSerialConnections returns only active rows. Delete switches
 * one row off by ID. Each method catches its own exceptions, prints the message and the built SQL
 * to the console, and returns -1 or the rows read so far.
 */
using System;
using System.Collections.Generic;
using System.Text;
using static OBLEVIO.Tools.tools;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCNmeaSerialConnections : DatabaseConnectorBase
    {
        #region Constructor/Destructor
        /// <summary>
        /// initializes a new instance of the DBCNmeaSerialConnections class
        /// </summary>
        /// <param name="fn_Database">database file name</param>
        public DBCNmeaSerialConnections(string fn_Database) : base(fn_Database)
        { 
        }
        ///<summary>
        /// Initializes the DBCNmeaSerialConnections class
        ///</summary>
        public DBCNmeaSerialConnections(DatabaseQuery query) : base(null)
        {
            // The base gets null instead of a file name, and the supplied query is stored in
            // _query instead.
            _query = query;
        }
        #endregion

        /// <summary>
        /// Builds an item from port name and baud rate and commits at once, returning the new ID or
        /// -1 on failure.
        /// </summary>
        public int Insert(string portname, int baudrate)
        {
            def.DC_NMEA_SerialConnections obj = new def.DC_NMEA_SerialConnections(portname, baudrate);
            return Insert(ref obj, true);
        }
        /// <summary>
        /// Inserts a new item to the SerialConnections table
        /// </summary>
        /// <param name="obj">A DC_NMEA_SerialConnections item to be saved</param>
        public int Insert(ref def.DC_NMEA_SerialConnections obj, bool commit)
        {
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Older rows for this port name are switched off first; without this step the list
                // methods would return the old and the new setting side by side. EditDZ is left
                // untouched here.
                sb.AppendLine("UPDATE NMEA_SerialConnections SET [Active] = " + 0.ToString() + " WHERE [Portname] = " + SQLStr(obj.Portname) + ";");
                sb.AppendLine("INSERT INTO NMEA_SerialConnections");
                sb.AppendLine("([Portname], [Baudrate], [Description], [Active], [CreateDZ])");
                // For example, Insert("COM3", 4800) ends with SELECT SQLStr("COM3"), 4800,
                // SQLStr(description), 1, '<current UTC time>', so the new row starts active with
                // its creation time.
                sb.AppendLine("SELECT " + SQLStr(obj.Portname) + ", " + obj.Baudrate + ", " + SQLStr(obj.Description) + ", " + 1 + ", '" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                // Both statements run as one batch; the returned ID is written into obj.ID as well
                // as returned.
                obj.ID = connection.ExecuteIdentityUsingTransaction(sb.ToString());
                // With commit false nothing is committed here, so the caller can group several
                // writes and commit them together.
                if (commit) connection.Commit();
                return obj.ID;
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("Insert");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // Reached only after an exception; if Commit was what failed, obj.ID already holds the
            // new ID although -1 is returned.
            return -1;
        }
        /// <summary>
        /// Deletes a SerialConnection item
        /// </summary>
        /// <param name="id">An ID of the SerialConnection</param>
        public int Delete(int id)
        {
            return Delete(id, true);
        }
        /// <summary>
        /// Deletes a SerialConnection item
        /// </summary>
        /// <param name="id">An ID of the SerialConnection</param>
        public int Delete(int id, bool commit)
        {
            // IDs of zero or below return -1 without touching the database.
            if (id > 0)
            {
                DatabaseQuery connection = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    // Soft delete. Delete(7) builds UPDATE NMEA_SerialConnections SET Active=0,
                    // EditDZ='<time>' WHERE ID=7, so the row stays in the table.
                    sb.AppendLine("UPDATE NMEA_SerialConnections SET");
                    sb.AppendLine("Active=" + 0.ToString() + ", EditDZ='" + getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) + "'");
                    sb.AppendLine("WHERE ID=" + id.ToString());
                    int erg = connection.ExecuteUsingTransaction(sb.ToString());
                    if (commit) connection.Commit();
                    // This is whatever ExecuteUsingTransaction reports for the update, not a row
                    // ID.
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
        /// Returns the same active rows in the same order, typed as ISerialConnection.
        /// </summary>
        public List<ISerialConnection> getSerialConnections()
        {
            List<ISerialConnection> lst = new List<ISerialConnection>();
            foreach (def.DC_NMEA_SerialConnections o in GetListeSerialConnections())
            {
                lst.Add((ISerialConnection)o);
            }
            return lst;
        }

        /// <summary>
        /// returns a list of SerialConnection items
        /// </summary>
        /// <returns></returns>
        public List<def.DC_NMEA_SerialConnections> GetListeSerialConnections()
        {
            List<def.DC_NMEA_SerialConnections> list = new List<def.DC_NMEA_SerialConnections>();
            DatabaseQuery connection = Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Yields WHERE Active=1 with ascending CreateDZ order, so replaced and deleted
                // rows are left out and older entries come first.
                sb.AppendLine("SELECT * FROM NMEA_SerialConnections WHERE Active=" + 1 + "");
                sb.AppendLine("ORDER BY CreateDZ");
                OBLEVIODatabaseReader reader = connection.getReader(sb.ToString()); ;
                while (reader.getNext())
                {
                    list.Add(GetObject(reader));
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("GetListeSerialConnections");
                System.Console.WriteLine(ex.Message);
                System.Console.WriteLine(sb.ToString());
            }
            // Rows read before an error are still returned, so a partial list looks like a normal
            // result.
            return list;
        }
        /// <summary>
        /// Maps one reader row to an item; Active is converted by GetActive, and EditDZ is set in
        /// this class only by Delete.
        /// </summary>
        private def.DC_NMEA_SerialConnections GetObject(OBLEVIODatabaseReader q)
        {
            def.DC_NMEA_SerialConnections obj = new def.DC_NMEA_SerialConnections()
            {
                ID = q.Field("ID").AsInteger,
                Portname = q.Field("Portname").AsString,
                Baudrate = q.Field("Baudrate").AsInteger,
                Description = q.Field("Description").AsString,
                Active = GetActive(q.Field("Active").AsInteger),
                CreateDZ = q.Field("CreateDZ").AsDateTime,
                EditDZ = q.Field("EditDZ").AsDateTime,
            };
            return obj;
        }

    }

}
