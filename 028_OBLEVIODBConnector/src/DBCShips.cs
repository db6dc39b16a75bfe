using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using static DBAccess.SQLite;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Data access for S003_Ships. A deleted ship keeps its row with Active = 0 until
    /// CleanupDatabase removes it; its picture is read and written on its own.
    /// </summary>
    public class DBCShips : DatabaseConnectorBase
    {
        public DBCShips(string fn_Database) : base(fn_Database) { }

        public DBCShips(DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        #region Insert / Update / Delete

        /// <summary>
        /// Inserts the ship in the state obj gives and writes the new ID back into obj. Returns the
        /// ID, or -1.
        /// </summary>
        public int Insert(ref DC_Ship obj, bool commit)
        {
            DatabaseQuery query = this.Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                sql.AppendLine("INSERT INTO S003_Ships (ShipName, Number, ShipType, FlagOf, PortOfRegistry, CallSign, MMSI, LoA, WoA, PassHeight,");
                sql.AppendLine("Keeltype, Draft_Max, Displace, TransInstDepth, CorrFactLog, TypeOfDrive, Active, CreateDZ)");
                sql.AppendLine("SELECT @ShipName, @Number, @ShipType, @FlagOf, @PortOfRegistry, @CallSign, @MMSI, @LoA, @WoA, @PassHeight,");
                sql.AppendLine("@Keeltype, @Draft_Max, @Displace, @TransInstDepth, @CorrFactLog, @TypeOfDrive, @Active, @DZ");
                List<DatabaseQuery.TParamDetails> param = getShipParams(obj);
                param.Add(getParam("@Active", (int)obj.Active));
                onBeforeSqlExec(sql.ToString());
                obj.ID = query.ExecuteIdentityUsingTransaction(sql.ToString(), param);
                if (commit)
                {
                    query.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return -1;
        }

        /// <summary>
        /// Writes all ship data but the picture and commits. Returns the changed rows, or -1.
        /// </summary>
        public int Update(DC_Ship obj)
        {
            DatabaseQuery query = this.Query;
            StringBuilder sql = new StringBuilder();
            try
            {
                sql.AppendLine("UPDATE S003_Ships SET ShipName=@ShipName, Number=@Number, ShipType=@ShipType, FlagOf=@FlagOf,");
                sql.AppendLine("PortOfRegistry=@PortOfRegistry, CallSign=@CallSign, MMSI=@MMSI, LoA=@LoA, WoA=@WoA, PassHeight=@PassHeight,");
                sql.AppendLine("Keeltype=@Keeltype, Draft_Max=@Draft_Max, Displace=@Displace, TransInstDepth=@TransInstDepth,");
                sql.AppendLine("CorrFactLog=@CorrFactLog, TypeOfDrive=@TypeOfDrive, EditDZ=@DZ");
                sql.AppendLine("WHERE ID=@ID");
                List<DatabaseQuery.TParamDetails> param = getShipParams(obj);
                param.Add(getParam("@ID", obj.ID));
                onBeforeSqlExec(sql.ToString());
                int result = query.ExecuteUsingTransaction(sql.ToString(), param);
                query.Commit();
                return result;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql.ToString());
                logException(sql.ToString(), ex);
            }
            return -1;
        }

        private List<DatabaseQuery.TParamDetails> getShipParams(DC_Ship obj)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@ShipName", obj.ShipName));
            param.Add(getParam("@Number", obj.Number));
            param.Add(getParam("@ShipType", obj.ShipType));
            param.Add(getParam("@FlagOf", obj.FlagOf));
            param.Add(getParam("@PortOfRegistry", obj.PortOfRegistry));
            param.Add(getParam("@CallSign", obj.CallSign));
            param.Add(getParam("@MMSI", obj.MMSI));
            param.Add(getParam("@LoA", obj.LoA));
            param.Add(getParam("@WoA", obj.WoA));
            param.Add(getParam("@PassHeight", obj.PassHeight));
            param.Add(getParam("@Keeltype", obj.Keeltype));
            param.Add(getParam("@Draft_Max", obj.Draft_Max));
            param.Add(getParam("@Displace", obj.Displace));
            param.Add(getParam("@TransInstDepth", obj.TransInstDepth));
            param.Add(getParam("@CorrFactLog", obj.CorrFactLog));
            param.Add(getParam("@TypeOfDrive", (int)obj.TypeOfDrive));
            param.Add(getParam("@DZ", getUTCTimeString(DateTime.UtcNow)));
            return param;
        }

        /// <summary>
        /// Stores the picture; an empty or missing stream clears it.
        /// </summary>
        public int UpdateImage(int shipId, MemoryStream image, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = "UPDATE S003_Ships SET Picture=@Picture, EditDZ=@DZ WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                object picture = DBNull.Value;
                if (image != null && image.Length > 0)
                {
                    picture = image.ToArray();
                }
                param.Add(getParam("@Picture", picture));
                param.Add(getParam("@DZ", getUTCTimeString(DateTime.UtcNow)));
                param.Add(getParam("@ID", shipId));
                onBeforeSqlExec(sql);
                int result = query.ExecuteUsingTransaction(sql, param);
                if (commit)
                {
                    query.Commit();
                }
                return result;
            }
            catch (Exception ex)
            {
                Console.WriteLine("UpdateImage");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        /// <summary>
        /// Soft delete: the ship is marked deleted (Active = 0).
        /// </summary>
        public int Delete(DC_Ship obj, bool commit)
        {
            DatabaseQuery query = this.Query;
            string sql = "UPDATE S003_Ships SET Active=@Active, EditDZ=@DZ WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Active", (int)eActive.deleted));
                param.Add(getParam("@DZ", getUTCTimeString(DateTime.UtcNow)));
                param.Add(getParam("@ID", obj.ID));
                onBeforeSqlExec(sql);
                int result = query.ExecuteUsingTransaction(sql, param);
                if (commit)
                {
                    query.Commit();
                }
                return result;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        #endregion

        #region Read

        /// <summary>
        /// The picture of the ship; an empty stream when it has none.
        /// </summary>
        public MemoryStream getShipImage(int shipId)
        {
            DatabaseQuery query = this.Query;
            string sql = "SELECT Picture FROM S003_Ships WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@ID", shipId));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                if (reader.getNext())
                {
                    return new MemoryStream(reader.Field("Picture").AsByteArray);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getShipImage");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return new MemoryStream();
        }

        /// <summary>
        /// Active ships ordered by name, each with its active engines.
        /// </summary>
        public List<DC_Ship> GetListeActiveShips()
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@Active", (int)eActive.active));
            return getShips("SELECT * FROM S003_Ships WHERE Active=@Active ORDER BY ShipName", param, 0);
        }

        /// <summary>
        /// The ship with its engines: for tripId 0 the ship's active engines, else the trip's.
        /// An empty ship when there is none.
        /// </summary>
        public DC_Ship GetShipById(int shipId, int tripId)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@ID", shipId));
            List<DC_Ship> ships = getShips("SELECT * FROM S003_Ships WHERE ID=@ID", param, tripId);
            return ships.Count > 0 ? ships[0] : new DC_Ship();
        }

        /// <summary>
        /// The active ship with this name and number, or null.
        /// </summary>
        public DC_Ship GetShip(string shipName, string shipNumber, int tripId)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@ShipName", shipName));
            param.Add(getParam("@Number", shipNumber));
            param.Add(getParam("@Active", (int)eActive.active));
            List<DC_Ship> ships = getShips("SELECT * FROM S003_Ships WHERE ShipName=@ShipName AND Number=@Number AND Active=@Active", param, tripId);
            return ships.Count > 0 ? ships[0] : null;
        }

        /// <summary>
        /// True when another active ship already has this number.
        /// </summary>
        public bool AlreadyExists(string number, int shipId)
        {
            DatabaseQuery query = this.Query;
            string sql = "SELECT ID FROM S003_Ships WHERE Number=@Number AND ID<>@ID AND Active=@Active";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@Number", number));
                param.Add(getParam("@ID", shipId));
                param.Add(getParam("@Active", (int)eActive.active));
                onBeforeSqlExec(sql);
                return query.getReader(sql, param).hasRows();
            }
            catch (Exception ex)
            {
                Console.WriteLine("AlreadyExists");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return false;
        }

        /// <summary>
        /// Number of different ships of the active trips that start in the period; -1 on error.
        /// </summary>
        public int GetShipCount(DateTime vonDZ, DateTime bisDZ)
        {
            DatabaseQuery query = this.Query;
            string sql = "SELECT COUNT(DISTINCT Ship) Anz FROM B105_Trips WHERE FromDZ BETWEEN @VonDZ AND @BisDZ AND Active=@Active";
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, getPeriodParams(vonDZ, bisDZ));
                if (reader.getNext())
                {
                    return reader.Field("Anz").AsInteger;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetShipCount");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            return -1;
        }

        /// <summary>
        /// The ships of the active trips that start in the period, in the order of their first trip.
        /// </summary>
        public List<DC_Ship> GetActiveShipByFromTo(DateTime vonDZ, DateTime bisDZ)
        {
            StringBuilder sql = new StringBuilder();
            sql.AppendLine("SELECT s.* FROM S003_Ships s");
            sql.AppendLine("JOIN (SELECT Ship, MIN(FromDZ) FirstDZ FROM B105_Trips");
            sql.AppendLine("      WHERE FromDZ BETWEEN @VonDZ AND @BisDZ AND Active=@Active GROUP BY Ship) t ON (t.Ship=s.ID)");
            sql.AppendLine("ORDER BY t.FirstDZ");
            return getShips(sql.ToString(), getPeriodParams(vonDZ, bisDZ), 0);
        }

        /// <summary>
        /// Name and drive type of the ship of the first active trip that starts in the period.
        /// Both stay as they are when there is none.
        /// </summary>
        public void getShipInfoByTripFromToDZ(DateTime vonDZ, DateTime bisDZ, ref string shipName, ref eDriveType driveType)
        {
            List<DC_Ship> ships = GetActiveShipByFromTo(vonDZ, bisDZ);
            if (ships.Count > 0)
            {
                getShipinfo(ships[0].ID, ref shipName, ref driveType);
            }
        }

        /// <summary>
        /// Name and drive type of the trip's ship.
        /// </summary>
        public void getShipInfoByTripId(int tripId, ref string shipName, ref eDriveType driveType)
        {
            DatabaseQuery query = this.Query;
            string sql = "SELECT Ship FROM B105_Trips WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@ID", tripId));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                if (reader.getNext())
                {
                    getShipinfo(reader.Field("Ship").AsInteger, ref shipName, ref driveType);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getShipInfoByTripId");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
        }

        /// <summary>
        /// Name and drive type of the ship; both stay as they are when there is none.
        /// </summary>
        public void getShipinfo(int shipId, ref string shipName, ref eDriveType driveType)
        {
            DatabaseQuery query = this.Query;
            string sql = "SELECT ShipName, TypeOfDrive FROM S003_Ships WHERE ID=@ID";
            try
            {
                List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
                param.Add(getParam("@ID", shipId));
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                if (reader.getNext())
                {
                    shipName = reader.Field("ShipName").AsString;
                    driveType = getDriveType(reader.Field("TypeOfDrive").AsInteger);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getShipinfo");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
        }

        private List<DatabaseQuery.TParamDetails> getPeriodParams(DateTime vonDZ, DateTime bisDZ)
        {
            List<DatabaseQuery.TParamDetails> param = new List<DatabaseQuery.TParamDetails>();
            param.Add(getParam("@VonDZ", getUTCTimeString(vonDZ, eTimeAccuracy.floor)));
            param.Add(getParam("@BisDZ", getUTCTimeString(bisDZ, eTimeAccuracy.ceil)));
            param.Add(getParam("@Active", (int)eActive.active));
            return param;
        }

        private List<DC_Ship> getShips(string sql, List<DatabaseQuery.TParamDetails> param, int tripId)
        {
            List<DC_Ship> liste = new List<DC_Ship>();
            DatabaseQuery query = this.Query;
            try
            {
                onBeforeSqlExec(sql);
                OBLEVIODatabaseReader reader = query.getReader(sql, param);
                while (reader.getNext())
                {
                    liste.Add(GetShip(reader));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetShips");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sql);
                logException(sql, ex);
            }
            // The engines are read after the ship rows, as each needs its own query.
            foreach (DC_Ship ship in liste)
            {
                ship.Engines = ShipEngine.GetListeShipEngines(ship.ID, tripId);
            }
            return liste;
        }

        private DC_Ship GetShip(OBLEVIODatabaseReader q)
        {
            DC_Ship ship = new DC_Ship();
            ship.ID = q.Field("ID").AsInteger;
            ship.ShipName = q.Field("ShipName").AsString;
            ship.Number = q.Field("Number").AsString;
            ship.ShipType = q.Field("ShipType").AsString;
            ship.FlagOf = q.Field("FlagOf").AsString;
            ship.PortOfRegistry = q.Field("PortOfRegistry").AsString;
            ship.CallSign = q.Field("CallSign").AsString;
            ship.MMSI = q.Field("MMSI").AsString;
            ship.TypeOfDrive = q.Field("TypeOfDrive").AsInteger == (int)eAntriebsArt.Motor ? eAntriebsArt.Motor : eAntriebsArt.Segel;
            ship.LoA = q.Field("LoA").AsDouble;
            ship.WoA = q.Field("WoA").AsDouble;
            ship.PassHeight = q.Field("PassHeight").AsDouble;
            ship.Keeltype = q.Field("Keeltype").AsString;
            ship.Draft_Max = q.Field("Draft_Max").AsDouble;
            ship.Displace = q.Field("Displace").AsDecimal;
            ship.TransInstDepth = q.Field("TransInstDepth").AsDecimal;
            ship.CorrFactLog = q.Field("CorrFactLog").AsDecimal;
            ship.Active = GetActive(q.Field("Active").AsInteger);
            ship.CreateDZ = q.Field("CreateDZ").AsDateTime;
            ship.EditDZ = q.Field("EditDZ").AsDateTime;
            return ship;
        }

        #endregion
    }
}
