Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>One TripCon start for all master data tests (ships, persons, selection lists, configuration).</summary>
Public Class MasterDataFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()

    Public Sub New()
        TC.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub
End Class

''' <summary>
''' 038 TripCon: the master data dialogs as a new user opens them from the System tab (issue 10).
''' </summary>
<Collection("CommonAppData")>
Public Class MasterDataTests
    Implements IClassFixture(Of MasterDataFixture)

    Private ReadOnly TC As TripConHarness

    Public Sub New(f As MasterDataFixture)
        TC = f.TC
        TC.Seen.Clear()
        TC.Unanswered.Clear()
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Configuration)
    End Sub

#Region "helpers"
    ''' <summary>Clicks a control as a user can: only while it is visible and enabled (OfficeButtons too).</summary>
    Private Shared Sub Hit(c As Control)
        Assert.True(c.Visible AndAlso c.Enabled, c.Name & " cannot be clicked")
        If TypeOf c Is Button Then
            CType(c, Button).PerformClick()
        Else
            c.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>A text edit DialogBox: types the text and presses the button with result n.</summary>
    Private Shared Function TypeAndResult(Text As String, n As Integer) As Action(Of Form)
        Return Sub(f As Form)
                   Dim t As TextBox = f.Controls.OfType(Of TextBox).First()
                   t.Text = Text
                   TripConHarness.Result(n)(f)
               End Sub
    End Function

    Private Shared Function Item(Of T)(o As Object) As T
        Return CType(CType(o, OBLEVIO.fbListBox.TImageItem).Item, T)
    End Function

    ''' <summary>Selects the entry of a list whose text is given.</summary>
    Private Shared Sub Pick(l As ComboBox, Text As String)
        l.SelectedIndex = l.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString() = Text)
    End Sub

    Private Function Ships() As List(Of DC_Ship)
        Return TC.Run(Function() TripCon.db.DK_Ships.GetListeShips())
    End Function

    ''' <summary>Opens the ship dialog from the System tab; the step acts in it and ends it.</summary>
    Private Sub InShips(Act As Action(Of TripCon.frmSchiffe2), ParamArray More() As Action(Of Form))
        Dim steps As New List(Of Action(Of Form)) From {Acts(Act)}
        steps.AddRange(More)
        Open("btn_EdtSchiffsdaten", steps.ToArray())
    End Sub

    ''' <summary>Deletes a ship in the ship dialog (both questions answered yes): it is gone from the ship list.</summary>
    Private Sub DeleteShip(ship As DC_Ship)
        InShips(Sub(s)
                    Pick(s.lst_Schiffe, ship.ToString())
                    Hit(s.btn_Delete)
                    Hit(s.btn_Close)
                End Sub, TripConHarness.Result(1), TripConHarness.Result(1))
        Assert.DoesNotContain(Ships(), Function(x) x.ID = ship.ID)
    End Sub

    Private Failure As Exception

    ''' <summary>A step that acts in a dialog; what fails in it is kept (Open throws it) and the dialog is hidden.</summary>
    Private Function Acts(Of T As Form)(Act As Action(Of T)) As Action(Of Form)
        ' A dialog's Shown may pump messages (DoEvents) before it has filled its lists; the act runs from
        ' a timer a little later, from the dialog's own message loop, as a user's first click would.
        Return Sub(f As Form)
                   Dim later As New Timer With {.Interval = 300}
                   AddHandler later.Tick, Sub()
                                              later.Dispose()
                                              Try
                                                  Act(CType(f, T))
                                              Catch ex As Exception
                                                  If Failure Is Nothing Then Failure = ex
                                                  f.Hide()
                                              End Try
                                          End Sub
                   later.Start()
               End Sub
    End Function

    ''' <summary>Clicks a System tab button; the steps answer the dialogs it opens in turn.</summary>
    Private Sub Open(Button As String, ParamArray Steps() As Action(Of Form))
        Failure = Nothing
        TC.Answer(Steps)
        TC.Click(Button)
        If Failure IsNot Nothing Then Throw New Exception("in a dialog: " & Failure.ToString() & vbLf & "seen: " & String.Join(vbLf, TC.Seen))
    End Sub

    ''' <summary>Adds a new sailing ship with a main sail, an engine, a piece of equipment, a tank and a battery.</summary>
    Private Sub AddShip(Name As String, Number As String)
        InShips(Sub(s)
                    Hit(s.btn_NewShip)
                    s.edt_ShipNumber.Text = Number
                    s.lst_AntriebType.SelectedIndex = 0
                    s.lst_AddAntrieb.SelectedIndex = 0
                    Hit(s.btn_AntriebAdd)
                    s.lst_AntriebType.SelectedIndex = 2
                    s.lst_AddAntrieb.SelectedIndex = 0
                    Hit(s.btn_AntriebAdd)
                    s.lst_AddEquip.SelectedIndex = 0
                    Hit(s.btn_EquipAdd)
                    s.edt_TankVol.Value = 200
                    Hit(s.btn_TankAdd)
                    s.edt_AkkuVol.Value = 90
                    Hit(s.btn_AkkuAdd)
                    Hit(s.btn_Save)
                    Hit(s.btn_Close)
                End Sub, TypeAndResult(Name, 1))
    End Sub
