Imports System.IO
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' TripCon started once with a ship, a territory and a trip of 1 June 2026 from 00:00 to 23:00 (UTC) with its
''' skipper as crew, and one track point of the trip already stored at 12:10:05; a second trip open now, and a UDP NMEA
''' source on 127.0.0.1.
''' </summary>
Public Class TripFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Public Shared ReadOnly TripStart As New Date(2026, 6, 1, 0, 0, 0, DateTimeKind.Utc)
    Public ReadOnly Trip As DV_Trip
    Public ReadOnly OpenTrip As DV_Trip
    Public ReadOnly Port As Integer = NMEAFixture.FreeUdpPort()
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "AutologAndImportTests")

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Dim dbc As New DatabaseConnectorBase(TC.Database)
        Dim ship As New DC_Ship With {.ShipName = "Aurora", .Number = "GER 1", .TypeOfDrive = eAntriebsArt.Segel, .Active = eActive.active}
        dbc.Ships.Insert(ship, True)
        Dim skipper As New DC_Person() With {.LastName = "Meier", .FirstName = "Eva", .Nationality = "DE", .Active = eActive.active}
        dbc.Persons.Insert(skipper, False, False)
        Trip = New DV_Trip With {.Ship = ship, .Skipper = skipper, .Status = eStatus.Manuell,
            .Territory = dbc.ParamValue.GetListeParamValue(eActive.active, TParameter.Seerevier)(0),
            .FromLocation = "Kiel", .ToLocation = "Laboe", .FromDZ = TripStart, .ToDZ = TripStart.AddHours(23)}
        dbc.Trips.Insert(Trip, True)
        dbc.Crew.Insert(New DV_Crew() With {.Person = skipper, .TripID = Trip.ID}, False)
        Dim stored As New DV_TrackInfo With {.TripID = Trip.ID, .Latitude = 54.5 * 60, .Longitude = 10.25 * 60, .CreateDZ = TripStart.AddHours(12).AddSeconds(605)}
        dbc.TrackInfo.Insert(stored, False)
        OpenTrip = New DV_Trip With {.Ship = ship, .Skipper = skipper, .Status = eStatus.Manuell, .Territory = Trip.Territory,
            .FromLocation = "Laboe", .ToLocation = "Kiel", .FromDZ = Date.UtcNow, .ToDZ = Date.UtcNow}
        dbc.Trips.Insert(OpenTrip, True)
        Dim open As DV_Config = dbc.Config.GetConfig(TConfig.OpenTrip)
        open.I = OpenTrip.ID
        dbc.Config.Update(open, True)
        dbc.NmeaUdpConnections.Insert(Port)
        dbc.Commit()
        dbc.CloseConnection()
        TC.Start()
    End Sub

    ''' <summary>Sends the sentences to the UDP source until the condition, read on TripCon's thread, holds.</summary>
    Public Function SendUntil(Sentences As IEnumerable(Of String), Condition As Func(Of Boolean)) As Boolean
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, Sentences) & vbCrLf)
        Using u As New Net.Sockets.UdpClient()
            Dim until As Date = Now.AddSeconds(20)
            While Now < until
                u.Send(data, data.Length, New Net.IPEndPoint(Net.IPAddress.Loopback, Port))
                Threading.Thread.Sleep(300)
                If TC.Run(Condition) Then Return True
            End While
        End Using
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' 038 TripCon (issue 12): NMEA file import into a trip, the track log of the open trip, autolog.
''' </summary>
<Collection("CommonAppData")>
Public Class AutologAndImportTests
    Implements IClassFixture(Of TripFixture)

    Private ReadOnly F As TripFixture
    Private ReadOnly TC As TripConHarness

    Public Sub New(Fixture As TripFixture)
        F = Fixture
        TC = Fixture.TC
    End Sub

    Private Shared Function Rmc(t As Date, lat As String) As String
        Return NMEAFixture.Sentence(String.Format("GPRMC,{0:HHmmss},A,{1},N,01015.000,E,6.5,123.0,{0:ddMMyy},,,A", t, lat))
    End Function

    ''' <summary>The trip chosen in the trip list, then the trip menu's NMEA import of the file, unlicensed.</summary>
    Private Sub Import(FileName As String, ParamArray More() As Action(Of Form))
        TC.Run(Sub()
                   TC.Main.dtp_From.Value = TripFixture.TripStart.AddDays(-1)
                   TC.Main.dtp_To.Value = TripFixture.TripStart.AddDays(1)
               End Sub)
        TC.Click("btn_SearchTrips")
        TC.Run(Sub() TC.Main.lv_FoundTrips.Items.Cast(Of ListViewItem).First(Function(i) CType(i.Tag, DV_TripDetails).ID = F.Trip.ID).Selected = True)
        TC.Answer(TripConHarness.Result(1), TripConHarness.FileName(FileName))
        TC.Answer(More)
        TC.Run(Sub() TC.Main.it_DefaultNMEA.PerformClick())
    End Sub

    <Fact>
    Public Sub ImportsAnNmeaLogIntoTheTripAndMakesLogEntriesFromItsPoints()
        Dim t0 As Date = TripFixture.TripStart
        Dim file As String = Path.Combine(F.Folder, "log.nmea")
        ' one point each 35 s from 00:10:05 (the first at the same hour on the 12-hour clock as the stored 12:10:05),
        ' one beyond the first 30 minutes of the trip (not imported without the import licence), the last one
        ' written by no following RMC
        IO.File.WriteAllLines(file, {
            "garbage line",
            Rmc(t0.AddSeconds(605), "5430.000"), NMEAFixture.Sentence("YXMTW,17.0,C"),
            Rmc(t0.AddSeconds(640), "5430.010"), NMEAFixture.Sentence("YXMTW,17.5,C"),
            Rmc(t0.AddSeconds(675), "5430.020"),
            Rmc(t0.AddMinutes(45), "5430.300"),
            Rmc(t0.AddMinutes(46), "5430.310")})
        Dim listed As New List(Of Date)
        Import(file, Sub(frm As Form)
                         Dim dlg = CType(frm, TripCon.frm_AddOLEntry)
                         For i As Integer = 0 To dlg.lst_Logdata.Items.Count - 1
                             listed.Add(CType(dlg.lst_Logdata.Items(i), DV_TrackInfo).CreateDZ)
                             dlg.lst_Logdata.SetItemChecked(i, True)
                         Next
                         dlg.btn_Accept.PerformClick()
                     End Sub)

        Assert.Empty(TC.Unanswered)
        Assert.Equal({t0.AddSeconds(605), t0.AddSeconds(640), t0.AddSeconds(675)}, listed.Select(Function(d) Date.SpecifyKind(d, DateTimeKind.Utc)).ToArray())
        Dim logs = TC.Run(Function() TripCon.db.DK_Log.GetListeLog(F.Trip.ID))
        Assert.Equal(3, logs.Count)
        Assert.Equal(17.5, logs.OrderBy(Function(l) l.TripDZ).ElementAt(1).WaterTemp.Value, 1)
    End Sub

    <Fact>
    Public Sub ImportOfAFileWithNoValidSentenceSaysSo()
        Dim file As String = Path.Combine(F.Folder, "empty.nmea")
        IO.File.WriteAllLines(file, {"no sentence", "$GPXXX,1,2"})
        Import(file, TripConHarness.Result(1))

        Assert.Empty(TC.Unanswered)
        Assert.Contains(TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID.LID_ImportNoValidData)), TC.Seen.Last())
    End Sub

    <Fact>
    Public Sub WritesTheTrackLogOfTheOpenTripFromTheNmeaSource()
        Assert.Equal(F.OpenTrip.ID, TC.Run(Function() TC.Main._ActiveTrip.ID))
        Assert.True(F.SendUntil({Rmc(Date.UtcNow, "5430.000")}, Function() TripCon.db.DK_TrackInfo.GetListeTrackInfo(F.OpenTrip.ID).Count > 0))
        Dim point = TC.Run(Function() TripCon.db.DK_TrackInfo.GetListeTrackInfo(F.OpenTrip.ID)(0))
        Assert.Equal(54.5 * 60, point.Latitude, 1)
        Assert.Equal(6.5, point.Speed.Value, 1)
    End Sub

End Class
