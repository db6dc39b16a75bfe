Imports System.Reflection
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>One TripCon start for the trip and log entry tests: a sailing ship with two sails and an engine and two persons are stored first, through 028's connectors as TripCon wraps them.</summary>
Public Class TripsAndLogFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Private ReadOnly LastPicturePath As String

    Public Sub New()
        TC.Start()
        LastPicturePath = TC.Run(Function() TripCon.m_Tools.LastPicturePath)
        TC.Run(Sub()
                   Dim ship As New DC_Ship With {.ShipName = "Albatros", .Number = "GER 1", .Active = eActive.Active, .TypeOfDrive = eAntriebsArt.Segelschiff}
                   ship.Engines.Add(New DV_ShipEngine With {.Active = eActive.Active, .Engine = TripCon.db.DK_Engine.GetListeEngine()(0)})
                   TripCon.db.DK_Ships.Insert(ship)
                   ' The first two sails of the catalogue: one with roller reefing, one without reefing.
                   For Each sail In TripCon.db.DK_Sails.GetListeSegel().Take(2)
                       TripCon.db.DK_ShipSails.Insert(New DV_ShipSail With {.ShipID = ship.ID, .Active = eActive.Active, .SailNameReduced = sail})
                   Next
                   For Each n As String In {"Anna", "Ben"}
                       TripCon.db.DK_Persons.Insert(New DC_Person With {.FirstName = n, .LastName = "Kaul", .Active = eActive.Active, .Birthday = New Date(1980, 1, 1)}, False)
                   Next
                   TripCon.db.Commit()
               End Sub)
    End Sub

    ''' <summary>
    ''' The picture folder TripCon keeps for its file dialogs is given back, and the tests' folder of pictures is
    ''' removed: Mono's file dialog, closed in a folder of pictures before it has made their thumbnails, waits for them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Run(Sub() TripCon.m_Tools.LastPicturePath = LastPicturePath)
        TC.Dispose()
        If IO.Directory.Exists(TripsAndLogTests.PictureFolder) Then IO.Directory.Delete(TripsAndLogTests.PictureFolder, True)
    End Sub
End Class

''' <summary>Issue 9: trips and log entries from TripCon's main window, through frmMain and the dialogs it opens.</summary>
<Collection("CommonAppData")>
Public Class TripsAndLogTests
    Implements IClassFixture(Of TripsAndLogFixture)

    Private ReadOnly TC As TripConHarness
    Private ReadOnly Live As TripconConsole.uc_Console
    Private ReadOnly View As TripconConsole.uc_Console

    Public Sub New(f As TripsAndLogFixture)
        TC = f.TC
        Live = TC.Find(Of TripconConsole.uc_Console)("clive")
        View = TC.Find(Of TripconConsole.uc_Console)("ViewConsole")
        TC.Seen.Clear()
        TC.Unanswered.Clear()
    End Sub

    <Fact>
    Public Sub StartsATripWithItsCrewAndEndsIt()
        EnsureClosed()
        StartTrip("Kiel", "Laboe")

        Dim id As Integer = OpenTrip()
        Dim trip As DV_Trip = TC.Run(Function() TripCon.db.DK_Trips.GetTrip(id))
        Assert.Equal("Kiel", trip.FromLocation)
        Assert.Equal("Albatros", trip.Ship.ShipName)
        Assert.Equal("Anna", trip.Skipper.FirstName)
        Assert.Equal(2, TC.Run(Function() TripCon.db.DK_Crew.GetListeCrew(trip.ID).Count))
        ' The main window is usable again once the start dialog is gone.
        Assert.True(TC.Run(Function() TC.Main.TripIsOpen AndAlso TC.Main.Enabled))
        Assert.Equal(2, TC.Run(Function() Live.lst_LivePersons.Items.Count))

        ' the crew during the trip
        TC.Answer(TripConHarness.Close(DialogResult.Cancel))
        TC.Run(Sub() Press(Live.btn_CrewButton))
        Assert.StartsWith("frm_CrewInfo", TC.Seen.Last())

        TC.Answer(TripConHarness.TripConclude("Heiligenhafen"))
        TC.Run(Sub() Press(Live.btn_TripButton))

        Assert.Equal(0, OpenTrip())
        Assert.False(TC.Run(Function() TC.Main.TripIsOpen))
        Assert.True(TC.Run(Function() TC.Main.Enabled))
        Assert.Equal("Heiligenhafen", TC.Run(Function() TripCon.db.DK_Trips.GetTrip(trip.ID).ToLocation))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub WritesALogEntryFromTheConsoleWithItsValuesAndPicture()
        EnsureOpen()
        Dim trip As Integer = OpenTrip()
        Dim before As Integer = Logs(trip).Count
        Dim jpg As String = Picture()

        ' the picture source menu: a picture file
        TC.Answer(PickFile(jpg))
        TC.Run(Sub() Live.gbx_Picture.ContextMenuStrip.Items(1).PerformClick())
        TC.Run(Sub()
                   Live.ILSpeed.Value = 5.5
                   Live.ILLatitude.Value = 54.3
                   Live.ILLongitude.Value = 10.15
                   Live.Comment = "Reff ins Gross"
                   Live.lst_Clouds.SelectedIndex = 1
                   ' the sail without reefing is set, the engine runs; the roller reefed sail has its bar
                   Dim antrieb As Control = Live.gbx_Antrieb.Controls.OfType(Of TripCon.Classes.LSSegel)().Single()
                   Assert.Single(antrieb.Controls.OfType(Of OBLEVIO.fbProgressBar)())
                   Dim combos As List(Of ComboBox) = antrieb.Controls.OfType(Of ComboBox)().ToList()
                   combos(0).SelectedIndex = 0
                   combos(1).SelectedIndex = 1
                   Live.lst_LivePersons.SelectedIndex = 1
                   Press(Live.btn_LiveWriteLogentry)
               End Sub)

        Dim l As DV_Log = Logs(trip).Last()
        Assert.Equal(before + 1, Logs(trip).Count)
        Assert.Equal(5.5, l.GroundSpeed.Value)
        Assert.Equal(54.3, l.Position.Latitude)
        Assert.Equal("Ben", l.LogWriter.FirstName)
        Assert.True(l.Clouds.ID > 0)
        TC.Run(Sub()
                   Assert.Equal("Reff ins Gross", TripCon.db.DK_Comment.GetComment(l.ID).Comment)
                   Assert.Equal({0, 100}, TripCon.db.DK_SetSails.GetListeSails(l.ID).Select(Function(s) s.SailPosPercent).OrderBy(Function(p) p).ToArray())
                   Assert.Equal(eMotorStatus.Motor, TripCon.db.DK_EngineState.GetListeEngines(l.ID).Single().Power)
                   Assert.Single(TripCon.db.DK_BinDat.GetListePictures(l.ID))
               End Sub)
        Tab("tab_Eintragungen")
        Assert.Equal(before + 1, TC.Run(Function() View.Logentries.Count))
        Tab("tab_Console")

        ' Ctrl+S writes another entry; a second one inside the event dead time is ignored.
        CtrlS()
        CtrlS()
        Assert.Equal(before + 2, Logs(trip).Count)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub BrowsesEditsAndDeletesEntriesInTheEntriesTab()
        EnsureOpen()
        Dim trip As Integer = OpenTrip()
        For Each c As String In {"eins", "zwei", "drei"}
            TC.Run(Sub()
                       Live.Comment = c
                       Press(Live.btn_LiveWriteLogentry)
                   End Sub)
        Next
        Dim count As Integer = Logs(trip).Count
        Tab("tab_Eintragungen")
        TC.Run(Sub()
                   Assert.Equal(count, View.Logentries.Count)
                   Press(View.btnFirst)
                   Assert.Equal(0, View.LogentryIndex)
                   Press(View.btnNext)
                   Assert.Equal(1, View.LogentryIndex)
                   Press(View.btnLast)
                   Assert.Equal(count - 1, View.LogentryIndex)
                   Press(View.btnPrev)
                   Assert.Equal(count - 2, View.LogentryIndex)
                   Press(View.btnLast)
                   ' the view menus of the units: each checks the one chosen
                   For Each g As Control In {View.gbx_Speed, View.gbx_Wind, View.gbx_Wassertiefe, View.gbx_Course}
                       Dim last As ToolStripMenuItem = g.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem)().Last()
                       last.PerformClick()
                       Assert.True(last.Checked, g.Name)
                   Next
               End Sub)

        ' edit the last entry
        TC.Answer(Sub(f As Form)
                      Dim con As TripconConsole.uc_Console = CType(f.Controls.Find("console", True)(0), TripconConsole.uc_Console)
                      con.Comment = "drei, berichtigt"
                      Press(con.btn_EditWriteLogentry)
                      If f.Visible Then f.Close()
                  End Sub)
        TC.Run(Sub() Press(View.btn_EditLogEntry))
        Assert.StartsWith("frm_LogNachtrag", TC.Seen.Last())
        Assert.Empty(TC.Unanswered)
        Dim ids As List(Of Integer) = Logs(trip).Select(Function(l) l.ID).ToList()
        Assert.Contains("drei, berichtigt", TC.Run(Function() ids.Select(Function(i) TripCon.db.DK_Comment.GetComment(i).Comment).ToList()))

        ' the crew of the entry, in view style
        TC.Answer(TripConHarness.Close(DialogResult.Cancel))
        TC.Run(Sub() Press(View.btn_CrewButton))
        Assert.StartsWith("frm_CrewInfo", TC.Seen.Last())

        ' delete it
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub() Press(View.btn_DeleteLogEntry))
        Assert.Equal(count - 1, Logs(trip).Count)
        Assert.Equal(count - 1, TC.Run(Function() View.Logentries.Count))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub BrowsesThePicturesOfAnEntryInTheEntriesTab()
        EnsureOpen()
        Dim jpg As String = Picture()
        ' an entry with a picture from a file, edited: a second picture added (frm_AddImage), which becomes its picture
        TC.Answer(PickFile(jpg))
        TC.Run(Sub()
                   Live.Comment = "ohne Bild"
                   Press(Live.btn_LiveWriteLogentry)
                   Live.gbx_Picture.ContextMenuStrip.Items(1).PerformClick()
                   Live.Comment = "zwei Bilder"
                   Press(Live.btn_LiveWriteLogentry)
               End Sub)
        Tab("tab_Eintragungen")
        TC.Answer(Sub(f As Form)
                      Dim con As TripconConsole.uc_Console = CType(f, TripCon.frm_LogNachtrag).console
                      con.gbx_ViewPicture.ContextMenuStrip.Items(0).PerformClick()
                      Assert.Equal(2, con.LogentryImageCount)
                      Press(con.btn_EditWriteLogentry)
                      If f.Visible Then f.Close()
                  End Sub,
                  Sub(f As Form)
                      Dim a As TripCon.frm_AddImage = CType(f, TripCon.frm_AddImage)
                      a.Uc_AddFoto1.rb_PicFromFile.Checked = True
                      a.Uc_AddFoto1.btn_AddPicture.PerformClick()
                      a.btn_AddImage.PerformClick()
                  End Sub,
                  PickFile(Picture(16)))
        TC.Run(Sub()
                   If View.btnLast.Enabled Then Press(View.btnLast)
                   Press(View.btn_EditLogEntry)
               End Sub)
        Assert.True(TC.Unanswered.Count = 0, String.Join(vbLf, TC.Unanswered))
        TC.Run(Sub()
                   If View.btnLast.Enabled Then Press(View.btnLast)
                   ' the entry's picture first
                   Assert.Equal(2, View.LogentryImageCount)
                   Assert.Equal(0, View.LogentryImageIndex)
                   Assert.Equal(16, View.pic_ViewPic.Image.Width)
                   Assert.False(View.btn_PrevPic.Enabled)
                   Press(View.btn_NextPic)
                   Assert.Equal(1, View.LogentryImageIndex)
                   Assert.Equal(8, View.pic_ViewPic.Image.Width)
                   Assert.False(View.btn_NextPic.Enabled)
                   Press(View.btn_PrevPic)
                   Assert.Equal(16, View.pic_ViewPic.Image.Width)
                   ' an entry without pictures shows none
                   Press(View.btnPrev)
                   Assert.Equal(0, View.LogentryImageCount)
                   Assert.Null(View.pic_ViewPic.Image)
               End Sub)
        Tab("tab_Console")
    End Sub

    <Fact>
    Public Sub AddsAPastTripFindsItByPeriodAndDeletesIt()
        EnsureClosed()
        Dim day As Date = Date.Today.AddDays(-3)
        TC.Answer(Sub(f As Form)
                      Dim t As TripCon.frm_TripViewAddEdit = CType(f, TripCon.frm_TripViewAddEdit)
                      t.edt_Startort.Text = "Eckernförde"
                      t.edt_Zielort.Text = "Schleimünde"
                      t.dtp_StartDate.Value = day : t.dtp_StartTime.Value = day.AddHours(9)
                      t.dtp_ZielDate.Value = day : t.dtp_ZielTime.Value = day.AddHours(15)
                      Dim radios As List(Of RadioButton) = TripCon.SharedVar.JobInfo.Controls.OfType(Of RadioButton)().ToList()
                      radios(0).PerformClick()
                      radios(1).PerformClick()
                      t.btn_SaveTrip.PerformClick()
                      t.Close()
                  End Sub)
        Tab("tab_Auswertung")
        TC.Run(Sub() TC.Main.it_AddTrip.PerformClick())

        ' search by period
        Dim trips As ListView = TC.Find(Of ListView)("lv_FoundTrips")
        Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
        TC.Run(Sub()
                   TC.Find(Of DateTimePicker)("dtp_From").Value = day.AddDays(-1)
                   TC.Find(Of DateTimePicker)("dtp_To").Value = day.AddDays(1)
                   Press(TC.Find(Of Button)("btn_SearchTrips"))
               End Sub)
        Dim found As ListViewItem = TC.Run(Function() trips.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, DV_TripDetails).FromLocation = "Eckernförde"))
        Dim trip As Integer = CType(found.Tag, DV_TripDetails).ID
        TC.Run(Sub()
                   trips.SelectedItems.Clear()
                   found.Selected = True
               End Sub)
        ' the trip's own first entry is there
        Assert.Equal(1, TC.Run(Function() entries.Items.Count))

        ' without a chosen entry, a trip that has entries gets no entry without a model
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub()
                   entries.SelectedItems.Clear()
                   TC.Main.it_AddLogAfter.PerformClick()
               End Sub)
        Assert.Equal("DialogBox | frmMain 0138", TC.Seen.Last())

        ' view the trip
        TC.Answer(TripConHarness.Close(DialogResult.Cancel))
        TC.Run(Sub() TC.Main.it_ViewEditTrip.PerformClick())
        Assert.StartsWith("frm_TripViewAddEdit", TC.Seen.Last())

        ' delete it with the Delete key
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub()
                   trips.Focus()
                   KeyDown(Keys.Delete)
               End Sub)
        Assert.DoesNotContain(TC.Run(Function() trips.Items.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, DV_TripDetails).ID).ToList()), Function(id) id = trip)
        Assert.Equal(0, TC.Run(Function() CInt(TripCon.db.DK_Trips.GetTrip(trip).Active)))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub AddsEntriesAfterAndBeforeAnotherInAPastTrip()
        ' On a machine in TripCon's zone (W. Europe), where local time isn't UTC.
        InBerlin(Sub()
                     EnsureClosed()
                     Dim day As Date = Date.Today.AddDays(-5)
                     Dim trip As Integer = PastTrip(day, "Maasholm", "Kappeln")
                     Dim t As DV_Trip = TC.Run(Function() TripCon.db.DK_Trips.GetTrip(trip))
                     Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")

                     ' after the trip's first entry: the new one lies in the middle of the free time
                     LateEntry(Sub()
                                   entries.Items(0).Selected = True
                                   TC.Main.it_AddLogAfter.PerformClick()
                               End Sub, "danach")
                     Dim after As DV_Log = Logs(trip).Last()
                     Assert.Equal(2, Logs(trip).Count)
                     Dim middle As Date = t.FromDZ.AddSeconds(1).AddTicks((t.ToDZ - t.FromDZ.AddSeconds(1)).Ticks \ 2)
                     Assert.Equal(middle.ToUniversalTime(), after.TripDZ.ToUniversalTime(), TimeSpan.FromSeconds(1))
                     ' the entry list shows it, chosen
                     Assert.Equal(after.ID, TC.Run(Function() CType(entries.SelectedItems.Cast(Of ListViewItem).Single().Tag, DC_LogDetails).ID))

                     ' before the newer one, after the first
                     LateEntry(Sub()
                                   entries.SelectedItems.Clear()
                                   entries.Items(0).Selected = True
                                   TC.Main.it_AddLogPrev.PerformClick()
                               End Sub, "davor")
                     Dim l As List(Of DV_Log) = Logs(trip)
                     Assert.Equal(3, l.Count)
                     Assert.Equal(after.ID, l(2).ID)
                     Assert.Equal("davor", TC.Run(Function() TripCon.db.DK_Comment.GetComment(l(1).ID).Comment))
                     Assert.Equal(3, TC.Run(Function() entries.Items.Count))
                     Assert.Empty(TC.Unanswered)
                 End Sub)
    End Sub

    <Fact>
    Public Sub WritesAnEntryIntoATripWithoutEntriesAndDeletesItFromTheMenu()
        EnsureClosed()
        ' a trip with no entries yet, as an import leaves it
        Dim day As Date = Date.Today.AddDays(-7)
        TC.Run(Sub()
                   Dim trip As New DV_Trip With {.Ship = TripCon.db.DK_Ships.GetListeShips().First(), .Skipper = TripCon.db.DK_Persons.GetListePersons(eActive.Active).First(),
                       .Status = eStatus.Manuell, .Territory = TripCon.db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Seerevier)(0),
                       .FromLocation = "Damp", .ToLocation = "Olpenitz", .FromDZ = day.AddHours(8).ToUniversalTime(), .ToDZ = day.AddHours(12).ToUniversalTime()}
                   TripCon.db.DK_Trips.Insert(trip)
                   TripCon.db.Commit()
               End Sub)
        Dim id As Integer = SearchTrip(day, "Damp")
        Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
        Assert.Equal(0, TC.Run(Function() entries.Items.Count))

        ' no entry chosen: the entry without a model, a routine entry
        LateEntry(Sub() TC.Main.it_AddLogAfter.PerformClick(), "ohne Vorgabe", True)
        Dim l As DV_Log = Logs(id).Single()
        Assert.Equal("ohne Vorgabe", TC.Run(Function() TripCon.db.DK_Comment.GetComment(l.ID).Comment))
        Assert.Equal(1, TC.Run(Function() entries.Items.Count))

        ' deleted from the evaluation tab's entry menu after its question
        TC.Seen.Clear()
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub()
                   entries.Items(0).Selected = True
                   TC.Main.it_DeleteLog.PerformClick()
               End Sub)
        Assert.Empty(Logs(id))
        Assert.Equal(0, TC.Run(Function() entries.Items.Count))
        Assert.Single(TC.Seen)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub AddsAPastTripWithNewCrewAndPhotoAndEditsItWithItsWeather()
        EnsureClosed()
        Dim day As Date = Date.Today.AddDays(-9)
        Dim jpg As String = Picture()
        ' a weather report stored during the trip
        TC.Run(Sub()
                   TripCon.db.DK_Weather.Insert(New DC_Weather With {.ValueType = eWeatherValueType.Nachricht, .ValueTxt = "Nordwest 5", .Filename = "wetter.txt",
                                                .ReportDZ = day.AddHours(11).ToUniversalTime(), .CreateDZ = Date.UtcNow, .Active = eActive.Active, .Comment = ""})
                   TripCon.db.Commit()
               End Sub)

        ' Added with a person new to the crew (frmPersons from the crew panel, skipper) and its photo from a file.
        Dim trip As Integer = PastTrip(day, "Schleswig", "Kappeln", Sub(t)
                                                                       TripCon.SharedVar.JobInfo.btn_AddPerson.PerformClick()
                                                                       t.btn_EtappenFoto.PerformClick()
                                                                   End Sub, 4,
            {Sub(f As Form)
                 CType(f, TripCon.frmPersons).btn_AddPerson.PerformClick()
                 f.Close()
             End Sub,
             Sub(f As Form)
                 Dim a As TripCon.frm_AddPerson = CType(f, TripCon.frm_AddPerson)
                 a.edt_FirstName.Text = "Carl"
                 a.edt_LastName.Text = "Kaul"
                 a.btn_Save.PerformClick()
             End Sub,
             Sub(f As Form)
                 Dim p As TripCon.frm_AddPicture = CType(f, TripCon.frm_AddPicture)
                 p.Uc_AddFoto1.rb_PicFromFile.Checked = True
                 p.Uc_AddFoto1.btn_AddPicture.PerformClick()
                 p.btn_Save.PerformClick()
             End Sub,
             PickFile(jpg)})
        TC.Run(Sub()
                   Assert.Equal("Carl", TripCon.db.DK_Trips.GetTrip(trip).Skipper.FirstName)
                   Assert.Contains(TripCon.db.DK_Crew.GetListeCrew(trip), Function(c) c.Person.FirstName = "Carl")
                   Assert.True(TripCon.db.DK_BinDat.GetTripPicture(trip).ID > 0)
               End Sub)
        Assert.Empty(TC.Unanswered)

        ' viewed, switched to editing: the weather report is shown and deleted, the destination changed
        TC.Answer(Sub(f As Form)
                      Dim t As TripCon.frm_TripViewAddEdit = CType(f, TripCon.frm_TripViewAddEdit)
                      Assert.False(t.btn_SaveTrip.Visible)
                      t.btn_EditTrip.PerformClick()
                      t.edt_Zielort.Text = "Arnis"
                      t.btn_ViewWetter.PerformClick()
                      Assert.False(t.btn_ViewWetter.Enabled)
                      t.btn_SaveTrip.PerformClick()
                  End Sub,
                  Sub(f As Form)
                      Dim w As TripCon.frm_ViewWetter = CType(f, TripCon.frm_ViewWetter)
                      Assert.Equal("Nordwest 5", w.edt_WEPreview.Text)
                      w.btn_WEDelete.PerformClick()
                      w.btn_Close.PerformClick()
                  End Sub,
                  TripConHarness.Result(1))
        TC.Run(Sub() TC.Main.it_ViewEditTrip.PerformClick())
        Assert.Empty(TC.Unanswered)
        TC.Run(Sub()
                   Dim t As DV_Trip = TripCon.db.DK_Trips.GetTrip(trip)
                   Assert.Equal("Arnis", t.ToLocation)
                   Assert.Empty(TripCon.db.DK_Weather.GetListeWeather(t.FromDZ, t.ToDZ))
                   Assert.True(TripCon.db.DK_BinDat.GetTripPicture(trip).ID > 0)
                   Assert.True(TC.Main.Enabled)
               End Sub)
        Assert.Equal("Arnis", TC.Run(Function() CType(TC.Find(Of ListView)("lv_FoundTrips").SelectedItems(0).Tag, DV_TripDetails).ToLocation))
    End Sub

    <Fact>
    Public Sub StartsATripWithAutologWhereTheLicenceAllowsIt()
        EnsureClosed()
        ' unlicensed: the start dialog's choice leaves autolog off
        StartTrip("Kiel", "Strande", Sub(s) s.chk_Autolog.Checked = True)
        Assert.False(TC.Run(Function() TC.Main.chk_AutoLog.Checked))
        EnsureClosed()
        Licensed(Sub()
                     ' a trigger is set on the autolog tab, then the leg starts with autolog
                     TC.Run(Sub() TC.Main.chk_ALRemoteFoto.Checked = True)
                     Try
                         StartTrip("Kiel", "Strande", Sub(s)
                                                          Assert.False(s.chk_Autolog.Checked)
                                                          s.chk_Autolog.Checked = True
                                                      End Sub)
                         Assert.True(TC.Run(Function() TC.Main.chk_AutoLog.Checked))
                         Assert.Equal(1, TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.Autolog).I))
                     Finally
                         TC.Run(Sub()
                                    TC.Main.chk_AutoLog.Checked = False
                                    TC.Main.chk_ALRemoteFoto.Checked = False
                                End Sub)
                         EnsureClosed()
                     End Try
                 End Sub)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub RefusesASecondTripAndActionsThatNeedAClosedTrip()
        EnsureOpen()
        Dim trips As Integer = TC.Run(Function() TC.Find(Of ListView)("lv_FoundTrips").Items.Count)
        TC.Seen.Clear()
        TC.Answer(TripConHarness.Result(1), TripConHarness.Result(1))
        TC.Run(Sub() TC.Main.it_AddTrip.PerformClick())
        Tab("tab_Configuration")
        Assert.False(TC.Run(Function() TC.Main.btn_DBCreateInitial.Enabled OrElse TC.Main.btn_DBCreateStamm.Enabled))
        TC.Run(Sub() Press(TC.Main.btn_RestoreFromBackup))
        Assert.Equal({"DialogBox | Dialog TripOpenEdit", "DialogBox | CloseTripBeforeAction"}, TC.Seen.Select(Function(s) s.Replace("_", " ")).ToArray())
        Assert.True(TC.Run(Function() TC.Main.TripIsOpen))
        Assert.Equal(trips, TC.Run(Function() TC.Find(Of ListView)("lv_FoundTrips").Items.Count))
    End Sub

