using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using OBLEVIO.DBConnector;
using Xunit;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.Tests
{
    /// <summary>
    /// A new database made the way TripCon makes one (db.vb CreateDatabase), shared by the tests
    /// of one class.
    /// </summary>
    public class TripConDatabase : IDisposable
    {
        public readonly string File = Path.Combine(Path.GetTempPath(), "tripcon-" + Path.GetRandomFileName() + ".tcdb");
        public readonly DatabaseConnectorBase Db;
        public readonly bool Created;

        public TripConDatabase()
        {
            Db = new DatabaseConnectorBase(File);
            Created = Db.CreateEmptyDatabase(File) && Db.createTables() && Db.insertDefaults() && Db.insertTranslations();
            Db.ExecuteUpdateScripts();
            Db.setLanguage(eAKInstallerLanguage.German);
            Db.initTimeZone();
            Db.Commit();
        }

        public void Dispose()
        {
            Db.CloseConnection();
            System.IO.File.Delete(File);
        }
    }

    [CollectionDefinition("TripCon database", DisableParallelization = true)]
    public class TripConDatabaseCollection { }

    [Collection("TripCon database")]
    public class DBConnectorTests : IClassFixture<TripConDatabase>
    {
        private readonly TripConDatabase fx;
        private DatabaseConnectorBase db { get { return fx.Db; } }

        public DBConnectorTests(TripConDatabase fixture)
        {
            fx = fixture;
        }

        [Fact]
        public void NewDatabaseHasTablesDefaultsTranslationsAndVersion()
        {
            Assert.True(fx.Created);
            Assert.Equal(366, db.getDBVersion());
            Assert.Equal(db.ParamValue.GetParamValueIDByLabelId((int)eLabelID.Language_German), db.getLanguage);
            Assert.Equal(9, db.Sails.GetListeSegel().Count);
            Assert.Equal("Antrieb Gros", db.Sails.GetListeSegel().First(s => s.SailLabelID == 90057).SailType);
            Assert.Equal(3, db.ParamValue.GetListeParamValue(eActive.active, TParameter.Sprache).Count);
            Assert.Equal("kn", converter.GetText(eLabelID.Unit_Speed_kn));
            Assert.Equal(4, db.Engine.GetListeEngine(0).Count);
        }
    
        /// <summary>
        /// A ship with an engine, a sail, an equipment value and a tank, as the ship dialog saves it.
        /// </summary>
        private DC_Ship NewShip(string number)
        {
            DC_Ship ship = new DC_Ship() { ShipName = "Albatros", Number = number, TypeOfDrive = eAntriebsArt.Segel, Keeltype = "Kiel", LoA = 11.5, Active = eActive.active };
            Assert.True(db.Ships.Insert(ref ship, false) > 0);
            DV_ShipEngine engine = new DV_ShipEngine() { ShipID = ship.ID, Engine = db.Engine.GetListeEngine(0)[0], Active = eActive.active };
            Assert.True(db.ShipEngine.Insert(ref engine, false) > 0);
            DV_ShipSail sail = new DV_ShipSail() { ShipID = ship.ID, SailNameReduced = db.Sails.GetListeSegel()[0], Active = eActive.active };
            Assert.True(db.ShipSails.Insert(ref sail, false) > 0);
            DV_ParamValue equipType = db.ParamValue.GetListeParamValue(eActive.active, TParameter.ShipEquipType)[0];
            DV_ShipConfig conf = new DV_ShipConfig() { ShipID = ship.ID, EquipType = equipType, Active = eActive.active,
                Equipment = db.ParamValue.GetListeParamValue(eActive.active, TParameter.ShipEquipName, equipType.ID)[0] };
            Assert.True(db.ShipConfig.Insert(ref conf, false) > 0);
            DV_Reservoir tank = new DV_Reservoir() { ShipID = ship.ID, ResType = db.ParamValue.GetListeParamValue(eActive.active, TParameter.Tanks)[0], Capacity = 200, Active = eActive.active };
            Assert.True(db.Reservoir.Insert(ref tank, false) > 0);
            db.Commit();
            return db.Ships.GetShipById(ship.ID, 0);
        }

        private DV_Trip NewTrip(DC_Ship ship, DateTime from)
        {
            DC_Person skipper = new DC_Person() { LastName = "Meier", FirstName = "Eva" };
            db.Persons.Insert(ref skipper, false, false);
            DV_Trip trip = new DV_Trip() { FromLocation = "Kiel", FromDZ = from, ToLocation = "Kiel", ToDZ = from, Ship = ship, Skipper = skipper,
                Territory = db.ParamValue.GetListeParamValue(eActive.active, TParameter.Seerevier)[0], Status = eStatus.Manuell };
            Assert.True(db.Trips.Insert(ref trip, true) > 0);
            return trip;
        }

        private DV_Log NewLog(DV_Trip trip, DateTime dz, double triplog, eMotorStatus motor)
        {
            DV_Log log = new DV_Log() { Trip = trip, TripDZ = dz, MotorStatus = motor, LogWriter = trip.Skipper,
                LogEvent = db.ParamValue.GetListeParamValue(eActive.active, TParameter.LogEvent)[0],
                TripLog = new DC_VTriplog() { Value = triplog }, Position = new DC_VPosition() { Latitude = 3240, Longitude = 600 },
                GroundSpeed = new DC_VSpeed() { Value = 6.5 }, TrueWind = new DC_VWind() { Direction = 270, Speed = 12 } };
            Assert.True(db.Logentries.Insert(ref log, false, true) > 0);
            return log;
        }

        [Fact]
        public void ShipIsSavedWithEnginesSailsEquipmentAndTanks()
        {
            DC_Ship ship = NewShip("S-1");
            Assert.Equal("Albatros", ship.ShipName);
            Assert.Single(ship.Engines);
            Assert.Single(db.ShipSails.GetListeShipSails(ship.ID));
            Assert.Single(db.ShipConfig.GetListeShipConfigByShip(ship.ID));
            Assert.Single(db.Reservoir.GetListeReservoirByShip(ship.ID));
            Assert.True(db.Ships.AlreadyExists("S-1", 0));
            Assert.False(db.Ships.AlreadyExists("S-1", ship.ID));

            db.Ships.UpdateImage(ship.ID, new MemoryStream(new byte[] { 1, 2, 3 }), true);
            Assert.Equal(3, db.Ships.getShipImage(ship.ID).Length);
            db.Ships.Delete(ship, true);
            Assert.DoesNotContain(db.Ships.GetListeActiveShips(), s => s.ID == ship.ID);
        }

        [Fact]
        public void TripIsStartedLoggedAndClosed()
        {
            DateTime from = new DateTime(2024, 6, 1, 8, 0, 0, DateTimeKind.Utc);
            DC_Ship ship = NewShip("T-1");
            DV_Trip trip = NewTrip(ship, from);
            Assert.Single(db.ShipEngine.GetListeShipEngines(ship.ID, trip.ID));

            NewLog(trip, from.AddHours(1), 100, eMotorStatus.off);
            NewLog(trip, from.AddHours(2), 110, eMotorStatus.on);
            NewLog(trip, from.AddHours(3), 125, eMotorStatus.off);
            Assert.Equal(25, db.Trips.GetTripDistance(trip.ID));
            double motor, sail;
            db.Logentries.GetMotorMiles(trip.ID, out motor, out sail);
            Assert.Equal(15, motor);
            Assert.Equal(10, sail);

            DV_MaxSpeed max = new DV_MaxSpeed() { GroundSpeed = 8.2, GroundCourse = 725 };
            Assert.True(db.MaxSpeed.Insert(ref max, trip.ID, true) > 0);
            Assert.Equal(5, db.MaxSpeed.GetMaxSpeed(trip.ID).GroundCourse);

            trip.ToLocation = "Sonderborg";
            trip.ToDZ = from.AddHours(4);
            db.Trips.Update(trip, true);
            DV_TripDetails details = db.Trips.GetTripDetails(trip.ID);
            Assert.Equal("Sonderborg", details.ToLocation);
            Assert.Contains(db.Trips.GetListeTrips(from.AddDays(-1), from.AddDays(1)), t => t.ID == trip.ID);
            Assert.Equal(1, db.Ships.GetShipCount(from.AddDays(-1), from.AddDays(1)));
            Assert.Equal(trip.ID, db.Trips.GetLastTrip().ID);
        }
    
        [Fact]
        public void LogEntryIsWrittenReadListedEditedAndDeleted()
        {
            DateTime from = new DateTime(2024, 7, 1, 8, 0, 0, DateTimeKind.Utc);
            DC_Ship ship = NewShip("L-1");
            DV_Trip trip = NewTrip(ship, from);
            DV_Log log = new DV_Log() { Trip = trip, TripDZ = from.AddHours(1), LogWriter = trip.Skipper, MotorStatus = eMotorStatus.on,
                LogEvent = db.ParamValue.GetListeParamValue(eActive.active, TParameter.LogEvent)[0],
                TripLog = new DC_VTriplog() { Value = 12.5 }, WaterTemp = new DC_VTemperature() { Value = 18 },
                EngineState = new List<DC_EngineState>() { new DC_EngineState() { Engine = ship.Engines[0].Engine, Power = eMotorStatus.on, RevCount = 1800, OilPressure = 3.5 } } };
            Assert.True(db.Logentries.Insert(ref log, false, true) > 0);
            DV_SetSail sail = new DV_SetSail() { LogID = log.ID, Sail = db.ShipSails.GetListeShipSails(ship.ID)[0],
                SailPosID = db.ParamValue.GetListeParamValue(eActive.active, TParameter.SegelPos)[1], SailPosPercent = 80 };
            db.LogentrySails.Insert(ref sail, false);
            DV_Comment comment = new DV_Comment() { LogID = log.ID, Comment = "Ablegen" };
            db.Comment.Insert(ref comment, true);

            DV_Log back = db.Logentries.GetLogentry(log.ID);
            Assert.Equal(eStatus.Manuell, back.Status);
            Assert.Equal(12.5, back.TripLog.Value);
            Assert.Equal(18, back.WaterTemp.Value);
            Assert.Null(back.Position);
            Assert.Equal(eMotorStatus.on, back.MotorStatus);
            Assert.Equal(1800, back.EngineState.Single().RevCount);
            Assert.Equal(sail.Sail.ID, back.Sails.Single().Sail.ID);
            Assert.Equal("Meier", back.LogWriter.LastName);
            Assert.Equal(ship.ID, back.Trip.Ship.ID);

            DC_LogDetails row = db.Logentries.GetListeLogdetails(trip.ID.ToString()).Single();
            Assert.Equal("Ablegen", row.Comment);
            Assert.True(row.FirstTripEntry);
            Assert.Equal(2, db.Logentries.getAntriebByTripId(trip.ID)[log.ID].Count);

            // An edit is a new entry naming the old one, which is then deleted.
            DV_Log edit = back;
            edit.ParentID = back.ID;
            edit.TripLog = new DC_VTriplog() { Value = 13 };
            db.Logentries.Insert(ref edit, false, false);
            db.Logentries.Delete(back.ID, true);
            Assert.Equal(edit.ID, db.Logentries.getLegacyEntryId(back.ID));
            Assert.Equal(edit.ID, db.Logentries.LC_GetLogDetailsByTripId(trip.ID, true, eLCLogentryFilter.Current).Single().LogID);
            Assert.Equal(back.ID, db.Logentries.LC_GetLogDetailsByTripId(trip.ID, true, eLCLogentryFilter.Changed).Single().LogID);
            Assert.Single(db.Logentries.LC_GetLogDetailsByFromTo(from.AddHours(-1), from.AddHours(1), true, eLCLogentryFilter.Current));
            Assert.Equal(edit.ID.ToString(), db.Logentries.getLogIdsByTripId(trip.ID));

            db.Logentries.setUploaded(edit.ID, true);
            Assert.True(db.Logentries.GetListeLogdetails(trip.ID.ToString()).Single().Uploaded);
            db.Logentries.Delete(edit.ID, true);
            Assert.Empty(db.Logentries.GetListeLogentry(trip.ID));
            Assert.Single(db.Logentries.LC_GetLogDetailsByTripId(trip.ID, true, eLCLogentryFilter.Deleted));
        }

        [Fact]
        public void LanguageIsSwitchedForLabelsAndLists()
        {
            int english = db.setLanguage(eAKInstallerLanguage.English);
            try
            {
                Assert.Equal(english, db.getLanguage);
                Assert.Equal(english, db.Config.GetConfig(TConfig.Sprache).I);
                Assert.Equal("Antrieb Gros", converter.GetText(eLabelID.Label_Antrieb_Gros));
                Assert.NotEmpty(db.ParamValue.GetListeParamValue(eActive.active, TParameter.Seerevier));
            }
            finally
            {
                db.setLanguage(eAKInstallerLanguage.German);
            }
        }
    }
}
