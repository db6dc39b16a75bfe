Imports OBLEVIO.DBConnector.def

''' <summary>
''' First steps for a new user, shown at start while no ship is stored and from the System tab.
''' Each step's button runs the same System tab button of the main window, so the dialogs open
''' just as they do from there; the tab is brought to the front first. The click is raised on the
''' button itself: while this dialog is modal, Mono also disables the main window, whose buttons
''' then ignore PerformClick.
''' </summary>
Public Class frm_QuickStart

    Private Sub frm_QuickStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = TT.GetText(eLabelID.frm_QuickStart_0001)
        Me.lbl_Intro.Text = TT.GetText(eLabelID.frm_QuickStart_0002)
        Me.lbl_StepShip.Text = TT.GetText(eLabelID.frm_QuickStart_0003)
        Me.btn_StepShip.Text = TT.GetText(eLabelID.frm_QuickStart_0004)
        Me.lbl_StepPersons.Text = TT.GetText(eLabelID.frm_QuickStart_0005)
        Me.btn_StepPersons.Text = TT.GetText(eLabelID.frm_QuickStart_0006)
        Me.lbl_StepGeneral.Text = TT.GetText(eLabelID.frm_QuickStart_0007)
        Me.btn_StepGeneral.Text = TT.GetText(eLabelID.frm_QuickStart_0008)
        Me.lbl_StepUnits.Text = TT.GetText(eLabelID.frm_QuickStart_0009)
        Me.btn_StepUnits.Text = TT.GetText(eLabelID.frm_QuickStart_0010)
        Me.lbl_StepNMEA.Text = TT.GetText(eLabelID.frm_QuickStart_0011)
        Me.btn_StepNMEA.Text = TT.GetText(eLabelID.frm_QuickStart_0012)
        Me.lbl_StepStartTrip.Text = TT.GetText(eLabelID.frm_QuickStart_0013)
        Me.btn_Close.Text = TT.GetText(eLabelID.frm_QuickStart_0015)
    End Sub

    Private Sub frm_QuickStart_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub RunSystemButton(ByVal target As Button)
        MainForm.TabControl1.SelectedTab = MainForm.tab_Configuration
        Me.InvokeOnClick(target, EventArgs.Empty)
    End Sub

    Private Sub btn_StepShip_Click(sender As Object, e As EventArgs) Handles btn_StepShip.Click
        RunSystemButton(MainForm.btn_EdtSchiffsdaten)
    End Sub

    Private Sub btn_StepPersons_Click(sender As Object, e As EventArgs) Handles btn_StepPersons.Click
        RunSystemButton(MainForm.btn_EdtPersons)
    End Sub

    Private Sub btn_StepGeneral_Click(sender As Object, e As EventArgs) Handles btn_StepGeneral.Click
        RunSystemButton(MainForm.btn_ConfigAllgemein)
    End Sub

    Private Sub btn_StepUnits_Click(sender As Object, e As EventArgs) Handles btn_StepUnits.Click
        RunSystemButton(MainForm.btn_ConfigUnits)
    End Sub

    Private Sub btn_StepNMEA_Click(sender As Object, e As EventArgs) Handles btn_StepNMEA.Click
        RunSystemButton(MainForm.btn_ConfigNMEA)
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