#End Region

    <Fact>
    Public Sub Ships_AddEditAndDeleteAShipWithItsDriveEquipmentTanksAndBatteries()
        AddShip("Seeschwalbe", "D-4711")

        Dim ship As DC_Ship = Ships().Single(Function(x) x.ShipName = "Seeschwalbe")
        Assert.Equal("D-4711", ship.Number)
        Assert.Equal(eAntriebsArt.SegelMomentor, ship.TypeOfDrive)
        Dim sails = TC.Run(Function() TripCon.db.DK_ShipSails.GetListeShipSails(ship.ID))
        Assert.Equal(eLabelID.Label_Antrieb_Gros, CType(sails.Single().SailNameReduced.SailTypeLabelID, eLabelID))
        Assert.Single(TC.Run(Function() TripCon.db.DK_ShipEngine.GetListeShipEngines(ship.ID, 0)))
        Assert.Single(TC.Run(Function() TripCon.db.DK_ShipConfig.GetListeShipConfigByShip(ship.ID)))
        Dim res = TC.Run(Function() TripCon.db.DK_Reservoir.GetListeReservoirByShip(ship.ID))
        Assert.Equal({200, 90}, res.Select(Function(r) CInt(r.Capacity)).OrderByDescending(Function(c) c).ToArray())

        ' edit: the drive shows the sail and the engine; remove the sail, the catalogue offers it again
        Dim offered As Boolean
        InShips(Sub(s)
                    Pick(s.lst_Schiffe, ship.ToString())
                    Hit(s.btn_Change)
                    Dim sail = s.lst_Antrieb.Items.Cast(Of Object).First(Function(o) TypeOf CType(o, OBLEVIO.fbListBox.TImageItem).Item Is DV_ShipSail)
                    s.lst_Antrieb.ClearSelected()
                    s.lst_Antrieb.SelectedItem = sail
                    Hit(s.btn_AntriebRemove)
                    Dim id As Integer = Item(Of DV_ShipSail)(sail).SailNameReduced.SailID
                    offered = s.lst_AddAntrieb.Items.Cast(Of OBLEVIO.fbListBox.TImageItem).Single(Function(i) TypeOf i.Item Is DC_SailReduced AndAlso CType(i.Item, DC_SailReduced).SailID = id).Enabled
                    Assert.Equal(1, s.lst_Antrieb.Items.Count)
                    s.edt_ShipType.Text = "Bavaria 32"
                    Hit(s.btn_Save)
                    Hit(s.btn_Close)
                End Sub)
        Assert.True(offered)
        Assert.Empty(TC.Run(Function() TripCon.db.DK_ShipSails.GetListeShipSails(ship.ID)))
        Assert.Single(TC.Run(Function() TripCon.db.DK_ShipEngine.GetListeShipEngines(ship.ID, 0)))
        Assert.Equal("Bavaria 32", Ships().Single(Function(x) x.ID = ship.ID).ShipType)

        ' delete
        DeleteShip(ship)
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub Ships_ANumberInUseOrAnEmptyNumberIsRefused()
        AddShip("Kormoran", "D-0815")
        ' a second ship with the same number: the save is refused with the general save error
        InShips(Sub(s)
                    Hit(s.btn_NewShip)
                    s.edt_ShipNumber.Text = "D-0815"
                    Assert.Equal(1, s.lst_AntriebType.Items.Count) ' a motor boat is offered engines only
                    s.lst_AntriebType.SelectedIndex = 0
                    s.lst_AddAntrieb.SelectedIndex = 0
                    Hit(s.btn_AntriebAdd)
                    Hit(s.btn_Save)
                    s.edt_ShipNumber.Text = ""
                    Hit(s.btn_Save)
                    Hit(s.btn_Abort)
                    Hit(s.btn_Close)
                End Sub, TypeAndResult("Möwe", 2), TripConHarness.Result(1), TripConHarness.Result(1), TripConHarness.Result(1))
        Assert.DoesNotContain(Ships(), Function(x) x.ShipName = "Möwe")
        Assert.Single(Ships(), Function(x) x.Number = "D-0815")
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub Configuration_UnitsAreStoredAndTheShownValuesFollow()
        Open("btn_ConfigUnits", Acts(Of TripCon.frmConfig)(Sub(c)
                                                               c.lst_Distance.SelectedIndex = 1
                                                               c.lst_Temperature.SelectedIndex = 1
                                                               c.lst_WindSpeed.SelectedIndex = 3
                                                               Assert.True(c.ClientRectangle.Contains(c.RectangleToClient(c.btn_Close.RectangleToScreen(c.btn_Close.ClientRectangle))), "OK lies outside the window")
                                                               Hit(c.btn_Close)
                                                           End Sub))
        Assert.Equal(eLabelID.Unit_Distance_km, TC.Run(Function() TripCon.m_Tools.UnitDistance))
        Assert.Equal(eLabelID.Unit_Temperatur_F, TC.Run(Function() TripCon.m_Tools.UnitTemperatur))
        Assert.Equal(eLabelID.Unit_WindSpeed_kn, TC.Run(Function() TripCon.m_Tools.UnitWindspeed))
        Assert.Equal(TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID.Unit_Distance_km)), TC.Run(Function() CStr(CType(TC.Main.clive, Object).ILTriplog.Unit)))
        ' and back: the dialog shows the stored units
        Dim shown As Integer()
        Open("btn_ConfigUnits", Acts(Of TripCon.frmConfig)(Sub(c)
                                                               shown = {c.lst_Distance.SelectedIndex, c.lst_Temperature.SelectedIndex, c.lst_WindSpeed.SelectedIndex}
                                                               c.lst_Distance.SelectedIndex = 0
                                                               c.lst_Temperature.SelectedIndex = 0
                                                               Hit(c.btn_Close)
                                                           End Sub))
        Assert.Equal({1, 1, 3}, shown)
        Assert.Equal(eLabelID.Unit_Distance_nm, TC.Run(Function() TripCon.m_Tools.UnitDistance))
    End Sub

    <Fact>
    Public Sub Persons_AddAPersonThroughTheListDialog()
        Open("btn_EdtPersons", Acts(Of TripCon.frmPersons)(Sub(p)
                                                          Hit(p.btn_AddPerson)
                                                          p.Close()
                                                      End Sub),
             Acts(Of TripCon.frm_AddPerson)(Sub(a)
                                                a.edt_FirstName.Text = "Hein"
                                                a.edt_LastName.Text = "Blöd"
                                                Hit(a.btn_Save)
                                            End Sub))
        Assert.Contains(TC.Run(Function() TripCon.db.DK_Persons.GetListePersons(eActive.active)), Function(x) x.LastName = "Blöd" AndAlso x.FirstName = "Hein")
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>The catalogue buttons of frm_AddPersonCerts/frm_AddPersonLanguageSkills: clicks the top one, closes as a click elsewhere does.</summary>
    Private Function ChooseTop(Chosen As List(Of String)) As Action(Of Form)
        Return Acts(Of Form)(Sub(f)
                                 Dim b As Button = f.Controls(0).Controls.OfType(Of Button).OrderBy(Function(x) x.Top).First()
                                 Chosen.Add(b.Text)
                                 Hit(b)
                                 f.Close()
                             End Sub)
    End Function

    Private Shared Function PersonRow(p As TripCon.frmPersons, LastName As String) As ListViewItem
        Return p.UcPersonListe1.lv_Persons.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = LastName)
    End Function

    Private Function Persons(Active As eActive) As List(Of DC_Person)
        Return TC.Run(Function() TripCon.db.DK_Persons.GetListePersons(Active))
    End Function

    <Fact>
    Public Sub Persons_EditWithSkillsUntickAndDeleteOneInUse()
        TC.Run(Sub()
                   For Each n As String In {"Kante", "Haken", "Leer"}
                       TripCon.db.DK_Persons.Insert(New DC_Person With {.LastName = n, .FirstName = "Uwe", .Active = eActive.active, .Foto = New MemoryStream()}, True)
                   Next
               End Sub)
        ' Haken sailed on a trip: he is in use
        Dim haken As DC_Person = Persons(eActive.active).Single(Function(x) x.LastName = "Haken")
        TC.Run(Sub() TripCon.db.DK_Crew.Insert(New DV_Crew With {.Person = haken, .TripID = 1}))

        Dim certs As New List(Of String), langs As New List(Of String)
        Dim shown As New List(Of String), skippersBefore As List(Of String) = Nothing, skippersAfter As List(Of String) = Nothing, skippersLeft As List(Of String) = Nothing
        Open("btn_EdtPersons", Acts(Of TripCon.frmPersons)(Sub(p)
                                                               Dim l = p.UcPersonListe1
                                                               PersonRow(p, "Kante").Selected = True
                                                               Hit(l.btn_EditPerson)
                                                               shown.Add(PersonRow(p, "Kante").SubItems(2).Text)
                                                               skippersBefore = p.lst_Skipper.Items.Cast(Of DC_Person).Select(Function(x) x.LastName).ToList()
                                                               PersonRow(p, "Kante").Checked = False
                                                               skippersAfter = p.lst_Skipper.Items.Cast(Of DC_Person).Select(Function(x) x.LastName).ToList()
                                                               For Each n As String In {"Haken", "Leer"}
                                                                   l.lv_Persons.SelectedItems.Clear()
                                                                   PersonRow(p, n).Selected = True
                                                                   Hit(l.btn_RemovePerson)
                                                               Next
                                                               shown.AddRange(l.lv_Persons.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                               skippersLeft = p.lst_Skipper.Items.Cast(Of DC_Person).Select(Function(x) x.LastName).ToList()
                                                               p.Close()
                                                           End Sub),
             Acts(Of TripCon.frm_AddPerson)(Sub(a)
                                                a.edt_Email.Text = "kante@example.org"
                                                Hit(a.btn_Certifications)
                                                Hit(a.btn_LanguageSkills)
                                                Hit(a.btn_Save)
                                            End Sub),
             ChooseTop(certs), ChooseTop(langs), TripConHarness.Result(1), TripConHarness.Result(1))
        Assert.Empty(TC.Unanswered)
        Assert.Equal("kante@example.org", shown(0))
        Assert.Contains("Kante", shown)
        Assert.DoesNotContain("Haken", shown)
        Assert.DoesNotContain("Leer", shown)
        ' unticked, Kante is no longer offered as skipper
        Assert.Contains("Kante", skippersBefore)
        Assert.DoesNotContain("Kante", skippersAfter)
        ' deleted, Haken and Leer are no longer offered as skipper either
        Assert.Contains("Haken", skippersBefore)
        Assert.DoesNotContain("Haken", skippersLeft)
        Assert.DoesNotContain("Leer", skippersLeft)

        ' Kante: edited and inactive; Haken, in use, keeps his row marked deleted; Leer is gone
        Dim kante As DC_Person = Persons(eActive.inactive).Single(Function(x) x.LastName = "Kante")
        Assert.Equal("kante@example.org", kante.Email)
        Assert.Equal(certs, kante.certifications.Select(Function(c) c.ToString()))
        Assert.Equal(langs, kante.languageSkills.Select(Function(c) c.ToString()))
        Assert.DoesNotContain(Persons(eActive.active), Function(x) x.LastName = "Kante")
        Assert.Contains(Persons(eActive.deleted), Function(x) x.LastName = "Haken")
        Assert.DoesNotContain(Persons(eActive.deleted), Function(x) x.LastName = "Leer")
    End Sub

    ''' <summary>Opens a list's context menu (its Opening runs) and clicks its available entry.</summary>
    Private Shared Sub MenuClick(l As Control)
        Dim m As ContextMenuStrip = l.ContextMenuStrip
        GetType(ContextMenuStrip).GetMethod("OnOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {New System.ComponentModel.CancelEventArgs()})
        m.Items.Cast(Of ToolStripItem).Single(Function(i) i.Available AndAlso i.Enabled).PerformClick()
    End Sub

    Private Shared Function Values(l As ListBox) As List(Of DV_ParamValue)
        Return l.Items.Cast(Of Object).Select(Function(o) Item(Of DV_ParamValue)(o)).ToList()
    End Function

    <Fact>
    Public Sub SelectionLists_ReorderHideAddDeleteAndNewSailAndEngine()
        Dim clouds As String = TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID._neu_Par_Bewoelkung))
        Dim drive As String = TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID._Par_Antrieb))
        Dim before As List(Of DV_ParamValue) = Nothing, moved As List(Of DV_ParamValue) = Nothing, added As List(Of DV_ParamValue) = Nothing
        Open("btn_EdtParamValue", Acts(Of TripCon.frmParameter2)(Sub(p)
                                                                     Pick(p.lst_Parameter, clouds)
                                                                     before = Values(p.lst_PV)
                                                                     ' the second value one up
                                                                     p.lst_PV.SelectedIndex = 1
                                                                     Press(p.btn_Previous)
                                                                     ' hide the first value (now the second one)
                                                                     p.lst_PV.SelectedIndex = 1
                                                                     MenuClick(p.lst_PV)
                                                                     moved = Values(p.lst_PV)
                                                                     ' a new value, then deleted again
                                                                     Hit(p.btn_NewParam)
                                                                     added = Values(p.lst_PV)
                                                                     p.lst_PV.SelectedIndex = added.FindIndex(Function(v) v.Label = "Nebelbank")
                                                                     MenuClick(p.lst_PV)
                                                                     ' catalogue: a sail and an engine
                                                                     Pick(p.lst_Parameter, drive)
                                                                     p.lst_PV.SelectedIndex = Values(p.lst_PV).FindIndex(Function(v) v.LabelID = eLabelID._Dim_Names_Segel OrElse v.LabelID = eLabelID._Dim_Names_Besegelung)
                                                                     Hit(p.btn_NewAntrieb)
                                                                     p.lst_PV.SelectedIndex = Values(p.lst_PV).FindIndex(Function(v) v.LabelID = eLabelID._Dim_Names_Motor)
                                                                     Hit(p.btn_NewAntrieb)
                                                                     Hit(p.btn_Close)
                                                                 End Sub),
             Acts(Of TripCon.frm_AddNewParam)(Sub(a)
                                                  a.edt_Bezeichnung.Text = "Nebelbank"
                                                  Hit(a.btn_Save)
                                                  Hit(a.btn_Close)
                                              End Sub),
             Acts(Of TripCon.frm_AddNewSail)(Sub(a)
                                                 a.edt_SailBezeichnung.Text = "Gennaker"
                                                 Hit(a.btn_Save)
                                                 Hit(a.btn_Close)
                                             End Sub),
             Acts(Of TripCon.frm_AddNewEngine)(Sub(a)
                                                   a.edt_Bezeichnung.Text = "Volvo D1-30"
                                                   a.edt_RevCounterMax.Value = 3600
                                                   Hit(a.btn_AddMotor)
                                                   Hit(a.Button1)
                                               End Sub))
        Assert.Empty(TC.Unanswered)
        ' reordered, and stored in that order
        Assert.Equal(before(1).ID, moved(0).ID)
        Assert.Equal(before(0).ID, moved.Last().ID) ' hidden: last in the list, stored as deleted
        Dim stored = TC.Run(Function() TripCon.db.DK_ParamValue.GetListeParamValue(eActive.active, OBLEVIO.DBConnector.def.TParameter.Bewoelkung))
        Assert.Equal(before(1).ID, stored(0).ID)
        Assert.DoesNotContain(stored, Function(v) v.ID = before(0).ID)
        Assert.Contains(added, Function(v) v.Label = "Nebelbank")
        Assert.DoesNotContain(stored, Function(v) v.Label = "Nebelbank")
        Assert.Contains(TC.Run(Function() TripCon.db.DK_Sails.GetListeSegel()), Function(s) s.Sail = "Gennaker")
        Assert.Contains(TC.Run(Function() TripCon.db.DK_Engine.GetListeEngine()), Function(x) x.Comment = "Volvo D1-30" AndAlso x.RevCounter.Maxi = 3600)
    End Sub

    ''' <summary>A selection list's parameter looked up by a name no parameter has (as an import may bring) is none, not the last one listed.</summary>
    <Fact>
    Public Sub SelectionLists_AnUnknownParameterNameFindsNoParameter()
        Assert.Null(TC.Run(Function() TripCon.m_Tools.GetParameter("Unbekannt").PName))
    End Sub

    <Fact>
    Public Sub Refuelling_TwoFullTanksGiveTheAverageAndOneIsDeleted()
        AddShip("Tankwart", "D-2222")
        Dim ship As DC_Ship = Ships().Single(Function(x) x.ShipName = "Tankwart")
        Dim rows As New List(Of String())
        Dim fill = Sub(r As TripCon.frm_Refueling, day As Integer, litres As Double, hours As Double)
                       r.dtp_Date.Value = New Date(2026, 6, day)
                       r.il_Quantity.Value = litres
                       r.il_HoursOfMotoring.Value = hours
                       r.chk_FullUp.Checked = True
                       Hit(r.btn_Save)
                   End Sub
        InShips(Sub(s)
                    Pick(s.lst_Schiffe, ship.ToString())
                    Hit(s.btn_Refueling)
                    Hit(s.btn_Close)
                End Sub,
                Acts(Of TripCon.frm_Refueling)(Sub(r)
                                                   fill(r, 1, 40, 100)
                                                   fill(r, 3, 30, 105)
                                                   For Each i As ListViewItem In r.lv_RefuelOverview.Items
                                                       rows.Add(i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text).ToArray())
                                                   Next
                                                   ' the older one deleted
                                                   r.lv_RefuelOverview.Items(1).Selected = True
                                                   Hit(r.btn_Delete)
                                                   Hit(r.btn_Close)
                                               End Sub),
                TripConHarness.Result(1))
        Assert.Empty(TC.Unanswered)
        ' newest first; the second full tank gives 30 l over 5 h
        Assert.Equal(2, rows.Count)
        Assert.StartsWith(String.Format("{0:0.0} ", 6D), rows(0)(4))
        Assert.Equal("", rows(1)(4))
        Dim stored = TC.Run(Function() TripCon.db.DK_Refueling.GetListeRefueling(ship.ID))
        Assert.Equal(30D, stored.Single().Quantity)
    End Sub

    Private Function Config(Name As String) As DV_Config
        Return TC.Run(Function() TripCon.db.DK_Config.GetConfig(Name))
    End Function

    <Fact>
    Public Sub Configuration_GeneralCamerasAndFoldersAreStored()
        ' General: backup on close, backup reminder after 7 days, tank input in percent, barometer height
        Dim onClose As Integer = Config(TConfig.BackupOnClose).I
        Dim height As DV_Config = Config(TConfig.BarometerHeightNN)
        Open("btn_ConfigAllgemein", Acts(Of TripCon.frmConfig)(Sub(c)
                                                                   c.chk_DBAutoBackup.Checked = onClose <> 1
                                                                   c.edt_BackupReminder.Value = 7
                                                                   c.chk_BackupReminder.Checked = True
                                                                   c.rb_TVITypePercent.Checked = True
                                                                   c.chk_BarometerHeightNN.Checked = True
                                                                   c.edt_BarometerHeightNN.Value = 12
                                                                   ' the height is kept as the field is left
                                                                   GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c.edt_BarometerHeightNN, {EventArgs.Empty})
                                                                   Hit(c.btn_Close)
                                                               End Sub))
        Assert.Equal(If(onClose = 1, 0, 1), Config(TConfig.BackupOnClose).I)
        Dim reminder As DV_Config = Config(TConfig.LastManualBackup)
        Assert.Equal({"True", "7"}, {reminder.S, CStr(reminder.I)})
        Assert.Equal(2, TC.Run(Function() TripCon.m_Tools.TankVolumeInputType))
        Assert.Equal({1.0, 12.0}, {CDbl(Config(TConfig.BarometerHeightNN).I), Config(TConfig.BarometerHeightNN).F})

        ' Cameras: a Mobotix IP camera added through frm_AddCamera, then removed
        Dim listed As New List(Of String)
        Open("btn_ConfigCameras", Acts(Of TripCon.frmConfig)(Sub(c)
                                                                 c.it_CameraAdd.PerformClick()
                                                                 listed.AddRange(c.lv_Camera.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "/" & i.SubItems(1).Text))
                                                                 c.lv_Camera.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "127.0.0.9").Selected = True
                                                                 c.it_CameraRemove.PerformClick()
                                                                 Hit(c.btn_Close)
                                                             End Sub),
             Acts(Of TripCon.frm_AddCamera)(Sub(a)
                                                a.rbtn_Mobotix.Checked = True
                                                a.edt_IPAddress.Text = "127.0.0.9"
                                                a.edt_Comment.Text = "Mast"
                                                Hit(a.btn_Save)
                                            End Sub))
        Assert.Contains("127.0.0.9/Mast", listed)
        Assert.DoesNotContain(TC.Run(Function() TripCon.db.DK_Camera.GetListeCamera()), Function(x) x.Name = "127.0.0.9")

        ' Folders: the backup folder changed to a new one picked in the folder dialog
        Dim backups As String = TC.Run(Function() TripCon.m_Tools.DirBackup)
        Dim chosen As String = Path.Combine(backups.TrimEnd("\"c, "/"c), "Sicherungen")
        Directory.CreateDirectory(chosen)
        Open("btn_ConfigFolders", Acts(Of TripCon.frmConfig)(Sub(c)
                                                                 c.rbtn_Backups.Checked = True
                                                                 Hit(c.btn_ChangeDir)
                                                                 Hit(c.btn_Close)
                                                             End Sub),
             Acts(Of Form)(Sub(f)
                               ' Mono's folder dialog doesn't find the start folder written with a closing backslash:
                               ' the user walks down from the file system's root
                               Dim tree As TreeView = AllControls(f).OfType(Of TreeView).Single()
                               Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "My Computer")
                               node.Expand()
                               Dim names As IEnumerable(Of String) = node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToList()
                               node = node.Nodes.Cast(Of TreeNode).First()
                               For Each part As String In chosen.Split("/"c).Skip(1)
                                   node.Expand()
                                   names = node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToList()
                                   node = node.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = part)
                                   If node Is Nothing Then Throw New Exception(part & " not in " & String.Join(";", names))
                               Next
                               tree.SelectedNode = node
                               CType(f.AcceptButton, Button).PerformClick()
                           End Sub))
        Assert.Empty(TC.Unanswered)
        Assert.Equal(chosen, TC.Run(Function() TripCon.m_Tools.DirBackup).TrimEnd("\"c, "/"c))
        ' TripCon keeps these in its modules for the process: back as the next TripCon start expects them
        TC.Run(Sub()
                   TripCon.m_Tools.DirBackup = backups
                   TripCon.m_Tools.TankVolumeInputType = 1
                   TripCon.m_Tools.SetBarometerHeightNN(height.I > 0, height.F)
               End Sub)
    End Sub

    <Fact>
    Public Sub Cameras_AMistypedIpAddressIsRefusedAndTheDialogStaysForTheCorrection()
        Dim refused As DialogResult = DialogResult.None
        Dim listed As New List(Of String)
        Open("btn_ConfigCameras", Acts(Of TripCon.frmConfig)(Sub(c)
                                                                 c.it_CameraAdd.PerformClick()
                                                                 listed.AddRange(c.lv_Camera.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                                 c.lv_Camera.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "127.0.0.8").Selected = True
                                                                 c.it_CameraRemove.PerformClick()
                                                                 Hit(c.btn_Close)
                                                             End Sub),
             Acts(Of TripCon.frm_AddCamera)(Sub(a)
                                                a.rbtn_Mobotix.Checked = True
                                                a.edt_IPAddress.Text = "127.0.0."
                                                Hit(a.btn_Save)
                                                refused = a.DialogResult
                                                a.edt_IPAddress.Text = "127.0.0.8"
                                                Hit(a.btn_Save)
                                            End Sub),
             TripConHarness.Result(1))
        ' the error is shown and the dialog stays open with the input, which is saved once corrected
        Assert.Equal(DialogResult.None, refused)
        Dim err As String = TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID.ERR_INVALID_IP))
        Assert.Contains(TC.Seen, Function(s) s.StartsWith("DialogBox") AndAlso s.Contains(err))
        Assert.Contains("127.0.0.8", listed)
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub QuickStart_AStepButtonOpensItsSystemDialog()
        Dim unitsShown As Integer
        Failure = Nothing
        TC.Answer(Acts(Of TripCon.frm_QuickStart)(Sub(q)
                                                      Hit(q.btn_StepUnits)
                                                      Hit(q.btn_Close)
                                                  End Sub),
                  Acts(Of TripCon.frmConfig)(Sub(c)
                                                 unitsShown = c.lst_Distance.Items.Count
                                                 Hit(c.btn_Close)
                                             End Sub))
        TC.Run(Sub() TC.Main.it_QuickstartInfo.PerformClick())
        If Failure IsNot Nothing Then Throw Failure
        Assert.Equal({"frm_QuickStart", "frmConfig"}, TC.Seen.Select(Function(s) s.Split(" "c)(0)))
        Assert.Equal(2, unitsShown) ' the units page: nautical miles and kilometres
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub Ships_APhotoFromAFileAndDeletingAShipInUseKeepsItForItsTrips()
        AddShip("Fotogen", "D-3333")
        Dim ship As DC_Ship = Ships().Single(Function(x) x.ShipName = "Fotogen")
        Dim file As String = Path.Combine(TripConHarness.DataDir, "schiff.png")
        Using bmp As New Drawing.Bitmap(64, 48)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' the ship sailed a trip
        Dim trip As New DV_Trip With {.Ship = ship, .Skipper = New DC_Person(), .Territory = New DV_ParamValue(), .FromLocation = "Kiel", .ToLocation = "Laboe",
                                      .FromDZ = Date.UtcNow.AddDays(-2), .ToDZ = Date.UtcNow.AddDays(-1)}
        TC.Run(Sub() TripCon.db.DK_Trips.Insert(trip))
        TC.Seen.Clear()

        Dim shown As Boolean
        InShips(Sub(s)
                    Pick(s.lst_Schiffe, ship.ToString())
                    Hit(s.btn_Change)
                    Hit(s.btn_Schiffsfoto)
                    Hit(s.btn_Save)
                    Hit(s.btn_Close)
                End Sub,
                Acts(Of TripCon.frm_AddPicture)(Sub(p)
                                                    ' the camera is a licensed option: unlicensed, its notice opens
                                                    p.Uc_AddFoto1.rb_PicFromCamera.Checked = True
                                                    Hit(p.Uc_AddFoto1.btn_AddPicture)
                                                    p.Uc_AddFoto1.rb_PicFromFile.Checked = True
                                                    Hit(p.Uc_AddFoto1.btn_AddPicture)
                                                    shown = p.Uc_AddFoto1.pic_Foto.Image IsNot Nothing
                                                    Hit(p.btn_Save)
                                                End Sub),
                TripConHarness.Close(DialogResult.OK), TripConHarness.FileName(file))
        Assert.Equal({"frmSchiffe2", "frm_AddPicture", "frm_MultiMediaMissing", "DialogForm"}, TC.Seen.Take(4).Select(Function(x) x.Split(" "c)(0)))
        Assert.True(shown)
        Assert.True(TC.Run(Function() TripCon.db.DK_Ships.GetShipImage(ship.ID).Length) > 0)

        ' deleted: gone from the ship list, its trip still shows it
        DeleteShip(ship)
        Assert.Equal("Fotogen", TC.Run(Function() TripCon.db.DK_Trips.GetTrip(trip.ID).Ship.ShipName))
        Assert.Empty(TC.Unanswered)
    End Sub

