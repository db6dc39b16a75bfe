Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SQLite
Imports System.Text
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' TripCon started once on the report programs' database (ReportDatabase: a ship, two closed trips with
''' log entries and crew, a refuelling) plus a picture and a sound on the first trip's first log entry
''' and a second ship's trip ten days before; the evaluation tab shows the two trips of the first ship.
''' The report programs TripCon starts write into the fixture's own temp folder (TMPDIR, which they inherit).
''' </summary>
Public Class ReportsAndExportsFixture
    Implements IDisposable

    Public ReadOnly Data As New ReportDatabase()
    Public ReadOnly TC As New TripConHarness()
    Public ReadOnly Temp As String = Path.Combine(Data.Folder, "temp")
    Private ReadOnly OldTemp As String = Environment.GetEnvironmentVariable("TMPDIR")
    Private ReadOnly OldZone As String = Environment.GetEnvironmentVariable("TZ")
    Private ReadOnly OldArgs As String() = Environment.GetCommandLineArgs()

    Public Sub New()
        Dim db As New DatabaseConnectorBase(Data.File)
        Dim firstLog As Integer = CInt(db.Logentries.getLogIdsByTripId(Data.Trip1.ID).Split(","c)(0))
        Dim png As New MemoryStream()
        Using bmp As New Drawing.Bitmap(4, 3)
            bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        db.Binary.Insert(New DV_BinDat() With {.LogID = firstLog, .BinType = eBinType.Picture, .Value = png, .CreateDZ = Data.From1.AddHours(1)}, True)
        db.Binary.Insert(New DV_BinDat() With {.LogID = firstLog, .BinType = eBinType.wma, .Value = New MemoryStream(New Byte() {1, 2, 3}), .CreateDZ = Data.From1.AddHours(1)}, True)
        Dim ship As New DC_Ship() With {.ShipName = "Möwe", .Number = "G 2", .TypeOfDrive = eAntriebsArt.Motor, .Active = eActive.active}
        db.Ships.Insert(ship, True)
        Dim trip As New DV_Trip() With {.FromLocation = "Eckernförde", .FromDZ = Data.From1.AddDays(-10), .ToLocation = "Kiel", .ToDZ = Data.From1.AddDays(-10).AddHours(5),
            .Ship = ship, .Skipper = Data.Trip1.Skipper, .Territory = Data.Trip1.Territory, .Status = eStatus.Manuell}
        db.Trips.Insert(trip, True)
        db.Commit()
        db.CloseConnection()

        File.Copy(Data.File, TC.Database, True)
        Directory.CreateDirectory(Temp)
        Environment.SetEnvironmentVariable("TMPDIR", Temp)
        ' The report programs run in TripCon's zone (W. Europe), as on the machines TripCon runs on.
        Environment.SetEnvironmentVariable("TZ", "Europe/Berlin")
        ' TripCon finds the report programs beside itself (AppPath: Application.StartupPath, the folder of
        ' the program the process was started as). In the test process that is the test host's folder, so
        ' Mono's command line is set to TripCon's program file, as when TripCon is started from bin/.
        ExInstAppFormTests.mono_runtime_set_main_args(1, {Path.Combine(ExInstAppTests.Bin, "TripCon.exe")})
        TC.Start()
        Search(Data.From1.AddDays(-1))
    End Sub

    ''' <summary>Searches the trips from the given day to three days after the first trip (evaluation tab).</summary>
    Public Sub Search(from As DateTime)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Auswertung
                   TC.Main.dtp_From.Value = from
                   TC.Main.dtp_To.Value = Data.From1.AddDays(3)
               End Sub)
        TC.Click("btn_SearchTrips")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
        ExInstAppFormTests.mono_runtime_set_main_args(OldArgs.Length, OldArgs)
        Environment.SetEnvironmentVariable("TMPDIR", OldTemp)
        Environment.SetEnvironmentVariable("TZ", OldZone)
        Data.Dispose()
    End Sub
End Class

''' <summary>
''' Issue 11: reports, Google Earth exports and the picture export from TripCon's main window, each
''' through the dialogs as a user goes through them.
''' </summary>
<Collection("CommonAppData")>
Public Class ReportsAndExportsTests
    Implements IClassFixture(Of ReportsAndExportsFixture)

    Private ReadOnly fx As ReportsAndExportsFixture
    Private ReadOnly TC As TripConHarness
    ' The first day of the trip search (TripCon may show other trips in the found list after a dialog).
    Private SearchFrom As DateTime

    Public Sub New(fixture As ReportsAndExportsFixture)
        fx = fixture
        TC = fx.TC
        SearchFrom = fx.Data.From1.AddDays(-1)
        TC.Seen.Clear()
        TC.Unanswered.Clear()
    End Sub

#Region "helpers"
    ''' <summary>Selects the trips (by their place in the found list, newest first) and the report (by its label).</summary>
    Private Sub Choose(report As Integer, ParamArray trips() As Integer)
        fx.Search(SearchFrom)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Auswertung
                   For Each item As ListViewItem In TC.Main.lv_FoundTrips.Items
                       item.Selected = trips.Contains(item.Index)
                   Next
                   TC.Main.lst_Reports.SelectedIndex = -1
                   TC.Main.lst_Reports.SelectedItem = TC.Main.lst_Reports.Items.Cast(Of DV_ParamValue).First(Function(p) p.LabelID = report)
               End Sub)
    End Sub

    ''' <summary>Waits until TripCon's wait window (frm_CreateReport) is gone; returns the files the report wrote (put aside).</summary>
    Private Function WaitForReport(folder As String, pattern As String) As String()
        Dim waiting As Func(Of Boolean) = Function() TC.Run(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = "frm_CreateReport"))
        Dim until As DateTime = DateTime.Now.AddSeconds(30)
        While Not waiting() AndAlso Directory.GetFiles(folder, pattern, SearchOption.AllDirectories).Length = 0
            Assert.True(DateTime.Now < until, "no wait window: " & String.Join(" / ", TC.Seen))
            Threading.Thread.Sleep(200)
        End While
        until = DateTime.Now.AddMinutes(3)
        While waiting()
            Assert.True(DateTime.Now < until, "the wait window did not close")
            Threading.Thread.Sleep(500)
        End While
        Dim files As String() = Directory.GetFiles(folder, pattern, SearchOption.AllDirectories)
        Assert.NotEmpty(files)
        Array.Sort(files)
        Dim aside As String = Path.Combine(fx.Data.Folder, Path.GetRandomFileName())
        Directory.CreateDirectory(aside)
        For i As Integer = 0 To files.Length - 1
            Dim moved As String = Path.Combine(aside, i & "_" & Path.GetFileName(files(i)))
            File.Move(files(i), moved)
            files(i) = moved
        Next
        Return files
    End Function

    Private Shared Function Pdf(file As String) As String
        Dim s As String = Encoding.GetEncoding("ISO-8859-1").GetString(IO.File.ReadAllBytes(file))
        Assert.StartsWith("%PDF-", s)
        Return s
    End Function

    ''' <summary>A dialog step: sets the named text boxes (name, text), ticks the named check and radio boxes (name alone), then presses the last name's button.</summary>
    Private Shared Function Fill(ParamArray names() As String) As Action(Of Form)
        Return Sub(f As Form)
                   Dim i As Integer = 0
                   While i < names.Length - 1
                       Dim c As Control = f.Controls.Find(names(i), True)(0)
                       If TypeOf c Is TextBoxBase Then
                           c.Text = names(i + 1)
                           i += 2
                       Else
                           CType(c, Object).Checked = True
                           i += 1
                       End If
                   End While
                   CType(f.Controls.Find(names(names.Length - 1), True)(0), Button).PerformClick()
               End Sub
    End Function
