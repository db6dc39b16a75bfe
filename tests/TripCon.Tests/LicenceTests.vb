Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector.def
Imports TripCon
Imports TripCon.Classes
Imports Xunit

''' <summary>
''' TripCon started once, unlicensed (no system code under Mono, no licence file), with its setting
''' ActivationServer pointed at the activation server's stand-in on 127.0.0.1.
''' </summary>
Public NotInheritable Class LicenceFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Private ReadOnly Server As HttpListener
    ''' <summary>The activation server stand-in's address.</summary>
    Public ReadOnly Address As String
    ''' <summary>Where licence management writes the request file.</summary>
    Public ReadOnly RequestFile As String = Path.GetFullPath(Path.Combine(OBLEVIO.Common.SpecialFolders.GetSpecialFolder(OBLEVIO.Common.SpecialFolders.eSpecialFolder.UserFolder), "TripCon.tca"))

    Public Sub New()
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim address As String = String.Format("http://127.0.0.1:{0}/", CType(free.LocalEndpoint, IPEndPoint).Port)
        free.Stop()
        Server = ActivationServer.Server.Start(address)
        Me.Address = address
        Global.TripCon.My.MySettings.Default("ActivationServer") = address
        File.Delete(RequestFile)
        ' A new user closes the quick start (no ship is stored yet).
        TC.Answer(Sub(f As Form) f.Close())
        TC.Start()
        Dim until As Date = Date.Now.AddSeconds(60)
        Do Until TC.Seen.Count > 0 OrElse Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
        Server.Stop()
        File.Delete(RequestFile)
    End Sub
End Class

