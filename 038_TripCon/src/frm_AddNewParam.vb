' Provides a dialog for entering names of new values for one parameter and saving each one,
' optionally under a master value. Before showing it, the caller sets _Parameter, and optionally
' _Master, ParamForm, ExitAfterSave and _Refresh. Each save inserts a record and stores the new ID
' in _LastID. It then makes ParamForm reload its lists. Equipment values under a ShipEquipType
' master take the equipment path, and all other values take the parameter list, or the frmSchiffe2
' sections picked by _Refresh.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Public Class frm_AddNewParam
    ''' <summary>
    ''' Selects which frmSchiffe2 sections are reloaded after a save that is not for equipment; All
    ''' (the default) reloads equipment, tanks and Akku types together.
    ''' </summary>
    Friend Enum eRefresh
        All = 0
        Tanks
        Akku
    End Enum
    ''' <summary>
    ''' Optional parent value; when Nothing, the new value gets MasterID 0 and the save never takes
    ''' the equipment refresh path.
    ''' </summary>
    Friend _Master As DV_ParamValue
    ''' <summary>
    ''' Must be set before saving, as its ID is read without a check.
    ''' </summary>
    Friend _Parameter As DV_Parameter
    Friend ParamForm As Form
    Friend ExitAfterSave As Boolean = False
    ''' <summary>
    ''' ID returned by the most recent insert; it stays readable after closing because the instance
    ''' survives.
    ''' </summary>
    Friend _LastID As Integer
    Friend _Refresh As eRefresh = eRefresh.All


    Private Sub frm_AddNewParam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the form, so the same instance can be shown again and _LastID stays
        ' readable after the dialog is gone.
        ' A modal close goes ahead (it keeps the instance as well), so the windows ShowDialog disabled
        ' are enabled again.
        e.Cancel = Not Modal : Me.Hide()
    End Sub

    Private Sub frm_AddNewParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)

    End Sub
    Private Sub frm_AddNewParam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TranslateGUI()

    End Sub
    Private Sub TranslateGUI()
        lbl_Bezeichnung.Text = TT.GetText(eLabelID.Bezeichnung)

        btn_Close.Text = TT.GetText(eLabelID.Abbrechen)
        btn_Save.Text = TT.GetText(eLabelID.lbl_Speichern)

    End Sub
    ''' <summary>
    ''' Text box that has already had its text selected by a click; see Handle_TextClick.
    ''' </summary>
    Private FocusedObject As Object

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' A name that myTrim turns into an empty string is ignored: nothing is saved, no refresh
        ' happens and the dialog stays open.
        If myTrim(edt_Bezeichnung.Text) <> "" Then
            Dim temp As New DV_ParamValueAdd
            Dim IsEquipment As Boolean
            temp.Active = eActive.Active
            temp.MasterID = 0
            If Not IsNothing(_Master) Then
                temp.MasterID = _Master.ID
                IsEquipment = _Master.Parameter.PName = TParameter.ShipEquipType
            End If
            ' The untrimmed text is stored; trimming is only used for the emptiness check above.
            temp.Name = edt_Bezeichnung.Text
            temp.PID = _Parameter.ID

            Dim ID As Integer
            ID = db.DK_ParamValue.Insert(temp, True)
            _LastID = ID
            If IsEquipment Then
                If TypeOf ParamForm Is frmParameter2 Then
                    CType(ParamForm, frmParameter2).FillEquip(_Master)
                ElseIf TypeOf ParamForm Is frmSchiffe2 Then
                    CType(ParamForm, frmSchiffe2).InitEquipment("frm_AddNewParam")
                End If
            Else
                If TypeOf ParamForm Is frmParameter2 Then
                    CType(ParamForm, frmParameter2).lst_Parameter_SelectedIndexChanged(Me, New System.EventArgs())
                ElseIf TypeOf ParamForm Is frmSchiffe2 Then
                    Select Case _Refresh
                        Case eRefresh.Tanks
                            CType(ParamForm, frmSchiffe2).InitTanks("frm_AddNewParam")
                        Case eRefresh.Akku
                            CType(ParamForm, frmSchiffe2).InitAkkuType("frm_AddNewParam")
                        Case Else
                            CType(ParamForm, frmSchiffe2).InitEquipment("frm_AddNewParam")
                            CType(ParamForm, frmSchiffe2).InitTanks("frm_AddNewParam")
                            CType(ParamForm, frmSchiffe2).InitAkkuType("frm_AddNewParam")
                    End Select
                End If

            End If
            ' Clearing and refocusing lets several values be entered in a row unless ExitAfterSave
            ' closes the dialog.
            edt_Bezeichnung.Text = ""
            edt_Bezeichnung.Focus()
            If ExitAfterSave Then Me.Close()
        End If
    End Sub

    Private Sub edt_Bezeichnung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edt_Bezeichnung.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same path as the Save button, so the ExitAfterSave and empty-name
            ' rules apply here as well.
            btn_Save.PerformClick()
            edt_Bezeichnung.Text = ""
            edt_Bezeichnung.Focus()
        End If
    End Sub


    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub Handle_TextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_Bezeichnung.Click
        ' Only the first click after entering the box selects all its text; later clicks place the
        ' caret normally until Leave resets FocusedObject.
        If Not sender Is Nothing AndAlso Not sender.Equals(FocusedObject) Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub
    Private Sub Handle_TextLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_Bezeichnung.Leave
        FocusedObject = Nothing
    End Sub

End Class
