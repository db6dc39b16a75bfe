Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector.def
Imports TripCon
Imports Xunit

''' <summary>
''' 038 TripCon: its jobs through frmMain, started as the program joins it (see TripConHarness).
''' </summary>
<Collection("CommonAppData")>
Public Class TripConTests
    Implements IDisposable

    Private ReadOnly TC As New TripConHarness()

    <Fact>
    Public Sub StartsToTheMainWindowWithItsTabs()
        TC.Start()

        Dim tabs As TabControl = TC.Find(Of TabControl)("TabControl1")
        Assert.True(TC.Run(Function() TC.Main.Visible))
        Assert.Equal({"tab_Configuration", "tab_Console", "tab_Eintragungen", "tab_Auswertung", "tab_Weather"},
                     TC.Run(Function() tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()))
        Assert.Equal(TC.Database, TripCon.db.fn_Database)
        Assert.Contains(TC.Seen, Function(s) s.StartsWith("frm_QuickStart"))
        Assert.Empty(TC.Unanswered)
    End Sub

    Private Function Config(Name As String) As DV_Config
        Return TC.Run(Function() db.DK_Config.GetConfig(Name))
    End Function

    Private Sub SetBackupOnClose(Value As Integer)
        TC.Run(Sub()
                   Dim c As DV_Config = db.DK_Config.GetConfig(TConfig.BackupOnClose)
                   c.I = Value
                   db.DK_Config.Update(c)
               End Sub)
    End Sub

    <Fact>
    Public Sub SystemTabMakesABackup()
        TC.Start()
        Dim backup As String = Path.Combine(TripConHarness.DataDir, "Backup", "TripCon_test.tcdb")
        TC.Answer(TripConHarness.FileName(backup), TripConHarness.Result(1))
        TC.Click("btn_DBBackup")

        Assert.Equal(New FileInfo(TC.Database).Length, New FileInfo(backup).Length)
        Assert.Equal(Date.UtcNow.Date, Config(TConfig.LastManualBackup).D.Date)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabRestoresABackup()
        TC.Start()
        Dim backup As String = Path.Combine(TripConHarness.DataDir, "Backup", "TripCon_old.tcdb")
        File.Copy(TC.Database, backup)
        SetBackupOnClose(7)

        TC.Answer(TripConHarness.Result(1), TripConHarness.FileName(backup))
        TC.Click("btn_RestoreFromBackup")

        Assert.NotEqual(7, Config(TConfig.BackupOnClose).I)
        Assert.Equal(Date.UtcNow.Date, Config(TConfig.LastManualBackup).D.Date)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabRestoreOfAFileThatIsNoDatabaseLeavesTheMainWindowRunning()
        TC.Start()
        Dim backup As String = Path.Combine(TripConHarness.DataDir, "Backup", "TripCon_bad.tcdb")
        File.WriteAllText(backup, "kein TripCon")

        TC.Answer(TripConHarness.Result(1), TripConHarness.FileName(backup), TripConHarness.Close(DialogResult.OK))
        TC.Click("btn_RestoreFromBackup")

        ' after the message that the database could not be updated the window reads its instruments again
        Assert.Contains(TC.Seen, Function(s) s.Contains("Die Datenbank konnte nicht aktualisiert werden"))
        Assert.True(TC.Run(Function() TC.Main.tmr_GetNMEA.Enabled))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabCreatesTheInitialDatabaseAfterItsQuestion()
        TC.Start()
        SetBackupOnClose(7)

        TC.Answer(TripConHarness.Result(2))
        TC.Click("btn_DBCreateInitial")
        Assert.Equal(7, Config(TConfig.BackupOnClose).I)

        TC.Answer(TripConHarness.Result(1))
        TC.Click("btn_DBCreateInitial")
        Assert.NotEqual(7, Config(TConfig.BackupOnClose).I)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabRenewsTheMasterData()
        TC.Start()
        Dim ship As New DC_Ship With {.ShipName = "Aurora", .Number = "GER 1", .Active = eActive.active}
        Assert.True(TC.Run(Function() db.DK_Ships.Insert(ship)) > 0)
        Dim trip As New DV_Trip With {.Ship = ship, .Territory = New DV_ParamValue(), .Skipper = New DC_Person(),
                                      .FromLocation = "Kiel", .ToLocation = "Laboe", .FromDZ = Date.UtcNow, .ToDZ = Date.UtcNow}
        Assert.True(TC.Run(Function() db.DK_Trips.Insert(trip)) > 0)

        TC.Answer(TripConHarness.Result(1))
        TC.Click("btn_DBCreateStamm")

        Assert.Equal({"Aurora"}, TC.Run(Function() db.DK_Ships.GetListeShips().Select(Function(s) s.ShipName).ToArray()))
        Assert.Empty(TC.Run(Function() db.DK_Trips.GetListeTrips(Date.MinValue, Date.MaxValue)))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabCleansUpTheDatabase()
        TC.Start()
        TC.Answer(TripConHarness.Result(1), TripConHarness.Result(1))
        TC.Click("btn_ClearDatabase")

        Assert.Equal(Date.UtcNow.Date, Config(TConfig.LastCleanup).D.Date)
        Assert.Equal(2, TC.Seen.Where(Function(s) s.StartsWith("DialogBox")).Count())
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabOpensInfo()
        TC.Start()
        TC.Answer(TripConHarness.Close(DialogResult.OK))
        TC.Click("it_Info")

        Assert.StartsWith("frm_Info", TC.Seen.Last())
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SystemTabSaysTheManualIsMissing()
        TC.Start()
        TC.Answer(TripConHarness.Close(DialogResult.OK))
        TC.Click("it_Handbuch")

        Assert.Contains("Anwenderhandbuch.pdf", TC.Seen.Last())
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub CloseAnsweredNoKeepsTheProgramOpen()
        TC.Start()
        TC.Answer(TripConHarness.Result(2))
        TC.Run(Sub() TC.Main.Close())

        Assert.True(TC.Run(Function() TC.Main.Visible))
        Assert.Contains("ReallyClose", TC.Seen.Last())
    End Sub

    ' Closing ends the process, so these start the program itself: its window gets the close request a window
    ' manager sends (through the native stand-in's PostMessage), a question is answered with its first button.
    <DllImport("libOBLEVIOWin32.so")>
    Private Shared Function PostMessage(hwnd As IntPtr, msg As Integer, wparam As IntPtr, lparam As IntPtr) As Integer
    End Function

    Private Shared Function Window(Name As String) As IntPtr
        For i As Integer = 1 To 300
            Dim xdo As New ProcessStartInfo("xdotool", "search --onlyvisible --name """ & Name & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Dim found As String = Process.Start(xdo).StandardOutput.ReadToEnd().Trim()
            If found <> String.Empty Then Return New IntPtr(Long.Parse(found.Split(CChar(vbLf))(0)))
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException(Name)
    End Function

    Private Shared Sub FirstButton(Question As String)
        Window(Question)
        Threading.Thread.Sleep(500)
        Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    Private Function CloseProgram(OpenTrip As Boolean) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(ExInstAppTests.Bin, "TripCon.exe") & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(TripConHarness.DataDir, "reg")
        Dim app As Process = Process.Start(info)
        Try
            If Not OpenTrip Then PostMessage(Window("QuickStart 0001"), &H10, IntPtr.Zero, IntPtr.Zero)
            PostMessage(Window("TitleBarCaption"), &H10, IntPtr.Zero, IntPtr.Zero)
            FirstButton("ReallyClose")
            If OpenTrip Then FirstButton("TripIsOpen")
            Assert.True(app.WaitForExit(60000))
        Finally
            If Not app.HasExited Then app.Kill()
        End Try
        Return app
    End Function

    <Fact>
    Public Sub ClosesTheProgramWithABackupOnClose()
        CloseProgram(False)

        Assert.Single(Directory.GetFiles(Path.Combine(TripConHarness.DataDir, "Backup"), "TripCon_Closed_*.tcdb"))
    End Sub

    <Fact>
    Public Sub ClosesTheProgramKeepingTheOpenTrip()
        Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        Dim ship As New DC_Ship With {.ShipName = "Aurora", .Number = "GER 1", .Active = eActive.active}
        dbc.Ships.Insert(ship, True)
        Dim trip As New DV_Trip With {.Ship = ship, .Territory = New DV_ParamValue(), .Skipper = New DC_Person(),
                                      .FromLocation = "Kiel", .ToLocation = "Laboe", .FromDZ = Date.UtcNow, .ToDZ = Date.UtcNow}
        dbc.Trips.Insert(trip, True)
        Dim open As DV_Config = dbc.Config.GetConfig(TConfig.OpenTrip)
        open.I = trip.ID
        dbc.Config.Update(open, True)
        dbc.CloseConnection()

        CloseProgram(True)

        dbc = New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        Assert.Equal(trip.ID, dbc.Config.GetConfig(TConfig.OpenTrip).I)
        dbc.CloseConnection()
        Assert.Single(Directory.GetFiles(Path.Combine(TripConHarness.DataDir, "Backup"), "TripCon_Closed_*.tcdb"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub

End Class