#End Region

#Region "reports from the evaluation tab"
    <Fact>
    Public Sub LegReportInTableAndGraphicLayout()
        Choose(311, 1)
        TC.Answer(Fill("rbtn_TableLayout", "btn_CreateBericht"))
        TC.Click("btn_CreateReport")
        Assert.Contains("Albatros", Pdf(WaitForReport(fx.Temp, "TabEtappe_*.pdf")(0)))

        TC.Answer(Fill("rbtn_GraphicLayout", "btn_CreateBericht"))
        TC.Click("btn_CreateReport")
        Dim t As String = Pdf(WaitForReport(fx.Temp, "T*rn_*.pdf")(0))
        Assert.Contains("Laboe", t)
        Assert.DoesNotContain("Heiligenhafen", t)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub Logbook()
        Choose(312)
        TC.Answer(Fill("edt_Inhaber", "Eva Meier", "edt_Verein", "SC Kiel", "btn_CreateBericht"))
        TC.Click("btn_CreateReport")
        Dim t As String = Pdf(WaitForReport(fx.Temp, "Fahrtenbuch_*.pdf")(0))
        Assert.Contains("Eva Meier", t)
        Assert.Contains("Hansen", t)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub TripReportAndOverview()
        Choose(315, 0, 1)
        TC.Answer(Fill("edt_Toern", "Ostsee", "btn_CreateBericht"))
        TC.Click("btn_CreateReport")
        Dim t As String = Pdf(WaitForReport(fx.Temp, "T*rn_*.pdf")(0))
        Assert.Contains("Kiel", t)
        Assert.Contains("Heiligenhafen", t)

        Choose(314, 0, 1)
        TC.Answer(Fill("edt_Toern", "Ostsee", "btn_CreateBericht"))
        TC.Click("btn_CreateReport")
        Assert.Contains("Albatros", Pdf(WaitForReport(fx.Temp, "T*bersicht_*.pdf")(0)))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub MistakesAreShown()
        TC.Answer(TripConHarness.Close(DialogResult.OK), TripConHarness.Result(1), TripConHarness.Result(1))
        ' no trip for a leg report
        Choose(311)
        TC.Click("btn_CreateReport")
        ' one trip for a trip overview
        Choose(314, 0)
        TC.Click("btn_CreateReport")
        ' two ships for a trip overview
        SearchFrom = fx.Data.From1.AddDays(-11)
        Choose(314, 1, 2)
        TC.Click("btn_CreateReport")
        Assert.Equal(3, TC.Seen.Count)
        Assert.StartsWith("MessageBoxForm", TC.Seen(0))
        Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID._76119), TC.Seen(1))
        Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID._76120), TC.Seen(2))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SlideShowsOfLegAndTripReport()
        ' The slide show is a licensed option (Pro, Complete, Multimedia): the test shows its button by its own call.
        TC.Run(Sub() TC.Main.btn_Diashow.Visible = True)
        Dim folder As String = TripCon.m_Tools.DirExportDiashow
        Choose(311, 1)
        TC.Answer(Fill("btn_CreateBericht"))
        TC.Click("btn_Diashow")
        Dim pages As String() = WaitForReport(folder, "*.jpg")
        Assert.True(pages.Length >= 2)
        Assert.Equal(&HD8, File.ReadAllBytes(pages(0))(1))
        Assert.Contains(Directory.GetDirectories(folder), Function(d) d.EndsWith("_Kiel-Laboe"))

        Choose(315, 0, 1)
        TC.Answer(Fill("edt_Toern", "Ostsee", "btn_CreateBericht"))
        TC.Click("btn_Diashow")
        Assert.True(WaitForReport(folder, "*.jpg").Length >= 3)
        Assert.Contains(Directory.GetDirectories(folder), Function(d) d.EndsWith("_Ostsee"))
        Assert.Empty(TC.Unanswered)
    End Sub
