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
                GroundSpeed = new DC_VSpeed() { Value = 6.5 }, GroundCourse = new DC_VCourse() { Value = 45 }, TrueWind = new DC_VWind() { Direction = 270, Speed = 12 } };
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
            Assert.Equal(trip.ID, db.Trips.GetLastTrip().ID);  // the other tests log before June 2024
        }
    
        [Fact]
        public void FailedTripInsertLeavesNoTripAndKeepsTheWritesPendingBefore()
        {
            DateTime from = new DateTime(2024, 4, 1, 8, 0, 0, DateTimeKind.Utc);
            DC_Ship ship = NewShip("F-1");
            DV_Trip ended = NewTrip(ship, from);
            // The end volume of the trip just concluded is still pending when the next trip starts.
            int tank = db.Reservoir.GetListeReservoirByShip(ship.ID)[0].ID;
            db.Reservoir.UpdateVolEnd(tank, ended.ID, 150);
            int lastSkipper = db.Config.GetConfig(TConfig.LastSkipper).I;

            // An engine-hours reading without its engine: the trip row is written, then a follow-up write throws.
            DC_Person skipper = new DC_Person() { LastName = "Lund", FirstName = "Ole" };
            db.Persons.Insert(ref skipper, false, false);
            DV_Trip trip = new DV_Trip() { FromLocation = "Kiel", FromDZ = from.AddDays(1), ToLocation = "Kiel", ToDZ = from.AddDays(1), Ship = ship, Skipper = skipper,
                Territory = Value(TParameter.Seerevier), Status = eStatus.Manuell };
            trip.HoursOfMotoring.Add(new DC_HoursOfMotoring() { HoursOfMotoring = 120, CreateDZ = trip.FromDZ });
            Assert.Equal(-1, db.Trips.Insert(ref trip, false));
            db.Commit();

            Assert.Equal(0, db.Trips.GetTrip(trip.ID).ID);
            Assert.Equal(lastSkipper, db.Config.GetConfig(TConfig.LastSkipper).I);
            Assert.Equal(150, db.Reservoir.GetVolEnd(tank, ended.ID));
            Assert.Equal("Lund", db.Persons.GetPerson(skipper.ID).LastName);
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

        private DV_ParamValue Value(string pname, int index = 0)
        {
            return db.ParamValue.GetListeParamValue(eActive.active, pname)[index];
        }

        [Fact]
        public void CrewMembersGetJobsAndLeave()
        {
            DV_Trip trip = NewTrip(NewShip("C-1"), new DateTime(2024, 1, 10, 8, 0, 0, DateTimeKind.Utc));
            DC_Person anna = new DC_Person() { LastName = "Berg", FirstName = "Anna", Active = eActive.active };
            db.Persons.Insert(ref anna, false, true);
            DV_Crew skipper = new DV_Crew() { Person = trip.Skipper, TripID = trip.ID };
            DV_Crew member = new DV_Crew() { Person = anna, TripID = trip.ID };
            int skipperId = db.Crew.Insert(ref skipper, false), memberId = db.Crew.Insert(ref member, false);
            DV_Job job = new DV_Job() { Member = memberId, Job = Value(TParameter.Dienst, 0), FromDZ = trip.FromDZ };
            Assert.True(db.Jobs.Insert(ref job, false) > 0);
            db.Commit();

            Assert.Equal(2, db.Crew.GetListeCrew(trip.ID).Count);
            DV_Crew back = db.Crew.GetCrewMember(anna.ID, trip.ID);
            Assert.Equal(memberId, back.ID);
            Assert.Equal(Value(TParameter.Dienst, 0).ID, back.Job.Single().Job.ID);
            Assert.False(db.Persons.GetPerson(anna.ID).Unused);  // she sailed: deleting her only marks her deleted

            job.Job = Value(TParameter.Dienst, 1);
            db.Jobs.Update(job, true);
            Assert.Equal(job.Job.ID, db.Jobs.GetListeJobs(memberId).Single().Job.ID);
            db.Crew.Delete(memberId);
            db.Commit();
            Assert.Equal(skipperId, db.Crew.GetListeCrew(trip.ID).Single().ID);
        }

        [Fact]
        public void PersonIsSavedWithCertificationsLanguagesAndPhoto()
        {
            DC_Person p = new DC_Person() { LastName = "Kraus", FirstName = "Olaf", Birthday = new DateTime(1970, 5, 4), Active = eActive.active,
                Foto = new MemoryStream(new byte[] { 4, 5, 6 }),
                certifications = new List<DV_ParamValue>() { Value(TParameter.Zertifizierungen) },
                languageSkills = new List<DV_ParamValue>() { Value(TParameter.Sprachkenntnisse, 0), Value(TParameter.Sprachkenntnisse, 1) } };
            Assert.True(db.Persons.Insert(ref p, true, true) > 0);
            DC_Person back = db.Persons.GetPerson(p.ID);
            Assert.Equal("Kraus", back.LastName);
            Assert.Equal(1970, back.Birthday.Year);
            Assert.Equal(new byte[] { 4, 5, 6 }, back.Foto.ToArray());
            Assert.Equal(p.certifications[0].ID, back.certifications.Single().ID);
            Assert.Equal(2, back.languageSkills.Count);
            Assert.True(back.Unused);
            Assert.Contains(db.Persons.GetListePersons(eActive.active), x => x.ID == p.ID);

            back.City = "Kiel";
            back.certifications.Clear();
            back.languageSkills.RemoveAt(0);
            db.Persons.Update(back, false, true);
            back = db.Persons.GetPerson(p.ID);
            Assert.Equal("Kiel", back.City);
            Assert.Empty(back.certifications);
            Assert.Equal(p.languageSkills[1].ID, back.languageSkills.Single().ID);
            Assert.Equal(3, back.Foto.Length);

            db.Persons.Delete(p.ID);
            Assert.Equal(0, db.Persons.GetPerson(p.ID).ID);
        }

        [Fact]
        public void ParameterValuesAreAddedOnceListedAndWithdrawn()
        {
            Assert.Equal(21, db.Parameters.GetListeParameters().Count);
            DV_Parameter logEvent = db.Parameters.GetParameter(TParameter.LogEvent);
            Assert.Equal(logEvent.ID, db.Parameters.GetParameter(logEvent.ID).ID);

            // A log event typed in twice (as the log dialogs do) is one value.
            int id = db.ParamValue.Insert(new DV_ParamValueAdd() { PID = logEvent.ID, Name = "Boje gerundet", Active = eActive.active }, true);
            Assert.True(id > 0);
            Assert.Equal(id, db.ParamValue.Insert(new DV_ParamValueAdd() { PID = logEvent.ID, Name = "boje gerundet", Active = eActive.active }, true));
            DV_ParamValue pv = db.ParamValue.GetParamValue(id);
            Assert.Equal("Boje gerundet", pv.Label);
            Assert.Equal(id, db.ParamValue.GetParamValue(TParameter.LogEvent, "Boje gerundet").ID);

            DV_ParamValue equipType = Value(TParameter.ShipEquipType);
            int child = db.ParamValue.Insert(new DV_ParamValueAdd() { PID = db.Parameters.GetParameter(TParameter.ShipEquipName).ID, MasterID = equipType.ID, Name = "Radar", Active = eActive.active }, true);
            Assert.Contains(db.ParamValue.GetListeParamValue(eActive.active, TParameter.ShipEquipName, equipType.ID), v => v.ID == child);

            pv.Active = eActive.inactive;
            db.ParamValue.Update(pv, true);
            Assert.DoesNotContain(db.ParamValue.GetListeParamValue(eActive.active, TParameter.LogEvent), v => v.ID == id);
            Assert.Contains(db.ParamValue.GetListeParamValue(eActive.inactive, TParameter.LogEvent), v => v.ID == id);
        }

        [Fact]
        public void ConfigAndUnitsAreStored()
        {
            DV_Config cfg = db.Config.GetConfig(TConfig.GroundCourseTimeSpan);
            Assert.True(cfg.ID > 0);
            cfg.I = 42;
            Assert.Equal(1, db.Config.Update(cfg, true));
            Assert.Equal(42, db.Config.GetListeConfigByNames(new List<string>() { TConfig.GroundCourseTimeSpan, TConfig.Sprache }).Single(c => c.Name == TConfig.GroundCourseTimeSpan).I);
            Assert.Equal(112, db.Config.GetListeConfig().Count);

            Assert.Equal(eLabelID.Unit_Distance_nm, db.Config.getUnitDistance());
            Assert.True(db.Config.setUnitDistance(eLabelID.Unit_Distance_km));
            Assert.True(db.Config.setUnitLuftdruck(eLabelID.Unit_Luftdruck_Torr));
            Assert.False(db.Config.setUnitLuftdruck(eLabelID.Unit_Luftdruck_Torr));
            DBCConfig fresh = new DBCConfig(fx.File);
            try
            {
                Assert.Equal(eLabelID.Unit_Distance_km, fresh.getUnitDistance());
                Assert.Equal(eLabelID.Unit_Luftdruck_Torr, fresh.getUnitLuftdruck());
            }
            finally
            {
                fresh.CloseConnection();
                db.Config.setUnitDistance(eLabelID.Unit_Distance_nm);
                db.Config.setUnitLuftdruck(eLabelID.Unit_Luftdruck_hPa);
            }
        }

        [Fact]
        public void WeatherReportsAreStoredOnceListedAndDeleted()
        {
            DateTime at = new DateTime(2024, 9, 1, 6, 0, 0, DateTimeKind.Utc);
            MemoryStream png = new MemoryStream();
            new System.Drawing.Bitmap(2, 2).Save(png, System.Drawing.Imaging.ImageFormat.Png);
            DC_Weather text = new DC_Weather() { ValueType = eWeatherValueType.txt, ValueTxt = "SW 4-5", Filename = "dwd.txt", ReportDZ = at, CreateDZ = at };
            DC_Weather chart = new DC_Weather() { ValueType = eWeatherValueType.image, ValueImage = png, Filename = "chart.png", ReportDZ = at.AddHours(1), CreateDZ = at.AddHours(1) };
            Assert.True(db.Weather.Insert(ref text, true) > 0);
            Assert.True(db.Weather.Insert(ref chart, true) > 0);
            Assert.Equal(-2, db.Weather.Insert(ref text, true));

            List<DC_Weather> list = db.Weather.GetListeWeather(at.AddHours(6), at.AddHours(8));
            Assert.Equal(new[] { text.ID, chart.ID }, list.Select(w => w.ID));
            Assert.Equal("SW 4-5", list[0].ValueTxt);
            Assert.Equal(2, list[1].Image.Width);
            Assert.Equal(eWeatherValueType.image, db.Weather.GetWeather(chart.ID).ValueType);
            db.Weather.Delete(text.ID);
            db.Commit();
            Assert.DoesNotContain(db.Weather.GetListeWeather(), w => w.ID == text.ID);
        }

        [Fact]
        public void WeatherFileIsStoredOnceWhenItsReportTimeIsNotItsCreationTime()
        {
            DateTime created = new DateTime(2024, 10, 2, 9, 30, 0, DateTimeKind.Utc);
            DC_Weather report = new DC_Weather() { ValueType = eWeatherValueType.txt, ValueTxt = "NW 6", Filename = "seewetter.txt", ReportDZ = created.AddHours(-3), CreateDZ = created };
            Assert.True(db.Weather.Insert(ref report, true) > 0);
            Assert.Equal(-2, db.Weather.Insert(ref report, true));
        }

        [Fact]
        public void EmptyDatabaseIsMadeInTheFileItIsCreatedFor()
        {
            string other = Path.Combine(Path.GetTempPath(), "tripcon-" + Path.GetRandomFileName() + ".tcdb");
            string file = Path.Combine(Path.GetTempPath(), "tripcon-" + Path.GetRandomFileName() + ".tcdb");
            DatabaseConnectorBase connector = new DatabaseConnectorBase(other);
            try
            {
                Assert.True(connector.CreateEmptyDatabase(file) && connector.createTables());
                connector.Commit();
                connector.CloseConnection();
                string err = string.Empty;
                using (DBAccess.SQLite.DatabaseQuery q = new DBAccess.SQLite(string.Format("Data Source='{0}';", file), ref err).DBQuery())
                {
                    Assert.True(q.getReader("SELECT ID FROM AisNavStatus").hasRows());
                }
            }
            finally
            {
                File.Delete(other);
                File.Delete(file);
            }
        }

        [Fact]
        public void PicturesAndAudioOfALogEntry()
        {
            DateTime from = new DateTime(2024, 2, 1, 8, 0, 0, DateTimeKind.Utc);
            DV_Trip trip = NewTrip(NewShip("B-1"), from);
            DV_Log log = NewLog(trip, from.AddHours(1), 5, eMotorStatus.off);
            DV_BinDat photo = new DV_BinDat() { BinType = eBinType.jpg, Value = new MemoryStream(new byte[] { 1, 2 }), LogID = log.ID, TripID = trip.ID, DefBinDat = 1, CreateDZ = from };
            DV_BinDat audio = new DV_BinDat() { BinType = eBinType.wma, Value = new MemoryStream(new byte[] { 3 }), LogID = log.ID, CreateDZ = from };
            Assert.True(db.Binary.Insert(ref photo, false) > 0);
            Assert.True(db.Binary.Insert(ref audio, true) > 0);

            Assert.Equal(photo.ID, db.Binary.GetListeBinDat(log.ID, new[] { eBinType.jpg }).Single().ID);
            Assert.Equal(2, db.Binary.GetListeBinDatByTripId(trip.ID, new[] { eBinType.jpg, eBinType.wma }).Count);
            Assert.Equal(new byte[] { 1, 2 }, db.Binary.GetTripPicture(trip.ID).Value.ToArray());
            Assert.Equal(new byte[] { 3 }, db.Binary.GetBinDat(audio.ID).Value.ToArray());
            db.Binary.Delete(photo.ID, true);
            Assert.Equal(audio.ID, db.Binary.GetListeBinDat(log.ID).Single().ID);
        }

        [Fact]
        public void CamerasAndLiveReportReceivers()
        {
            DC_Camera web = new DC_Camera() { Name = "Bug", Comment = "A", Type = eCameraType.WebCam };
            DC_Camera gofree = new DC_Camera() { Name = "Plotter", Comment = "B", Type = eCameraType.gofree };
            db.Camera.Insert(ref web, true);
            db.Camera.Insert(ref gofree, true);
            Assert.Equal(new[] { eCameraType.WebCam, eCameraType.gofree }, db.Camera.GetListeCamera().Select(c => c.Type).ToArray());
            db.Camera.DeleteGoFree(true);
            db.Camera.Delete(web.ID, true);
            Assert.Empty(db.Camera.GetListeCamera());

            DC_LiveReportReceiver rr = new DC_LiveReportReceiver() { Name = "Heimathafen", Email = "hafen@example.org" };
            Assert.True(db.LiveReportReceiver.Insert(ref rr) > 0);
            rr.Active = eActive.inactive;
            db.LiveReportReceiver.Update(rr);
            db.Commit();
            DC_LiveReportReceiver back = db.LiveReportReceiver.GetListeLiveReportReceiver().Single();
            Assert.Equal("hafen@example.org", back.Email);
            Assert.Equal(eActive.inactive, back.Active);
            db.LiveReportReceiver.Delete(rr.ID);
            db.Commit();
            Assert.Empty(db.LiveReportReceiver.GetListeLiveReportReceiver());
        }

        [Fact]
        public void RefuellingAndHoursOfMotoring()
        {
            DateTime from = new DateTime(2024, 1, 20, 8, 0, 0, DateTimeKind.Utc);
            DC_Ship ship = NewShip("F-1");
            DV_Trip trip = NewTrip(ship, from);
            DC_Engine engine = ship.Engines[0].Engine;
            DC_Refueling fuel = new DC_Refueling() { ShipID = ship.ID, EngineID = engine.ID, TimeOfRefuel = from, Quantity = 45.5m, FullUp = true, HoursOfMotoring = 1250.5m };
            Assert.True(db.Refueling.Insert(ref fuel) > 0);
            DC_Refueling back = db.Refueling.GetListeRefueling(ship.ID).Single();
            Assert.Equal(45.5m, back.Quantity);
            Assert.True(back.FullUp);

            decimal hours = db.Engine.GetEngine(engine.ID).MotorHours;
            db.HoursOfMotoring.Insert(new DC_HoursOfMotoring() { HoursOfMotoring = hours + 2.5m, TripID = trip.ID, Engine = engine, CreateDZ = from }, false);
            db.HoursOfMotoring.Insert(new DC_HoursOfMotoring() { HoursOfMotoring = hours + 1, TripID = trip.ID, Engine = engine, CreateDZ = from.AddHours(1) }, true);
            Assert.Equal(hours + 2.5m, db.Engine.GetEngine(engine.ID).MotorHours);
            Assert.Equal(2, db.HoursOfMotoring.GetListeHoursOfMotoring(trip.ID).Count);
            db.HoursOfMotoring.Delete(trip.ID);
            db.Refueling.Delete(new List<int>() { fuel.ID });
            db.Commit();
            Assert.Empty(db.HoursOfMotoring.GetListeHoursOfMotoring(trip.ID));
            Assert.Empty(db.Refueling.GetListeRefueling(ship.ID));
        }

        [Fact]
        public void NmeaConnectionsAreKeptOncePerPeerAndDeleted()
        {
            int serial = db.NmeaSerialConnections.Insert("/dev/ttyUSB0", 4800);
            db.NmeaTcpConnections.Insert("127.0.0.1", 10110);
            int tcp = db.NmeaTcpConnections.Insert("127.0.0.1", 10110);
            int udp = db.NmeaUdpConnections.Insert(10110);
            Assert.Equal(4800, db.NmeaSerialConnections.getSerialConnections().Single().Baudrate);
            Assert.Equal(tcp, db.NmeaTcpConnections.getTCPConnections().Cast<DC_NMEA_TCPConnections>().Single().ID);
            Assert.Equal(10110, db.NmeaUdpConnections.getUDPConnections().Single().Port);
            db.NmeaSerialConnections.Delete(serial);
            db.NmeaTcpConnections.Delete(tcp);
            db.NmeaUdpConnections.Delete(udp);
            Assert.Empty(db.NmeaSerialConnections.getSerialConnections());
            Assert.Empty(db.NmeaTcpConnections.getTCPConnections());
            Assert.Empty(db.NmeaUdpConnections.getUDPConnections());
        }

        [Fact]
        public void AisRawDataShipTypesAndNavStatus()
        {
            DateTime at = new DateTime(2024, 6, 2, 12, 0, 30, DateTimeKind.Utc);
            Assert.True(db.AisRawData.Insert(new DC_NMEARawData(at, "!AIVDM,1,1,,A,13aEOK?P00PD2wVMdLDRhgvL289?,0*26")));
            Assert.True(db.AisRawData.Insert(new DC_NMEARawData(at.AddMinutes(-5), "!AIVDM,old")));
            Assert.StartsWith("!AIVDM,1,1", db.AisRawData.GetListeAisRawdata(at, 30).Single().Rawdata);

            DC_Ais_Shiptype type = db.AisShiptypes.getAllShiptypes().First(t => t.Active);
            type.Active = false;
            db.AisShiptypes.updateShiptypeState(type);
            Assert.False(db.AisShiptypes.getAllShiptypes().Single(t => t.ID == type.ID).Active);
            DC_Ais_NavStatus status = db.AisNavStatus.getAllNavStatus().First(t => t.Active);
            status.Active = false;
            db.AisNavStatus.updateNavStatus(status);
            Assert.False(db.AisNavStatus.getAllNavStatus().Single(t => t.ID == status.ID).Active);
        }

        [Fact]
        public void TrackPointsAndLoggedPositionsOfATrip()
        {
            DateTime from = new DateTime(2024, 3, 1, 8, 0, 0, DateTimeKind.Utc);
            DV_Trip trip = NewTrip(NewShip("K-1"), from);
            DV_TrackInfo late = new DV_TrackInfo() { TripID = trip.ID, Latitude = 54.5, Longitude = 10.25, Speed = 5.5, CoG = 90, CreateDZ = from.AddMinutes(10) };
            DV_TrackInfo early = new DV_TrackInfo() { TripID = trip.ID, Latitude = 54.4, Longitude = 10.2, CreateDZ = from.AddMinutes(5) };
            db.TrackInfo.Insert(ref late, false);
            db.TrackInfo.Insert(ref early, true);
            List<DV_TrackInfo> track = db.TrackInfo.GetListeTrackInfo(trip.ID);
            Assert.Equal(new[] { 54.4, 54.5 }, track.Select(t => t.Latitude));
            Assert.Equal(5.5, track[1].Speed);
            Assert.Equal(90, track[1].CoG);

            NewLog(trip, from.AddHours(1), 1, eMotorStatus.off);
            Assert.Equal(45, db.TrackInfo.GetListeLogTrackInfo(trip.ID).Single().CoG);
        }

        [Fact]
        public void ReportConnectorsReadShipCrewDriveAndSails()
        {
            DateTime from = new DateTime(2024, 4, 1, 8, 0, 0, DateTimeKind.Utc);
            DC_Ship ship = NewShip("R-1");
            DV_Trip trip = NewTrip(ship, from);
            DC_Person anna = new DC_Person() { LastName = "Berg", FirstName = "Anna", Active = eActive.active };
            db.Persons.Insert(ref anna, false, true);
            foreach (DC_Person p in new[] { trip.Skipper, anna })
            {
                DV_Crew c = new DV_Crew() { Person = p, TripID = trip.ID };
                db.Crew.Insert(ref c, false);
            }
            DV_Log log = NewLog(trip, from.AddHours(1), 3, eMotorStatus.on);
            DV_SetSail sail = new DV_SetSail() { LogID = log.ID, Sail = db.ShipSails.GetListeShipSails(ship.ID)[0], SailPosID = Value(TParameter.SegelPos, 1), SailPosPercent = 0 };
            db.LogentrySails.Insert(ref sail, false);
            foreach (string name in new[] { TConfig.LastShip, TConfig.LastSkipper })
            {
                DV_Config cfg = db.Config.GetConfig(name);
                cfg.I = name == TConfig.LastShip ? ship.ID : anna.ID;
                db.Config.Update(cfg, false);
            }
            db.Commit();

            // A report program opens the database anew with -db.
            DatabaseConnectorBase report = new DatabaseConnectorBase(fx.File);
            try
            {
                DV_CrewReportShipInfo shipInfo = report.ReportCrewReport.getCrewReportShipInfo();
                Assert.Equal(converter.GetText(eLabelID.YachtType_SY) + "  Albatros", shipInfo.Shipname);
                DV_CrewInfo first = report.ReportCrewReport.getCrewReportCrewInfo()[0];
                Assert.Equal("Berg", first.Lastname);
                Assert.Equal(converter.GetText(eLabelID.CrewReport_0016), first.Job);
                Assert.Equal(15, report.ReportCrewReport.getReportMainTranslation().Count);

                DC_FuelReportShipInfo fuelInfo = report.ReportFuelReport.getShipinfo(ship.ID);
                Assert.Equal("Albatros", fuelInfo.getShipname());
                Assert.Equal(ship.Engines[0].Engine.Comment, fuelInfo.getEngine());
                Assert.Equal(2, report.ReportFuelReport.loadReportTranslation("(11, 12)").Count);

                DV_LegReportAntrieb drive = report.ReportLegReport.getLegReportAntrieb(log.ID).Single();
                Assert.Equal(converter.GetText(eLabelID.Label_Motor_Ein), drive.Status);
                Assert.Equal(1, drive.Anzeigen);

                List<DV_TableReportCrewInfo> crew = report.ReportTableReport.getCrewInfo(trip.ID);
                Assert.Equal(new[] { "Meier", "Berg" }, crew.Select(c => c.Lastname));
                Assert.Equal(converter.GetText(eLabelID.CrewReport_0016), crew[0].Job);
                Assert.StartsWith(sail.Sail.SailNameReduced.Sail + " - ", report.ReportTableReport.getSails(log.ID).Single().SegelStatus);
            }
            finally
            {
                report.CloseConnection();
            }
        }

        [Fact]
        public void ReportWindTextAveragesDirectionsOnTheCircle()
        {
            DatabaseConnectorReportBase report = new DatabaseConnectorReportBase(fx.File);
            try
            {
                string speed = string.Format("{0:#,##0.#} {1} ", 12.0, converter.GetText(eLabelID.Unit_WindSpeed_kn));
                Func<int[], string> wind = directions => report.getFormattedWind(directions.Select(d => new DC_VWind() { Direction = d, Speed = 12 }).ToList(), eLabelID.Unit_WindSpeed_kn);

                // Just west and just east of north average to north.
                Assert.Equal(speed + converter.GetText(eLabelID.Direction_N), wind(new[] { 350, 10 }));
                // One degree apart is no range.
                Assert.Equal(speed + converter.GetText(eLabelID.Direction_N), wind(new[] { 10, 11 }));
                Assert.Equal(speed + converter.GetText(eLabelID.Direction_NNE), wind(new[] { 12 }));
            }
            finally
            {
                report.CloseConnection();
            }
        }

        [Fact]
        public void CleanupRemovesDeletedTripsWithTheirEntries()
        {
            DateTime from = new DateTime(2024, 5, 1, 8, 0, 0, DateTimeKind.Utc);
            DV_Trip kept = NewTrip(NewShip("D-1"), from);
            DV_Trip gone = NewTrip(NewShip("D-2"), from);
            NewLog(kept, from.AddHours(1), 1, eMotorStatus.off);
            DV_Log log = NewLog(gone, from.AddHours(1), 1, eMotorStatus.off);
            db.Trips.Delete(gone.ID, true);

            Assert.True(db.CleanupDatabase() >= 0);
            Assert.Equal(0, db.Trips.GetTrip(gone.ID).ID);
            Assert.Equal(0, db.Logentries.GetLogentry(log.ID).ID);
            Assert.Single(db.Logentries.GetListeLogentry(kept.ID));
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
