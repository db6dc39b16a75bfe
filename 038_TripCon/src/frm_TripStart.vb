' Collects the ship, crew with skipper, sailing area, start and destination, starting tank levels,
' engine hours and an optional stage photo, then stores a new trip and makes it the main form's
' active trip. When shown, it loads the last trip and config values, fills the ship and area
' lists, and attaches the JobInfo crew control to the crew panel. Selecting a ship rebuilds the
' tank and engine panel. The start button validates through InputError, which also fills lstCrew
' and Skipper, then writes the trip, photo, crew, open-trip config and tank volumes in that order.
' Closing hides the form for reuse and detaches the crew control.
Imports OBLEVIO.DBConnector.def
Imports System.IO
Imports OBLEVIO.Common
Imports TripCon.Classes
Imports TripCon.SharedVar
Imports TripconConsole

Public Class frm_TripStart
    ''' <summary>
    ''' Filled by InputError from JobInfo.GetSelectedItems; the start button walks it to insert crew
    ''' rows and skips entries whose Delete flag is set.
    ''' </summary>
    Private lstCrew As List(Of TPersonDetail)
    ''' <summary>
    ''' Set by InputError only when validation passes; if several crew entries are flagged as
    ''' skipper, the last one wins. The start button takes the trip's skipper from here.
    ''' </summary>
    Private Skipper As TPersonDetail
    Private Helmsman As TPersonDetail
    Private lst_LCLS As New List(Of String)
    Private WaterVol As Integer
    Private FuelVol As Integer
    Private FecesVol As Integer
    ''' <summary>
    ''' Tank and engine panel placed in pnl_Tanks on Shown and rebuilt for each selected ship; the
    ''' start button reads engine hours and tank volumes from it.
    ''' </summary>
    Private _LSTankVol As New LSTankVol
    ''' <summary>
    ''' Console passed to the constructor; its trip log and info labels are reset when a trip
    ''' starts.
    ''' </summary>
    Private clive As uc_Console
    ''' <summary>
    ''' Loaded by GetLastTrip, with Skipper and Ship possibly replaced by config values. It
    ''' preselects the form's fields and supplies the tank end volumes taken over as new start
    ''' values.
    ''' </summary>
    Friend _LastTrip As DV_Trip
    ''' <summary>
    ''' True only while Shown initialises; the Finally resets it even if a step throws.
    ''' </summary>
    Private pInnerChange As Boolean = False
    ''' <summary>
    ''' Active inland and sea areas are cached once by InitRevier, so toggling the radio buttons
    ''' refills lst_Revier without querying the database.
    ''' </summary>
    Private _lstBinnenRevier As New List(Of DV_ParamValue)
    Private _lstSeeRevier As New List(Of DV_ParamValue)
    ''' <summary>
    ''' Text box that last got select-all on click, so a second click on the same box places the
    ''' caret instead.
    ''' </summary>
    Private FocusedObject As Object
    ''' <summary>
    ''' Stage photo from the photo dialog; it is stored as binary data for the new trip only when it
    ''' is non-empty.
    ''' </summary>
    Private pImage As MemoryStream

#Region "Constructors"
    Public Sub New(ByVal TCConsole As uc_Console)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        clive = TCConsole
    End Sub
#End Region

