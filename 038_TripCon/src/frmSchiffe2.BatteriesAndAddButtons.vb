' Event handlers for the ship form cover the Akku list, edit and abort buttons, input filtering,
' background colours, text selection on click, and modal dialogs that add drive, equipment, tank
' and Akku types, edit the ship photo or open refueling. The handlers share form state: _Changed,
' FocusedObject, _Schiffsfoto, _PicChanged and EditMode. Each modal dialog follows the same order:
' it is configured, shown, read back, then released through m_main1.DisposeObject. The add
' handlers then reselect an entry in the matching list. Many handlers wrap their work in
' m_Tools.StartSubFunction and StopDauerSubFunction, passing both the same text.
Imports OBLEVIO.DBConnector.def

Partial Public Class frmSchiffe2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generic holder that pairs one value of type T with a Boolean Insert flag.
    ''' </summary>
    Private Class TInsertItem(Of T)
        Friend Item As T
        Friend Insert As Boolean
    End Class

    ''' <summary>
    ''' Removes each selected Akku entry, then refreshes the button state. The loop always takes
    ''' SelectedItems(0), because every removal shrinks the selection; enumerating SelectedItems
    ''' while removing from Items would alter the collection being walked.
    ''' </summary>
    Private Sub btn_RemoveAkku_Click(sender As Object, e As System.EventArgs) Handles btn_AkkuRemove.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_RemoveAkku_Click", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        While lst_Akkus.SelectedItems.Count > 0
            lst_Akkus.Items.Remove(lst_Akkus.SelectedItems(0))
        End While
        SetAkkuButtonState()
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_RemoveAkku_Click", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' A double-click removes entries only when the remove button is enabled. It therefore follows
    ''' the same rule SetAkkuButtonState applies: something must be selected.
    ''' </summary>
    Private Sub lst_Akkus_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lst_Akkus.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_Akkus_MouseDoubleClick", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        If btn_AkkuRemove.Enabled Then
            btn_RemoveAkku_Click(sender, New EventArgs)
        End If
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_Akkus_MouseDoubleClick", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub lst_Akkus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Akkus.SelectedIndexChanged
        SetAkkuButtonState()
    End Sub

    Private Sub edt_AkkuVol_ValueChanged(sender As Object, e As EventArgs) Handles edt_AkkuVol.ValueChanged
        SetAkkuButtonState()
    End Sub

    ''' <summary>
    ''' Add is allowed only for a volume above zero, so 0 disables it. Remove is allowed only while
    ''' an entry is selected. This runs after a selection change, a volume change and a removal.
    ''' </summary>
    Private Sub SetAkkuButtonState()
        btn_AkkuAdd.Enabled = edt_AkkuVol.Value > 0
        btn_AkkuRemove.Enabled = lst_Akkus.SelectedItem IsNot Nothing
    End Sub

