' Dialog that fills its captions from translated labels on load, lets the user print the shown
' content and close with OK, or open a mail message whose subject is the form caption.
Imports TripCon
Imports OBLEVIO.DBConnector

Namespace Global.TorroTix
Public Class frm_AnnihilationDeclaration
    Private Sub frm_AnnihilationDeclaration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateGUI()
    End Sub
    Private Sub TranslateGUI()
        'LabelID#76353= Anzzahl möglicher Aktivierungen erreicht...
        lbl_Info.Text = m_Translation.TT.GetText(def.eLabelID._76353)
        btn_Print.Text = m_Translation.TT.GetText(def.eLabelID._10009)
        ' The translated caption is later reused as the mail subject in the link handler.
        Me.Text = m_Translation.TT.GetText(def.eLabelID._76354)
        Call tsStrings.SetLinkLabel(lnk_SendenAn, m_Translation.TT.GetText(def.eLabelID._76357))
    End Sub
    Private Sub btn_Print_Click(sender As Object, e As EventArgs) Handles btn_Print.Click
        web.ShowPrintDialog()
        ' Setting DialogResult closes a modally shown form and returns OK once the print dialog
        ' has returned.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lnk_SendenAn_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnk_SendenAn.LinkClicked
        ' The mailto URI hands the message to the default mail client, with the form caption
        ' filled in as the subject.
        Process.Start(String.Format("mailto:sales@vendor.example?subject={1}", e.Link.Description, Me.Text))
    End Sub
End Class
End Namespace
