using System;
using System.Collections.Generic;
using static DBAccess.SQLite;
using System.Text;
using OBLEVIO.Tools;

namespace OBLEVIO.DBConnector
{
    public class DBCConfig : DatabaseConnectorBase
    {
        /// <summary>
        /// Each unit field stays null until its getter first reads the database. After that it
        /// holds the value last read or successfully set.
        /// </summary>
        private def.eLabelID? _UnitDistance = null;
        private def.eLabelID? _UnitLuftdruck = null;
        private def.eLabelID? _UnitTemperature = null;
        private def.eLabelID? _UnitWassertiefe = null;
        private def.eLabelID? _UnitWindspeed = null;
        private def.eLabelID? _UnitSpeed = null;

        public DBCConfig(string fn_Database)
            : base(fn_Database)
        {
        }

        public DBCConfig(DatabaseQuery query)
            : base(null)
        {
            this._query = query;
        }

        /// <summary>
        /// Rewrites every column of the rows whose Name matches obj.Name, and returns the affected
        /// row count, or -1 on failure. The blob is written as "0x" followed by the hex text of
        /// obj.B. When the hex text is empty, leaving just "0x", it becomes NULL. Text fields go
        /// through SQLStr, F through DblToStr, and D as UTC text.
        /// </summary>
        public int Update(def.DV_Config obj, bool commit)
        {
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                string sBlob = "0x" + tools.ByteArrayToHexString(obj.B);
                if (sBlob.Equals("0x"))
                {
                    sBlob = "NULL";
                }
                sbSQL.AppendLine("UPDATE S001_Config SET");
                sbSQL.AppendLine(string.Format("Name={0}, Comment={1}, Type={2}, I={3}, F={4}, S={5}, D='{6}', B={7}, EditDZ='{8}'",
                    tools.SQLStr(obj.Name),
                    tools.SQLStr(obj.Comment),
                    obj.Type.ToString(),
                    obj.I.ToString(),
                    tools.DblToStr(obj.F),
                    tools.SQLStr(obj.S),
                    getUTCTimeString(obj.D, eTimeAccuracy.exact),
                    sBlob,
                    getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
                sbSQL.AppendLine(string.Format("WHERE Name={0}",
                    tools.SQLStr(obj.Name)));
                int Rec = query.ExecuteUsingTransaction(sbSQL.ToString());
                if (commit)
                {
                    query.Commit();
                }
                return Rec;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Update");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Returns every setting row without filtering. On an exception, the rows read so far are
        /// returned.
        /// </summary>
        public List<def.DV_Config> GetListeConfig()
        {
            List<def.DV_Config> lTemp = new List<def.DV_Config>();
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("Select * From S001_Config");
                OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                while (dr.getNext())
                {
                    def.DV_Config dv = new def.DV_Config();
                    dv.ID = dr.Field("ID").AsInteger;
                    dv.Name = dr.Field("Name").AsString;
                    dv.Comment = dr.Field("Comment").AsString;
                    dv.Type = dr.Field("Type").AsInteger;
                    dv.I = dr.Field("I").AsInteger;
                    dv.F = dr.Field("F").AsDouble;
                    dv.S = dr.Field("S").AsString;
                    dv.D = dr.Field("D").AsDateTime;
                    dv.B = dr.Field("B").AsByteArray;
                    dv.CreateDZ = dr.Field("CreateDZ").AsDateTime;
                    dv.EditDZ = dr.Field("EditDZ").AsDateTime;
                    lTemp.Add(dv);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeConfig");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return lTemp;
        }

        /// <summary>
        /// Wraps the single name in a list and reuses GetListeConfigByNames. It returns the first
        /// match, or a new, unfilled DV_Config when nothing matches, which callers detect through
        /// ID.
        /// </summary>
        public def.DV_Config GetConfig(string name)
        {
            List<string> names = new List<string>() { name };
            List<def.DV_Config> lTemp = GetListeConfigByNames(names);
            if (lTemp.Count > 0)
            {
                return lTemp[0];
            }
            return new def.DV_Config();
        }

        public List<def.DV_Config> GetListeConfigByNames(List<string> names)
        {
            List<def.DV_Config> lTemp = new List<def.DV_Config>();
            DatabaseQuery query = Query;
            StringBuilder sbSQL = new StringBuilder();
            try
            {
                sbSQL.AppendLine("Select * From S001_Config");
                // The names are turned into the IN list by SQLListToString. Duplicate names in the
                // input do not duplicate result rows, because IN only filters.
                sbSQL.AppendLine(string.Format("WHERE Name IN ({0})", tools.SQLListToString(names)));
                OBLEVIODatabaseReader dr = query.getReader(sbSQL.ToString());
                while (dr.getNext())
                {
                    def.DV_Config dv = new def.DV_Config();
                    dv.ID = dr.Field("ID").AsInteger;
                    dv.Name = dr.Field("Name").AsString;
                    dv.Comment = dr.Field("Comment").AsString;
                    dv.Type = dr.Field("Type").AsInteger;
                    dv.I = dr.Field("I").AsInteger;
                    dv.F = dr.Field("F").AsDouble;
                    dv.S = dr.Field("S").AsString;
                    dv.D = dr.Field("D").AsDateTime;
                    dv.B = dr.Field("B").AsByteArray;
                    dv.CreateDZ = dr.Field("CreateDZ").AsDateTime;
                    dv.EditDZ = dr.Field("EditDZ").AsDateTime;
                    lTemp.Add(dv);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListeConfigByNames");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sbSQL.ToString());
            }
            return lTemp;
        }

        private bool updateUnit(string configname, def.eLabelID ValueI)
        {
            bool result = false;

            def.DV_Config cfg = GetConfig(configname);
            if (cfg.ID > 0)
            {
                cfg.I = (int)ValueI;
                result = Update(cfg, true) > 0;
            }
            return result;
        }

        public def.eLabelID getUnitDistance()
        {
            if (!_UnitDistance.HasValue)
            {
                if (GetConfig(def.TConfig.LastLogUnit).I == 101)
                {
                    _UnitDistance = def.eLabelID.Unit_Distance_km;
                }
                else
                {
                    _UnitDistance = def.eLabelID.Unit_Distance_nm;
                }
            }
            return _UnitDistance.Value;
        }

        /// <summary>
        /// Any unit other than km is normalised to nm, so passing a wind speed label stores nm.
        /// Returns true only when the stored value actually changed. A request equal to the current
        /// unit writes nothing and returns false.
        /// </summary>
        public bool setUnitDistance(def.eLabelID unit)
        {
            bool result = false;

            if (unit != def.eLabelID.Unit_Distance_km)
            {
                unit = def.eLabelID.Unit_Distance_nm;
            }

            if (unit != getUnitDistance())
            {
                result = updateUnit(def.TConfig.LastLogUnit, unit);
                if (result)
                {
                    // The cache is updated only after the database write succeeded, so a failed
                    // write leaves the old unit in effect.
                    _UnitDistance = unit;
                }
            }

            return result;
        }

        public def.eLabelID getUnitLuftdruck()
        {
            if (!_UnitLuftdruck.HasValue)
            {
                def.DV_Config cfg = GetConfig(def.TConfig.LastLuftdruckUnit);
                if (cfg.I == 122)
                {
                    _UnitLuftdruck = def.eLabelID.Unit_Luftdruck_mBar;
                }
                else if (cfg.I == 123)
                {
                    _UnitLuftdruck = def.eLabelID.Unit_Luftdruck_Torr;
                }
                else
                {
                    _UnitLuftdruck = def.eLabelID.Unit_Luftdruck_hPa;
                }
            }
            return _UnitLuftdruck.Value;
        }

        /// <summary>
        /// Anything other than mBar or Torr is normalised to hPa before comparing, and true means
        /// the setting was changed and saved.
        /// </summary>
        public bool setUnitLuftdruck(def.eLabelID unit)
        {
            bool result = false;

            if ((unit != def.eLabelID.Unit_Luftdruck_mBar) && (unit != def.eLabelID.Unit_Luftdruck_Torr))
            {
                unit = def.eLabelID.Unit_Luftdruck_hPa;
            }

            if (unit != getUnitLuftdruck())
            {
                result = updateUnit(def.TConfig.LastLuftdruckUnit, unit);
                if (result)
                {
                    _UnitLuftdruck = unit;
                }
            }

            return result;
        }

        public def.eLabelID getUnitTemperature()
        {
            if (!_UnitTemperature.HasValue)
            {
                if (GetConfig(def.TConfig.LastTemperaturUnit).I == 132)
                {
                    _UnitTemperature = def.eLabelID.Unit_Temperatur_F;
                }
                else
                {
                    _UnitTemperature = def.eLabelID.Unit_Temperatur_C;
                }
            }
            return _UnitTemperature.Value;
        }

        /// <summary>
        /// Any unit other than Fahrenheit is normalised to Celsius. The write happens only when
        /// this differs from the cached or loaded unit.
        /// </summary>
        public bool setUnitTemperature(def.eLabelID unit)
        {
            bool result = false;

            if (unit != def.eLabelID.Unit_Temperatur_F)
            {
                unit = def.eLabelID.Unit_Temperatur_C;
            }

            if (unit != getUnitTemperature())
            {
                result = updateUnit(def.TConfig.LastTemperaturUnit, unit);
                if (result)
                {
                    _UnitTemperature = unit;
                }
            }

            return result;
        }

        public def.eLabelID getUnitWassertiefe()
        {
            if (!_UnitWassertiefe.HasValue)
            {
                def.DV_Config cfg = GetConfig(def.TConfig.LastWaterDepthUnit);
                if (cfg.I == 253)
                {
                    _UnitWassertiefe = def.eLabelID.Unit_Depth_Faden;
                }
                else if (cfg.I == 252)
                {
                    _UnitWassertiefe = def.eLabelID.Unit_Depth_Feet;
                }
                else
                {
                    _UnitWassertiefe = def.eLabelID.Unit_Depth_Meter;
                }
            }
            return _UnitWassertiefe.Value;
        }

        /// <summary>
        /// Units other than Faden and feet are normalised to metres. Returns false when nothing
        /// needed changing or the write failed.
        /// </summary>
        public bool setUnitWassertiefe(def.eLabelID unit)
        {
            bool result = false;

            if ((unit != def.eLabelID.Unit_Depth_Faden) && (unit != def.eLabelID.Unit_Depth_Feet))
            {
                unit = def.eLabelID.Unit_Depth_Meter;
            }

            if (unit != getUnitWassertiefe())
            {
                result = updateUnit(def.TConfig.LastWaterDepthUnit, unit);
                if (result)
                {
                    _UnitWassertiefe = unit;
                }
            }

            return result;
        }

        public def.eLabelID getUnitWindspeed()
        {
            if (!_UnitWindspeed.HasValue)
            {
                def.DV_Config cfg = GetConfig(def.TConfig.LastWindspeedUnit);
                if (cfg.I == 141)
                {
                    _UnitWindspeed = def.eLabelID.Unit_WindSpeed_bft;
                }
                else if (cfg.I == 143)
                {
                    _UnitWindspeed = def.eLabelID.Unit_WindSpeed_kmh;
                }
                else if (cfg.I == 142)
                {
                    _UnitWindspeed = def.eLabelID.Unit_WindSpeed_ms;
                }
                else
                {
                    _UnitWindspeed = def.eLabelID.Unit_WindSpeed_kn;
                }
            }
            return _UnitWindspeed.Value;
        }

        public bool setUnitWindspeed(def.eLabelID unit)
        {
            bool result = false;

            // Beaufort, km/h and m/s pass through unchanged, and every other label becomes knots.
            switch (unit)
            {
                case def.eLabelID.Unit_WindSpeed_bft:
                case def.eLabelID.Unit_WindSpeed_kmh:
                case def.eLabelID.Unit_WindSpeed_ms:
                    break;
                default:
                    unit = def.eLabelID.Unit_WindSpeed_kn;
                    break;
            }

            if (unit != getUnitWindspeed())
            {
                result = updateUnit(def.TConfig.LastWindspeedUnit, unit);
                if (result)
                {
                    _UnitWindspeed = unit;
                }
            }

            return result;
        }

        public def.eLabelID getUnitSpeed()
        {
            if (!_UnitSpeed.HasValue)
            {
                if (GetConfig(def.TConfig.LastSpeedUnit).I == 111)
                {
                    _UnitSpeed = def.eLabelID.Unit_Speed_kmh;
                }
                else
                {
                    _UnitSpeed = def.eLabelID.Unit_Speed_kn;
                }
            }
            return _UnitSpeed.Value;
        }

        /// <summary>
        /// Any unit other than km/h is normalised to knots. The cached _UnitSpeed changes only
        /// after a successful write.
        /// </summary>
        public bool setUnitSpeed(def.eLabelID unit)
        {
            bool result = false;

            if (unit != def.eLabelID.Unit_Speed_kmh)
            {
                unit = def.eLabelID.Unit_Speed_kn;
            }

            if (unit != getUnitSpeed())
            {
                result = updateUnit(def.TConfig.LastSpeedUnit, unit);
                if (result)
                {
                    _UnitSpeed = unit;
                }
            }

            return result;
        }

    }

}