#Region "issue 22"
    <Fact>
    Public Sub DigitsTypedOnTheConsoleStayInTheField()
        EnsureOpen()
        TC.Run(Sub()
                   Dim f As Control = Live.ILWassertiefe
                   f.Focus()
                   ' a typed key as the message loop hands it on: the form's mnemonics first, then the field
                   For Each c As Char In "7"
                       Dim m As Message = Message.Create(f.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)
                       If f.PreProcessControlMessage(m) <> PreProcessControlState.MessageProcessed Then
                           GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {m})
                       End If
                   Next
                   Raise(f, "OnLeave", EventArgs.Empty)
                   Assert.Equal(7.0, Live.ILWassertiefe.Value.Value)
                   Live.ILWassertiefe.Value = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEditedEntryKeepsItsDepth()
        EnsureOpen()
        Dim trip As Integer = OpenTrip()
        TC.Run(Sub()
                   Live.ILWassertiefe.Value = 10.2
                   Press(Live.btn_LiveWriteLogentry)
                   Live.ILWassertiefe.Value = Nothing
               End Sub)
        Dim count As Integer = Logs(trip).Count
        Tab("tab_Eintragungen")
        TC.Answer(Sub(f As Form)
                      Dim con As TripconConsole.uc_Console = CType(f, TripCon.frm_LogNachtrag).console
                      con.ILLufttemperatur.Value = 21
                      Press(con.btn_EditWriteLogentry)
                      If f.Visible Then f.Close()
                  End Sub)
        TC.Run(Sub()
                   If View.btnLast.Enabled Then Press(View.btnLast)
                   Press(View.btn_EditLogEntry)
               End Sub)
        Tab("tab_Console")
        ' the edited entry is stored anew in its place
        Assert.Equal(count, Logs(trip).Count)
        Dim l As DV_Log = Logs(trip).Last()
        Assert.Equal(21.0, l.AirTemp.Value)
        Assert.Equal(10.2, l.DepthBelowSurface.Value, 6)
    End Sub

    <Fact>
    Public Sub TheEntriesTabShowsTheStoredDistance()
        EnsureOpen()
        Dim trip As Integer = OpenTrip()
        Dim unit As eLabelID = TC.Run(Function() TripCon.m_Tools.UnitDistance)
        ' a trip log past 100 with a tenth, as the console takes it
        Dim typed As Double = TC.Run(Function() Live.ILTriplog.MinValue + 112.5)
        TC.Run(Sub()
                   Live.ILTriplog.Value = typed
                   Press(Live.btn_LiveWriteLogentry)
               End Sub)
        Dim stored As Double = Logs(trip).Last().TripLog.Value
        Assert.Equal(typed, stored, 6)
        Tab("tab_Eintragungen")
        Assert.Equal(eLabelID.nm, unit)
        Assert.Equal(stored, TC.Run(Function()
                                        If View.btnLast.Enabled Then Press(View.btnLast)
                                        Return View.ILTriplog.Value.Value
                                    End Function), 6)
        Tab("tab_Console")
    End Sub

    <Fact>
    Public Sub WritesAnEntryWithApparentWindAndNoCourse()
        EnsureOpen()
        Dim trip As Integer = OpenTrip()
        Dim before As Integer = Logs(trip).Count
        ' the wind menu set to apparent wind: speed and apparent wind typed in, no course
        TC.Run(Sub() TC.Main.it_WindSchein_Click(Nothing, EventArgs.Empty))
        Try
            TC.Run(Sub()
                       Live.fbKompassCourse.Angle = Nothing
                       Live.ILSpeed.Value = 5.5
                       Live.ILWindspeed.Value = 12
                       Live.fbKompassWind.Angle = 40
                       Press(Live.btn_LiveWriteLogentry)
                   End Sub)
        Finally
            TC.Run(Sub() TC.Main.GetType().GetMethod("it_WindWahr_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(TC.Main, {Nothing, EventArgs.Empty}))
        End Try
        Assert.Equal(before + 1, Logs(trip).Count)
        Assert.Equal(12, Logs(trip).Last().ApparentWind.Speed)
    End Sub

    <Fact>
    Public Sub EndingATripOffersNoEndHoursForAnEngineThatDidNotRun()
        EnsureClosed()
        ' a trip of a ship with two engines, the first of which ran from 08:00 to 10:00, the second not at all
        Dim t0 As New Date(2020, 5, 1, 8, 0, 0, DateTimeKind.Utc)
        Dim engines As List(Of DC_Engine) = TC.Run(Function() TripCon.db.DK_Engine.GetListeEngine().Take(2).ToList())
        Dim trip As New DV_Trip
        TC.Run(Sub()
                   Dim ship As New DC_Ship With {.ShipName = "Zwilling", .Number = "GER 2", .Active = eActive.Active, .TypeOfDrive = eAntriebsArt.Motorschiff}
                   For Each e As DC_Engine In engines
                       ship.Engines.Add(New DV_ShipEngine With {.Active = eActive.Active, .Engine = e})
                   Next
                   TripCon.db.DK_Ships.Insert(ship)
                   trip = New DV_Trip With {.Ship = ship, .Skipper = TripCon.db.DK_Persons.GetListePersons(eActive.Active).First(),
                       .Status = eStatus.Manuell, .Territory = TripCon.db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Seerevier)(0),
                       .FromLocation = "Kiel", .ToLocation = "Laboe", .FromDZ = t0, .ToDZ = t0}
                   For Each e As DC_Engine In engines
                       trip.HoursOfMotoring.Add(New DC_HoursOfMotoring With {.Engine = e, .HoursOfMotoring = e.MotorHours, .CreateDZ = t0})
                   Next
                   TripCon.db.DK_Trips.Insert(trip)
                   For Each run As KeyValuePair(Of Date, eMotorStatus) In {New KeyValuePair(Of Date, eMotorStatus)(t0, eMotorStatus.Start), New KeyValuePair(Of Date, eMotorStatus)(t0.AddHours(2), eMotorStatus.Aus)}
                       TripCon.db.DK_Log.Insert(New DV_Log With {.Trip = trip, .TripDZ = run.Key, .LogWriter = trip.Skipper,
                           .EngineState = New List(Of DC_EngineState) From {New DC_EngineState With {.Engine = engines(0), .Power = run.Value}}})
                   Next
                   TripCon.db.Commit()
               End Sub)

        ' the end dialog of that trip as the open one
        Dim shown As List(Of DC_Engine) = TC.Run(Function()
                                                     Dim open As DV_Config = TripCon.db.DK_Config.GetConfig(TConfig.OpenTrip)
                                                     open.I = trip.ID
                                                     TripCon.db.DK_Config.Update(open)
                                                     Try
                                                         Using f As New TripCon.frm_TripConclude
                                                             f.Show()
                                                             Return f.pnl_Tanks.Controls.OfType(Of TripCon.Classes.LSTankVol)().Single().GetMotorstunden()
                                                         End Using
                                                     Finally
                                                         open.I = 0
                                                         TripCon.db.DK_Config.Update(open)
                                                         TripCon.db.DK_Trips.Delete(trip.ID)
                                                         TripCon.db.Commit()
                                                     End Try
                                                 End Function)
        Assert.Equal({engines(0).MotorHours + 2D, engines(1).MotorHours}, engines.Select(Function(e) shown.Single(Function(s) s.ID = e.ID).MotorHours).ToArray())
    End Sub
#End Region

#Region "steps"
    Private Function OpenTrip() As Integer
        Return TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.OpenTrip).I)
    End Function

    Private Function Logs(trip As Integer) As List(Of DV_Log)
        Return TC.Run(Function() TripCon.db.DK_Log.GetListeLog(trip).OrderBy(Function(l) l.TripDZ).ToList())
    End Function

    ''' <summary>The console's trip button, answering frm_TripStart: places, the first person skipper, the second helmsman.</summary>
    Private Sub StartTrip(From As String, [To] As String, Optional More As Action(Of TripCon.frm_TripStart) = Nothing)
        Tab("tab_Console")
        TC.Answer(TripConHarness.TripStart(From, [To], More))
        TC.Run(Sub() Press(Live.btn_TripButton))
    End Sub

    ''' <summary>A past trip added from the evaluation tab's menu (frm_TripViewAddEdit), found by its day and selected; its ID.</summary>
    Private Function PastTrip(Day As Date, From As String, [To] As String, Optional More As Action(Of TripCon.frm_TripViewAddEdit) = Nothing, Optional Skipper As Integer = 0, Optional Inner As Action(Of Form)() = Nothing) As Integer
        TC.Answer(Sub(f As Form)
                      Dim t As TripCon.frm_TripViewAddEdit = CType(f, TripCon.frm_TripViewAddEdit)
                      t.edt_Startort.Text = From
                      t.edt_Zielort.Text = [To]
                      t.dtp_StartDate.Value = Day : t.dtp_StartTime.Value = Day.AddHours(9)
                      t.dtp_ZielDate.Value = Day : t.dtp_ZielTime.Value = Day.AddHours(15)
                      If More IsNot Nothing Then More(t)
                      Dim radios As List(Of RadioButton) = TripCon.SharedVar.JobInfo.Controls.OfType(Of RadioButton)().ToList()
                      radios(Skipper).PerformClick()
                      radios(1).PerformClick()
                      t.btn_SaveTrip.PerformClick()
                      t.Close()
                  End Sub)
        ' the dialogs that More opens
        If Inner IsNot Nothing Then TC.Answer(Inner)
        Tab("tab_Auswertung")
        TC.Run(Sub() TC.Main.it_AddTrip.PerformClick())
        Return SearchTrip(Day, From)
    End Function

    ''' <summary>The trips of the days around the given one searched in the evaluation tab, the one from the place selected; its ID.</summary>
    Private Function SearchTrip(Day As Date, From As String) As Integer
        Tab("tab_Auswertung")
        Dim trips As ListView = TC.Find(Of ListView)("lv_FoundTrips")
        Return TC.Run(Function()
                          TC.Find(Of DateTimePicker)("dtp_From").Value = Day.AddDays(-1)
                          TC.Find(Of DateTimePicker)("dtp_To").Value = Day.AddDays(1)
                          Press(TC.Find(Of Button)("btn_SearchTrips"))
                          Dim found As ListViewItem = trips.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, DV_TripDetails).FromLocation = From)
                          trips.SelectedItems.Clear()
                          found.Selected = True
                          Return CType(found.Tag, DV_TripDetails).ID
                      End Function)
    End Function

    ''' <summary>
    ''' A late entry: the menu action opens frm_LogNachtrag (not modal), its comment is typed (and the routine
    ''' event chosen) and it is saved with its save button, which closes it.
    ''' </summary>
    Private Sub LateEntry(Open As Action, Comment As String, Optional Routine As Boolean = False)
        TC.Run(Sub()
                   Open()
                   Dim n As TripCon.frm_LogNachtrag = Application.OpenForms.OfType(Of TripCon.frm_LogNachtrag)().Single()
                   Application.DoEvents()
                   n.console.Comment = Comment
                   If Routine Then n.console.lst_Logevent.SelectedItem = TripCon.m_main1.GetRoutineeintrag(n.console.lstLogevents)
                   Press(n.console.btn_EditWriteLogentry)
                   Assert.False(n.Visible, "the late entry was not saved")
               End Sub)
    End Sub

    ''' <summary>Runs the steps with the process's local time zone W. Europe (Europe/Berlin).</summary>
    Private Shared Sub InBerlin(Steps As Action)
        Dim old As String = Environment.GetEnvironmentVariable("TZ")
        Environment.SetEnvironmentVariable("TZ", "Europe/Berlin")
        TimeZoneInfo.ClearCachedData()
        Try
            Steps()
        Finally
            Environment.SetEnvironmentVariable("TZ", old)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub


    Private Sub EnsureOpen()
        If Not TC.Run(Function() TC.Main.TripIsOpen) Then StartTrip("Kiel", "Laboe")
        Tab("tab_Console")
    End Sub

    Private Sub EnsureClosed()
        If Not TC.Run(Function() TC.Main.TripIsOpen) Then Return
        Tab("tab_Console")
        TC.Answer(TripConHarness.TripConclude("Laboe"))
        TC.Run(Sub() Press(Live.btn_TripButton))
        TC.Seen.Clear()
    End Sub

    Private Sub Tab(Name As String)
        TC.Run(Sub() TC.Find(Of TabControl)("TabControl1").SelectedTab = TC.Find(Of TabPage)(Name))
    End Sub

    Private Sub CtrlS()
        TC.Run(Sub() KeyDown(Keys.Control Or Keys.S))
    End Sub

    ''' <summary>A key pressed in frmMain (it previews its keys).</summary>
    Private Sub KeyDown(k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(TC.Main, {New KeyEventArgs(k)})
    End Sub

    Friend Shared ReadOnly PictureFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "TripsAndLogTests")

    ''' <summary>A small picture file.</summary>
    Private Shared Function Picture(Optional Size As Integer = 8) As String
        ' in a folder of its own: the file dialog lists it
        IO.Directory.CreateDirectory(PictureFolder)
        Dim jpg As String = IO.Path.Combine(PictureFolder, "bild" & Size & ".jpg")
        Using b As New Drawing.Bitmap(Size, Size)
            b.Save(jpg, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return jpg
    End Function

    ''' <summary>Mono's open file dialog: the file name typed into its box, then its Open button.</summary>
    Private Shared Function PickFile(Name As String) As Action(Of Form)
        Return Sub(f As Form)
                   Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                   Dim dialog As FileDialog = CType(f.GetType().GetField("owner", flags).GetValue(f), FileDialog)
                   ' Mono's dialog makes thumbnails of the folder's pictures on a thread that waits for this one;
                   ' closed meanwhile, the dialog waits for that thread: it is told to stop and let finish first.
                   Dim view As Object = GetType(FileDialog).GetField("mwfFileView", flags).GetValue(dialog)
                   Dim creator As Object = view.GetType().GetField("thumbCreator", flags).GetValue(view)
                   If creator IsNot Nothing Then creator.GetType().GetField("stopped", flags).SetValue(creator, True)
                   For i As Integer = 1 To 20
                       Application.DoEvents()
                       Threading.Thread.Sleep(25)
                   Next
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = Name
                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
               End Sub
    End Function
#End Region

#Region "issue 21: names compared with stored values"
    <Fact>
    Public Sub StoresTheHelmsmansJobAtTripStart()
        EnsureClosed()
        ' licensed, so that the leg's first entry (with autolog) is written, and with it the crew's jobs
        Licensed(Sub()
                     StartTrip("Kiel", "Damp")
                     Dim trip As Integer = OpenTrip()
                     TC.Run(Sub()
                                Dim ben As DV_Crew = TripCon.db.DK_Crew.GetListeCrew(trip).Single(Function(c) c.Person.FirstName = "Ben")
                                Assert.Equal(eLabelID.Label_Job_Steuermann, ben.Job.Last().Job.LabelID)
                            End Sub)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LateAndEditedEntriesKeepTheirSails()
        EnsureClosed()
        Dim day As Date = Date.Today.AddDays(-11)
        Dim trip As Integer = PastTrip(day, "Arnis", "Maasholm")
        Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
        ' the first entry shows no drive; one after the late entry that follows it gets the ship's sails,
        ' the roller reefed one and the one without reefing
        For Each c As String In {"eins", "zwei"}
            LateEntry(Sub()
                          entries.SelectedItems.Clear()
                          entries.Items(0).Selected = True
                          TC.Main.it_AddLogAfter.PerformClick()
                      End Sub, c)
        Next
        Dim late As Integer = Logs(trip).Last().ID
        Assert.Equal(2, TC.Run(Function() TripCon.db.DK_SetSails.GetListeSails(late).Count))
        ' that entry, chosen, viewed and edited
        TC.Answer(Sub(f As Form)
                      Press(CType(f, TripCon.frm_LogNachtrag).console.btn_EditWriteLogentry)
                      If f.Visible Then f.Close()
                  End Sub)
        TC.Run(Sub()
                   TC.Main.it_ViewLog.PerformClick()
                   Press(View.btn_EditLogEntry)
               End Sub)
        Dim edited As Integer = Logs(trip).Last().ID
        Assert.NotEqual(late, edited)
        Assert.Equal(2, TC.Run(Function() TripCon.db.DK_SetSails.GetListeSails(edited).Count))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub WritesTheJobsOfADutyChangeFromTheConsole()
        EnsureClosed()
        StartTrip("Kiel", "Schilksee")
        Dim trip As Integer = OpenTrip()
        ' two duty changes: in the crew dialog Anna takes the helm, then Ben (each member's jobs are kept one after another)
        For Each helm As Tuple(Of Integer, String) In {Tuple.Create(1, "Anna"), Tuple.Create(3, "Ben")}
            TC.Answer(Sub(f As Form)
                          TripCon.SharedVar.JobInfo.Controls.OfType(Of RadioButton)().ToList()(helm.Item1).PerformClick()
                          CType(f, TripCon.frm_CrewInfo).btn_Save.PerformClick()
                          If f.Visible Then f.Close()
                      End Sub)
            TC.Run(Sub()
                       Live.lst_Logevent.SelectedItem = Live.lstLogevents.Cast(Of DV_ParamValue).Single(Function(e) e.LabelID = eLabelID.Label_LogEvent_Dienstwechsel)
                       Press(Live.btn_CrewButton)
                       Press(Live.btn_LiveWriteLogentry)
                   End Sub)
            Assert.Empty(TC.Unanswered)
            TC.Run(Sub()
                       Dim member As DV_Crew = TripCon.db.DK_Crew.GetListeCrew(trip).Single(Function(c) c.Person.FirstName = helm.Item2)
                       Assert.Equal(eLabelID.Label_Job_Steuermann, member.Job.Last().Job.LabelID)
                   End Sub)
        Next
    End Sub
#End Region

#Region "issue 28: a late entry between local and UTC midnight"
    <Fact>
    Public Sub TakesALateEntryBetweenLocalAndUtcMidnight()
        ' a trip from 00:10 to 00:50 in TripCon's zone (W. Europe): in UTC it lies on the day before
        InBerlin(Sub()
                     EnsureClosed()
                     Dim day As Date = Date.Today.AddDays(-13)
                     Dim trip As Integer = PastTrip(day, "Heiligenhafen", "Orth", Sub(t)
                                                                                    t.dtp_StartTime.Value = day.AddMinutes(10)
                                                                                    t.dtp_ZielTime.Value = day.AddMinutes(50)
                                                                                End Sub)
                     Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
                     LateEntry(Sub()
                                   entries.Items(0).Selected = True
                                   TC.Main.it_AddLogAfter.PerformClick()
                               End Sub, "nach Mitternacht")
                     Assert.Equal(2, Logs(trip).Count)
                     ' the trip's row, rebuilt after the entry, keeps the day in TripCon's zone
                     Assert.Equal(day.ToShortDateString, TC.Run(Function() TC.Find(Of ListView)("lv_FoundTrips").Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, DV_TripDetails).ID = trip).Text))
                     Assert.Empty(TC.Unanswered)
                 End Sub)
    End Sub

    <Fact>
    Public Sub TheOpenTripsRowStaysInItsGroupAfterALateEntry()
        EnsureClosed()
        StartTrip("Kappeln", "Arnis")
        TC.Run(Sub() Press(Live.btn_LiveWriteLogentry))
        ' a late entry after the last one needs 3 s up to now
        TC.WaitFor(Function() False, 4)
        Tab("tab_Auswertung")
        Dim trips As ListView = TC.Find(Of ListView)("lv_FoundTrips")
        Dim group As ListViewGroup = TC.Run(Function() trips.Items(0).Group)
        Assert.NotNull(group)
        LateEntry(Sub()
                      Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
                      entries.SelectedItems.Clear()
                      entries.Items(0).Selected = True
                      TC.Main.it_AddLogAfter.PerformClick()
                  End Sub, "nachgetragen")
        Assert.Same(group, TC.Run(Function() trips.Items(0).Group))
        EnsureClosed()
    End Sub
#End Region

End Class
