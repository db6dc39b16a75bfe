Imports System.IO
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' TripCon started once with a ship, a territory and a trip of 1 June 2026 from 00:00 to 23:00 (UTC) with its
''' skipper as crew, and one track point of the trip already stored at 12:10:05; a second trip open now, a UDP NMEA
''' source on 127.0.0.1 and the redirection of the NMEA data to another UDP port of this machine.
''' </summary>
Public Class TripFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Public Shared ReadOnly TripStart As New Date(2026, 6, 1, 0, 0, 0, DateTimeKind.Utc)
    Public ReadOnly Trip As DV_Trip
    Public ReadOnly OpenTrip As DV_Trip
    Public ReadOnly Port As Integer = NMEAFixture.FreeUdpPort()
    ''' <summary>The UDP port of this machine the NMEA data are redirected to (a stored setting).</summary>
    Public ReadOnly RedirectPort As Integer = NMEAFixture.FreeUdpPort()
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "AutologAndImportTests-" & Guid.NewGuid().ToString("N"))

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
        Dim redirect As DV_Config = dbc.Config.GetConfig(TConfig.UdpRedirection)
        redirect.I = 1
        redirect.S = RedirectPort.ToString()
        dbc.Config.Update(redirect, True)
        dbc.Commit()
        dbc.CloseConnection()
        TC.Start()
    End Sub

    ''' <summary>Sends the sentences to the UDP source until the condition, read on TripCon's thread, holds.</summary>
    Public Function SendUntil(Sentences As IEnumerable(Of String), Condition As Func(Of Boolean)) As Boolean
        Return SendUntil(Function(i) Sentences, Condition)
    End Function

    ''' <summary>
    ''' Sends the i-th sentences (i counting from 0) until the condition, read on TripCon's thread, holds: for longer
    ''' than the track log's interval (30 s), which an earlier test's point may have just started.
    ''' </summary>
    Public Function SendUntil(Sentences As Func(Of Integer, IEnumerable(Of String)), Condition As Func(Of Boolean)) As Boolean
        Using u As New Net.Sockets.UdpClient()
            Dim until As Date = Now.AddSeconds(45)
            Dim i As Integer = 0
            While Now < until
                Dim data As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, Sentences(i)) & vbCrLf)
                i += 1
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

    ''' <summary>The dialog of an import's points: all of them ticked and taken as log entries.</summary>
    Private Shared Sub AcceptAllPoints(frm As Form)
        Dim dlg = CType(frm, TripCon.frm_AddOLEntry)
        For i As Integer = 0 To dlg.lst_Logdata.Items.Count - 1
            dlg.lst_Logdata.SetItemChecked(i, True)
        Next
        dlg.btn_Accept.PerformClick()
    End Sub

    ''' <summary>The trip chosen in the trip list, then the trip menu's NMEA import of the file, unlicensed.</summary>
    Private Sub Import(FileName As String, ParamArray More() As Action(Of Form))
        SelectTrip()
        TC.Answer(TripConHarness.Result(1), TripConHarness.FileName(FileName))
        TC.Answer(More)
        TC.Run(Sub() TC.Main.it_DefaultNMEA.PerformClick())
    End Sub

    ''' <summary>The trip chosen in the trip list.</summary>
    Private Sub SelectTrip()
        TC.Run(Sub()
                   TC.Main.dtp_From.Value = TripFixture.TripStart.AddDays(-1)
                   TC.Main.dtp_To.Value = TripFixture.TripStart.AddDays(1)
               End Sub)
        TC.Click("btn_SearchTrips")
        TC.Run(Sub() TC.Main.lv_FoundTrips.Items.Cast(Of ListViewItem).First(Function(i) CType(i.Tag, DV_TripDetails).ID = F.Trip.ID).Selected = True)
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
        ' (the trip's entries of this import: the other imports' points lie later)
        Dim logs = TC.Run(Function() TripCon.db.DK_Log.GetListeLog(F.Trip.ID)).Where(Function(l) l.TripDZ < t0.AddMinutes(15)).ToList()
        Assert.Equal(3, logs.Count)
        Assert.Equal(17.5, logs.OrderBy(Function(l) l.TripDZ).ElementAt(1).WaterTemp.Value, 1)
    End Sub

    ''' <summary>
    ''' The trip menu's Magicplex import, unlicensed: the box's address is asked for (this machine, where an FTPS
    ''' peer on port 21 serves the box's settings file and its card folder with a log), tested and kept; the card's
    ''' log is listed, downloaded and imported, and its points make log entries.
    ''' </summary>
    <Fact>
    Public Sub ImportsALogFromTheMagicplexBoxOverFtp()
        Dim t0 As Date = TripFixture.TripStart
        Dim dir As String = Path.Combine(F.Folder, "box")
        Directory.CreateDirectory(Path.Combine(dir, "card"))
        IO.File.WriteAllText(Path.Combine(dir, "settings_inuse.ini"), "[box]")
        Dim logName As String = "log-" & Guid.NewGuid().ToString("N") & ".txt"
        IO.File.WriteAllLines(Path.Combine(dir, "card", logName), {Rmc(t0.AddMinutes(20), "5431.000"), Rmc(t0.AddMinutes(21), "5431.100"), Rmc(t0.AddMinutes(22), "5431.200")})
        Dim key As String = Path.Combine(F.Folder, "key.pem"), crt As String = Path.Combine(F.Folder, "cert.pem")
        Using p As Process = Process.Start(New ProcessStartInfo("openssl", String.Format("req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=127.0.0.1 -keyout {0} -out {1}", key, crt)) With {.UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
        Dim cert As New Security.Cryptography.X509Certificates.X509Certificate2(crt)
        ' the box lets anyone in
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-c ""import sys; from pyftpdlib.authorizers import DummyAuthorizer; from pyftpdlib.handlers import TLS_FTPHandler; from pyftpdlib.servers import FTPServer; a = DummyAuthorizer(); a.add_anonymous(sys.argv[1]); TLS_FTPHandler.certfile = sys.argv[2]; TLS_FTPHandler.keyfile = sys.argv[3]; TLS_FTPHandler.authorizer = a; FTPServer(('127.0.0.1', 21), TLS_FTPHandler).serve_forever()"" " &
                                                                 String.Format("""{0}"" ""{1}"" ""{2}""", dir, crt, key)) With {.UseShellExecute = False, .RedirectStandardError = True})
        Dim serverLog As New Concurrent.ConcurrentQueue(Of String)
        AddHandler server.ErrorDataReceived, Sub(o, e) serverLog.Enqueue(e.Data)
        server.BeginErrorReadLine()
        ' TripCon's own certificate check stays; it trusts the test's own certificate as well
        Dim check As Net.Security.RemoteCertificateValidationCallback = Net.ServicePointManager.ServerCertificateValidationCallback
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(s, c, chain, errors) c.GetCertHashString() = cert.Thumbprint OrElse check(s, c, chain, errors)
        Try
            For i As Integer = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", 21)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim listed As New List(Of String)
            SelectTrip()
            TC.Answer(TripConHarness.Result(1),
                      Sub(frm As Form)
                          Dim dlg = CType(frm, TripCon.frm_ImportMagicplex)
                          dlg.edt_IPAddress.Text = "127.0.0.1"
                          dlg.btn_OK.PerformClick()
                          ' (a failed test leaves the dialog open for another address)
                          If dlg.DialogResult <> DialogResult.OK Then dlg.DialogResult = DialogResult.Cancel
                      End Sub,
                      Sub(frm As Form)
                          Dim dlg = CType(frm, TripCon.frm_ImportFiles)
                          listed.AddRange(dlg.lst_Files.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                          dlg.lst_Files.SelectedIndex = 0
                          dlg.btn_accept.PerformClick()
                      End Sub,
                      AddressOf AcceptAllPoints)
            TC.Run(Sub() TC.Main.it_Magicplex.PerformClick())

            Assert.True(0 = TC.Unanswered.Count, String.Join(" ;; ", TC.Seen.Concat(serverLog)))
            Assert.Equal("127.0.0.1", TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.MagicplexFTPIPAddress).S))
            Assert.Single(listed)
            Assert.Contains(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(F.Trip.ID)), Function(l) Date.SpecifyKind(l.TripDZ, DateTimeKind.Utc) = t0.AddMinutes(21))
        Finally
            If Not server.HasExited Then server.Kill()
            server.WaitForExit()
            Net.ServicePointManager.ServerCertificateValidationCallback = check
        End Try
    End Sub

    ''' <summary>
    ''' The trip menu's easy-logbook import, unlicensed: no removable drive holds the card, so its folder is
    ''' chosen; its GPSLog file (dates 7168 days behind, as the logger writes them) is listed under its true
    ''' date and imported into the trip, and its points make log entries.
    ''' </summary>
    <Fact>
    Public Sub ImportsAnEasyLogbookCardFolder()
        Dim t0 As Date = TripFixture.TripStart
        Dim card As String = Path.Combine(F.Folder, "sdcard")
        Directory.CreateDirectory(card)
        Dim logged As Date = t0.AddDays(-7168)
        IO.File.WriteAllLines(Path.Combine(card, String.Format("GPSLog-{0:yyMMdd}.txt", logged)),
                              {Rmc(logged.AddMinutes(25), "5432.000"), Rmc(logged.AddMinutes(26), "5432.100"), Rmc(logged.AddMinutes(27), "5432.200")})
        Dim listed As New List(Of String)
        SelectTrip()
        TC.Answer(TripConHarness.Result(1), TripConHarness.Result(1),
                  Sub(frm As Form)
                      ' the folder dialog: the card's folder chosen
                      Dim fbd As Object = frm.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
                      fbd.GetType().GetField("selectedPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(fbd, card)
                      frm.DialogResult = DialogResult.OK
                  End Sub,
                  Sub(frm As Form)
                      Dim dlg = CType(frm, TripCon.frm_ImportFiles)
                      listed.AddRange(dlg.lst_Files.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                      dlg.btn_accept.PerformClick()
                  End Sub,
                  AddressOf AcceptAllPoints)
        TC.Run(Sub() TC.Main.it_EasyLogbook.PerformClick())

        Assert.Empty(TC.Unanswered)
        Assert.Equal({"GPSLog-260601.txt"}, listed)
        Assert.Contains(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(F.Trip.ID)), Function(l) Date.SpecifyKind(l.TripDZ, DateTimeKind.Utc) = t0.AddMinutes(26))
    End Sub

    <Fact>
    Public Sub ImportOfAFileWithNoValidSentenceSaysSo()
        Dim file As String = Path.Combine(F.Folder, "empty.nmea")
        IO.File.WriteAllLines(file, {"no sentence", "$GPXXX,1,2"})
        Import(file, TripConHarness.Result(1))

        Assert.Empty(TC.Unanswered)
        Assert.Contains(TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID.LID_ImportNoValidData)), TC.Seen.Last())
    End Sub


    ''' <summary>A field left as the user leaves it (its Leave event).</summary>
    Private Shared Sub LeaveField(c As Control)
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Instruments(Speed As Double, Course As Integer, Lat As String, WaterSpeed As Double, Depth As Double) As String()
        Dim ci = Globalization.CultureInfo.InvariantCulture
        Return {NMEAFixture.Sentence(String.Format(ci, "GPRMC,{0:HHmmss},A,{1},N,01015.000,E,{2:0.0},{3:0.0},{0:ddMMyy},,,A", Date.UtcNow, Lat, Speed, Course)),
                NMEAFixture.Sentence(String.Format(ci, "VWVHW,,T,,M,{0:0.0},N,,K", WaterSpeed)),
                NMEAFixture.Sentence(String.Format(ci, "SDDBT,,f,{0:0.0},M,,F", Depth))}
    End Function

    <Fact>
    Public Sub AutologTabIsGoneUnlicensedAndEachTriggerWritesAnAutologEntry()
        Dim m = TC.Main
        Assert.False(TC.Run(Function() m.TabControl1.TabPages.Contains(m.tab_Autolog)))
        Dim entries As Func(Of List(Of DV_Log)) = Function() TripCon.db.DK_Log.GetListeLog(F.OpenTrip.ID)
        Dim entryOf As Func(Of eLogEvent, Func(Of Boolean)) = Function(ev) Function() entries().Any(Function(l) l.LogEvent IsNot Nothing AndAlso l.LogEvent.LabelID = CType(ev, eLabelID))
        Dim modFactor As Integer = TC.Run(Function() TripCon.m_Tools.LogCalcGPSModFaktor)
        Licensed(Sub()
                     ' the tab as a licensed start loads it
                     TC.Run(Sub()
                                m.TabControl1.TabPages.Add(m.tab_Autolog)
                                m.GetType().GetMethod("InitAutoLog", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, Nothing)
                                m.TabControl1.SelectedTab = m.tab_Autolog
                                ' the distance counted on every tick (the setting at its lowest)
                                TripCon.m_Tools.LogCalcGPSModFaktor = 1
                            End Sub)
                     Assert.True(F.SendUntil(Instruments(2.0, 123, "5430.000", 3.0, 20.0), Function() m.clive.ILSpeed.Value.GetValueOrDefault() = 2.0 AndAlso m.clive.ILWassertiefe.Value.GetValueOrDefault() = 20.0))
                     TC.Run(Sub()
                                m.edt_ALGroundSpeed.Value = 5 : LeaveField(m.edt_ALGroundSpeed) : m.chk_ALGroundSpeed.Checked = True
                                m.edt_ALWaterSpeed.Value = 5 : LeaveField(m.edt_ALWaterSpeed) : m.chk_ALWaterSpeed.Checked = True
                                m.lst_ALSpeedDelay.SelectedIndex = 1 : LeaveField(m.lst_ALSpeedDelay) : m.chk_ALSpeedDelay.Checked = True
                                m.edt_ALWassertiefe.Value = 5 : LeaveField(m.edt_ALWassertiefe) : m.chk_ALWassertiefe.Checked = True
                                m.edt_ALChangeCourse.Value = 30 : LeaveField(m.edt_ALChangeCourse) : m.chk_ALChangeCourse.Checked = True
                                m.chk_KursMitteln.Checked = False
                                m.edt_ALDistanz.Value = 1 : LeaveField(m.edt_ALDistanz) : m.chk_ALDistanz.Checked = True
                                m.chk_ALRemoteFoto.Checked = True
                                m.chk_ALInterval.Checked = False
                                m.chk_AutoLog.Checked = True
                            End Sub)
                     Assert.Empty(TC.Unanswered)
                     TC.Run(Sub()
                                Assert.Equal(1, TripCon.db.DK_Config.GetConfig(TConfig.Autolog).I)
                                Dim gs = TripCon.db.DK_Config.GetConfig(TConfig.ALGroundSpeed)
                                Assert.Equal({1.0, 5.0}, {CDbl(gs.I), gs.F})
                                Dim sd = TripCon.db.DK_Config.GetConfig(TConfig.ALSpeedDelay)
                                Assert.Equal({1.0, 2.0}, {CDbl(sd.I), sd.F})
                                Assert.Equal(1.0, TripCon.db.DK_Config.GetConfig(TConfig.ALDistanz).F)
                                Assert.Equal(1, TripCon.db.DK_Config.GetConfig(TConfig.ALRemoteFoto).I)
                            End Sub)

                     ' a few seconds of steady values
                     Dim steady As Date = Now.AddSeconds(3)
                     F.SendUntil(Instruments(2.0, 123, "5430.000", 3.0, 20.0), Function() Now > steady)
                     ' each limit passed in turn: ground speed up to 7 kn, down by 4 kn, water speed up to 5.2 kn,
                     ' depth down to 4 m, course turned by 77 degrees, 1 nm sailed
                     Assert.True(F.SendUntil(Instruments(7.0, 123, "5430.000", 3.0, 20.0), entryOf(eLogEvent.GroundSpeed)), "ground speed")
                     Assert.True(F.SendUntil(Instruments(3.0, 123, "5430.000", 3.0, 20.0), entryOf(eLogEvent.SpeedDelay)), "speed drop")
                     Assert.True(F.SendUntil(Instruments(3.0, 123, "5430.000", 5.2, 20.0), entryOf(eLogEvent.WaterSpeed)), "water speed")
                     Assert.True(F.SendUntil(Instruments(3.0, 123, "5430.000", 5.2, 4.0), entryOf(eLogEvent.Wassertiefe)), "depth")
                     Assert.True(F.SendUntil(Instruments(3.0, 200, "5430.000", 5.2, 4.0), entryOf(eLogEvent.Kurswechsel)), "course")
                     ' (0.024 nm a send, as the plausibility check of the NMEA layer lets them, north and back)
                     Dim sent As Integer
                     Assert.True(F.SendUntil(Function(i)
                                                 sent = i
                                                 Return Instruments(3.0, 200, (5430 + 0.024 * Math.Max(0, 24 - Math.Abs(24 - i))).ToString("0.000", Globalization.CultureInfo.InvariantCulture), 5.2, 4.0)
                                             End Function, Function() sent >= 48 AndAlso entryOf(eLogEvent.Distanz)()), "distance")
                     Assert.All(TC.Run(entries), Sub(l) Assert.Equal("AutoLog", l.LogWriter.LastName))

                     ' a remote photo: the XML of the import folder names its event, comment and picture
                     ' (the import folder as the System tab's folder setting sets it: the default's backslashes
                     ' don't reach the picture library under Mono)
                     Dim dir As String = Path.Combine(F.Folder, "RemoteFoto")
                     Directory.CreateDirectory(dir)
                     Dim dirBefore As String = TC.Run(Function() TripCon.m_Tools.DirImportRemoteFoto)
                     TC.Run(Sub() TripCon.m_Tools.DirImportRemoteFoto = dir & "/")
                     Using bmp As New Drawing.Bitmap(64, 48)
                         bmp.Save(Path.Combine(dir, "remote.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
                     End Using
                     IO.File.WriteAllText(Path.Combine(dir, "remote.xml"), "<entry><logevent>Foto von Bord</logevent><comment>Delfine</comment><imagefile>remote.jpg</imagefile></entry>")
                     Assert.True(F.SendUntil(Instruments(3.0, 200, "5430.000", 5.2, 4.0), Function() entries().Any(Function(l) l.LogEvent IsNot Nothing AndAlso l.LogEvent.Label = "Foto von Bord")), "remote photo")
                     Dim photo = TC.Run(entries).First(Function(l) l.LogEvent.Label = "Foto von Bord")
                     Assert.NotEmpty(TC.Run(Function() TripCon.db.DK_BinDat.GetListeBinDat(photo.ID)))
                     Assert.Empty(Directory.GetFiles(dir))
                     TC.Run(Sub() TripCon.m_Tools.DirImportRemoteFoto = dirBefore)
                 End Sub)
        TC.Run(Sub()
                   m.chk_AutoLog.Checked = False
                   m.TabControl1.TabPages.Remove(m.tab_Autolog)
                   TripCon.m_Tools.LogCalcGPSModFaktor = modFactor
               End Sub)
    End Sub

    <Fact>
    Public Sub RedirectsTheNmeaDataToTheStoredUdpPort()
        Using peer As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, F.RedirectPort))
            Dim received = peer.ReceiveAsync()
            Dim sentence As String = NMEAFixture.Sentence("YXMTW,12.5,C")
            Assert.True(F.SendUntil({sentence}, Function() received.IsCompleted))
            Assert.Contains(sentence, Text.Encoding.ASCII.GetString(received.Result.Buffer))
        End Using
    End Sub

    <Fact>
    Public Sub WritesTheTrackLogOfTheOpenTripFromTheNmeaSource()
        Assert.Equal(F.OpenTrip.ID, TC.Run(Function() TC.Main._ActiveTrip.ID))
        Assert.True(F.SendUntil({Rmc(Date.UtcNow, "5430.000")}, Function() TripCon.db.DK_TrackInfo.GetListeTrackInfo(F.OpenTrip.ID).Any(Function(p) p.Speed = 6.5)))
        Dim point = TC.Run(Function() TripCon.db.DK_TrackInfo.GetListeTrackInfo(F.OpenTrip.ID).Last(Function(p) p.Speed = 6.5))
        Assert.Equal(54.5 * 60, point.Latitude, 1)
        Assert.Equal(6.5, point.Speed.Value, 1)
    End Sub

    <Fact>
    Public Sub ARemotePhotosXmlGivesItsCommentAndEventInEitherOrder()
        Dim entry As TripCon.TXMLEntry = TripCon.XMLImporter.ParseXML("<entry><comment>Delfine</comment><logevent>Foto von Bord</logevent></entry>")
        Assert.Equal("Foto von Bord", entry.Logevent)
        Assert.Equal("Delfine", entry.Comment)
    End Sub

End Class