#End Region

#Region "Google Earth"
    ''' <summary>
    ''' Saves the chosen report's Google Earth export in the export folder through its dialog; returns the folder it
    ''' wrote (its name ends with the given text). Mono can't open a folder (Process.Start): the dialog is then left
    ''' open, enabled, and closed by the user (here by the harness).
    ''' </summary>
    Private Function SaveForGoogleEarth(ending As String, ParamArray names() As String) As String
        TC.Answer(Sub(f As Form)
                      Try
                          Fill(names)(f)
                      Catch ex As System.ComponentModel.Win32Exception
                      End Try
                      ' after the error the user closes the dialog
                      If f.Visible Then CType(f.Controls.Find("btn_Close", True)(0), Button).PerformClick()
                  End Sub)
        TC.Click("btn_GoogleEarth")
        Assert.False(TC.Run(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name.StartsWith("frm_Google"))))
        Dim saved As String = Directory.GetDirectories(TripCon.m_Tools.DirExportGoogleEarth).Single(Function(d) d.EndsWith(ending))
        ' the icons the KML names
        Assert.True(File.Exists(Path.Combine(saved, "Start.png")) AndAlso File.ReadAllText(Path.Combine(saved, "Start.kml")).Contains("Start.png"), String.Join(" ", Directory.GetFiles(saved)) & File.ReadAllText(Path.Combine(saved, "Start.kml")))
        Return saved
    End Function

    <Fact>
    Public Sub GoogleEarthExportsInTheExportFolder()
        Choose(311, 1)
        Dim leg As String = SaveForGoogleEarth("_Kiel-Laboe", "rb_SaveAsZip", "btn_CreateBericht")
        Assert.Contains("Laboe", File.ReadAllText(Path.Combine(leg, "Start.kml")))
        ' the picture of the first log entry
        Assert.NotEmpty(Directory.GetFiles(leg, "Log*.jpg"))

        Choose(315, 0, 1)
        Dim trip As String = SaveForGoogleEarth("_Ostsee", "edt_Toern", "Ostsee", "rb_SaveAsZip", "btn_CreateBericht")
        Assert.Contains("Heiligenhafen", File.ReadAllText(Path.Combine(trip, "Start.kml")))

        Choose(314, 0, 1)
        Dim overview As String = SaveForGoogleEarth("_Belte", "edt_Toern", "Belte", "rb_SaveAsZip", "btn_CreateBericht")
        Assert.Contains("Heiligenhafen", File.ReadAllText(Path.Combine(overview, "Start.kml")))
    End Sub
#End Region

#Region "trip menu"
    <Fact>
    Public Sub TripPicturesAndMultimediaExported()
        fx.Search(SearchFrom)
        Dim export = Function(item As ToolStripMenuItem, folder As String) As String()
                         TC.Run(Sub()
                                    TC.Main.TabControl1.SelectedTab = TC.Main.tab_Auswertung
                                    For Each trip As ListViewItem In TC.Main.lv_FoundTrips.Items
                                        trip.Selected = trip.Index = 1
                                    Next
                                    ' the trip menu enables its items as it opens
                                    TC.Main.ctx_TripMenu.Show(TC.Main.lv_FoundTrips, New Drawing.Point(5, 5))
                                    Try
                                        item.PerformClick()
                                    Catch ex As System.ComponentModel.Win32Exception
                                        ' Mono can't open the folder the files were written to
                                    Finally
                                        TC.Main.ctx_TripMenu.Close()
                                    End Try
                                End Sub)
                         Return Directory.GetFiles(Directory.GetDirectories(folder).Single(Function(d) d.EndsWith("_Kiel-Laboe")))
                     End Function
        Dim pictures As String() = export(TC.Main.it_ExportPictures, TripCon.m_Tools.DirExportPicture)
        Assert.Equal("PNG", Encoding.ASCII.GetString(File.ReadAllBytes(Assert.Single(pictures, Function(f) f.EndsWith("_1.png"))), 1, 3))
        Dim media As String() = export(TC.Main.it_ExportMultimedia, TripCon.m_Tools.DirExportMultimedia)
        Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(Assert.Single(media, Function(f) f.EndsWith(".wma"))))
        Assert.Empty(TC.Unanswered)
    End Sub
#End Region

#Region "database import"
    ''' <summary>
    ''' Writes an export folder in 041's format of the given database, with 041's own classes: every table's rows,
    ''' TEXT values in Base64, BLOBs in side files, and the licence information.
    ''' </summary>
    Private Shared Sub WriteExport(database As String, folder As String, licence As TripConExportSerialisation.TripConLizenseInformation)
        Dim export As New TripConExportSerialisation.TripConDataExport() With {.licinf = licence}
        Using con As New SQLiteConnection("Data Source=" & database)
            con.Open()
            Dim query = Function(sql As String) As List(Of Object())
                            Dim rows As New List(Of Object())
                            Using cmd As New SQLiteCommand(sql, con), r As SQLiteDataReader = cmd.ExecuteReader()
                                While r.Read()
                                    Dim values(r.FieldCount - 1) As Object
                                    r.GetValues(values)
                                    rows.Add(values)
                                End While
                            End Using
                            Return rows
                        End Function
            For Each table As Object() In query("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'")
                ' table_info: cid, name, type, notnull, dflt_value, pk
                Dim cols As List(Of Object()) = query("PRAGMA table_info([" & CStr(table(0)) & "])")
                Dim types As String() = cols.Select(Function(c) CStr(c(2)).ToUpperInvariant()).Select(Function(y) If({"BLOB", "INTEGER", "REAL", "NUMERIC"}.Contains(y), y, If(y = "DATETIME", "datetime", "TEXT"))).ToArray()
                Dim t As New TripConExportSerialisation.TripConTable(CStr(table(0)))
                For Each values As Object() In query("SELECT " & String.Join(", ", cols.Select(Function(c, i) If(types(i) = "BLOB", "[" & CStr(c(1)) & "]", "CAST([" & CStr(c(1)) & "] AS TEXT)"))) & " FROM [" & CStr(table(0)) & "]")
                    Dim row As New TripConExportSerialisation.TripConTableRow()
                    For i As Integer = 0 To cols.Count - 1
                        Dim c As New TripConExportSerialisation.TripConTableColumn(CStr(cols(i)(1))) With {.ColumnType = types(i), .ColumnAutoincrement = CLng(cols(i)(5)) = 1 AndAlso types(i) = "INTEGER"}
                        If values(i) IsNot DBNull.Value Then
                            If types(i) = "BLOB" Then
                                c.ColumnValue = String.Format("{0}_{1}_{2}.b64", table(0), cols(i)(1), t.Rowcount)
                                File.WriteAllText(Path.Combine(folder, c.ColumnValue), Convert.ToBase64String(CType(values(i), Byte())))
                            ElseIf types(i) = "TEXT" Then
                                c.ColumnValue = Convert.ToBase64String(Encoding.UTF8.GetBytes(CStr(values(i))))
                            Else
                                c.ColumnValue = CStr(values(i))
                            End If
                        End If
                        row.addColumn(c)
                    Next
                    t.addRow(row)
                    t.Rowcount += 1
                Next
                ' an empty table carries its columns in one row that is not counted
                If t.Rowcount = 0 Then
                    Dim row As New TripConExportSerialisation.TripConTableRow()
                    For i As Integer = 0 To cols.Count - 1
                        row.addColumn(New TripConExportSerialisation.TripConTableColumn(CStr(cols(i)(1))) With {.ColumnType = types(i), .ColumnAutoincrement = CLng(cols(i)(5)) = 1 AndAlso types(i) = "INTEGER"})
                    Next
                    t.addRow(row)
                End If
                export.addTable(t)
            Next
        End Using
        Dim xml As Byte() = Nothing, gz As Byte() = Nothing
        TripConExportSerialisation.TripConDataSerializer.SerializeTripConDatabase(export, xml, gz)
        File.WriteAllBytes(Path.Combine(folder, "TripConData.xml.gz"), gz)
    End Sub

    <Fact>
    Public Sub DatabaseImportedFromAnExportFolder()
        ' the export: TripCon's database with one more trip (before the others) and a licence order's information
        Dim folder As String = Path.Combine(fx.Data.Folder, "export")
        Directory.CreateDirectory(folder)
        Dim copy As String = Path.Combine(fx.Data.Folder, "export.tcdb")
        File.Copy(TC.Database, copy, True)
        Dim db As New DatabaseConnectorBase(copy)
        db.Trips.Insert(New DV_Trip() With {.FromLocation = "Fehmarn", .FromDZ = fx.Data.From1.AddDays(-20), .ToLocation = "Burg", .ToDZ = fx.Data.From1.AddDays(-20).AddHours(3),
            .Ship = fx.Data.Trip1.Ship, .Skipper = fx.Data.Trip1.Skipper, .Territory = fx.Data.Trip1.Territory, .Status = eStatus.Manuell}, True)
        db.Commit()
        db.CloseConnection()
        WriteExport(copy, folder, New TripConExportSerialisation.TripConLizenseInformation() With {.Email = "skipper@example.org", .SerialNumbers = New List(Of String) From {"AAAAA-QQQQQ-QQQQQ"}})

        Dim offered As String = Nothing
        TC.Answer(Sub(f As Form)
                      ' the folder dialog
                      CType(f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = folder
                      f.DialogResult = DialogResult.OK
                  End Sub,
                  Sub(f As Form)
                      Dim licence As TripCon.frm_Lizenzverwaltung = CType(f, TripCon.frm_Lizenzverwaltung)
                      offered = licence.edt_EMail.Text & " " & String.Join(" ", licence.pnl_LicInf.GetItems().Values)
                      licence.btn_Close.PerformClick()
                  End Sub)
        TC.Click("btn_DBImport")
        Assert.Empty(TC.Unanswered)
        Assert.Equal("skipper@example.org AAAAA-QQQQQ-QQQQQ", offered)
        ' the licence check stays in force
        Assert.False(TripCon.m_Tools.lic.TCBasis)

        fx.Search(fx.Data.From1.AddDays(-21))
        Assert.Equal({"Fehmarn", "Eckernförde", "Kiel", "Laboe"}, TC.Run(Function() TC.Main.lv_FoundTrips.Items.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, DV_TripDetails).FromLocation).Reverse().ToArray()))
    End Sub

    <Fact>
    Public Sub AFailedDatabaseImportLeavesTheMainWindowSetUp()
        ' an export folder whose data file is damaged
        Dim folder As String = Path.Combine(fx.Data.Folder, "damaged export")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "TripConData.xml.gz"), "damaged")
        Assert.True(TC.Run(Function() TC.Main.tmr_GetNMEA.Enabled))
        TC.Answer(Sub(f As Form)
                      CType(f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = folder
                      f.DialogResult = DialogResult.OK
                  End Sub)
        TC.Click("btn_DBImport")
        Assert.Empty(TC.Unanswered)
        ' the window is set up again as before the import, its NMEA timer running
        Assert.True(TC.Run(Function() TC.Main.tmr_GetNMEA.Enabled))
    End Sub
#End Region

#Region "fuel report"
    <Fact>
    Public Sub FuelReportFromTheRefuelling()
        ' Each step acts a little later, from the dialog's own message loop (a dialog may fill its lists after it shows).
        Dim later = Function(act As Action(Of Form)) As Action(Of Form)
                        Return Sub(f As Form)
                                   Dim timer As New Timer With {.Interval = 300}
                                   AddHandler timer.Tick, Sub()
                                                          timer.Dispose()
                                                          act(f)
                                                      End Sub
                                   timer.Start()
                               End Sub
                    End Function
        TC.Answer(later(Sub(f As Form)
                            Dim ships As TripCon.frmSchiffe2 = CType(f, TripCon.frmSchiffe2)
                            ships.lst_Schiffe.SelectedItem = ships.lst_Schiffe.Items.Cast(Of DC_Ship).First(Function(s) s.ShipName = "Albatros")
                            ships.btn_Refueling.PerformClick()
                            ships.btn_Close.PerformClick()
                        End Sub),
                  later(Sub(f As Form)
                            Dim refuelling As TripCon.frm_Refueling = CType(f, TripCon.frm_Refueling)
                            refuelling.btn_CreateReport.PerformClick()
                            ' the refuelling stays open while the report is made
                            Dim sw As Stopwatch = Stopwatch.StartNew()
                            Do While Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "frm_CreateReport") AndAlso sw.Elapsed.TotalMinutes < 3
                                Application.DoEvents()
                                Threading.Thread.Sleep(50)
                            Loop
                            refuelling.btn_Close.PerformClick()
                        End Sub),
                  later(Sub(f As Form) CType(f, TripCon.frm_QuestRptFuelReport).btn_CreateBericht.PerformClick()))
        TC.Click("btn_EdtSchiffsdaten")
        ' FuelReport names its file as the crew report does
        Dim t As String = Pdf(WaitForReport(fx.Temp, "CrewReport_*.pdf")(0))
        Assert.Contains("Albatros", t)
        Assert.Empty(TC.Unanswered)
    End Sub
#End Region

#Region "crew report"
    <Fact>
    Public Sub CrewReportFromThePersons()
        TC.Answer(Sub(f As Form)
                      Dim p As TripCon.frmPersons = CType(f, TripCon.frmPersons)
                      p.lst_Ship.SelectedIndex = 0
                      p.lst_Skipper.SelectedIndex = 0
                      p.btn_CreateReport.PerformClick()
                      ' the persons stay open while the report is made
                      Dim sw As Stopwatch = Stopwatch.StartNew()
                      Do While Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "frm_CreateReport") AndAlso sw.Elapsed.TotalMinutes < 3
                          Application.DoEvents()
                          Threading.Thread.Sleep(50)
                      Loop
                      p.Close()
                  End Sub)
        TC.Click("btn_EdtPersons")
        Dim t As String = Pdf(WaitForReport(fx.Temp, "CrewReport_*.pdf")(0))
        Assert.Contains("Hansen", t)
        Assert.Empty(TC.Unanswered)
    End Sub

#End Region

End Class
