' Loads a ship-management form's lists from the database when the form is shown, reselects the
' marked or last-used ship, and refreshes the detail editors and drive, equipment and reservoir
' lists whenever another ship is selected. The Shown handler runs in a fixed order: it fills the
' ship and catalog lists, reads the open trip, then sets the ship selection, which raises
' lst_Schiffe_SelectedIndexChanged and loads that ship's data. The handlers share _MarkShip,
' pLastTrip, pActiveShipID, _Schiffsfoto and pInnerChange. SetLayout switches between a locked
' view mode and an edit mode by toggling and moving controls. Each method brackets its work with
' StartSubFunction and StopDauerSubFunction, using a string built from the caller name it receives
' as sender.
Option Explicit On
Option Strict On
Option Compare Binary

Imports System.IO
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector.def
Imports TripCon.Functions
Imports TripCon.Classes

Partial Public Class frmSchiffe2
    Inherits Form

    Private Sub frmSchiffe2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' This string is passed as the sender to each Init call below, so their timing entries
        ' name this handler as the caller.
        Dim SubFunctionName As String = String.Format("{0}.frmSchiffe2_Load", Me.Name)

        Dim StartFunction As String = String.Format("{0} --> {1}.frmSchiffe2_Shown",
                                                    IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"),
                                                    Me.Name)
        StartSubFunction(StartFunction)

        ' The dialog styles are fetched before the Try block so DlgStyle_Error is already set when
        ' the Catch block shows an error.
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
        DlgStyle_Error = MainForm.Get_DlgStyle_Error(Me)
        DlgStyle_SaveOrNot = MainForm.Get_DlgStyle_SaveOrNotOrAbort(Me)
        DlgStyle_SegelMotorCancel = MainForm.Get_DlgStyle_SegelMotorCancel(Me)
        DlgStyle_DeleteOrNot = MainForm.Get_DlgStyle_DelOrNot(Me)

        ' Lets pending paint messages run so the form is drawn before the database loads start.
        Application.DoEvents()

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The order matters here. InitShips must fill lst_Schiffe before SelectLastShip
            ' searches it. InitAntrieb must load lstAntriebType before the selection handler
            ' refilters it. GetLastTrip must set pLastTrip before SelectLastShip reads the ship ID
            ' of that trip.
            InitShips(SubFunctionName)
            InitAntrieb(SubFunctionName)
            InitEquipment(SubFunctionName)
            InitTanks(SubFunctionName)
            InitAkkuType(SubFunctionName)
            GetLastTrip(SubFunctionName)
            SelectLastShip(SubFunctionName)

            ' These button-state updates run after the selection has been made, so they see the
            ' lists as filled for the selected ship.
            SetAntriebButtonState()
            SetEquipButtonState()
            SetTankButtonState()
            SetAkkuButtonState()
        Catch ex As Exception
            ' Any exception from the loading steps is shown in a dialog and the form stays open;
            ' Finally still restores the cursor and closes the timing entry.
            DialogBox.Show(ex.Message, DlgStyle_Error, 0, 0)
        Finally
            Me.Cursor = Cursors.Default
            StopDauerSubFunction(StartFunction)
        End Try
    End Sub

