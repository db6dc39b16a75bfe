Imports System.IO
Imports System.Text
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' A TripCon database with a ship (engine, sail, equipment, tank), two persons, two closed trips
''' with log entries and crew, a weather report and a refuelling, built once through 028's own
''' connectors for all report program tests.
''' </summary>
Public Class ReportDatabase
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "reports-" & Path.GetRandomFileName())
    Public ReadOnly File As String
    Public ReadOnly Trip1, Trip2 As DV_Trip
    Public ReadOnly From1 As New DateTime(2024, 6, 1, 8, 0, 0, DateTimeKind.Utc)

    Public Sub New()
        Directory.CreateDirectory(Folder)
        File = Path.Combine(Folder, "TripCon.tcdb")
        Dim db As New DatabaseConnectorBase(File)
        Assert.True(db.CreateEmptyDatabase(File) AndAlso db.createTables() AndAlso db.insertDefaults() AndAlso db.insertTranslations())
        db.ExecuteUpdateScripts()
        db.setLanguage(eAKInstallerLanguage.German)
        db.initTimeZone()
        db.Commit()

        Dim ship As New DC_Ship() With {.ShipName = "Albatros", .Number = "G 1", .TypeOfDrive = eAntriebsArt.Segel, .Keeltype = "Kiel", .LoA = 11.5, .Active = eActive.active}
        Assert.True(db.Ships.Insert(ship, False) > 0)
        Dim engine As New DV_ShipEngine() With {.ShipID = ship.ID, .Engine = db.Engine.GetListeEngine(0)(0), .Active = eActive.active}
        db.ShipEngine.Insert(engine, False)
        Dim sail As New DV_ShipSail() With {.ShipID = ship.ID, .SailNameReduced = db.Sails.GetListeSegel()(0), .Active = eActive.active}
        db.ShipSails.Insert(sail, False)
        Dim equipType As DV_ParamValue = db.ParamValue.GetListeParamValue(eActive.active, TParameter.ShipEquipType)(0)
        Dim conf As New DV_ShipConfig() With {.ShipID = ship.ID, .EquipType = equipType, .Active = eActive.active,
            .Equipment = db.ParamValue.GetListeParamValue(eActive.active, TParameter.ShipEquipName, equipType.ID)(0)}
        db.ShipConfig.Insert(conf, False)
        Dim tank As New DV_Reservoir() With {.ShipID = ship.ID, .ResType = db.ParamValue.GetListeParamValue(eActive.active, TParameter.Tanks)(0), .Capacity = 200, .Active = eActive.active}
        db.Reservoir.Insert(tank, False)
        db.Commit()
        ship = db.Ships.GetShipById(ship.ID, 0)

        Dim skipper As New DC_Person() With {.LastName = "Meier", .FirstName = "Eva", .Nationality = "DE", .Active = eActive.active}
        db.Persons.Insert(skipper, False, False)
        Dim mate As New DC_Person() With {.LastName = "Hansen", .FirstName = "Jan", .Nationality = "DK", .Active = eActive.active}
        db.Persons.Insert(mate, False, False)
        Trip1 = NewTrip(db, ship, skipper, mate, "Kiel", "Laboe", From1)
        Trip2 = NewTrip(db, ship, skipper, mate, "Laboe", "Heiligenhafen", From1.AddDays(1))

        Dim weather As New DC_Weather() With {.ValueType = eWeatherValueType.txt, .ValueTxt = "Westwind 4 Bft", .ReportDZ = From1.AddHours(1),
            .Filename = "wetter.txt", .CreateDZ = From1.AddHours(1), .Active = eActive.active, .Comment = ""}
        db.Weather.Insert(weather, False)
        Dim fuel As New DC_Refueling() With {.ShipID = ship.ID, .TimeOfRefuel = From1.AddDays(1).AddHours(6), .Quantity = 30, .FullUp = True, .HoursOfMotoring = 120}
        db.Refueling.Insert(fuel)
        db.Commit()
        db.CloseConnection()
    End Sub

    Private Shared Function NewTrip(db As DatabaseConnectorBase, ship As DC_Ship, skipper As DC_Person, mate As DC_Person, fromLoc As String, toLoc As String, from As DateTime) As DV_Trip
        Dim trip As New DV_Trip() With {.FromLocation = fromLoc, .FromDZ = from, .ToLocation = toLoc, .ToDZ = from.AddHours(6), .Ship = ship, .Skipper = skipper,
            .Territory = db.ParamValue.GetListeParamValue(eActive.active, TParameter.Seerevier)(0), .Status = eStatus.Manuell}
        Assert.True(db.Trips.Insert(trip, True) > 0)
        For Each p As DC_Person In {skipper, mate}
            db.Crew.Insert(New DV_Crew() With {.Person = p, .TripID = trip.ID}, False)
        Next
        Dim i As Integer = 0
        For Each m As eMotorStatus In {eMotorStatus.on, eMotorStatus.off, eMotorStatus.off}
            i += 1
            Dim log As New DV_Log() With {.Trip = trip, .TripDZ = from.AddHours(i), .MotorStatus = m, .LogWriter = skipper,
                .LogEvent = db.ParamValue.GetListeParamValue(eActive.active, TParameter.LogEvent)(0),
                .TripLog = New DC_VTriplog() With {.Value = 10 * i}, .Position = New DC_VPosition() With {.Latitude = 3240, .Longitude = 600},
                .GroundSpeed = New DC_VSpeed() With {.Value = 6.5}, .TrueWind = New DC_VWind() With {.Direction = 270, .Speed = 12}}
            Assert.True(db.Logentries.Insert(log, False, True) > 0)
        Next
        db.Commit()
        Return trip
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' Each report program started as TripCon's report dialogs start it (their arguments, -Sender and
''' -db as frm_CreateReport adds them), on the shared database; the report file it writes is read back.
''' </summary>
<Collection("Report programs")>
Public Class ReportProgramsTests
    Implements IClassFixture(Of ReportDatabase)

    Private ReadOnly fx As ReportDatabase

    Public Sub New(fixture As ReportDatabase)
        fx = fixture
    End Sub

    Private Shared Function ProgramFolder() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing AndAlso Not IO.File.Exists(Path.Combine(d.FullName, "bin", "Toernbericht.exe"))
            d = d.Parent
        End While
        Return Path.Combine(d.FullName, "bin")
    End Function

    ''' <summary>As TripCon's SerializeString: two hex digits per character.</summary>
    Private Shared Function Hex(text As String) As String
        Dim s As New StringBuilder
        For Each c As Char In text
            s.Append(Asc(c).ToString("X2"))
        Next
        Return s.ToString()
    End Function

    Private Shared Function Dz(d As DateTime) As String
        Return d.ToString("yyyyMMddHHmmss")
    End Function

    ''' <summary>Runs the program under Mono with its own temp folder (on the given database, else the shared one); returns the files it wrote there.</summary>
    Private Function Run(exe As String, arguments As String, pattern As String, Optional database As String = Nothing) As String()
        Dim temp As String = Path.Combine(fx.Folder, Path.GetFileNameWithoutExtension(exe) & "-" & Path.GetRandomFileName())
        Directory.CreateDirectory(temp)
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(ProgramFolder(), exe) & """ " & String.Format(arguments, temp, Hex(temp)) & " -db """ & If(database, fx.File) & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .RedirectStandardInput = True}
        psi.EnvironmentVariables("TMPDIR") = temp
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The programs show times in TripCon's zone (W. Europe) and read the report's times back as
        ' the machine's local time, as on the machines TripCon runs on.
        psi.EnvironmentVariables("TZ") = "Europe/Berlin"
        Dim output As String
        Using p As Process = Process.Start(psi)
            p.StandardInput.Close()
            Dim e = p.StandardError.ReadToEndAsync()
            output = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(180000), exe & " did not end")
            output &= e.Result
        End Using
        Dim files As String() = Directory.GetFiles(temp, pattern, SearchOption.AllDirectories)
        Assert.True(files.Length > 0, output)
        Array.Sort(files)
        Return files
    End Function

    Private Shared Function Text(file As String) As String
        Dim s As String = Encoding.GetEncoding("ISO-8859-1").GetString(IO.File.ReadAllBytes(file))
        Assert.StartsWith("%PDF-", s)
        Return s
    End Function

    <Fact>
    Public Sub TableLegReport()
        Dim t As String = Text(Run("Tabellenbericht.exe", String.Format("-TripID {0} -ViewAutolog 1 -Sender 0 -ViewWetter 1 -LockComment 0 -Enterprise 0 -Revision 0", fx.Trip1.ID), "TabEtappe_*.pdf")(0))
        Assert.Contains("Albatros", t)
    End Sub

    <Fact>
    Public Sub TableLegReportOfATripWithNoEntries()
        Dim copy As String = Path.Combine(fx.Folder, Path.GetRandomFileName() & ".tcdb")
        IO.File.Copy(fx.File, copy)
        Dim db As New DatabaseConnectorBase(copy)
        Dim trip As New DV_Trip() With {.FromLocation = "Laboe", .FromDZ = fx.From1.AddDays(3), .ToLocation = "Kiel", .ToDZ = fx.From1.AddDays(3).AddHours(2),
            .Ship = fx.Trip1.Ship, .Skipper = fx.Trip1.Skipper, .Territory = fx.Trip1.Territory, .Status = eStatus.Manuell}
        Assert.True(db.Trips.Insert(trip, True) > 0)
        db.CloseConnection()
        Text(Run("Tabellenbericht.exe", String.Format("-TripID {0} -ViewAutolog 1 -Sender 0 -ViewWetter 1 -LockComment 0 -Enterprise 0 -Revision 0", trip.ID), "TabEtappe_*.pdf", copy)(0))
    End Sub

    <Fact>
    Public Sub TripOverview()
        Dim t As String = Text(Run("Toernuebersicht.exe", String.Format("-Toern {0} {1} -Sender 0 -Type Full -OpenPDF 1 -LangID 1  -Enterprise 0 -seb 1", Hex("Ostsee"), Span), "T*bersicht_*.pdf")(0))
        Assert.Contains("Albatros", t)
    End Sub

    <Fact>
    Public Sub CrewList()
        Dim t As String = Text(Run("CrewReport.exe", "-Sender 0 -OpenPDF 1", "CrewReport_*.pdf")(0))
        Assert.Contains("Hansen", t)
    End Sub

    <Fact>
    Public Sub TripReport()
        Dim t As String = Text(Run("Toernbericht.exe", String.Format("-Toern {0} {1} -ViewAutolog 1 -Sender 0 -ViewWetter 1 -Enterprise 0 -Revision 0", Hex("Ostsee"), Span), "T*rn_*.pdf")(0))
        Assert.Contains("Heiligenhafen", t)
    End Sub

    <Fact>
    Public Sub LegReportInGraphicLayout()
        Dim t As String = Text(Run("Toernbericht.exe", String.Format("-Toern {0} -VonDZ {1} -BisDZ {2} -ViewAutolog 1 -Sender 0 -ViewWetter 1 -Enterprise 0 -Etappenbericht 1 -Revision 0",
                                                                     Hex("Albatros"), Dz(fx.Trip1.FromDZ), Dz(fx.Trip1.ToDZ)), "T*rn_*.pdf")(0))
        Assert.Contains("Laboe", t)
        Assert.DoesNotContain("Heiligenhafen", t)
    End Sub

    <Fact>
    Public Sub Logbook()
        Dim t As String = Text(Run("Fahrtenbuch.exe", String.Format("-Inhaber {0} -Verein {1} -Sender 0 -ViewWetter 1 -OpenPDF 1 {2} -LangID 1 -Enterprise 0", Hex("Eva Meier"), Hex("SC Kiel"), Span), "Fahrtenbuch_*.pdf")(0))
        Assert.Contains("Eva Meier", t)
        Assert.Contains("Hansen", t)
    End Sub

    <Fact>
    Public Sub TripOverviewTotalsCountEachTripOnce()
        ' Each trip logs 10, 20 and 30 with the motor on from the first entry to the second: 10
        ' sailed and 10 motored, so the two trips make 40 in all.
        Dim t As String = Text(Run("Toernuebersicht.exe", String.Format("-Toern {0} {1} -Sender 0 -Type Small -OpenPDF 1 -LangID 1  -Enterprise 0 -seb 1", Hex("Ostsee"), Span), "T*bersicht_*.pdf")(0))
        Assert.Contains("(40 nm)", t)
        Assert.DoesNotContain("(80 nm)", t)
    End Sub

    <Fact>
    Public Sub LogbookSkipsALogReadingOfZero()
        ' A first entry of the first trip whose log reads 0 counts as no reading: the trip stays at
        ' 10 sailed and 10 motored instead of taking the whole log of 20 as sailed.
        Dim copy As String = Path.Combine(fx.Folder, Path.GetRandomFileName() & ".tcdb")
        IO.File.Copy(fx.File, copy)
        Dim db As New DatabaseConnectorBase(copy)
        Dim first As DV_Log = db.Logentries.GetListeLogentry(fx.Trip1.ID)(0)
        Dim log As New DV_Log() With {.Trip = fx.Trip1, .TripDZ = fx.From1.AddMinutes(30), .MotorStatus = eMotorStatus.off, .LogWriter = first.LogWriter,
            .LogEvent = first.LogEvent, .TripLog = New DC_VTriplog() With {.Value = 0}, .Position = New DC_VPosition() With {.Latitude = 3240, .Longitude = 600}}
        Assert.True(db.Logentries.Insert(log, False, True) > 0)
        db.Commit()
        db.CloseConnection()
        Dim t As String = Text(Run("Fahrtenbuch.exe", String.Format("-Inhaber {0} -Verein {1} -Sender 0 -ViewWetter 1 -OpenPDF 1 {2} -LangID 1 -Enterprise 0", Hex("Eva Meier"), Hex("SC Kiel"), Span), "Fahrtenbuch_*.pdf", copy)(0))
        Assert.DoesNotContain("(30 nm)", t)
    End Sub

    <Fact>
    Public Sub LegReportAsJpgPages()
        Dim pages As String() = Run("Etappenbericht_JPG.exe", String.Format("-TripID {0} -ViewAutolog 1 -Sender 0 -TargetPath {{1}} -LangID 1 -Enterprise 0", fx.Trip1.ID), "*.jpg")
        Assert.True(pages.Length >= 2)
        Assert.Equal(&HD8, IO.File.ReadAllBytes(pages(0))(1))
    End Sub

    <Fact>
    Public Sub TripReportAsJpgPages()
        Dim pages As String() = Run("Toernbericht_JPG.exe", String.Format("-Toern {0} {1} -ViewAutolog 1 -Sender 0 -ViewWetter 1 -TargetPath {{1}} -Debug 0 -LangID 1 -Enterprise 0", Hex("Ostsee"), Span), "*.jpg")
        Assert.True(pages.Length >= 3)
    End Sub

    Private ReadOnly Property Span As String
        Get
            Return String.Format("-VonDZ {0} -BisDZ {1}", Dz(fx.From1.AddHours(-1)), Dz(fx.From1.AddDays(2)))
        End Get
    End Property
End Class