#Region "Change-Button"
    ''' <summary>
    ''' Editing starts only when a ship is selected. A SelectedIndex of -1 means no selection and
    ''' shows the translated no-selection message instead.
    ''' </summary>
    Private Sub btn_Change_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Change.Click
        Dim SubFunctionName As String = String.Format("{0}.btn_Change_Click", Me.Name)
        Dim MethodeName As String = String.Format("{0} --> {1}.btn_Change_Click", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        m_Tools.StartSubFunction(MethodeName)

        If (lst_Schiffe.SelectedIndex >= 0) Then
            ' Marks the form as being edited; btn_Abort_Click resets this flag to False.
            _Changed = True
            SetLayout(False, False)
        Else
            Classes.DialogBox.Show(m_Translation.TT.GetText(eLabelID.mtx_NoSelection), DlgStyle_Close, 0, 0)
        End If
        m_Tools.StopDauerSubFunction(MethodeName)
    End Sub
#End Region

#Region "Keypresses / Validating"
    ''' <summary>
    ''' Setting Handled stops a typed '@' from reaching the ship number box; every other key passes
    ''' through.
    ''' </summary>
    Private Sub edt_ShipNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edt_ShipNumber.KeyPress
        Select Case e.KeyChar
            Case "@"c
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "Hintergrund-Definitionen"
    ''' <summary>
    ''' The five group boxes take the same colour. This is re-applied whenever the system colours
    ''' change, so they follow the current theme.
    ''' </summary>
    Private Sub InitBackColor()
        Dim c As System.Drawing.Color = ProfessionalColors.ImageMarginGradientMiddle
        gbx_dynDat.BackColor = c
        gbx_Pool.BackColor = c
        gbx_ShipName.BackColor = c
        gbx_StatDat.BackColor = c
        gbx_Schiff.BackColor = c
    End Sub

    Private Sub frmSchiffe2_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub
#End Region

    ''' <summary>
    ''' Selects the whole text on the first click into a box. FocusedObject remembers that box, so
    ''' further clicks in it place the caret instead of reselecting. The sender is cast to TextBox,
    ''' so each control listed here must be one.
    ''' </summary>
    Private Sub Handle_TextClick(sender As Object, e As EventArgs) _
     Handles edt_ShipType.Click, edt_WoA.Click, edt_TankVol.Click, edt_Displace.Click, edt_DraftMax.Click, edt_LoA.Click, edt_PassHeight.Click, _
             edt_AkkuVol.Click, edt_ShipNumber.Click, edt_TransInstDepth.Click, edt_CorrFactLog.Click, edt_Shipname.Click, edt_Keeltype.Click
        If Not sender Is Nothing Then
            If Not sender.Equals(FocusedObject) Then
                CType(sender, TextBox).SelectAll()
                FocusedObject = sender
            End If
        End If
    End Sub

    ''' <summary>
    ''' Discards edits: the flag is cleared and three error markers are removed. The data is then
    ''' cleared, the ship list reloaded and the last ship reselected, in that order, since selection
    ''' needs the reloaded list. If no ship ends up selected, the form switches to SetLayout(True,
    ''' True).
    ''' </summary>
    Private Sub btn_Abort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Abort.Click
        Dim SubFunctionName As String = String.Format("{0}.btn_Abort_Click", Me.Name)
        Dim MethodeName As String = String.Format("{0} --> {1}.btn_Abort_Click", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        m_Tools.StartSubFunction(MethodeName)

        _Changed = False
        Err.SetError(lst_Schiffe, "")
        Err.SetError(edt_ShipNumber, "")
        Err.SetError(lbl_Antrieb, "")
        ClearShipData(SubFunctionName)
        InitShips(SubFunctionName)
        SelectLastShip(SubFunctionName)
        If lst_Schiffe.SelectedItem Is Nothing Then
            SetLayout(True, True)
        End If
        m_Tools.StopDauerSubFunction(MethodeName)
    End Sub

    ''' <summary>
    ''' The selected drive type's LabelID picks the dialog. Groß and Klein open frm_AddNewSail,
    ''' which also receives the type as _SailType; Muskelkraft opens frm_AddNewEngine. Both dialogs
    ''' get this form as ParamForm and close after saving.
    ''' </summary>
    Private Sub btn_AddNewAntrieb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddNewAntrieb.Click
        If Not IsNothing(lst_AntriebType.SelectedItem) Then
            Dim intID As DV_ParamValue = CType(lst_AntriebType.SelectedItem, DV_ParamValue)

            Dim AddNewParam As Form = Nothing
            Select Case intID.LabelID
                Case eLabelID.Groß, eLabelID.Klein
                    AddNewParam = New frm_AddNewSail()
                    CType(AddNewParam, frm_AddNewSail).ExitAfterSave = True
                    CType(AddNewParam, frm_AddNewSail)._SailType = intID
                    Dim _ParamForm As Form = Me
                    CType(AddNewParam, frm_AddNewSail).ParamForm = _ParamForm
                Case eLabelID.Muskelkraft
                    AddNewParam = New frm_AddNewEngine()
                    CType(AddNewParam, frm_AddNewEngine).ExitAfterSave = True
                    Dim _ParamForm As Form = Me
                    CType(AddNewParam, frm_AddNewEngine).ParamForm = _ParamForm
            End Select


            AddNewParam.Owner = Me
            AddNewParam.StartPosition = FormStartPosition.CenterParent
            ' The translated text is concatenated into the format string, and the selected type's
            ' Label fills {0} in front of it.
            AddNewParam.Text = String.Format("{0} " & m_Translation.TT.GetText(eLabelID.mtx_NeuerTypeEintrag), CType(lst_AntriebType.SelectedItem, DV_ParamValue).Label)
            AddNewParam.ShowDialog()
            m_main1.DisposeObject(AddNewParam)
            AddNewParam = Nothing
            ' Reselects the type chosen before the dialog opened.
            lst_AntriebType.SelectedItem = intID
        End If
    End Sub

    ''' <summary>
    ''' Opens the generic parameter dialog for ship equipment, with the selected equipment type as
    ''' its master. Afterwards that type is selected again.
    ''' </summary>
    Private Sub btn_AddNewEquipment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddNewEquipment.Click
        If Not IsNothing(lst_EquipType.SelectedItem) Then
            Dim intID As DV_ParamValue = CType(lst_EquipType.SelectedItem, DV_ParamValue)
            Dim AddNewParam As New frm_AddNewParam
            AddNewParam.ExitAfterSave = True
            AddNewParam._Parameter = m_Tools.GetParameter(TParameter.ShipEquipName)
            AddNewParam._Master = intID
            AddNewParam.ParamForm = Me
            AddNewParam.Owner = Me
            AddNewParam.StartPosition = FormStartPosition.CenterParent
            AddNewParam.Text = String.Format("{0} " & m_Translation.TT.GetText(eLabelID.mtx_NeuerTypeEintrag), CType(lst_EquipType.SelectedItem, DV_ParamValue).Label)
            AddNewParam.ShowDialog()
            m_main1.DisposeObject(AddNewParam)
            lst_EquipType.SelectedItem = intID
        End If
    End Sub

    ''' <summary>
    ''' Opens the generic parameter dialog for tanks, with no master, and asks it to refresh the
    ''' tank list.
    ''' </summary>
    Private Sub btn_AddNewTank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddNewTank.Click
        Dim AddNewParam As New frm_AddNewParam
        AddNewParam.ExitAfterSave = True
        AddNewParam._Parameter = m_Tools.GetParameter(TParameter.Tanks)
        AddNewParam._Master = Nothing
        AddNewParam.ParamForm = Me
        AddNewParam.Owner = Me
        AddNewParam.StartPosition = FormStartPosition.CenterParent
        AddNewParam.Text = String.Format("{0} " & m_Translation.TT.GetText(eLabelID.mtx_NeuerTypeEintrag), m_Translation.TT.GetText(eLabelID.mtx_Tank))
        AddNewParam._Refresh = frm_AddNewParam.eRefresh.Tanks
        AddNewParam.ShowDialog()

        ' _LastID is read before the dialog is released, because it is needed afterwards.
        Dim lngID As Integer = AddNewParam._LastID
        m_main1.DisposeObject(AddNewParam)

        ' Tank list items are TImgItem wrappers, so the ID is taken from the wrapped
        ' DV_ParamValue. The first matching item is selected; if none matches, for example after a
        ' cancel, the selection stays unchanged.
        For Each tmpItem As OBLEVIO.fbComboBox.TImgItem In lst_TankType.Items
            If CType(tmpItem.Item, DV_ParamValue).ID = lngID Then
                lst_TankType.SelectedItem = tmpItem
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same flow as the tank button but for Akku types. Here lst_AkkuType holds DV_ParamValue
    ''' objects directly, so the loop compares IDs without unwrapping.
    ''' </summary>
    Private Sub btn_AddNewAkku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddNewAkku.Click
        Dim AddNewParam As New frm_AddNewParam
        AddNewParam.ExitAfterSave = True
        AddNewParam._Parameter = m_Tools.GetParameter(TParameter.Stromversorgung)
        AddNewParam._Master = Nothing
        AddNewParam.ParamForm = Me
        AddNewParam.Owner = Me
        AddNewParam.StartPosition = FormStartPosition.CenterParent
        AddNewParam.Text = String.Format("{0} " & m_Translation.TT.GetText(eLabelID.mtx_NeuerTypeEintrag), m_Translation.TT.GetText(eLabelID.mtx_Akku))
        AddNewParam._Refresh = frm_AddNewParam.eRefresh.Akku
        AddNewParam.ShowDialog()

        Dim lngID As Integer = AddNewParam._LastID
        m_main1.DisposeObject(AddNewParam)

        For Each tmpItem As DV_ParamValue In lst_AkkuType.Items
            If tmpItem.ID = lngID Then
                lst_AkkuType.SelectedItem = tmpItem
                Exit Sub
            End If
        Next
    End Sub

