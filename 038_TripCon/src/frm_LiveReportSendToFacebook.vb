' Asks the user to confirm posting to Facebook. Loading translates the title, button and info
' label. The only button just returns DialogResult OK, so any sending is left to the code that
' shows the form.
Imports OBLEVIO.DBConnector

Public Class frm_LiveReportSendToFacebook

#Region "Form"

    Private Sub frm_LiveReportSendToFacebook_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.LiveReporting_SendToFacebook)
        Me.btn_SendToFacebook.Text = m_Translation.TT.GetText(def.eLabelID.LiveReporting_SendToFacebook)
        Me.lbl_Info.Text = m_Translation.TT.GetText(def.eLabelID.frm_LiveReportSendToFacebook_Info)
    End Sub

#End Region

    Private Sub btn_SendToFacebook_Click(sender As Object, e As EventArgs) Handles btn_SendToFacebook.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
