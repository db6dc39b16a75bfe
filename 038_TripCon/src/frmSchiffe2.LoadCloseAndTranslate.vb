' Manages the closing, keyboard and loading behaviour of the ship dialog. On close, pending edits
' trigger a save-or-discard prompt, and a failed save or a cancel keeps the form open. Otherwise
' the form is hidden and reused instead of disposed. Enter runs the add or remove button of the
' focused tank, battery, drive or equipment control, and elsewhere moves focus like Tab; F1 opens
' help. Loading translates every caption and unit text, applies the back colour and sets the
' initial layout.
Imports OBLEVIO

Partial Public Class frmSchiffe2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before the form goes away and decides whether it may. The prompt appears only when
    ''' _Changed is set.
    ''' </summary>
    Private Sub frmSchiffe2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The same label string is built for the start and stop calls so the two trace entries
        ' match.
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.frmSchiffe2_FormClosing", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name))

        If _Changed Then
            ' Result 1 saves, 2 discards and 3 cancels the close. Any other result skips all three
            ' cases and the close continues.
            Select Case Classes.DialogBox.Show(m_Translation.TT.GetText(DBConnector.def.eLabelID.Common_ShouldBeSaved), DlgStyle_SaveOrNot, 0, 0)
                Case 1
                    ' The flag is set before the save handler is called directly. Its outcome is
                    ' read back afterwards through _ErrorOnSave.
                    _CloseAfterSave = True
                    Call btn_Save_Click(Me, New System.EventArgs)
                    ' A failed save cancels the close, so the form stays open with the user's
                    ' edits still in place.
                    If _ErrorOnSave Then
                        e.Cancel = True
                        Exit Sub
                    End If

                Case 2
                    ' Clearing the flag means the next close of this reused instance does not
                    ' prompt again unless a new edit sets it.
                    _Changed = False

                Case 3
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Reached only when the close was not cancelled above. When the selected camera type is a
        ' video camera, the video devices are initialised again.
        If MainForm.getSelectedCameraType = DBConnector.def.eCameraType.VideoCamera Then
            MainForm.InitVideoDevices()
        End If

        ' The form is only hidden, so the same instance and its field values are reused the next
        ' time it is shown; a modal close goes ahead (it keeps the instance as well), so the windows
        ' ShowDialog disabled are enabled again. This is reached after a successful save, after
        ' discarding, and when nothing changed.
        e.Cancel = Not Modal
        Hide()

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.frmSchiffe2_FormClosing", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub frmSchiffe2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the help file at its first page, whichever control has focus.
        If e.KeyCode = Keys.F1 Then Call m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
    End Sub

    Private Sub frmSchiffe2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.frmSchiffe2_KeyPress", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name))

        ' Enter acts as a shortcut only if the matching button is enabled, so it keeps the same
        ' rules as a click. The focused control, not the button, is passed as sender.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If edt_TankVol.Focused Then
                If btn_TankAdd.Enabled Then Call btn_AddTank_Click(edt_TankVol, New System.EventArgs)

            ElseIf edt_AkkuVol.Focused Then
                If btn_AkkuAdd.Enabled Then Call btn_AddAkku_Click(edt_AkkuVol, New System.EventArgs)

            ElseIf lst_AddAntrieb.Focused Then
                If btn_AntriebAdd.Enabled Then Call btn_AddAntrieb_Click(lst_AddAntrieb, New System.EventArgs)

            ElseIf lst_Antrieb.Focused Then
                ' On the list of assigned drives, Enter removes the selection rather than adding
                ' one.
                If btn_AntriebRemove.Enabled Then Call btn_RemoveAntrieb_Click(lst_Antrieb, New System.EventArgs)

            ElseIf lst_AddEquip.Focused Then
                If btn_EquipAdd.Enabled Then Call btn_AddEquip_Click(lst_AddEquip, New System.EventArgs)

            ElseIf lst_Equipment.Focused Then
                If btn_EquipRemove.Enabled Then Call btn_RemoveEquip_Click(lst_Equipment, New System.EventArgs)
            Else
                ' For any other focused control, Enter moves focus to the next control in tab
                ' order. Marking the key handled stops the Enter character from being processed
                ' further. The shortcut branches leave e.Handled unset.
                SendKeys.Send("{Tab}")
                e.Handled = True
            End If

        End If

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.frmSchiffe2_KeyPress", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name))
    End Sub

    Private Sub frmSchiffe2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are translated before the layout is set up. The group box caption is then set
        ' to a single space before SetLayout(True, True) runs.
        TranslateGUI()
        InitBackColor()
        gbx_ShipName.Text = " "
        Call SetLayout(True, True)
    End Sub

    Private Sub TranslateGUI()
        ' One TT instance is created and used for every lookup in this method.
        With New m_Translation.TT
            lbl_ShipType.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_ShipType)
            lbl_Equipment.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Equipment)
            lbl_Antrieb.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Imp)
            lbl_DraftMax.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_DraftMax)
            lbl_Displace.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Displace)
            lbl_KeelType.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_KeelType)
            lbl_PassHeight.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_PassHeight)
            lbl_ShipNumber.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_ShipNumber)
            lbl_LoA.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_LoA)
            lbl_WoA.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_WoA)
            lbl_Tanks.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Tanks)
            lbl_Akkus.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Akkus)
            lbl_TransInstDepth.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_TransInstDepth)
            gbx_StatDat.Text = .GetText(DBConnector.def.eLabelID.Dialog_gbx_StatDat)
            lbl_CorrFactLog.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_CorrFactLog)
            gbx_dynDat.Text = .GetText(DBConnector.def.eLabelID.Dialog_gbx_dynDat)
            gbx_Pool.Text = .GetText(DBConnector.def.eLabelID.Dialog_gbx_Pool)
            ' The add and remove labels are shared by the tank, battery, drive and equipment
            ' buttons, so each button shows the same word as its counterparts.
            btn_AntriebRemove.Text = .GetText(DBConnector.def.eLabelID.Measure_btn_Remove)
            btn_AntriebAdd.Text = .GetText(DBConnector.def.eLabelID.Config_btn_add)
            btn_AkkuRemove.Text = .GetText(DBConnector.def.eLabelID.Measure_btn_Remove)
            btn_EquipAdd.Text = .GetText(DBConnector.def.eLabelID.Config_btn_add)
            btn_EquipRemove.Text = .GetText(DBConnector.def.eLabelID.Measure_btn_Remove)
            btn_TankAdd.Text = .GetText(DBConnector.def.eLabelID.Config_btn_add)
            btn_AkkuAdd.Text = .GetText(DBConnector.def.eLabelID.Config_btn_add)
            btn_TankRemove.Text = .GetText(DBConnector.def.eLabelID.Measure_btn_Remove)
            btn_Refueling.Text = .GetText(DBConnector.def.eLabelID.Dialog_btn_Refuel)
            btn_Schiffsfoto.Text = .GetText(DBConnector.def.eLabelID.Dialog_btn_Photo)
            btn_Change.Text = .GetText(DBConnector.def.eLabelID.Dialog_btn_Modify)
            btn_Delete.Text = .GetText(DBConnector.def.eLabelID.Common_btn_Delete)
            btn_Save.Text = .GetText(DBConnector.def.eLabelID.Common_btn_Save)
            btn_NewShip.Text = .GetText(DBConnector.def.eLabelID.Dialog_btn_NewShip)
            btn_Close.Text = .GetText(DBConnector.def.eLabelID.Common_btn_Close)
            gbx_Schiff.Text = .GetText(DBConnector.def.eLabelID.Dialog_gbx_Schiff)
            btn_Abort.Text = .GetText(DBConnector.def.eLabelID.Common_btn_Cancel)
            ' Sets only the title of the tooltip component; the individual tooltip texts are not
            ' set here.
            TTip.ToolTipTitle = .GetText(DBConnector.def.eLabelID.Common_Hints)
            Text = .GetText(DBConnector.def.eLabelID.Dialog_frmSchiffe2)
            lbl_Volumen.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Volumen)
            lbl_Capacity.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Capacity)
            lbl_FlagOf.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_FlagOf)
            lbl_PortOfRegistry.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_PortOfRegistry)
            lbl_CallSign.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_CallSign)
            lbl_MMSI.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_MMSI)
            ' The unit captions follow the quantity. Metres are used for depth, lengths, draft and
            ' passage height, tonnes for displacement, litres for tank volume, and ampere-hours
            ' for battery capacity.
            edt_TransInstDepth.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_m)
            edt_LoA.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_m)
            edt_DraftMax.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_m)
            edt_WoA.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_m)
            edt_Displace.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_t)
            edt_PassHeight.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_m)
            edt_TankVol.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_l)
            edt_AkkuVol.UnitText = .GetText(DBConnector.def.eLabelID.Common_UnitText_Ah)
            lbl_Shipname.Text = .GetText(DBConnector.def.eLabelID.Dialog_lbl_Shipname)
        End With
    End Sub

End Class