''' <summary>
''' Licence management and the licence gates of an unlicensed TripCon, through frmMain as the program joins them.
''' </summary>
<Collection("CommonAppData")>
Public Class LicenceTests
    Implements IClassFixture(Of LicenceFixture)

    Private ReadOnly F As LicenceFixture
    Private ReadOnly TC As TripConHarness

    Public Sub New(Fixture As LicenceFixture)
        F = Fixture
        TC = Fixture.TC
    End Sub

    ''' <summary>Licence management from its button on the System tab.</summary>
    Private Sub OpenLicenceManagement()
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Configuration)
        TC.Click("it_Lizenzverwaltung")
    End Sub

    <Fact>
    Public Sub UnlicensedTitleBarAndGatedItems()
        Assert.Contains(TT.GetText(eLabelID.LID_TitleBarCaptionTCBasic).Split("{"c)(0), TC.Run(Function() TC.Main.Text))

        ' The slide show report is hidden, on its tab in front.
        Assert.False(TC.Run(Function()
                                Dim p As Control = TC.Main.btn_Diashow.Parent
                                Do Until TypeOf p Is TabPage
                                    p = p.Parent
                                Loop
                                TC.Main.TabControl1.SelectedTab = CType(p, TabPage)
                                Return TC.Main.btn_Diashow.Visible
                            End Function))

        ' The NMEA import of a trip tells of the missing licence.
        Dim seen As Integer = TC.Seen.Count
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub() TC.Main.it_DefaultNMEA.PerformClick())
        Assert.Contains(TT.GetText(eLabelID.Dialog_MissingLicence), TC.Seen(seen))
    End Sub

    <Fact>
    Public Sub LicenceManagementShowsTheUnlicensedState()
        Dim state As String() = Nothing
        TC.Answer(Sub(f As Form)
                      Dim lic As frm_Lizenzverwaltung = CType(f, frm_Lizenzverwaltung)
                      state = {lic.lbl_SystemCode.Text, lic.pnl_LicInf.Controls.Count.ToString()}
                      lic.btn_Close.PerformClick()
                  End Sub)
        OpenLicenceManagement()

        Assert.Equal({"", "0"}, state)
        Assert.False(m_Tools.lic.TCBasis)
        ' Closed, it hands the main window back.
        Assert.True(TC.Run(Function() TC.Main.Enabled))
    End Sub

    ''' <summary>
    ''' The harmless mistakes the dialog checks, then a request sent to the activation server, which refuses it. No
    ''' key is made: the basic serial entry is put into the list by the test's own call.
    ''' </summary>
    <Fact>
    Public Sub RequestIsCheckedWrittenAndRefusedByTheServer()
        Dim seen As Integer = TC.Seen.Count
        TC.Answer(Sub(f As Form)
                      Dim lic As frm_Lizenzverwaltung = CType(f, frm_Lizenzverwaltung)
                      lic.edt_SerialNumber.Text = "12345"
                      lic.btn_AddSerialNumber.PerformClick()
                      lic.edt_SerialNumber.Text = "AAAAA-QQQQQ-QQQQQ"
                      lic.btn_AddSerialNumber.PerformClick()
                      lic.edt_SerialNumber.Text = "BBBBB-QQQQQ-QQQQQ"
                      lic.btn_AddSerialNumber.PerformClick()
                      lic.edt_EMail.Text = "skipper.example.org"
                      lic.btn_GenerateLizenzanforderung.PerformClick()
                      lic.edt_EMail.Text = "skipper@example.org"
                      lic.btn_GenerateLizenzanforderung.PerformClick()
                      lic.pnl_LicInf.AddItem(New DV_SerialNumber With {.Option = eOption.TCBasis, .SerialNumber = "BASIC-SERIAL-OF-THE-TEST"}, Nothing)
                      lic.btn_GenerateLizenzanforderung.PerformClick()
                      lic.btn_Close.PerformClick()
                  End Sub,
                  TripConHarness.Result(1),
                  TripConHarness.Result(1),
                  TripConHarness.Result(1),
                  TripConHarness.Close(DialogResult.OK))
        OpenLicenceManagement()

        Assert.Contains(TT.GetText(eLabelID.idVersionDetectionSerialError), TC.Seen(seen + 1))
        Assert.Contains(TT.GetText(eLabelID.LicenseDlgEmailError), TC.Seen(seen + 2))
        Assert.Contains(TT.GetText(eLabelID.idNoBasicVersion), TC.Seen(seen + 3))
        Assert.True(File.Exists(F.RequestFile))
        Dim refusal As String = TC.Seen(seen + 4)
        Assert.Contains(TT.GetText(eLabelID.idActionNotCompleted), refusal)
        Assert.Contains("skipper@example.org", refusal)
        Assert.Contains("AAAAA-QQQQQ-QQQQQ", refusal)
        Assert.Contains("BASIC-SERIAL-OF-THE-TEST", refusal)
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>A licence order (*.tcl) opened with licence management's import button lists its serial and address.</summary>
    <Fact>
    Public Sub LicenceOrderOpenedInLicenceManagement()
        Dim tcl As String = Path.Combine(Path.GetTempPath(), "order-" & Guid.NewGuid().ToString("N") & ".tcl")
        File.WriteAllText(tcl, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<tcl>" & vbLf &
                          "  <email>skipper@example.org</email>" & vbLf &
                          "  <Serialnumber name=""TCLogbook"">AAAAA-QQQQQ-QQQQQ</Serialnumber>" & vbLf & "</tcl>" & vbLf)
        Dim listed As String() = Nothing
        Try
            TC.Answer(Sub(f As Form)
                          Dim lic As frm_Lizenzverwaltung = CType(f, frm_Lizenzverwaltung)
                          lic.btn_OpenTCL.PerformClick()
                          listed = {lic.edt_EMail.Text, String.Join(" ", lic.pnl_LicInf.GetItems().Values)}
                          lic.btn_Close.PerformClick()
                      End Sub,
                      TripConHarness.FileName(tcl))
            OpenLicenceManagement()
        Finally
            File.Delete(tcl)
        End Try

        Assert.Equal({"skipper@example.org", "AAAAA-QQQQQ-QQQQQ"}, listed)
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' An activation answered with state 0 (the number of activations is reached: no licence) opens the declaration
    ''' (its page is not shown here: Mono's WebBrowser has no engine). The answer comes from the test's own peer on 127.0.0.1.
    ''' </summary>
    <Fact>
    Public Sub ActivationLimitAnswerShowsTheDeclaration()
        Dim peer As New TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        Dim address As String = String.Format("http://127.0.0.1:{0}/", CType(peer.LocalEndpoint, IPEndPoint).Port)
        peer.Stop()
        Dim server As New HttpListener()
        server.Prefixes.Add(address)
        server.Start()
        server.BeginGetContext(Sub(r As IAsyncResult)
                                   Dim c As HttpListenerContext = server.EndGetContext(r)
                                   Dim answer As Byte() = Text.Encoding.UTF8.GetBytes("{""state"":0,""htm"":""<html><body>Declaration of the test</body></html>""}")
                                   c.Response.OutputStream.Write(answer, 0, answer.Length)
                                   c.Response.Close()
                               End Sub, Nothing)
        Global.TripCon.My.MySettings.Default("ActivationServer") = address
        Dim declaration As String() = Nothing
        Try
            TC.Answer(Sub(f As Form)
                          Dim lic As frm_Lizenzverwaltung = CType(f, frm_Lizenzverwaltung)
                          lic.edt_EMail.Text = "skipper@example.org"
                          lic.pnl_LicInf.AddItem(New DV_SerialNumber With {.Option = eOption.TCBasis, .SerialNumber = "BASIC-SERIAL-OF-THE-TEST"}, Nothing)
                          lic.btn_GenerateLizenzanforderung.PerformClick()
                          lic.btn_Close.PerformClick()
                      End Sub,
                      Sub(f As Form)
                          Dim d As TorroTix.frm_AnnihilationDeclaration = CType(f, TorroTix.frm_AnnihilationDeclaration)
                          declaration = {d.Text, d.lbl_Info.Text}
                          d.Close()
                      End Sub)
            OpenLicenceManagement()
        Finally
            Global.TripCon.My.MySettings.Default("ActivationServer") = F.Address
            server.Close()
        End Try

        Assert.Equal(TT.GetText(eLabelID._76354), declaration(0))
        Assert.Equal(TT.GetText(eLabelID._76353), declaration(1))
        Assert.Empty(TC.Unanswered)
        Assert.False(m_Tools.lic.TCBasis)
    End Sub

    ''' <summary>
    ''' Search for updates on the System tab starts the updater beside TripCon, with no option code. The updater gets a
    ''' registry of its own, where it finds no installed TripCon: it stays open with its message and goes online for nothing.
    ''' </summary>
    <Fact>
    Public Sub SearchForUpdatesStartsTheUpdater()
        Dim args As String() = Environment.GetCommandLineArgs()
        Dim reg As String = Path.Combine(Path.GetTempPath(), "reg-" & Guid.NewGuid().ToString("N"))
        Dim oldReg As String = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
        Dim own As String = Process.GetCurrentProcess().Id.ToString()
        Dim updater As Process = Nothing
        Dim command As String = Nothing
        ' TripCon looks for the updater in its own folder (Application.StartupPath): the process's command line is set to
        ' TripCon's program file, as when TripCon is started from bin/.
        ExInstAppFormTests.mono_runtime_set_main_args(1, {Path.Combine(ExInstAppTests.Bin, "TripCon.exe")})
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", reg)
        Try
            TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Configuration)
            TC.Click("it_SearchForUpdates")
            ' The updater is a child of this process (/proc/<id>/stat gives the parent, cmdline the command).
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do While updater Is Nothing AndAlso sw.Elapsed.TotalSeconds < 30
                For Each p As String In Directory.GetDirectories("/proc")
                    Try
                        If File.ReadAllText(Path.Combine(p, "stat")).Split(")"c).Last().Split(" "c)(2) = own Then
                            Dim line As String = File.ReadAllText(Path.Combine(p, "cmdline")).Replace(ChrW(0), " ").Trim()
                            If line.Contains("TripConUpdater.exe") Then
                                command = line
                                updater = Process.GetProcessById(Integer.Parse(Path.GetFileName(p)))
                            End If
                        End If
                    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                    End Try
                Next
                Threading.Thread.Sleep(200)
            Loop
            Assert.NotNull(updater)
            Assert.EndsWith(" " & Path.Combine(ExInstAppTests.Bin, "TripConUpdater.exe"), command)
            ' Its window opens (it finds its settings beside it).
            Dim windows As String = String.Empty
            Do Until windows.Contains("""TripCon Updater""") OrElse updater.HasExited OrElse sw.Elapsed.TotalSeconds > 60
                Threading.Thread.Sleep(200)
                Dim x As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                windows = x.StandardOutput.ReadToEnd()
                x.WaitForExit()
            Loop
            Assert.Contains("""TripCon Updater""", windows)
        Finally
            ExInstAppFormTests.mono_runtime_set_main_args(args.Length, args)
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", oldReg)
            If updater IsNot Nothing Then
                Try
                    updater.Kill()
                Catch ex As Exception When updater.HasExited
                End Try
                updater.WaitForExit()
            End If
            If Directory.Exists(reg) Then Directory.Delete(reg, True)
        End Try
    End Sub