#Region "Dialogbuttons"
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The close is cancelled and the form hidden so the instance can be shown again. Shown adds
    ''' the PersonAdd_Click handler and the crew control each time, so both are removed here to
    ''' avoid duplicate handlers and a second parent. A successful start also ends up here through
    ''' Me.Close.
    ''' </summary>
    Private Sub frmStartTrip_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
        pnl_Crew.Controls.Remove(CType(JobInfo, Control))
        e.Cancel = True
        Me.Hide()
        ' Mono enables the forms a modal dialog disabled only when it is closed, not when it is hidden.
        Owner.Enabled = True
    End Sub

    Private Sub frmStartTrip_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub
    Private Sub frmStartTrip_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        InitBackColor()
        TranslateGUI()
    End Sub
    ''' <summary>
    ''' Captions come from TT by numeric text id and are set once on Load.
    ''' </summary>
    Private Sub TranslateGUI()
        lbl_StartOrt.Text = TT.GetText(74004)
        lbl_ZielOrt.Text = TT.GetText(74005)
        lbl_Ships.Text = TT.GetText(74006)
        chk_Autolog.Text = TT.GetText(74007)
        btn_EtappenFoto.Text = TT.GetText(74008)
        btn_Close.Text = TT.GetText(10003)
        btn_StartTrip.Text = TT.GetText(74010)
        lbl_Crew.Text = TT.GetText(74011)
        rb_Binnenrevier.Text = TT.GetText(74012)
        rb_Seerevier.Text = TT.GetText(74013)
        Me.Text = TT.GetText(74014)
    End Sub
    ''' <summary>
    ''' Order matters. GetLastTrip must run before FillShips, because FillShips preselects the last
    ''' ship and that selection raises lst_Schiffe_SelectedIndexChanged, which reads _LastTrip.ID
    ''' for tank volumes. InitRevier must fill the area lists before InitLastTrip searches them.
    ''' Persons must be loaded before a skipper is set.
    ''' </summary>
    Private Sub frmStartTrip_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        pInnerChange = True
        Try
            chk_Autolog.Checked = MainForm.chk_AutoLog.Checked

            GetLastTrip()

            FillShips()
            InitRevier()
            pnl_Tanks.Controls.Add(_LSTankVol)

            JobInfo.RemoveDeletedPerson = True
            AddHandler JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
            pnl_Crew.Controls.Add(CType(JobInfo, Control))

            InitJobInfo()
            JobInfo.ReadOnly = False
            JobInfo.LoadPersons(0)
            InitPersons(_LastTrip, Now)

            If Not _LastTrip.Skipper Is Nothing Then
                JobInfo.SetSkipper(_LastTrip.Skipper.ID)
            End If

            InitLastTrip()
        Finally
            pInnerChange = False
        End Try
    End Sub

    Private Sub GetLastTrip()
        _LastTrip = db.DK_Trips.GetLastTrip
        Dim lc As DV_Config = db.DK_Config.GetConfig(TConfig.LastSkipper)
        If lc.I > 0 Then
            _LastTrip.Skipper = db.DK_Persons.GetPerson(lc.I)
        End If
        lc = db.DK_Config.GetConfig(TConfig.LastShip)
        If lc.I > 0 Then
            _LastTrip.Ship = db.DK_Ships.GetShip(lc.I, 0)
        End If

    End Sub
    ''' <summary>
    ''' Linear search by ID; if no ship matches, the current selection stays.
    ''' </summary>
    Private Sub SelectLastShip(ShipID As Integer)
        For hPos As Integer = 0 To lst_Schiffe.Items.Count - 1
            If CType(lst_Schiffe.Items(hPos), DC_Ship).ID = ShipID Then
                lst_Schiffe.SelectedIndex = hPos
                Exit For
            End If
        Next
    End Sub
    Private Sub SelectLastSkipper(PersonID As Integer)
        JobInfo.SetSkipper(PersonID)
    End Sub
    ''' <summary>
    ''' Runs only when a last trip exists (ID &gt; 0). The new start location becomes the last
    ''' trip's destination: a trip that ended in "X" starts from "X". The destination is cleared.
    ''' Without a last trip, inland is chosen and both locations are blank.
    ''' </summary>
    Private Sub InitLastTrip()

        If _LastTrip.ID > 0 Then
            SelectLastShip(_LastTrip.Ship.ID)
            If Not _LastTrip.Skipper Is Nothing Then
                SelectLastSkipper(_LastTrip.Skipper.ID)
            End If

            edt_Startort.Text = _LastTrip.ToLocation
            edt_Zielort.Text = ""
            ' Checking a radio button raises CheckedChanged, which refills lst_Revier with that
            ' area type before the loop below searches it for the last trip's area.
            If _LastTrip.Territory.Parameter.PName = TParameter.Binnenrevier Then
                rb_Binnenrevier.Checked = True
            Else
                rb_Seerevier.Checked = True
            End If
            For hPos As Integer = 0 To lst_Revier.Items.Count - 1
                If CType(lst_Revier.Items(hPos), DV_ParamValue).ID = _LastTrip.Territory.ID Then
                    lst_Revier.SelectedIndex = hPos
                    Exit For
                End If
            Next

        Else
            rb_Binnenrevier.Checked = True
            edt_Startort.Text = ""
            edt_Zielort.Text = ""

        End If

    End Sub
    ''' <summary>
    ''' Copies the active inland and sea parameter values into the two caches, replacing earlier
    ''' contents, then shows the list matching the checked radio button.
    ''' </summary>
    Private Sub InitRevier()
        Dim hlist As List(Of DV_ParamValue)
        Dim i As Integer

        _lstBinnenRevier.Clear()
        hlist = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Binnenrevier)
        If hlist.Count > 0 Then
            For i = 0 To hlist.Count - 1
                _lstBinnenRevier.Add(hlist(i))
            Next
        End If

        _lstSeeRevier.Clear()
        hlist = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Seerevier)
        If hlist.Count > 0 Then
            For i = 0 To hlist.Count - 1
                _lstSeeRevier.Add(hlist(i))
            Next
        End If

        FillRevier()
    End Sub
    ''' <summary>
    ''' Selects the last trip's ship, or index 0 when there is no last ship or no match. After Clear
    ''' nothing is selected, so setting SelectedIndex raises SelectedIndexChanged and builds the
    ''' tank panel for that ship.
    ''' </summary>
    Private Sub FillShips()

        lst_Schiffe.Items.Clear()
        lst_Schiffe.Items.AddRange(db.DK_Ships.GetListeShips.ToArray)

        If lst_Schiffe.Items.Count > 0 Then
            Dim hPos As Integer = 0
            If Not _LastTrip.Ship Is Nothing Then
                For Each di As DC_Ship In lst_Schiffe.Items
                    If di.ID.Equals(_LastTrip.Ship.ID) Then
                        hPos = lst_Schiffe.Items.IndexOf(di)
                        Exit For
                    End If
                Next
            End If
            lst_Schiffe.SelectedIndex = hPos
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled against a double start, and the NMEA timer is paused while the trip
    ''' is written. The outer Finally restarts the timer on every path, including the early exit
    ''' after a validation error.
    ''' </summary>
    Private Sub btn_StartTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_StartTrip.Click
        Dim SubFunctionName = String.Format("{0}.btn_StartTrip_Click", Me.Name)
        Dim info As String
        info = String.Format("{0} --> {1}.btn_StartTrip_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        StartSubFunction(info)

        Me.btn_StartTrip.Enabled = False
        Try
            MainForm.tmr_GetNMEA.Stop()
            lst_LCLS.Clear()
            If Me.InputError Then
                Me.btn_StartTrip.Enabled = True
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Try

                ' FromDZ and ToDZ both get the current UTC time at start. Each engine's current
                ' motor hours are recorded with the trip's start time as creation time.
                Dim hTrip As New DV_Trip

                hTrip.Territory = CType(lst_Revier.SelectedItem, DV_ParamValue)
                hTrip.Skipper = Me.Skipper.Person
                hTrip.Ship = CType(lst_Schiffe.SelectedItem, DC_Ship)
                hTrip.FromLocation = myTrim(edt_Startort.Text)
                hTrip.FromDZ = Date.UtcNow
                hTrip.ToLocation = myTrim(edt_Zielort.Text)

                For Each lcl As DC_Engine In _LSTankVol.GetMotorstunden
                    Dim hStd As New DC_HoursOfMotoring
                    hStd.Engine = lcl
                    hStd.HoursOfMotoring = lcl.MotorHours
                    hStd.CreateDZ = hTrip.FromDZ
                    hTrip.HoursOfMotoring.Add(hStd)
                Next
                hTrip.ToDZ = Date.UtcNow
                hTrip.Status = eStatus.NewObj
                ' A result above 0 counts as success, and the following steps use hTrip.ID as the
                ' new trip's key.
                If db.DK_Trips.Insert(hTrip) > 0 Then
                    'Möglich, dass auch ohne Etappenbild zu starten, es reicht, wenn sie auf dem Server liegt (durch AutoLog)
                    If Not pImage Is Nothing AndAlso pImage.Length > 0 Then
                        Dim lImage As DV_BinDat
                        lImage = New DV_BinDat
                        lImage.TripID = hTrip.ID
                        lImage.Value = pImage
                        lImage.DefBinDat = 1
                        db.DK_BinDat.Insert(lImage)
                    End If
                    Dim hDummy = New List(Of String)

                    Dim hCrew As DV_Crew
                    ' Each inserted crew record's ID is handed to JobInfo.UpdateMemberID together
                    ' with the person's ID, so the control maps its members to the new records.
                    For Each lc As TPersonDetail In lstCrew
                        If Not lc.Delete = True Then
                            hCrew = New DV_Crew
                            hCrew.Person = lc.Person
                            hCrew.TripID = hTrip.ID
                            Dim hPersonID = db.DK_Crew.Insert(hCrew)
                            JobInfo.UpdateMemberID(lc.Person.ID, hPersonID)
                        End If
                    Next
                    ' The OpenTrip config entry stores the new trip ID. Tank volumes, depth
                    ' settings, main form state and closing the form happen only when that update
                    ' succeeds.
                    Dim lc1 As DV_Config = db.DK_Config.GetConfig(TConfig.OpenTrip)
                    lc1.I = hTrip.ID
                    If db.DK_Config.Update(lc1) > 0 Then
                        SetTankVol(hTrip)
                        ' Water depth calculation takes the transducer installation depth and
                        ' maximum draft of the trip's ship.
                        CalcWaterDepth.EinbautiefeSensor = CDbl(hTrip.Ship.TransInstDepth)
                        CalcWaterDepth.Tiefgang = hTrip.Ship.Draft_Max
                        JobInfo.ResetChanged()
                        MainForm._ActiveTrip = hTrip

                        MainForm.MaxSpeed = Nothing
                        MainForm.InitBesegelung(SubFunctionName)

                        MainForm.InitCrew()

                        ' The console's trip log is reset to 0 and its trip label shows "start -
                        ' destination".
                        clive.ILTriplog.MinValue = 0
                        clive.ILTriplog.Value = 0
                        clive.ShipInfo = hTrip.Ship.ToString
                        clive.TripInfo = hTrip.FromLocation + " - " + hTrip.ToLocation
                        clive.lbl_InfoEtappe.ForeColor = SystemColors.WindowText

                        MainForm.SetTripState(True)

                        MainForm.InitSearchTrip()

                        ' A log holding only the new trip is used to fetch the crew jobs before
                        ' the stage-start auto log entry is written.
                        Dim ldxLog As New DV_Log
                        ldxLog.Trip = hTrip
                        MainForm._lstCrewJobs = MainForm.GetListeJobs(ldxLog, False)
                        MainForm.WriteAutoLog(eLogEvent.Etappe_starten, Me)

                        MainForm.EnableMotorForMotoryacht()
                        Me.Close()
                    End If
                End If

            Finally
                Me.Cursor = Cursors.Default
            End Try
        Catch ex As Exception
            ' Any exception re-enables the button so the user can retry, and its message is shown
            ' in a dialog.
            Me.btn_StartTrip.Enabled = True
            DialogBox.Show(ex.Message, MainForm.Get_DlgStyle_Close(Me), 0, 0)
        Finally
            MainForm.tmr_GetNMEA.Start()
            StopDauerSubFunction(info)
        End Try


    End Sub
    ''' <summary>
    ''' Writes each tank's entered volume as that tank's start volume for the given trip; nothing is
    ''' written when the panel returns Nothing.
    ''' </summary>
    Private Sub SetTankVol(obj As DV_Trip)
        Dim hItem = _LSTankVol.GetTankItems
        If Not IsNothing(hItem) Then
            For i As Integer = 0 To hItem.Count - 1
                db.DK_Reservoir.UpdateVolStart(hItem(i).Tank.ID, obj.ID, hItem(i).Volume)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Checks the ship, the start location (required, no forbidden file-name characters), the
    ''' destination (optional, same characters if given), the area and the crew through JobInfo. All
    ''' messages go into one dialog. For example, an empty start and no area give two lines and a
    ''' result of True. lstCrew is always refreshed, but Skipper and Helmsman are set only when
    ''' there is no error.
    ''' </summary>
    Private Function InputError() As Boolean
        InputError = False
        Dim value As String = String.Empty
        Dim Protokoll As New System.Text.StringBuilder
        If Me.lst_Schiffe.SelectedIndex < 0 Then
            value = TT.GetText(74000)
            Me.Err.SetError(lst_Schiffe, value)
            Protokoll.AppendLine(value)
            InputError = True
        Else
            Me.Err.SetError(lst_Schiffe, "")
        End If
        If myTrim(Me.edt_Startort.Text) = "" Then
            value = TT.GetText(74001)
            Me.Err.SetError(edt_Startort, value)
            Protokoll.AppendLine(value)
            InputError = True
        ElseIf Not IsValidFilename(myTrim(Me.edt_Startort.Text)) Then
            ' The forbidden characters are inserted into the translated message so the user sees
            ' which ones to avoid.
            value = String.Format(TT.GetText(74002), "\/:*?""<>|")
            Me.Err.SetError(edt_Startort, value)
            Protokoll.AppendLine(value)
            InputError = True
        Else
            Me.Err.SetError(edt_Startort, "")
        End If
        ' An empty destination passes; only a non-empty one is checked for valid characters.
        If Not myTrim(Me.edt_Zielort.Text) = String.Empty And Not IsValidFilename(myTrim(Me.edt_Zielort.Text)) Then
            value = String.Format(TT.GetText(74002), "\/:*?""<>|")
            Me.Err.SetError(edt_Zielort, value)
            Protokoll.AppendLine(value)
            InputError = True
        Else
            Me.Err.SetError(edt_Zielort, "")
        End If
        If Me.lst_Revier.SelectedIndex < 0 Then
            value = TT.GetText(74003)
            Me.Err.SetError(lst_Revier, value)
            Protokoll.AppendLine(value)
            InputError = True
        Else
            Me.Err.SetError(lst_Revier, "")
        End If
        'Crew
        lstCrew = JobInfo.GetSelectedItems()
        value = JobInfo.InputError()
        If Not value = String.Empty Then
            Protokoll.AppendLine(value)
        End If
        ' Any non-empty message from the crew control makes the input invalid, even when the
        ' form's own fields are fine.
        InputError = InputError Or (Not value = String.Empty)
        'Check ob in der Crewlist auch ein Skipper ist, und auch ein Helmsman
        If InputError = False Then
            For i As Integer = 0 To lstCrew.Count - 1
                If lstCrew.Item(i).IsSkipper Then
                    Skipper = lstCrew.Item(i)
                End If
                If lstCrew.Item(i).IsHelmsman Then
                    Helmsman = lstCrew.Item(i)
                End If
            Next
        End If
        If Protokoll.Length > 0 Then
            Dim hstyle As DialogStyle = MainForm.Get_DlgStyle_Close(Me)
            DialogBox.Show(Protokoll.ToString, hstyle, 0, 0)
        End If
    End Function
    ''' <summary>
    ''' Only waste water, drinking water and fuel tanks are shown, each with its own button image;
    ''' other reservoir types are skipped. Each tank is preset with its end volume from the last
    ''' trip when that value is 0 or more. A separator line is added only when both tanks and
    ''' engines exist.
    ''' </summary>
    Private Sub lst_Schiffe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Schiffe.SelectedIndexChanged

        Dim c As DC_Ship = CType(Me.lst_Schiffe.SelectedItem, DC_Ship)
        _LSTankVol.Clear()
        Dim hList As List(Of DV_Reservoir) = db.DK_Reservoir.GetListeReservoirByShip(c.ID)
        Dim laddHeader As Boolean = False
        Dim imgButton As Bitmap = Nothing
        If hList.Count > 0 Then
            _LSTankVol.AddTankHeader()
            For i As Integer = 0 To hList.Count - 1
                Select Case hList(i).ResType.LabelID
                    Case eLabelID.Abwasser, eLabelID.Trinkwasser, eLabelID.Treibstoff
                        Select Case hList(i).ResType.LabelID
                            Case eLabelID.Abwasser
                                imgButton = CType(ButtonPics.Images(5), Bitmap)
                            Case eLabelID.Trinkwasser
                                imgButton = CType(ButtonPics.Images(4), Bitmap)
                            Case eLabelID.Treibstoff
                                imgButton = CType(ButtonPics.Images(3), Bitmap)
                        End Select
                        _LSTankVol.AddTank(hList(i), imgButton)

                        'VolStart des letzten Trips übernehmen
                        Dim vs As Integer = db.DK_Reservoir.GetVolEnd(hList(i).ID, _LastTrip.ID)
                        If vs >= 0 Then
                            _LSTankVol.SetTankItem(hList(i).ID, vs)
                        End If
                End Select
            Next i
            laddHeader = True
        End If

        Dim lMotor As List(Of DV_ShipEngine) = db.DK_ShipEngine.GetListeShipEngines(c.ID, 0)
        If lMotor.Count > 0 Then
            If laddHeader Then
                _LSTankVol.AddLine()
            End If
            _LSTankVol.AddMotorHeader()
            For Each me2 As DV_ShipEngine In lMotor
                _LSTankVol.AddMotor(me2.Engine, Nothing, CType(ButtonPics.Images(7), Bitmap))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the person editor modally for the selected ship, then reloads the persons and
    ''' reapplies the LastSkipper and LastShip config values, which the editor may have changed.
    ''' </summary>
    Private Sub Handle_AddPerson_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim lPersonEdit As New frmPersons
        lPersonEdit.Owner = Me
        lPersonEdit.StartPosition = FormStartPosition.CenterParent

        If lst_Schiffe.SelectedItem IsNot Nothing Then
            Dim lShip As DC_Ship = CType(lst_Schiffe.SelectedItem, DC_Ship)
            lPersonEdit.ShipID = lShip.ID
        End If
        lPersonEdit.ShowDialog()
        DisposeObject(lPersonEdit)
        lPersonEdit = Nothing

        JobInfo.ReadOnly = False
        JobInfo.LoadPersons(0)

        Dim lcSkipper As DV_Config = db.DK_Config.GetConfig(TConfig.LastSkipper)
        If lcSkipper.I > 0 Then
            SelectLastSkipper(lcSkipper.I)
        End If
        Dim lcShip As DV_Config = db.DK_Config.GetConfig(TConfig.LastShip)
        If lcShip.I > 0 Then
            SelectLastShip(lcShip.I)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Panel colours come from the professional colour table and are reapplied when the system
    ''' colours change.
    ''' </summary>
    Private Sub InitBackColor()
        Dim hcol As Color = ProfessionalColors.ImageMarginGradientMiddle
        pnl_Crew.BackColor = hcol
        pnl_Tanks.BackColor = hcol
    End Sub
    Private Sub frmStartTrip_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub
    ''' <summary>
    ''' The first click on a box selects all its text; further clicks on the same box do not, until
    ''' another box has been clicked.
    ''' </summary>
    Private Sub Handle_TextClick(sender As Object, e As EventArgs) Handles edt_Startort.Click, edt_Zielort.Click
        If Not sender Is Nothing AndAlso Not sender.Equals(FocusedObject) Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub

    ''' <summary>
    ''' The dialog starts with the current photo, and pImage is replaced only when the dialog
    ''' returns OK.
    ''' </summary>
    Private Sub btn_EtappenFoto_Click(sender As Object, e As EventArgs) Handles btn_EtappenFoto.Click
        Dim hForm As New frm_AddPicture(TT.GetText(73504))
        hForm.Owner = Me
        hForm.StartPosition = FormStartPosition.CenterParent
        hForm.Uc_AddFoto1.PictureBinDat = pImage


        If hForm.ShowDialog = DialogResult.OK Then
            pImage = hForm.Uc_AddFoto1.PictureBinDat

        End If
        DisposeObject(hForm)
        hForm = Nothing

    End Sub

    ''' <summary>
    ''' Switching area type raises both radio handlers, so FillRevier runs twice, ending with the
    ''' list of the button that is now checked.
    ''' </summary>
    Private Sub rb_Binnenrevier_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Binnenrevier.CheckedChanged
        FillRevier()
    End Sub

    Private Sub rb_Seerevier_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Seerevier.CheckedChanged
        FillRevier()
    End Sub

    ''' <summary>
    ''' Always selects the first entry when the list is not empty, so changing the area type resets
    ''' the selection.
    ''' </summary>
    Private Sub FillRevier()
        lst_Revier.Items.Clear()
        If rb_Binnenrevier.Checked Then
            For Each lv As DV_ParamValue In _lstBinnenRevier
                lst_Revier.Items.Add(lv)
            Next
        Else
            For Each lv As DV_ParamValue In _lstSeeRevier
                lst_Revier.Items.Add(lv)
            Next
        End If

        If lst_Revier.Items.Count > 0 Then
            lst_Revier.SelectedIndex = 0
        End If

    End Sub

End Class
