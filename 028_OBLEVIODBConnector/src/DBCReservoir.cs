/*
 * Manages B006_Reservoir rows for a ship and, in B007_ResTripConf, a reservoir's start and end
 * volume per trip. Insert adds a reservoir, while Delete only sets Active to 0, which the ship
 * queries skip because they ask for Active 1. The trip-volume writers run inside the query's
 * transaction and leave the commit to the caller; the readers return -1 when nothing usable is
 * stored. Each reservoir read is mapped by GetReservoir, which loads its type as a parameter value
 * and builds a display name from label, capacity and unit.
 */
using System;
using System.Collections.Generic;
using System.Text;
using OBLEVIO.Tools;


namespace OBLEVIO.DBConnector
{
    using DBConnector = DBAccess.SQLite;

    /// <summary>
    /// Datenbankabfragen zu den Behälter
    /// </summary>
    public class DBCReservoir : DatabaseConnectorBase
    {
        public DBCReservoir(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Connection für Upgrade
        /// </summary>
        /// <param name="query"></param>
        public DBCReservoir(DBConnector.DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        #region Insert

        /// <summary>
        /// obj.ResType.ID is the S005_ParamValue ID of the reservoir type; the caller's variable
        /// receives the new row ID through ref.
        /// </summary>
        public int Insert(ref def.DV_Reservoir obj, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("INSERT INTO B006_Reservoir");
                sSQLCommand.AppendLine("(Ship, ResType, Capacity, Active, CreateDZ)");
                sSQLCommand.AppendLine(string.Format("SELECT {0}, {1}, {2}, {3}, '{4}'",
                    obj.ShipID, obj.ResType.ID, obj.Capacity,
                    (int)obj.Active, getUTCTimeString(DateTime.UtcNow)));

                // With commit false the new row stays pending in the query's transaction.
                obj.ID = q.ExecuteIdentityUsingTransaction(sSQLCommand.ToString());
                if (commit)
                {
                    q.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int Delete(def.DV_Reservoir obj, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // The row stays in the table with Active 0 and a fresh EditDZ; the commit flag
                // decides whether this is committed at once.
                sSQLCommand.AppendLine(string.Format("UPDATE B006_Reservoir SET Active={0}, EditDZ={1} WHERE ID={2}",
                    0, getUTCTimeString(DateTime.UtcNow).SQLStr(), obj.ID));

                int iResult = q.ExecuteUsingTransaction(sSQLCommand.ToString());
                if (commit)
                {
                    q.Commit();
                }
                return iResult;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }


        public int UpdateVolStart(int ReservoirID, int TripID, int VolStart)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // Only changes an existing row for this reservoir and trip, which SetResTripConf
                // creates; nothing is committed here.
                sSQLCommand.AppendLine(string.Format("UPDATE B007_ResTripConf SET VolStart={0}", VolStart));
                sSQLCommand.AppendLine(string.Format("WHERE Reservoir={0} AND Trip={1}", ReservoirID, TripID));
                return q.ExecuteUsingTransaction(sSQLCommand.ToString());
            }
            catch (Exception ex)
            {
                Console.WriteLine("UpdateVolStart");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int UpdateVolEnd(int ReservoirID, int TripID, int VolEnd)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // Same rules as UpdateVolStart, for VolEnd.
                sSQLCommand.AppendLine(string.Format("UPDATE B007_ResTripConf SET VolEnd={0}", VolEnd));
                sSQLCommand.AppendLine(string.Format("WHERE Reservoir={0} AND Trip={1}", ReservoirID, TripID));
                return q.ExecuteUsingTransaction(sSQLCommand.ToString());
            }
            catch (Exception ex)
            {
                Console.WriteLine("UpdateVolEnd");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int GetVolStart(int ReservoirID, int TripID)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT VolStart FROM B007_ResTripConf");
                sSQLCommand.AppendLine(string.Format("WHERE Reservoir={0} AND Trip={1}", ReservoirID, TripID));
                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                if (r.getNext())
                {
                    // A NULL VolStart is treated like a missing row; -1 covers a missing row, NULL
                    // and an error alike, so a stored -1 cannot be told apart from them.
                    if (r.Field("VolStart").FieldType != TypeCode.DBNull)
                    {
                        return r.Field("VolStart").AsInteger;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetVolStart");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int GetVolEnd(int ReservoirID, int TripID)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT VolEnd FROM B007_ResTripConf");
                sSQLCommand.AppendLine(string.Format("WHERE Reservoir={0} AND Trip={1}", ReservoirID, TripID));
                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                if (r.getNext())
                {
                    // Same rules as GetVolStart, for VolEnd.
                    if (r.Field("VolEnd").FieldType != TypeCode.DBNull)
                    {
                        return r.Field("VolEnd").AsInteger;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetVolEnd");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int SetResTripConf(int TankID, int TripID, int VolStart, int VolEnd)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // Inserts without checking for an existing row for the same reservoir and trip;
                // returns the call's result and does not commit.
                sSQLCommand.AppendLine("INSERT INTO B007_ResTripConf (Reservoir, Trip, VolStart, VolEnd)");
                sSQLCommand.AppendLine(string.Format("SELECT {0}, {1}, {2}, {3}", TankID, TripID, VolStart, VolEnd));
                return q.ExecuteUsingTransaction(sSQLCommand.ToString());
            }
            catch (Exception ex)
            {
                Console.WriteLine("SetResTripConf");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        #endregion Insert

        #region Abfragen

        public List<def.DV_Reservoir> GetListeReservoirByShip(int shipId)
        {
            List<def.DV_Reservoir> Daten = new List<def.DV_Reservoir>();
            // A shipId of 0 or below returns an empty list without querying.
            if (shipId > 0)
            {
                DBConnector.DatabaseQuery q = Query;

                StringBuilder sSQLCommand = new StringBuilder();
                try
                {
                    sSQLCommand.AppendLine("SELECT * FROM B006_Reservoir");
                    // Only reservoirs with Active 1 are listed, so ones marked by Delete are left
                    // out.
                    sSQLCommand.AppendLine(string.Format("WHERE (Ship={0}) and (Active={1})", shipId, 1));

                    DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                    while (r.getNext())
                    {
                        Daten.Add(GetReservoir(r));
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("GetListeReservoirByShip");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sSQLCommand.ToString());
                }
            }
            return Daten;
        }

        public List<def.DV_Reservoir> getReservoirByShipAndType(int shipID, string Parametername)
        {
            List<def.DV_Reservoir> returnList = new List<def.DV_Reservoir>();

            if (shipID > 0)
            {
                DBConnector.DatabaseQuery q = Query;

                StringBuilder sSQLCommand = new StringBuilder();
                try
                {
                    // Every column GetReservoir reads is selected explicitly, so the same mapper
                    // works for this join.
                    sSQLCommand.AppendLine("SELECT r.Capacity, r.ResType, t.Label, r.ID, r.Ship, r.Active, r.CreateDZ, r.EditDZ FROM B006_Reservoir r ");
                    // Reservoirs are kept only if their ResType is a parameter value whose
                    // parameter is named Parametername; the translation row must be in the current
                    // language, so a type without a label in that language drops its reservoir
                    // from the result.
                    sSQLCommand.AppendLine("JOIN S005_ParamValue pv ON (r.ResType = pv.ID) ");
                    sSQLCommand.AppendLine("JOIN S000_Translation t ON (pv.LabelID = t.LabelID) ");
                    sSQLCommand.AppendLine(string.Format("JOIN S004_Parameters p ON (p.PName = {0} AND p.ID = pv.PID)", Parametername.SQLStr()));
                    sSQLCommand.AppendLine(string.Format("WHERE r.Ship={0} AND r.Active= {1} AND t.LangID= {2} ", shipID, 1, getLanguage));

                    DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                    while (r.getNext())
                    {
                        returnList.Add(GetReservoir(r));
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("getReservoirByShipAndType");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sSQLCommand.ToString());
                }
            }
            return returnList;
        }

        #endregion Abfragen

        private def.DV_Reservoir GetReservoir(DBConnector.OBLEVIODatabaseReader q)
        {
            def.DV_Reservoir retData = new def.DV_Reservoir();

            retData.ID = q.Field("ID").AsInteger;
            retData.ShipID = q.Field("Ship").AsInteger;
            int iResType = q.Field("ResType").AsInteger;
            // The type is loaded by row ID through ParamValue, bringing its Label, Parameter and
            // Master.
            retData.ResType = ParamValue.GetParamValue(iResType);
            retData.Capacity = q.Field("Capacity").AsInteger;

            // The unit defaults to the text for Unit_ltr; when the type's parameter name equals
            // TParameter.Stromversorgung, ignoring case, the master value's label becomes the unit
            // instead.
            string label = converter.GetText(def.eLabelID.Unit_ltr);
            if (retData.ResType.Parameter.PName.Equals(def.TParameter.Stromversorgung, StringComparison.InvariantCultureIgnoreCase))
            {
                def.DV_ParamValue pvDummy = ParamValue.GetParamValue(retData.ResType.Master);
                label = pvDummy.Label;
            }
            // E.g. type label "Tank A", Capacity 500 and unit text U give "Tank A (500 U)".
            retData.Name = string.Format("{0} ({1} {2})", retData.ResType.Label, retData.Capacity, label);

            retData.Active = GetActive(q.Field("Active").AsInteger);
            retData.CreateDZ = q.Field("CreateDZ").AsDateTime;
            retData.EditDZ = q.Field("EditDZ").AsDateTime;
            return retData;
        }

    }
}