#Region "Schiffsfoto"

    ''' <summary>
    ''' The photo dialog gets the current _Schiffsfoto bytes. Its editing panel and save button work
    ''' only in EditMode. Only an OK result copies the bytes back and sets _PicChanged; any other
    ''' result leaves the stored photo alone.
    ''' </summary>
    Private Sub btn_Schiffsfoto_Click(sender As Object, e As EventArgs) Handles btn_Schiffsfoto.Click
        Dim frmPic As New frm_AddPicture(m_Translation.TT.GetText(eLabelID.mtx_Schiffsfoto))
        frmPic.Owner = Me
        frmPic.StartPosition = FormStartPosition.CenterParent
        frmPic.Uc_AddFoto1.PictureBinDat = _Schiffsfoto
        frmPic.Uc_AddFoto1.SplitContainer1.Panel2.Enabled = EditMode
        frmPic.btn_Save.Enabled = EditMode

        If frmPic.ShowDialog = Windows.Forms.DialogResult.OK Then
            _Schiffsfoto = frmPic.Uc_AddFoto1.PictureBinDat
            _PicChanged = True
        End If
        m_main1.DisposeObject(frmPic)
        frmPic = Nothing
    End Sub

#End Region


    ''' <summary>
    ''' The volume unit comes from the parameter value that is the selected Akku type's Master,
    ''' looked up through db.DK_ParamValue. With nothing selected, the unit text is cleared.
    ''' </summary>
    Private Sub lst_AkkuType_SelectedValueChanged(sender As Object, e As EventArgs) Handles lst_AkkuType.SelectedValueChanged
        If lst_AkkuType.SelectedItem IsNot Nothing Then
            Dim PV As DV_ParamValue = db.DK_ParamValue.GetParamValue(CType(lst_AkkuType.SelectedItem, DV_ParamValue).Master, Nothing)
            edt_AkkuVol.UnitText = PV.Label
        Else
            edt_AkkuVol.UnitText = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Refueling opens only for a selected ship whose ID is above zero; IDs of 0 or below do
    ''' nothing. The dialog is placed by GetLocationToCenterForm and shown modally with this form as
    ''' owner.
    ''' </summary>
    Private Sub btn_Refueling_Click(sender As Object, e As EventArgs) Handles btn_Refueling.Click
        If lst_Schiffe.SelectedItem Is Nothing Then Exit Sub
        Dim _Ship As DC_Ship = DirectCast(lst_Schiffe.SelectedItem, DC_Ship)
        If _Ship.ID > 0 Then
            Dim frmRF As New frm_Refueling(_Ship)
            frmRF.StartPosition = FormStartPosition.Manual
            frmRF.Location = m_Tools.GetLocationToCenterForm(frmRF)
            frmRF.ShowDialog(Me)
            m_main1.DisposeObject(frmRF)
        End If
    End Sub

End Class