#Region " Object Initialization "

    Private Sub InitTankUnit(sender As Object)
        Dim EinheitVolumen As TUnit

        StartSubFunction(String.Format("{0} --> {1}.InitTankUnit", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' The unit ID is fixed, and only the caption comes from the translation table.
        EinheitVolumen.ID = 271
        EinheitVolumen.Text = m_Translation.TT.GetText(eLabelID.ltvt_VolumenEinheit)
        edt_TankVol.Unit = EinheitVolumen

        StopDauerSubFunction(String.Format("{0} --> {1}.InitTankUnit", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub InitAkkuUnit(sender As Object)
        Dim EinheitVoltage As TUnit

        StartSubFunction(String.Format("{0} --> {1}.InitAkkuUnit", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        EinheitVoltage.ID = 272
        EinheitVoltage.Text = m_Translation.TT.GetText(eLabelID.ltvt_Spannung)
        edt_AkkuVol.Unit = EinheitVoltage

        StopDauerSubFunction(String.Format("{0} --> {1}.InitAkkuUnit", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub GetLastTrip(sender As Object)
        Dim pConfig As DV_Config

        StartSubFunction(String.Format("{0} --> {1}.GetLastTrip", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        pConfig = db.DK_Config.GetConfig(TConfig.OpenTrip)

        If pConfig.ID > 0 Then
            If pConfig.I > 0 Then
                pLastTrip = db.DK_Trips.GetTrip(CType(pConfig.I, Integer))
                pActiveShipID = pLastTrip.Ship.ID
            ElseIf CInt(pConfig.F) > 0 Then
                pLastTrip = db.DK_Trips.GetTrip(CType(pConfig.F, Integer))
            End If
        End If

        StopDauerSubFunction(String.Format("{0} --> {1}.GetLastTrip", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub InitShips(sender As Object)
        StartSubFunction(String.Format("{0} --> {1}.InitShips", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' The list is cleared before BeginUpdate, and EndUpdate sits in Finally, so the list
        ' redraws even if the database call throws.
        lst_Schiffe.Items.Clear()
        lst_Schiffe.BeginUpdate()

        Try
            Dim ListeShips As List(Of DC_Ship) = db.DK_Ships.GetListeShips
            For index As Integer = 0 To ListeShips.Count - 1 Step 1
                lst_Schiffe.Items.Add(ListeShips(index))
            Next
        Finally
            lst_Schiffe.EndUpdate()
        End Try

        StopDauerSubFunction(String.Format("{0} --> {1}.InitShips", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub SelectLastShip(sender As Object)
        Dim index As Integer
        Dim Shipindex As Integer

        StartSubFunction(String.Format("{0} --> {1}.SelectLastShip", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' The index stays -1 only when the list is empty. Otherwise it defaults to 0, so the first
        ' ship is selected when no ID matches.
        index = -1
        ' A non-negative _MarkShip, set by the selection handler, takes priority over the last
        ' trip's ship. When neither applies, Shipindex stays 0.
        If _MarkShip < 0 Then
            If pLastTrip.ID > 0 Then
                Shipindex = pLastTrip.Ship.ID
            End If
        Else
            Shipindex = _MarkShip
        End If

        If lst_Schiffe.Items.Count > 0 Then
            index = 0
        End If

        ' Example: with ships of IDs 5, 9 and 12, _MarkShip = -1 and a last trip on ship 9, the
        ' match is found at index 1.
        For iIndex As Integer = 0 To lst_Schiffe.Items.Count - 1 Step 1
            If CType(lst_Schiffe.Items(iIndex), DC_Ship).ID = Shipindex Then
                index = iIndex
                Exit For
            End If
        Next

        If index = -1 Then
            btn_Change.Enabled = False
            btn_Delete.Enabled = False
        End If

        ' A change of SelectedIndex raises lst_Schiffe_SelectedIndexChanged, which fills all
        ' detail editors for that ship.
        lst_Schiffe.SelectedIndex = index

        StopDauerSubFunction(String.Format("{0} --> {1}.SelectLastShip", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Friend Sub InitAntrieb(sender As Object)
        StartSubFunction(String.Format("{0} --> {1}.InitAntrieb", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' The active drive types are cached in lstAntriebType so FillAntriebType can refilter them
        ' for each ship without another query.
        lstAntriebType = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Antrieb)
        FillAntriebType(False)

        StopDauerSubFunction(String.Format("{0} --> {1}.InitAntrieb", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' With EnginesOnly False every cached drive type is listed. With True, only items labelled
    ''' ltvt_MotorSB are kept. The first remaining item is then selected, if there is one.
    ''' </summary>
    Private Sub FillAntriebType(EnginesOnly As Boolean)
        lst_AntriebType.Items.Clear()
        For Each item As DV_ParamValue In lstAntriebType
            If item.LabelID = eLabelID.ltvt_MotorSB Or EnginesOnly = False Then
                lst_AntriebType.Items.Add(item)
            End If
        Next

        If lst_AntriebType.Items.Count > 0 Then lst_AntriebType.SelectedIndex = 0
    End Sub

    Friend Sub InitEquipment(sender As Object)
        StartSubFunction(String.Format("{0} --> {1}.InitEquipment", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        lst_EquipType.Items.Clear()

        ' All active equipment types are listed in database order, and the first one is
        ' preselected.
        Dim ListeAusgaben As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.ShipEquipType)

        If ListeAusgaben.Count > 0 Then
            For index As Integer = 0 To ListeAusgaben.Count - 1 Step 1
                Dim label As eLabelID = ListeAusgaben(index).LabelID
                lst_EquipType.Items.Add(ListeAusgaben(index))
            Next

            lst_EquipType.SelectedIndex = 0
        End If

        StopDauerSubFunction(String.Format("{0} --> {1}.InitEquipment", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Friend Sub InitTanks(sender As Object)
        Dim newTankItem As OBLEVIO.fbComboBox.TImgItem

        StartSubFunction(String.Format("{0} --> {1}.InitTanks", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        lst_Tanks.Items.Clear()

        Dim ListeTankType As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Tanks)
        For Each item As DV_ParamValue In ListeTankType
            ' Each tank type is wrapped in an image item, so the combo box can show an icon beside
            ' it.
            newTankItem = New OBLEVIO.fbComboBox.TImgItem
            newTankItem.Item = item

            ' The icon is picked by the label of the tank type from fixed positions in ButtonPics.
            ' Any other label gets no image, so the order of that image list must match these
            ' indices.
            Select Case item.LabelID
                Case eLabelID.ltvt_Wasser
                    newTankItem.Image = CType(ButtonPics.Images.Item(4), Bitmap)
                Case eLabelID.ltvt_Fäkalien
                    newTankItem.Image = CType(ButtonPics.Images.Item(5), Bitmap)
                Case eLabelID.ltvt_Kraftstoff
                    newTankItem.Image = CType(ButtonPics.Images.Item(6), Bitmap)
            End Select

            lst_TankType.Items.Add(newTankItem)
        Next

        If lst_TankType.Items.Count > 0 Then lst_TankType.SelectedIndex = 0
        StopDauerSubFunction(String.Format("{0} --> {1}.InitTanks", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Friend Sub InitAkkuType(sender As Object)
        StartSubFunction(String.Format("{0} --> {1}.InitAkkuType", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' Each active power-supply type is appended to lst_AkkuType, and the first one is
        ' preselected when the list is not empty.
        Dim ListeAkkuType As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Stromversorgung)
        If ListeAkkuType.Count > 0 Then
            For index As Integer = 0 To ListeAkkuType.Count - 1 Step 1
                lst_AkkuType.Items.Add(ListeAkkuType(index))
            Next
            lst_AkkuType.SelectedIndex = 0
        End If

        StopDauerSubFunction(String.Format("{0} --> {1}.InitAkkuType", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

#End Region

#Region "Form Layout"
    Private Sub ClearShipData(sender As Object)
        StartSubFunction(String.Format("{0} --> {1}.ClearShipData", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' The photo is replaced by an empty stream, and text and numeric editors are blanked. The
        ' log correction factor is set to 1 rather than 0.
        _Schiffsfoto = New MemoryStream
        edt_ShipType.Text = ""
        edt_ShipNumber.Text = ""
        edt_FlagOf.Text = ""
        edt_PortOfRegistry.Text = ""
        edt_CallSign.Text = ""
        edt_MMSI.Text = ""
        edt_LoA.Value = 0
        edt_WoA.Value = 0
        edt_DraftMax.Value = 0
        edt_PassHeight.Value = 0
        edt_Displace.Value = 0
        edt_Keeltype.Text = ""
        edt_TransInstDepth.Value = 0
        edt_CorrFactLog.Value = 1

        lst_Antrieb.Items.Clear()
        ' A blank ship has no drives assigned, so every catalog entry is enabled again. Invalidate
        ' forces a repaint so the changed items are drawn.
        For index As Integer = 0 To lst_AddAntrieb.Items.Count - 1 Step 1
            CType((lst_AddAntrieb.Items(index)), OBLEVIO.fbListBox.TImageItem).Enabled = True
        Next
        lst_AddAntrieb.Invalidate()


        lst_Equipment.Items.Clear()
        For index As Integer = 0 To lst_AddEquip.Items.Count - 1 Step 1
            CType(lst_AddEquip.Items(index), OBLEVIO.fbListBox.TImageItem).Enabled = True
        Next
        Me.lst_AddEquip.Invalidate()

        lst_Tanks.Items.Clear()
        lst_Akkus.Items.Clear()

        StopDauerSubFunction(String.Format("{0} --> {1}.ClearShipData", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub


    ''' <summary>
    ''' Locked selects the view mode and its negation the edit mode. Editable only affects whether
    ''' Change and Delete can be enabled in view mode.
    ''' </summary>
    Private Sub SetLayout(Editable As Boolean, Locked As Boolean)
        If Locked = True Then
            Me.Text = m_Translation.TT.GetText(eLabelID.ltvt_Shipssammlung_SchiffeAnsicht)
        Else
            Me.Text = m_Translation.TT.GetText(eLabelID.ltvt_Shipssammlung_SchiffeBearbeitung)
        End If

        Me.EditMode = Not (Locked)

        'btn_Schiffsfoto wird nur eingabefähig, wenn im EditMode.

        pnl_ShipOptions.Visible = Locked
        pnl_Shipname.Visible = Not (Locked)

        btn_Save.Visible = Not (Locked)
        btn_Abort.Visible = Not (Locked)

        btn_Close.Visible = Locked

        Me.Panel1.Visible = Not (Locked)

        Me.btn_AddNewAntrieb.Visible = Not (Locked)
        Me.btn_AddNewEquipment.Visible = Not (Locked)
        ' The add buttons for tanks and batteries stay hidden in both modes.
        Me.btn_AddNewTank.Visible = False
        Me.btn_AddNewAkku.Visible = False

        gbx_StatDat.Enabled = Not (Locked)

        ' Change and Delete are enabled only in view mode, only when editing is allowed, and only
        ' while a ship is selected.
        btn_Change.Enabled = Locked And Editable And (Not (lst_Schiffe.SelectedItem Is Nothing))
        btn_Delete.Enabled = Locked And Editable And (Not (lst_Schiffe.SelectedItem Is Nothing))

        gbx_dynDat.Enabled = Not (Locked)
        btn_Schiffsfoto.Enabled = Not (Locked)

        ' In view mode the catalog lists and their labels move 100 pixels right (x 6 to 106, 9 to
        ' 109), and the name box and assigned lists move 110 pixels left (x 370 to 260).
        If Locked = True Then
            gbx_ShipName.Location = New Point(260, 32)

            lbl_Antrieb.Location = New Point(109, 59)
            lst_AntriebType.Location = New Point(106, 80)
            lbl_Equipment.Location = New Point(106, 153)
            lst_EquipType.Location = New Point(109, 174)
            lbl_Tanks.Location = New Point(106, 242)
            lst_TankType.Location = New Point(109, 263)
            lbl_Akkus.Location = New Point(106, 341)
            lst_AkkuType.Location = New Point(109, 362)

            lst_Antrieb.Location = New Point(260, 56)
            lst_Equipment.Location = New Point(260, 151)
            lst_Tanks.Location = New Point(260, 246)
            lst_Akkus.Location = New Point(260, 341)

        Else
            gbx_ShipName.Location = New Point(370, 32)

            lbl_Antrieb.Location = New Point(9, 59)
            lst_AntriebType.Location = New Point(6, 80)
            lbl_Equipment.Location = New Point(6, 153)
            lst_EquipType.Location = New Point(9, 174)
            lbl_Tanks.Location = New Point(6, 242)
            lst_TankType.Location = New Point(9, 263)
            lbl_Akkus.Location = New Point(6, 341)
            lst_AkkuType.Location = New Point(9, 362)

            lst_Antrieb.Location = New Point(370, 56)
            lst_Equipment.Location = New Point(370, 151)
            lst_Tanks.Location = New Point(370, 246)
            lst_Akkus.Location = New Point(370, 341)

        End If

    End Sub

#End Region

    Private Sub lst_Schiffe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Schiffe.SelectedIndexChanged
        Dim SubFunctionName As String = String.Format("{0}.lst_Schiffe_SelectedIndexChanged", Me.Name)

        Dim StartFunction As String = String.Format("{0} --> {1}.lst_Schiffe_SelectedIndexChanged",
                                                    IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"),
                                                    Me.Name)
        StartSubFunction(StartFunction)

        ' pInnerChange stays set while this handler writes into the editors, and Finally clears it
        ' again even if a step throws.
        pInnerChange = True
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The selected item must be a DC_Ship, since its members are read directly below.
            Dim S As DC_Ship = CType(lst_Schiffe.SelectedItem, DC_Ship)
            ' The selected ID is recorded so a later SelectLastShip call reselects this ship.
            _MarkShip = S.ID
            gbx_ShipName.Text = S.ToString
            edt_Shipname.Text = S.ShipName
            ' For ships with the SementjeMotor drive, only engine entries are offered as drive
            ' types.
            FillAntriebType(S.TypeOfDrive = eAntriebsArt.SementjeMotor)
            edt_ShipNumber.Text = S.Number
            edt_ShipType.Text = S.ShipType
            edt_LoA.Value = S.LoA
            edt_WoA.Value = S.WoA
            edt_PassHeight.Value = S.PassHeight
            edt_DraftMax.Value = S.Draft_Max
            edt_Displace.Value = CDbl(S.Displace)
            edt_TransInstDepth.Value = CDbl(S.TransInstDepth)
            edt_CorrFactLog.Value = CDbl(S.CorrFactLog)
            edt_FlagOf.Text = S.FlagOf
            edt_PortOfRegistry.Text = S.PortOfRegistry
            edt_CallSign.Text = S.CallSign
            edt_MMSI.Text = S.MMSI
            edt_Keeltype.Text = S.Keeltype
            _Schiffsfoto = db.DK_Ships.GetShipImage(S.ID)
            lst_AddAntrieb.BeginUpdate()

            ' All catalog entries are re-enabled first, so entries disabled for the previously
            ' selected ship do not stay disabled. FillAntrieb then disables those this ship
            ' already has.
            For index As Integer = 0 To lst_AddAntrieb.Items.Count - 1 Step 1
                CType((lst_AddAntrieb.Items(index)), OBLEVIO.fbListBox.TImageItem).Enabled = True
            Next

            lst_AddAntrieb.EndUpdate()
            FillAntrieb(SubFunctionName, S.ID)

            lst_AddEquip.BeginUpdate()
            For index As Integer = 0 To lst_AddEquip.Items.Count - 1 Step 1
                CType(lst_AddEquip.Items(index), OBLEVIO.fbListBox.TImageItem).Enabled = True
            Next
            lst_AddEquip.EndUpdate()
            FillEquipment(SubFunctionName, S.ID)

            FillReservoir(SubFunctionName, S.ID)

            ' This runs last, once every list reflects ship S.
            DontChangeActiveShip(SubFunctionName, S)

        Finally
            pInnerChange = False
            Me.Cursor = Cursors.Default
        End Try
        StopDauerSubFunction(StartFunction)
    End Sub

    ''' <summary>
    ''' Rebuilds the ship's assigned drive list, sails first and engines second. Each catalog entry
    ''' in lst_AddAntrieb that matches an assigned sail by SailID, or an assigned engine by engine
    ''' ID, is disabled so it cannot be added twice.
    ''' </summary>
    Private Sub FillAntrieb(sender As Object, ShipID As Integer)
        StartSubFunction(String.Format("{0} --> {1}.FillAntrieb", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        lst_Antrieb.Items.Clear()
        lst_Antrieb.BeginUpdate()
        lst_AddAntrieb.BeginUpdate()
        Try
            Dim ListeSails As List(Of DV_ShipSail) = db.DK_ShipSails.GetListeShipSails(ShipID)
            Dim newItem As OBLEVIO.fbListBox.TImageItem
            Dim ListeEngines As List(Of DV_ShipEngine)

            For index As Integer = 0 To ListeSails.Count - 1 Step 1
                newItem = New OBLEVIO.fbListBox.TImageItem
                newItem.Item = ListeSails(index)
                newItem.Enabled = True

                ' The sail icon is chosen by the reef-type label ID of the sail. Other IDs leave
                ' the item without an image.
                Select Case ListeSails(index).SailNameReduced.ReefTypeLabelID
                    Case 293
                        newItem.Image = CType(ButtonPics.Images.Item(7), Bitmap)
                    Case 292
                        newItem.Image = CType(ButtonPics.Images.Item(8), Bitmap)
                    Case 291
                        newItem.Image = CType(ButtonPics.Images.Item(9), Bitmap)
                End Select

                ' Items whose text is empty are built but not shown.
                If newItem.ToString <> String.Empty Then
                    lst_Antrieb.Items.Add(newItem)
                End If

                ' newItem is reused as the loop variable over the catalog. The sail item has
                ' already been added, so reassigning the variable does not change the list.
                For iIndex As Integer = 0 To lst_AddAntrieb.Items.Count - 1 Step 1
                    newItem = CType(lst_AddAntrieb.Items(iIndex), OBLEVIO.fbListBox.TImageItem)
                    If TypeOf newItem.Item Is DC_SailReduced AndAlso CType(newItem.Item, DC_SailReduced).SailID = ListeSails(index).SailNameReduced.SailID Then
                        newItem.Enabled = False
                    End If
                Next
            Next

            ListeEngines = db.DK_ShipEngine.GetListeShipEngines(ShipID, 0)
            For index As Integer = 0 To ListeEngines.Count - 1 Step 1
                newItem = New OBLEVIO.fbListBox.TImageItem
                newItem.Item = ListeEngines(index)
                newItem.Enabled = True
                ' All engines share one icon, ButtonPics image 16.
                newItem.Image = CType(ButtonPics.Images.Item(16), Bitmap)

                If newItem.ToString <> String.Empty Then
                    lst_Antrieb.Items.Add(newItem)
                End If

                For iIndex As Integer = 0 To lst_AddAntrieb.Items.Count - 1 Step 1
                    newItem = CType(lst_AddAntrieb.Items(iIndex), OBLEVIO.fbListBox.TImageItem)
                    If TypeOf newItem.Item Is DC_Engine AndAlso CType(newItem.Item, DC_Engine).ID = ListeEngines(index).Engine.ID Then
                        newItem.Enabled = False
                    End If
                Next
            Next
        Finally
            lst_Antrieb.EndUpdate()
            lst_AddAntrieb.EndUpdate()
        End Try

        StopDauerSubFunction(String.Format("{0} --> {1}.FillAntrieb", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as FillAntrieb for equipment: it lists the ship's configured items
    ''' and disables the matching catalog entries in lst_AddEquip.
    ''' </summary>
    Private Sub FillEquipment(sender As Object, ShipID As Integer)
        StartSubFunction(String.Format("{0} --> {1}.FillEquipment", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))

        lst_Equipment.Items.Clear()
        lst_Equipment.BeginUpdate()
        lst_AddEquip.BeginUpdate()
        Try
            Dim newItem As OBLEVIO.fbListBox.TImageItem
            Dim ListeEquipment As List(Of DV_ShipConfig) = db.DK_ShipConfig.GetListeShipConfigByShip(ShipID)

            For index As Integer = 0 To ListeEquipment.Count - 1 Step 1
                newItem = New OBLEVIO.fbListBox.TImageItem
                newItem.Enabled = True
                newItem.Item = ListeEquipment(index)

                If newItem.ToString <> String.Empty Then
                    lst_Equipment.Items.Add(newItem)
                End If

                For iIndex As Integer = 0 To lst_AddEquip.Items.Count - 1 Step 1
                    newItem = CType(lst_AddEquip.Items(iIndex), OBLEVIO.fbListBox.TImageItem)
                    ' Every catalog item must hold a DV_ParamValue, as filled by the equipment
                    ' catalog. Any other type makes this cast throw.
                    If CType(newItem.Item, DV_ParamValue).ID = ListeEquipment(index).Equipment.ID Then
                        newItem.Enabled = False
                    End If
                Next
            Next
        Finally
            lst_Equipment.EndUpdate()
            lst_AddEquip.EndUpdate()
        End Try

        StopDauerSubFunction(String.Format("{0} --> {1}.FillEquipment", IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub btn_NewShip_Click(sender As Object, e As EventArgs) Handles btn_NewShip.Click
        Dim SubFunctionName As String = String.Format("{0}.btn_NewShip_Click", Me.Name)

        Dim StartFunction As String = String.Format("{0} --> {1}.btn_NewShip_Click",
                                                    IIf(Information.IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"),
                                                    Me.Name)
        Dim newItem As DC_Ship
        Dim NewShipName As String = String.Empty
        ' Nothing gives the enum its zero value, which is kept when the dialog returns neither 1
        ' nor 2.
        Dim NewShipDriveType As eAntriebsArt = Nothing
        Dim DialogResult As Integer

        StartSubFunction(StartFunction)

        ' vbCrLf is inserted into the {0} placeholder of the translated prompt. The name the user
        ' types comes back through NewShipName.
        DialogResult = DialogBox.ShowTextEdit(String.Format(m_Translation.TT.GetText(eLabelID.ltvt_Schiffe_EnterNewShipName), vbCrLf), DlgStyle_SegelMotorCancel, NewShipName, 50)

        ' Dialog result 1 chooses SegelMomentor and 2 chooses SementjeMotor. Any other result
        ' leaves the drive type at its zero value.
        Select Case DialogResult
            Case 1
                NewShipDriveType = eAntriebsArt.SegelMomentor
            Case 2
                NewShipDriveType = eAntriebsArt.SementjeMotor
        End Select

        ' A ship is created only when the trimmed name is not empty. It is only added to the list
        ' here, not written to the database.
        If myTrim(NewShipName) <> "" Then
            newItem = New DC_Ship
            newItem.ShipName = NewShipName
            newItem.TypeOfDrive = NewShipDriveType

            Dim Index As Integer = lst_Schiffe.Items.Add(newItem)
            ' Selecting the new item runs the selection handler for it first. SetLayout then
            ' switches to edit mode, and ClearShipData blanks whatever the handler loaded, so the
            ' user starts from empty editors.
            lst_Schiffe.SelectedIndex = Index
            SetLayout(True, False)
            ClearShipData(SubFunctionName)
        End If
        StopDauerSubFunction(StartFunction)
    End Sub

End Class