End Class

''' <summary>
''' TripCon started as a program with a file on its command line, as a new user would (the quick start closed with
''' Escape): a licence order (*.tcl) opens licence management with its serial numbers, a licence file (*.tcr) is copied to
''' the data folder, a database (*.tcdb) replaces the one there. Seen through the X windows' names (xwininfo, xdotool) and
''' the data folder, on an X server of its own: on the test process's display, a window of another test that owns the
''' clipboard (and answers only while the harness acts) keeps TripCon's start waiting in Clipboard.ContainsImage.
''' </summary>
<Collection("CommonAppData")>
Public Class LicenceCommandLineTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tcl-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Shared Function X(Display As String, Program As String, Arguments As String) As String
        Dim info As New ProcessStartInfo(Program, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("DISPLAY") = Display
        Dim p As Process = Process.Start(info)
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    Private Shared Sub Kill(p As Process)
        If p Is Nothing Then Return
        Try
            p.Kill()
        Catch ex As Exception When p.HasExited
        End Try
        p.WaitForExit()
    End Sub

    ''' <summary>
    ''' Starts TripCon with the file as its argument on an X server of its own and reads its windows until Done holds
    ''' or TripCon has ended (the time bounds a hang only). TripCon and the X server are ended in all cases. Returns
    ''' the last window tree.
    ''' </summary>
    Private Function StartWith(Argument As String, Done As Func(Of String, Boolean)) As String
        Dim xvfb As Process = Nothing
        Dim tripcon As Process = Nothing
        Try
            ' Xvfb picks a free display and writes its number once it takes connections.
            xvfb = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1280x1024x24 -nolisten tcp") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim display As String = ":" & xvfb.StandardOutput.ReadLine()
            Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}""", Path.Combine(ExInstAppTests.Bin, "TripCon.exe"), Argument)) With {.UseShellExecute = False, .WorkingDirectory = Folder}
            info.EnvironmentVariables("DISPLAY") = display
            tripcon = Process.Start(info)

            Dim windows As String = String.Empty
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do Until Done(windows) OrElse tripcon.HasExited OrElse sw.Elapsed.TotalMinutes > 3
                Threading.Thread.Sleep(500)
                windows = X(display, "xwininfo", "-root -tree")
                If windows.Contains("""frm QuickStart") Then X(display, "xdotool", "key Escape")
            Loop
            Return windows
        Finally
            Kill(tripcon)
            Kill(xvfb)
        End Try
    End Function

    <Fact>
    Public Sub TclFileOnTheCommandLineOpensLicenceManagement()
        Using TC As New TripConHarness()
            Dim tcl As String = Path.Combine(Folder, "order.tcl")
            File.WriteAllText(tcl, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<tcl>" & vbLf &
                              "  <email>skipper@example.org</email>" & vbLf &
                              "  <Serialnumber name=""TCLogbook"">AAAAA-QQQQQ-QQQQQ</Serialnumber>" & vbLf & "</tcl>" & vbLf)

            Dim windows As String = StartWith(tcl, Function(w) w.Contains("""AAAAA-QQQQQ-QQQQQ"""))

            Assert.Contains("""AAAAA-QQQQQ-QQQQQ""", windows)
            Assert.Contains("""Logbook""", windows)
        End Using
    End Sub

    ''' <summary>The test's file is no licence (TripCon tells it can't read it and stays unlicensed).</summary>
    <Fact>
    Public Sub TcrFileOnTheCommandLineIsCopiedToTheDataFolder()
        Using TC As New TripConHarness()
            Dim tcr As String = Path.Combine(Folder, "order.tcr")
            File.WriteAllText(tcr, "No licence: a file of the test.")
            Dim copy As String = Path.Combine(TripConHarness.DataDir, "TripCon.tcr")

            StartWith(tcr, Function(w) File.Exists(copy) AndAlso New FileInfo(copy).IsReadOnly)

            Assert.Equal(File.ReadAllBytes(tcr), File.ReadAllBytes(copy))
            Assert.True(New FileInfo(copy).IsReadOnly)
        End Using
    End Sub

    ''' <summary>The database passed (with a ship) is copied over the data folder's, to be used from the next start.</summary>
    <Fact>
    Public Sub TcdbFileOnTheCommandLineReplacesTheDatabase()
        Using TC As New TripConHarness()
            Dim tcdb As String = Path.Combine(Folder, "Aurora.tcdb")
            File.Copy(Path.Combine(ExInstAppTests.Bin, "TripCon.tcdb"), tcdb)
            Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(tcdb)
            dbc.Ships.Insert(New DC_Ship With {.ShipName = "Aurora", .Number = "GER 1", .Active = eActive.active}, True)
            dbc.CloseConnection()
            Dim passed As Byte() = File.ReadAllBytes(tcdb)
            Dim replaced As Boolean = False

            StartWith(tcdb, Function(w)
                                replaced = replaced OrElse File.ReadAllBytes(TC.Database).SequenceEqual(passed)
                                Return replaced
                            End Function)

            Assert.True(replaced)
        End Using
    End Sub

End Class
