Imports System.IO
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

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub

End Class
