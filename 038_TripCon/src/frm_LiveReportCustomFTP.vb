' Edits the custom FTP settings held in m_Tools through the embedded FTP input control. On load
' the form enables key preview, translates its captions and fills the control from the stored
' m_Tools values. Both buttons read the control into a TFTPConnectionInfo and pass it to
' LiveReportStuff.TestFTP. The test button only reports the outcome in a message box. OK writes
' the values back to m_Tools only when the test passes, and sets DialogResult to OK or No.
Imports OBLEVIO.DBConnector

Public Class frm_LiveReportCustomFTP

#Region "Form"
    Private Sub frm_QuestWebReport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.[F1] Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_QuestWebReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without key preview, an F1 press while a text box has focus would go to that box and
        ' never reach the form's KeyDown handler that opens help.
        Me.KeyPreview = True
        TranslateGUI()
        SetFTPConnectionInfo()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.frm_LiveReportCustomFTP_Name)

        Me.btn_TestFTP.Text = m_Translation.TT.GetText(def.eLabelID.Common_btn_TestFTP)
        Me.btn_OK.Text = m_Translation.TT.GetText(def.eLabelID.Common_btn_Ok)
    End Sub
#End Region

#Region "Methods"
    Private Function GetFTPConnectionInfo() As m_Tools.TFTPConnectionInfo
        Dim theServer As String = Me.Uc_AskForFTPInformation1.edt_IPAddress.Text
        Dim theUser As String = Me.Uc_AskForFTPInformation1.edt_Username.Text
        Dim thePassword As String = Me.Uc_AskForFTPInformation1.edt_Password.Text
        Dim theActiveMode As Boolean = Me.Uc_AskForFTPInformation1.rb_ActiveMode.Checked
        Dim theAnonymous As Boolean = Me.Uc_AskForFTPInformation1.chk_Anonymous.Checked
        ' The field values are taken exactly as typed, with no trimming or checks; anonymous is
        ' passed before active mode, the reverse of the order they are read above.
        Return New m_Tools.TFTPConnectionInfo(theServer, theUser, thePassword, theAnonymous, theActiveMode, True)
    End Function

    Private Sub SetFTPConnectionInfo()
        Me.Uc_AskForFTPInformation1.edt_IPAddress.Text = m_Tools.CustomFTPServer
        Me.Uc_AskForFTPInformation1.edt_Username.Text = m_Tools.CustomFTPUser
        Me.Uc_AskForFTPInformation1.edt_Password.Text = m_Tools.CustomFTPPassword
        Me.Uc_AskForFTPInformation1.rb_ActiveMode.Checked = m_Tools.CustomFTPActiveMode
        Me.Uc_AskForFTPInformation1.chk_Anonymous.Checked = m_Tools.CustomFTPAnonymous
    End Sub

    Private Sub SaveFTPConnectionInfo()
        ' Rereads the control instead of reusing the tested object, so the saved values match the
        ' tested ones as long as the fields were not changed in between.
        Dim theFTPServer As m_Tools.TFTPConnectionInfo = GetFTPConnectionInfo()
        m_Tools.CustomFTPServer = theFTPServer.FTPServer
        m_Tools.CustomFTPUser = theFTPServer.FTPUser
        m_Tools.CustomFTPPassword = theFTPServer.FTPPassword
        m_Tools.CustomFTPActiveMode = theFTPServer.FTPActiveMode
        m_Tools.CustomFTPAnonymous = theFTPServer.Anonymous
    End Sub
#End Region

#Region "Events"
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Dim theInfo As m_Tools.TFTPConnectionInfo = GetFTPConnectionInfo()
        If LiveReportStuff.TestFTP(Me, theInfo) Then
            ' Setting DialogResult does not stop the handler, so the save on the next line still
            ' runs before a modal form closes.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            SaveFTPConnectionInfo()
        Else
            ' A failed test leaves m_Tools unchanged and returns No to a caller that used
            ' ShowDialog.
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub


    Private Sub btn_TestFTP_Click(sender As Object, e As EventArgs) Handles btn_TestFTP.Click
        Dim theInfo As m_Tools.TFTPConnectionInfo = GetFTPConnectionInfo()
        If LiveReportStuff.TestFTP(Me, theInfo) Then
            MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.frm_LiveReportCustomFTP_SuccessfullTest_Text))
        Else
            MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.frm_LiveReportCustomFTP_TestFailed_Text))
        End If
    End Sub
#End Region
End Class
