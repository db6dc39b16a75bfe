' Asks the user to confirm posting to Twitter. Loading translates the title, button and info
' label. The button only returns DialogResult OK and sends nothing itself.
Imports OBLEVIO.DBConnector

Public Class frm_LiveReportSendToTwitter

#Region "Form"

    Private Sub frm_LiveReportSendToTwitter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.frm_LiveReportSendToTwitter_Name)
        Me.btn_SendToTwitter.Text = m_Translation.TT.GetText(def.eLabelID.frm_LiveReportSendToTwitter_Name)
        Me.lbl_Info.Text = m_Translation.TT.GetText(def.eLabelID.frm_LiveReportSendToTwitter_Info)
    End Sub

#End Region

    ''' <summary>
    ''' The Handles clause, not the method name, ties this handler to btn_SendToTwitter.
    ''' </summary>
    Private Sub btn_SendToFacebook_Click(sender As Object, e As EventArgs) Handles btn_SendToTwitter.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