#Region "units (issue 21)"
    ''' <summary>Chooses the units in the configuration by their place in its lists.</summary>
    Private Sub ChooseUnits(Distance As Integer, Speed As Integer, Temperature As Integer, Pressure As Integer, Depth As Integer, Wind As Integer)
        Open("btn_ConfigUnits", Acts(Of TripCon.frmConfig)(Sub(c)
                                                               c.lst_Distance.SelectedIndex = Distance
                                                               c.lst_Speed.SelectedIndex = Speed
                                                               c.lst_Temperature.SelectedIndex = Temperature
                                                               c.lst_BaroPressure.SelectedIndex = Pressure
                                                               c.lst_WaterDepth.SelectedIndex = Depth
                                                               c.lst_WindSpeed.SelectedIndex = Wind
                                                               Hit(c.btn_Close)
                                                           End Sub))
    End Sub

    ''' <summary>
    ''' With km, km/h, °F, Torr, feet and wind in km/h chosen, a trip (a new ship, two persons) is started and an entry
    ''' written from the console: 37 km, 18.5 km/h, 50 °F, 760 Torr, wind 18.5 km/h, depth 10 ft (at the surface; the
    ''' ship's draught is 1.5 m). The steps get the
    ''' entry; then the trip is ended and the default units are chosen again.
    ''' </summary>
    Private Sub WithAnEntryInOtherUnits(Steps As Action(Of DV_Log))
        Dim live As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("clive")
        ChooseUnits(1, 1, 1, 2, 1, 1)
        TC.Run(Sub()
                   Dim ship As New DC_Ship With {.ShipName = "Einheit", .Number = "GER 21", .Draft_Max = 1.5, .Active = eActive.Active, .TypeOfDrive = eAntriebsArt.Motorschiff}
                   ship.Engines.Add(New DV_ShipEngine With {.Active = eActive.Active, .Engine = TripCon.db.DK_Engine.GetListeEngine()(0)})
                   TripCon.db.DK_Ships.Insert(ship)
                   For Each n As String In {"Carl", "Dora"}
                       TripCon.db.DK_Persons.Insert(New DC_Person With {.FirstName = n, .LastName = "Maass", .Active = eActive.Active, .Birthday = New Date(1980, 1, 1)}, False)
                   Next
                   TripCon.db.Commit()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
               End Sub)
        TC.Answer(TripConHarness.TripStart("Einheiten", "", Sub(s) s.lst_Schiffe.SelectedIndex = s.lst_Schiffe.Items.Cast(Of DC_Ship).ToList().FindIndex(Function(x) x.ShipName = "Einheit")))
        TC.Run(Sub() Press(live.btn_TripButton))
        Try
            Dim trip As Integer = TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.OpenTrip).I)
            Assert.True(trip > 0, "no trip")
            TC.Run(Sub()
                       live.ILTriplog.Value = 37
                       live.ILSpeed.Value = 18.5
                       live.ILLufttemperatur.Value = 50
                       live.ILLuftdruck.Value = 760
                       live.ILWindspeed.Value = 18.5
                       live.ILWassertiefe.Value = 10
                       Press(live.btn_LiveWriteLogentry)
                   End Sub)
            Steps(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(trip).Last()))
        Finally
            live = TC.Find(Of TripconConsole.uc_Console)("clive")
            TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console)
            TC.Answer(TripConHarness.TripConclude("Laboe"))
            TC.Run(Sub() Press(live.btn_TripButton))
            TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Configuration)
            ChooseUnits(0, 0, 0, 1, 0, 3)
        End Try
    End Sub

    ''' <summary>A console's distance, speed, air temperature, pressure, wind speed and depth, rounded to 2 places.</summary>
    Private Shared Function Shown(c As TripconConsole.uc_Console) As Double()
        Return {c.ILTriplog.Value.Value, c.ILSpeed.Value.Value, c.ILLufttemperatur.Value.Value, c.ILLuftdruck.Value.Value, c.ILWindspeed.Value.Value, c.ILWassertiefe.Value.Value}.Select(Function(v) Math.Round(v, 2)).ToArray()
    End Function

    ''' <summary>The same values of an entry as stored (nm, kn, °C, hPa, kn, m), rounded to 2 places.</summary>
    Private Shared Function Stored(l As DV_Log) As Double()
        Return {l.TripLog.Value, l.GroundSpeed.Value, l.AirTemp.Value, l.AirPressure.Value, l.TrueWind.Speed, l.DepthBelowSurface.Value}.Select(Function(v) Math.Round(v, 2)).ToArray()
    End Function

    <Fact>
    Public Sub Units_AnEntryIsStoredInTheBaseUnitsAndShownInTheChosenOnes()
        WithAnEntryInOtherUnits(Sub(l)
                                    Assert.Equal({19.98, 9.99, 10.0, 1013.25, 9.99, 3.05}, Stored(l))
                                    Dim view As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("ViewConsole")
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Eintragungen
                                               Assert.Equal({37.0, 18.5, 50.0, 760.0, 18.5, 10.0}, Shown(view))
                                           End Sub)
                                    ' the trip's entries in the evaluation tab
                                    Dim entries As ListView = TC.Find(Of ListView)("lv_Logentries")
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Auswertung
                                               Press(TC.Find(Of Button)("btn_SearchTrips"))
                                               TC.Find(Of ListView)("lv_FoundTrips").Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, DV_TripDetails).ID = l.Trip.ID).Selected = True
                                           End Sub)
                                    Dim km As String = TC.Run(Function() TripCon.m_Translation.TT.GetText(eLabelID.Unit_Distance_km))
                                    Assert.Contains(TC.Run(Function() entries.Items.Cast(Of ListViewItem).SelectMany(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)).Select(Function(x) x.Text).ToList()), Function(t) t = "37.00 " & km)
                                End Sub)
    End Sub

    <Fact>
    Public Sub Units_AnEditedEntryShowsTheChosenUnitsAndKeepsItsValues()
        WithAnEntryInOtherUnits(Sub(l)
                                    Dim seen As Double() = Nothing
                                    TC.Answer(Sub(f As Form)
                                                  Dim con As TripconConsole.uc_Console = CType(f.Controls.Find("console", True)(0), TripconConsole.uc_Console)
                                                  seen = Shown(con)
                                                  Press(con.btn_EditWriteLogentry)
                                                  If f.Visible Then f.Close()
                                              End Sub)
                                    Dim view As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("ViewConsole")
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Eintragungen
                                               Press(view.btn_EditLogEntry)
                                           End Sub)
                                    Assert.Equal({37.0, 18.5, 50.0, 760.0, 18.5, 10.0}, seen)
                                    Assert.Equal({19.98, 9.99, 10.0, 1013.25, 9.99, 3.05}, Stored(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(l.Trip.ID).Single(Function(x) x.ParentID = l.ID))))
                                End Sub)
    End Sub

    ''' <summary>
    ''' Issue 28: with speed and wind on the console, the units are changed (speed and wind to kn and kn, km/h and m/s,
    ''' km/h and km/h): each time the console shows the same speed and wind in the new units (to its 0.1 steps),
    ''' and an entry written then stores them in knots.
    ''' </summary>
    <Fact>
    Public Sub Units_AChangeShowsTheConsolesSpeedAndWindInTheNewUnitsAndStoresThemInKnots()
        WithAnEntryInOtherUnits(Sub(l)
                                    Dim live As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("clive")
                                    Dim kn As Double() = {l.GroundSpeed.Value, l.TrueWind.Speed}
                                    For Each u As Double() In {({0, 3, 1.0, 1.0}), ({1, 2, TripCon.m_Tools.KnToKmh, TripCon.m_Tools.KnToMs}), ({1, 1, TripCon.m_Tools.KnToKmh, TripCon.m_Tools.KnToKmh})}
                                        ChooseUnits(1, CInt(u(0)), 1, 2, 1, CInt(u(1)))
                                        Dim shown As Double() = TC.Run(Function() {live.ILSpeed.Value.Value, live.ILWindspeed.Value.Value})
                                        Assert.Equal(kn(0) * u(2), shown(0), 0.051)
                                        Assert.Equal(kn(1) * u(3), shown(1), 0.051)
                                        kn = {shown(0) / u(2), shown(1) / u(3)}
                                    Next
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                                               Press(live.btn_LiveWriteLogentry)
                                           End Sub)
                                    Dim written As DV_Log = TC.Run(Function() TripCon.db.DK_Log.GetListeLog(l.Trip.ID).Last())
                                    Assert.Equal({Math.Round(kn(0), 2), Math.Round(kn(1), 2)}, {Math.Round(written.GroundSpeed.Value, 2), Math.Round(written.TrueWind.Speed, 2)})
                                End Sub)
    End Sub

    ''' <summary>
    ''' Issue 31: TripCon started again fills its console from the last entry with the depth in the chosen unit
    ''' (10 ft, stored as 3.05 m), and an entry written then stores it unchanged.
    ''' </summary>
    <Fact>
    Public Sub Units_ANewStartShowsTheLastEntrysDepthInTheChosenUnit()
        WithAnEntryInOtherUnits(Sub(l)
                                    TC.Restart()
                                    Dim live As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("clive")
                                    Assert.Equal(10.0, TC.Run(Function() Math.Round(live.ILWassertiefe.Value.Value, 2)))
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                                               Press(live.btn_LiveWriteLogentry)
                                           End Sub)
                                    Assert.Equal(3.05, Math.Round(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(l.Trip.ID).Last().DepthBelowSurface.Value), 2))
                                End Sub)
    End Sub

    ''' <summary>
    ''' Issue 34: the console's 10 ft at the surface shows 10 ft less the draught of 1.5 m at the keel (to its 0.5 ft steps), 10.0 again at the
    ''' surface, and an entry written then stores 3.05 m.
    ''' </summary>
    <Fact>
    Public Sub Units_AChangedDepthReferenceMovesTheDepthByTheDraughtInTheChosenUnit()
        WithAnEntryInOtherUnits(Sub(l)
                                    Dim live As TripconConsole.uc_Console = TC.Find(Of TripconConsole.uc_Console)("clive")
                                    TC.Run(Sub()
                                               TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                                               TC.Main.it_WTKeel.PerformClick()
                                           End Sub)
                                    Assert.Equal(10.0 - 1.5 * TripCon.m_Tools.MToFt, TC.Run(Function() live.ILWassertiefe.Value.Value), 0.25)
                                    TC.Run(Sub()
                                               TC.Main.it_WTSurface.PerformClick()
                                               Press(live.btn_LiveWriteLogentry)
                                           End Sub)
                                    Assert.Equal(10.0, TC.Run(Function() Math.Round(live.ILWassertiefe.Value.Value, 1)))
                                    Assert.Equal(3.05, Math.Round(TC.Run(Function() TripCon.db.DK_Log.GetListeLog(l.Trip.ID).Last().DepthBelowSurface.Value), 2))
                                End Sub)
    End Sub
