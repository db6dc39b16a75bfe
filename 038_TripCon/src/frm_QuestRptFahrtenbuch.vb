Imports OBLEVIO.DBConnector
Imports System.IO
Public Class frm_QuestRptFahrtenbuch

    ' Bericht erstellt .....

    Friend _VonDZ As String = String.Empty
    Friend _BisDZ As String = String.Empty

    ''' <summary>
    ''' Untyped; holds the text box most recently selected by Handle_TextClick.
    ''' </summary>
    Private FocusedObject
    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click
        Dim fi As New FileInfo(IO.Path.Combine(m_Tools.AppPath(False), "Fahrtenbuch.exe"))
        If (Not fi.Exists) Then
            MsgBox(String.Format(TT.GetText(def.eLabelID.errFileNotFound), vbNewLine, fi.FullName))
            Exit Sub
        End If

        Enabled = False
        Dim sInhaber As String = m_Tools.SerializeString(edt_Inhaber.Text)
        Dim sVerein As String = m_Tools.SerializeString(edt_Verein.Text)
        ' The comparison yields a Boolean, which Convert.ToInt32 turns into 1 or 0.
        Dim iViewWetter As Integer = Convert.ToInt32(chk_ViewWetter.CheckState = CheckState.Checked)
        Dim iEnterprise As Integer = Convert.ToInt32(m_Tools.lic.Enterprise)

        Dim myFileName As String = fi.FullName
        ' The doubled braces stay as a literal {0} in the resulting string, while the other
        ' placeholders are filled.
        Dim myRptProcessCmd As String = String.Format("-Inhaber {0} -Verein {1} -Sender {{0}} -ViewWetter {2} -OpenPDF 1 -VonDZ {3} -BisDZ {4} -LangID {5} -Enterprise {6}", _
                               sInhaber, sVerein, iViewWetter, _VonDZ, _BisDZ, db.getLangID, iEnterprise)
        Dim dlg As New frm_CreateReport(def.eLabelID.Report_Fahrtenbuch, def.eLabelID.Report_WindowTitle, myFileName, myRptProcessCmd, True, True)
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = m_Tools.GetLocationToCenterForm(dlg)
        dlg.Show(m_Tools.MainForm)
        dlg.Refresh()
        Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
        Me.Close()

    End Sub

    Private Sub frm_QuestRptFahrtenbuch_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles Me.KeyDown
        ' Enter moves the focus from Inhaber to Verein and then to the create button.
        If (e.KeyCode = Keys.Enter) Then
            If (edt_Inhaber.Focused) Then
                edt_Verein.Focus()
            ElseIf (edt_Verein.Focused) Then
                btn_CreateBericht.Focus()
            End If
        ElseIf (e.KeyCode = Keys.F1) Then
            m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the text boxes is passed on to KeyDown, which moves the focus, instead of clicking the default button.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Only these two boxes are exempt; anywhere else Enter reaches the base class, which
        ' clicks AcceptButton.
        If (keyData = Keys.Enter) AndAlso (edt_Inhaber.Focused OrElse edt_Verein.Focused) Then
            Return False
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles _
        btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_QuestRptFahrtenbuch_Load(sender As Object, e As EventArgs) Handles _
        MyBase.Load

        ' Escape runs btn_Close.
        Me.CancelButton = btn_Close
        Me.AcceptButton = btn_CreateBericht
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        btn_CreateBericht.Text = TT.GetText(def.eLabelID.lbtn_CreateBericht)
        btn_Close.Text = TT.GetText(def.eLabelID.lbtn_Close)
        chk_ViewWetter.Text = TT.GetText(def.eLabelID.lbl_ViewWetter)
        gbx_Inhaber.Text = TT.GetText(def.eLabelID.gbx_Inhaber)
        Label1.Text = TT.GetText(def.eLabelID.lbl_Account)
        Label2.Text = TT.GetText(def.eLabelID.lbl_Verein)
        Me.Text = TT.GetText(def.eLabelID.Report_Fahrtenbuch)
    End Sub


    Private Sub Handle_TextClick(sender As Object, e As EventArgs)
        ' The text is selected only when the clicked box differs from the last one, so a second
        ' click in the same box leaves the selection alone.
        If (Not (sender Is Nothing)) AndAlso (Not (sender.Equals(FocusedObject))) Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub
End Class
