Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' 038 TripCon, issue 13: the AIS window, the GoFree plotters and the weather tab, through frmMain as the
''' program joins them (one TripCon start for the class).
''' </summary>
<Collection("CommonAppData")>
Public Class AisGoFreeWeatherTests
    Implements IClassFixture(Of AisGoFreeWeatherTests.Started)

    ''' <summary>TripCon started once for the tests of this class.</summary>
    Public Class Started
        Implements IDisposable
        Public ReadOnly TC As New TripConHarness()
        Public Trip As DV_Trip
        Public Skipper As DC_Person
        ''' <summary>A ship, its skipper and a trip with its skipper in the crew (as a trip start makes it) left open at the last run, so TripCon starts with it open.</summary>
        Public Sub New()
            Dim dbc As New DatabaseConnectorBase(TC.Database)
            Dim ship As New DC_Ship With {.ShipName = "Seeschwalbe", .Active = eActive.Active}
            dbc.Ships.Insert(ship, True)
            Dim skipper As New DC_Person With {.FirstName = "Hanna", .LastName = "Kapitän", .Active = eActive.Active}
            dbc.Persons.Insert(skipper, False, True)
            Me.Skipper = skipper
            Trip = New DV_Trip With {.Ship = ship, .Skipper = skipper, .Territory = New DV_ParamValue(),
                                     .FromLocation = "Kiel", .ToLocation = "Laboe", .FromDZ = Date.UtcNow.AddHours(-1), .ToDZ = Date.UtcNow.AddHours(-1)}
            dbc.Trips.Insert(Trip, True)
            dbc.Crew.Insert(New DV_Crew With {.Person = skipper, .TripID = Trip.ID, .Active = eActive.Active}, True)
            Dim open As DV_Config = dbc.Config.GetConfig(TConfig.OpenTrip)
            open.I = Trip.ID
            dbc.Config.Update(open, True)
            dbc.CloseConnection()
            TC.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            TC.Dispose()
        End Sub
    End Class

    Private ReadOnly TC As TripConHarness
    Private ReadOnly Fixture As Started

    Public Sub New(Fixture As Started)
        TC = Fixture.TC
        Me.Fixture = Fixture
        TC.Seen.Clear()
        TC.Unanswered.Clear()
    End Sub

    ' Type 1 position report (MMSI 211000001, 54°30' N, 10°30' E, 12.3 kn, 90°) and the two parts of
    ' type 5 static data (MMSI 211000005, TEST VESSEL bound for KIEL).
    Private Const Ais1 As String = "!AIVDM,1,1,,A,139>Jh@01sPh4;0O;nH3Q2lt0000,0*2E"
    Private Const Ais5a As String = "!AIVDM,2,1,3,A,539>Ji@29E44@48<001@E=B1HE=<Dh000000,0*10"
    Private Const Ais5b As String = "!AIVDM,2,2,3,A,000T1@5225Q8?6BjAC00000000000000000,2*78"

    Private Shared Sub WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 10, <Runtime.CompilerServices.CallerLineNumber> Optional Line As Integer = 0)
        Dim until As Date = Date.Now.AddSeconds(Seconds)
        While Not Condition() AndAlso Date.Now < until
            Thread.Sleep(50)
        End While
        Assert.True(Condition(), "timed out at line " & Line)
    End Sub

    Private Function OpenForm(Of T As Form)() As T
        Return TC.Run(Function() Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible))
    End Function

    Private Shared Function Ctl(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>The text the map view shows (the stand-in map lists the page's ships).</summary>
    Private Function MapText(frm As Form) As String
        Dim map As Control = Ctl(Of Control)(frm, "OsmViewControl1")
        Return TC.Run(Function() CStr(map.GetType().GetField("_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(map)))
    End Function

    ''' <summary>A plotter added by its address, handed to frmMain as the search's only find, and connected.</summary>
    Private Sub ConnectPlotter(Address As String, Mac As String)
        Dim devices As List(Of OBLEVIO.GoFreeLibrary.MFD) = TC.Run(Function()
                                                                        TripCon.m_Tools.goFree.addStaticDevice(Address, Mac)
                                                                        Return TripCon.m_Tools.goFree.Devices.ToList()
                                                                    End Function)
        TC.Run(Sub()
                   Dim handlers = CType(GetType(OBLEVIO.GoFreeLibrary.GoFree).GetField("EventSearchCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(TripCon.m_Tools.goFree), [Delegate])
                   handlers.GetInvocationList().Single(Function(h) h.Target Is TC.Main).DynamicInvoke(TripCon.m_Tools.goFree, New OBLEVIO.GoFreeLibrary.GoFreeSearchResultEventArgs(devices))
               End Sub)
        WaitFor(Function() TripCon.m_Tools.SelectedMFD.isJsonOpened())
    End Sub

    ''' <summary>TripCon lets go of the plotters it connected to (before the test's peers go, so that no reconnect starts).</summary>
    Private Sub DisconnectPlotters()
        TC.Run(Sub()
                   TripCon.m_Tools.DisconnectMFD()
                   TripCon.m_Tools.goFree.DisconnectAllDevices()
               End Sub)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    <Fact>
    Public Sub AisButtonShowsLiveTargetsFromAPeerAndCopiesTheMap()
        Dim port As Integer = FreePort()
        TripCon.NMEA_Stuff.nmea.addUdpListener(913, port, "AIS peer")
        Using peer As New UdpClient()
            For Each s As String In {Ais1, Ais5a, Ais5b}
                Dim b As Byte() = Encoding.ASCII.GetBytes(s & vbCrLf)
                peer.Send(b, b.Length, "127.0.0.1", port)
            Next
        End Using
        WaitFor(Function() TripCon.NMEA_Stuff.NMEAData.AIVDM.getBasicData().Count >= 2)

        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                   Ctl(Of Button)(TC.Main.clive, "btn_AISInfo").PerformClick()
               End Sub)
        Dim frm As TripCon.frm_AISInfo = OpenForm(Of TripCon.frm_AISInfo)()
        Dim rows As String() = TC.Run(Function() Ctl(Of ListView)(frm, "lv").Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray())
        Assert.Contains(rows, Function(r) r.StartsWith("211000001|") AndAlso r.Contains("12.3 kn"))
        Assert.Contains(rows, Function(r) r.StartsWith("211000005|TEST VESSEL|DABC|") AndAlso r.Contains("KIEL"))

        Assert.Contains("Sender: TEST VESSEL (MMSI 211000005)", MapText(frm))
        Assert.Contains("Seeschwalbe", MapText(frm))

        TC.Answer(TripConHarness.Close(DialogResult.OK))
        TC.Run(Sub() Ctl(Of Button)(frm, "btn_CreateImage").PerformClick())
        Assert.True(TC.Run(Function() Clipboard.ContainsImage()))
        Assert.Single(TC.Seen)
        TC.Run(Sub() frm.Close())
    End Sub


    <Fact>
    Public Sub AisOfALoggedEntryComesFromTheStoredRawData()
        Dim port As Integer = FreePort()
        TripCon.NMEA_Stuff.nmea.addUdpListener(914, port, "AIS peer")
        Dim stored As Func(Of Integer) = Function() TripCon.db.getAISInfo(Date.UtcNow.AddHours(-2), Date.UtcNow.AddMinutes(1)).Count
        Licensed(Sub()
                     Using peer As New UdpClient()
                         Dim b As Byte() = Encoding.ASCII.GetBytes(Ais5a & vbCrLf & Ais5b & vbCrLf)
                         peer.Send(b, b.Length, "127.0.0.1", port)
                     End Using
                     WaitFor(Function() stored() >= 1)
                 End Sub)
        ' The entry of the trip, at 54°30' N 10°30' E (positions are kept in minutes).
        Dim entry As New DV_Log With {.Trip = Fixture.Trip, .LogWriter = Fixture.Skipper, .TripDZ = Date.UtcNow, .Position = New DC_VPosition With {.Latitude = 3270, .Longitude = 630}}
        Dim dbc As New DatabaseConnectorBase(TC.Database)
        dbc.Logentries.Insert(entry, False, True)
        Dim log As DV_Log = TC.Run(Function() TripCon.db.DK_Log.GetLog(entry.ID))

        Dim rows As String() = Nothing
        TC.Answer(Sub(f As Form)
                      rows = Ctl(Of ListView)(f, "lv").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "|" & i.SubItems(1).Text).ToArray()
                      f.Close()
                  End Sub)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Eintragungen
                   TC.Main.ReviewEntry(log)
                   Ctl(Of Button)(TC.Main.ViewConsole, "btn_AISInfo").PerformClick()
               End Sub)
        Assert.StartsWith("frm_AISInfo", TC.Seen.Last())
        Assert.Equal({"211000005|TEST VESSEL"}, rows)
        Assert.True(TC.Run(Function() TC.Main.Enabled), "main window left disabled")
    End Sub

    ''' <summary>
    ''' A plotter's navigation websocket on ip:2053: takes every client, answers the handshake and keeps the
    ''' text frames it gets; Drop closes the clients it holds.
    ''' </summary>
    Private Class PlotterPeer
        Private ReadOnly Server As TcpListener
        Public ReadOnly Clients As New Concurrent.ConcurrentBag(Of TcpClient)
        Public ReadOnly Texts As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New(Ip As String)
            Server = New TcpListener(IPAddress.Parse(Ip), 2053)
            Server.Start()
            Dim t As New Thread(AddressOf AcceptAll) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub AcceptAll()
            Try
                While True
                    Dim client As TcpClient = Server.AcceptTcpClient()
                    Clients.Add(client)
                    Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                    t.Start()
                End While
            Catch ex As SocketException
            End Try
        End Sub

        Private Sub Serve(client As TcpClient)
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim buffer(4095) As Byte
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                Dim request As String = Encoding.ASCII.GetString(buffer, 0, n)
                Dim key As String = request.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Sec-WebSocket-Key:", StringComparison.OrdinalIgnoreCase)).Split(":"c)(1).Trim()
                Dim accept As String = Convert.ToBase64String(System.Security.Cryptography.SHA1.Create().ComputeHash(Encoding.ASCII.GetBytes(key & "258EAFA5-E914-47DA-95CA-C5AB0DC85B11")))
                Dim response As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 101 Switching Protocols" & vbCrLf & "Upgrade: websocket" & vbCrLf & "Connection: Upgrade" & vbCrLf & "Sec-WebSocket-Accept: " & accept & vbCrLf & vbCrLf)
                stream.Write(response, 0, response.Length)
                ' Client frames are masked: 2 header bytes, 4 mask bytes, then the (short) payload.
                n = stream.Read(buffer, 0, buffer.Length)
                While n > 0
                    Dim length As Integer = buffer(1) And &H7F
                    Texts.Enqueue(Encoding.UTF8.GetString(Enumerable.Range(0, length).Select(Function(i) CByte(buffer(6 + i) Xor buffer(2 + i Mod 4))).ToArray()))
                    n = stream.Read(buffer, 0, buffer.Length)
                End While
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Drop()
            For Each c As TcpClient In Clients
                c.Close()
            Next
        End Sub

        Public Sub [Stop]()
            Server.Stop()
            Drop()
        End Sub
    End Class

    <Fact>
    Public Sub PlottersFoundArePickedConnectedShownAndReconnected()
        Dim first As New PlotterPeer("127.0.0.1")
        Dim second As New PlotterPeer("127.0.0.2")
        ' The second plotter's NMEA 0183 service (port 10110 of a plotter added by address).
        Dim nmeaServer As New TcpListener(IPAddress.Parse("127.0.0.2"), 10110)
        nmeaServer.Start()
        Dim nmeaClient As Task(Of TcpClient) = nmeaServer.AcceptTcpClientAsync()
        Try
            Dim devices As List(Of OBLEVIO.GoFreeLibrary.MFD) = TC.Run(Function()
                                                                            TripCon.m_Tools.goFree.addStaticDevice("127.0.0.1", "00:11:22:33:44:55")
                                                                            TripCon.m_Tools.goFree.addStaticDevice("127.0.0.2", "00:11:22:33:44:66")
                                                                            Return TripCon.m_Tools.goFree.Devices.ToList()
                                                                        End Function)
            ' The search's result, as GoFree hands it to the handlers InitGoFree joined.
            TC.Answer(Sub(f As Form)
                          Ctl(Of ListBox)(f, "lst_Devices").SelectedIndex = 1
                          TripConHarness.Press("btn_OK")(f)
                      End Sub)
            TC.Run(Sub()
                       Dim handlers = CType(GetType(OBLEVIO.GoFreeLibrary.GoFree).GetField("EventSearchCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(TripCon.m_Tools.goFree), [Delegate])
                       ' Only this TripCon's handler: the module's GoFree outlives the main windows of earlier test classes.
                       handlers.GetInvocationList().Single(Function(h) h.Target Is TC.Main).DynamicInvoke(TripCon.m_Tools.goFree, New OBLEVIO.GoFreeLibrary.GoFreeSearchResultEventArgs(devices))
                   End Sub)
            Assert.StartsWith("frm_MFDSelection", TC.Seen.Single())
            Assert.Equal("127.0.0.2", TripCon.m_Tools.SelectedMFD.IP)
            Assert.Equal("00:11:22:33:44:66", TC.Run(Function() TripCon.m_Tools.GoFreePreferredMacAddress))
            Assert.True(TC.Run(Function() TripCon.m_Tools.UsingGoFree))
            WaitFor(Function() TripCon.m_Tools.SelectedMFD.isJsonOpened())
            Assert.True(nmeaClient.Wait(10000), "the plotter's NMEA service was not connected")

            ' The plotter panel opens the plotter's screen; steering it needs the MFD-control licence.
            TC.Answer(TripConHarness.Close(DialogResult.OK))
            TC.Run(Sub() TC.Main.clive.pnl_GoFree.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(TC.Main.clive.pnl_GoFree, {EventArgs.Empty}))
            Dim control As TripCon.frm_MFDControl = OpenForm(Of TripCon.frm_MFDControl)()
            Assert.Same(control, TripCon.m_Tools.MFDVideoForm)
            TC.Run(Sub() Ctl(Of Button)(control, "btn_Page").PerformClick())
            Assert.Equal(2, TC.Seen.Count)
            Assert.StartsWith("MessageBoxForm", TC.Seen.Last())

            ' The plotter drops the websocket: TripCon connects again at once, and the timer it started stops at its next tick.
            Dim before As Integer = second.Clients.Count
            second.Drop()
            WaitFor(Function() TC.Run(Function() second.Clients.Count > before AndAlso TripCon.m_Tools.SelectedMFD.isJsonOpened()))
            WaitFor(Function() Not TC.Run(Function() TC.Main.tmrGoFreeReconnect.Enabled))
        Finally
            DisconnectPlotters()
            first.Stop()
            second.Stop()
            nmeaServer.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub WeatherListFillsFromImportFolderAndSavesAReport()
        Dim importDir As String = Path.Combine(TripConHarness.DataDir, "Import", "Weather")
        Directory.CreateDirectory(importDir)
        File.WriteAllText(Path.Combine(importDir, "Seewetter.txt"), "Westliche Ostsee: West 5.")
        Dim list As ListBox = TC.Find(Of ListBox)("lst_WEWeather")
        Dim names As Func(Of String()) = Function() TC.Run(Function() list.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).Select(Function(i) CType(i.Item, DC_Weather).Filename).ToArray())
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Weather)
        TC.Run(Sub() TC.Main.btn_WERefresh.PerformClick())
        Assert.Contains("Seewetter.txt", names())

        ' A click on the report previews its text.
        Dim report As Integer = Array.IndexOf(names(), "Seewetter.txt")
        TC.Run(Sub()
                   list.ClearSelected()
                   list.SelectedIndex = report
               End Sub)
        Assert.Equal("Westliche Ostsee: West 5.", TC.Run(Function() TC.Main.edt_WEPreview.Text))

        ' Saving needs the weather licence; with it the chosen report is stored, with no report chosen nothing is.
        Dim stored As Func(Of Integer) = Function() TC.Run(Function() TripCon.db.DK_Weather.GetListeWeather().Where(Function(w) w.Filename = "Seewetter.txt").Count())
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub() TC.Main.btn_WESave.PerformClick())
        Assert.Equal(1, TC.Seen.Count)
        Assert.Equal(0, stored())
        Dim all As Integer = TC.Run(Function() TripCon.db.DK_Weather.GetListeWeather().Count)
        Licensed(Sub()
                     TC.Run(Sub() TC.Main.btn_WESave.PerformClick())
                     Assert.Equal(1, stored())
                     TC.Run(Sub()
                                list.ClearSelected()
                                TC.Main.btn_WESave.PerformClick()
                            End Sub)
                 End Sub)
        Assert.Equal(all + 1, TC.Run(Function() TripCon.db.DK_Weather.GetListeWeather().Count))
        Assert.Equal(1, TC.Seen.Count)
    End Sub

    <Fact>
    Public Sub OtherSourcesListNoReportWithADwdCode()
        Dim importDir As String = Path.Combine(TripConHarness.DataDir, "Import", "Weather")
        Directory.CreateDirectory(importDir)
        File.WriteAllText(Path.Combine(importDir, "FQEN55.txt"), "Deutsche Bucht: Nord 4.")
        File.WriteAllText(Path.Combine(importDir, "Hafenmeister.txt"), "Regen.")
        Dim list As ListBox = TC.Find(Of ListBox)("lst_WEWeather")
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Weather)
        Try
            TC.Run(Sub() TC.Main.rbtn_WESonstQuellen.Checked = True)
            Dim names As String() = TC.Run(Function() list.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).Select(Function(i) CType(i.Item, DC_Weather).Filename).ToArray())
            Assert.Contains("Hafenmeister.txt", names)
            Assert.DoesNotContain("FQEN55.txt", names)
        Finally
            TC.Run(Sub() TC.Main.rbtn_WESonstQuellen.Checked = False)
            File.Delete(Path.Combine(importDir, "FQEN55.txt"))
            File.Delete(Path.Combine(importDir, "Hafenmeister.txt"))
        End Try
    End Sub

    <Fact>
    Public Sub SavingAReportOfAnImportSubfolderDeletesItsSourceFile()
        ' A report in a folder of its own under the import folder, saved (licensed) with "delete source" ticked.
        Dim source As String = Path.Combine(TripConHarness.DataDir, "Import", "Weather", "Ostsee", "Fehmarnbelt.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(source))
        File.WriteAllText(source, "Fehmarnbelt: Nordwest 6.")
        Dim list As ListBox = TC.Find(Of ListBox)("lst_WEWeather")
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Weather)
        TC.Run(Sub() TC.Main.btn_WERefresh.PerformClick())
        TC.Run(Sub()
                   list.ClearSelected()
                   list.SelectedIndex = list.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).ToList().FindIndex(Function(i) CType(i.Item, DC_Weather).Filename = "Fehmarnbelt.txt")
                   TC.Main.chk_WEDeleteSource.Checked = True
               End Sub)
        Try
            Licensed(Sub() TC.Run(Sub() TC.Main.btn_WESave.PerformClick()))
        Finally
            TC.Run(Sub() TC.Main.chk_WEDeleteSource.Checked = False)
        End Try
        Assert.Equal(1, TC.Run(Function() TripCon.db.DK_Weather.GetListeWeather().Where(Function(w) w.Filename = "Fehmarnbelt.txt").Count()))
        Assert.False(File.Exists(source))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub BarometerBoxPressureBarographAndReportsArrive()
        ' The box's memory (read by its driver's stand-in): a WIB reading 1005.4 hPa, its barograph of 48 hours
        ' by minute (2881 elements, as the box keeps them) and a weather report.
        Dim data As String = Path.Combine(Path.GetTempPath(), "wib-" & Guid.NewGuid().ToString("N") & ".txt")
        Dim t As Date = Date.Now.AddMinutes(-2880)
        File.WriteAllLines(data, {"device 6", "pressure 1005.4", "temperature 15", "msg 0 DWD01 Westliche Ostsee: West 5."}.Concat(
                           Enumerable.Range(0, 2881).Select(Function(m) t.AddMinutes(m).ToString("'baro " & (995 + m \ 288) & "' yy MM dd HH mm 00"))))
        Environment.SetEnvironmentVariable("WIBDLL_DATA", data)
        Try
            ' The barometer thread TripCon started injects the box's $TCXDR; the console shows the pressure.
            Assert.True(TC.WaitFor(Function() TC.Main.clive.ILLuftdruck.Value.GetValueOrDefault() = 1005, 10))

            Dim list As ListBox = TC.Find(Of ListBox)("lst_WEWeather")
            TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Weather)
            TC.Run(Sub() TC.Main.btn_WERefresh.PerformClick())
            Dim items As DC_Weather() = TC.Run(Function() list.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).Select(Function(i) CType(i.Item, DC_Weather)).ToArray())
            Assert.Single(items, Function(w) TripCon.WeatherStuff.IsBarograph(w.Filename) AndAlso w.Image IsNot Nothing)
            Assert.Single(items, Function(w) w.ValueTxt = "Westliche Ostsee: West 5." AndAlso w.Filename.StartsWith("DWD01."))
        Finally
            Environment.SetEnvironmentVariable("WIBDLL_DATA", Nothing)
            File.Delete(data)
        End Try
    End Sub

    <Fact>
    Public Sub ALogEntrySetsAWaypointOnThePlotter()
        Dim plotter As New PlotterPeer("127.0.0.3")
        Try
            ConnectPlotter("127.0.0.3", "00:11:22:33:44:77")
            Dim before As Integer = TC.Run(Function() TripCon.db.DK_Log.GetListeLog(Fixture.Trip.ID).Count)
            Licensed(Sub() TC.Run(Sub()
                                      TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                                      TC.Main.clive.btn_LiveWriteLogentry.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(TC.Main.clive.btn_LiveWriteLogentry, {EventArgs.Empty})
                                  End Sub))
            Assert.Equal(before + 1, TC.Run(Function() TripCon.db.DK_Log.GetListeLog(Fixture.Trip.ID).Count))
            WaitFor(Function() plotter.Texts.Contains("{""EventSet"":[{""id"":6}]}"))
            Assert.Empty(TC.Unanswered)
        Finally
            DisconnectPlotters()
            plotter.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub APlotterThatRefusesIsTriedAgainAtTheTimersInterval()
        Dim plotter As New PlotterPeer("127.0.0.4")
        Dim attempts As Integer = 0
        Try
            ConnectPlotter("127.0.0.4", "00:11:22:33:44:88")
            ' The plotter goes away and its port refuses: an attempt at once (up to three where the console's tick
            ' comes before the close is handled), the next ones only at the timer's 5 s interval (counted by the
            ' line the plotter gives TripCon's log for each).
            AddHandler TripCon.m_Tools.SelectedMFD.AddInfo, Sub(o, e) If e.Value.Contains("openJsonConnection") Then Interlocked.Increment(attempts)
            plotter.Stop()
            TC.WaitFor(Function() attempts > 0, 10)
            TC.WaitFor(Function() False, 1)
            Dim first As Integer = attempts
            Assert.InRange(first, 1, 3)
            TC.WaitFor(Function() attempts > first, 2)
            Assert.Equal(first, attempts)
            plotter = New PlotterPeer("127.0.0.4")
            WaitFor(Function() TC.Run(Function() TripCon.m_Tools.SelectedMFD.isJsonOpened() AndAlso Not TC.Main.tmrGoFreeReconnect.Enabled), 15)
            Assert.Equal(first + 1, attempts)
        Finally
            DisconnectPlotters()
            plotter.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AnEntrysTripShowsItsWeatherWithPreviews()
        ' A text report and a weather chart stored during the trip, and an entry of the trip.
        Dim dbc As New DatabaseConnectorBase(TC.Database)
        Dim chart As New MemoryStream()
        Using b As New Bitmap(40, 30)
            b.Save(chart, Imaging.ImageFormat.Png)
        End Using
        Dim text As New DC_Weather With {.ValueType = eWeatherValueType.txt, .ValueTxt = "Kieler Bucht: Nordost 4.", .Filename = "Kieler Bucht.txt", .ReportDZ = Date.Now.AddMinutes(-30), .CreateDZ = Date.Now}
        Dim image As New DC_Weather With {.ValueType = eWeatherValueType.image, .ValueImage = chart, .Filename = "Bodendruck.png", .Comment = "Analyse", .ReportDZ = Date.Now.AddMinutes(-20), .CreateDZ = Date.Now}
        dbc.Weather.Insert(text, True)
        dbc.Weather.Insert(image, True)
        Dim entry As New DV_Log With {.Trip = Fixture.Trip, .LogWriter = Fixture.Skipper, .TripDZ = Date.UtcNow, .Position = New DC_VPosition With {.Latitude = 3270, .Longitude = 630}}
        dbc.Logentries.Insert(entry, False, True)
        dbc.CloseConnection()
        Dim log As DV_Log = TC.Run(Function() TripCon.db.DK_Log.GetLog(entry.ID))

        ' The entry's trip, its weather: the newest first, each with its preview.
        Dim previews As New List(Of String)
        Dim opened As List(Of FileInfo) = Nothing
        TC.Answer(Sub(f As Form)
                      Ctl(Of Button)(f, "btn_ViewWetter").PerformClick()
                      f.Close()
                  End Sub,
                  Sub(f As Form)
                      Dim list As ListBox = Ctl(Of ListBox)(f, "lst_WEWeather")
                      Dim pic As PictureBox = Ctl(Of PictureBox)(f, "pic_WEPreview")
                      For Each name As String In {"Bodendruck.png", "Kieler Bucht.txt"}
                          ' A click on an item (the list lets several be chosen).
                          list.ClearSelected()
                          list.SelectedIndex = list.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).ToList().FindIndex(Function(i) CType(i.Item, DC_Weather).Filename = name)
                          previews.Add(If(pic.Visible, pic.Image.Width & "x" & pic.Image.Height, Ctl(Of RichTextBox)(f, "edt_WEPreview").Text) & "|" & Ctl(Of TextBox)(f, "edt_WEComment").Text)
                      Next
                      ' A click on the chart hands it as a file to the image viewer (Mono starts none for a document).
                      list.ClearSelected()
                      list.SelectedIndex = 0
                      Dim since As Date = Date.Now.AddSeconds(-1)
                      Try
                          pic.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pic, {EventArgs.Empty})
                      Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is System.ComponentModel.Win32Exception
                      End Try
                      opened = New DirectoryInfo(Path.GetTempPath()).GetFiles("tmp*").Where(Function(x) x.LastWriteTime >= since AndAlso x.Extension <> ".tmp").ToList()
                      Ctl(Of Button)(f, "btn_Close").PerformClick()
                  End Sub)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Eintragungen
                   TC.Main.ReviewEntry(log)
                   Ctl(Of Button)(TC.Main.ViewConsole, "btn_TripButton").PerformClick()
               End Sub)
        Assert.Equal(2, TC.Seen.Count)
        Assert.StartsWith("frm_ViewWetter", TC.Seen.Last())
        Assert.Equal({"40x30|Analyse", "Kieler Bucht: Nordost 4.|"}, previews)
        Assert.Contains(opened, Function(x)
                                    Using b As New Bitmap(x.FullName)
                                        Return b.Width = 40 AndAlso b.Height = 30
                                    End Using
                                End Function)
        opened.ForEach(Sub(x) x.Delete())
        Assert.True(TC.Run(Function() TC.Main.Enabled), "main window left disabled")
    End Sub

End Class

''' <summary>
''' 038 TripCon, issue 13: the AIS button of a TripCon that has no trip yet (as a new user finds it).
''' </summary>
<Collection("CommonAppData")>
Public Class AisWithoutTripTests

    <Fact>
    Public Sub AisButtonOpensTheLiveWindowBeforeAnyTrip()
        Using TC As New TripConHarness()
            TC.Start()
            Assert.False(TC.Run(Function() TC.Main.TripIsOpen))
            TC.Run(Sub()
                       TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                       CType(TC.Main.clive.Controls.Find("btn_AISInfo", True)(0), Button).PerformClick()
                   End Sub)
            Assert.True(TC.Run(Function() Application.OpenForms.OfType(Of TripCon.frm_AISInfo)().Single().Visible))
        End Using
    End Sub

End Class