#End Region

End Class

''' <summary>TripCon started when its backup reminder is on and the last manual backup is 30 days old (7 allowed).</summary>
<Collection("CommonAppData")>
Public Class BackupReminderTests
    Implements IDisposable

    Private ReadOnly TC As New TripConHarness()

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub

    <Fact>
    Public Sub BackupReminder_AtStartOffersTheBackupAndMakesIt()
        Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        Dim reminder As DV_Config = dbc.Config.GetConfig(TConfig.LastManualBackup)
        reminder.S = "True"
        reminder.I = 7
        reminder.D = Date.UtcNow.AddDays(-30)
        dbc.Config.Update(reminder, True)
        dbc.CloseConnection()
        Dim backup As String = Path.Combine(TripConHarness.DataDir, "Sicherung.tcdb")
        TC.Answer(TripConHarness.Press("btn_CreateBackup"),
                  TripConHarness.FileName(backup), TripConHarness.Result(1))
        TC.Start()
        Assert.Equal({"frm_BackupReminder", "DialogForm", "DialogBox"}, TC.Seen.Take(3).Select(Function(s) s.Split(" "c)(0)))
        Assert.True(File.Exists(backup))
        Assert.True(TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.LastManualBackup).D) > Date.UtcNow.AddDays(-1))
    End Sub

End Class
