' Shows a translated notice dialog in which every caption comes from the translation lookup at
' load time. F1 opens the help file at its first page, the second link label opens a product
' information web page, and the button closes the form. The first link label's link is disabled
' before the captions are applied.
Imports OBLEVIO.DBConnector

Public Class frm_MultiMediaMissing
    Private Sub frm_MultiMediaMissing_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
            Call m_Tools.OpenHelpFile(m_Tools.eHelpContext.[FirstPage])
        End If

    End Sub


    Private Sub frm_MultiMediaMissing_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Disables the first link so that the label displays but clicking it does nothing.
        LinkLabel1.Links(0).Enabled = False

        Call TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Button1.Text = m_Translation.TT.GetText(def.eLabelID._OK)

        Label8.Text = m_Translation.TT.GetText(def.eLabelID.NO_UPGRADE2)

        tsStrings.SetLinkLabel(LinkLabel2, m_Translation.TT.GetText(def.eLabelID.INFO_TEXT2))

        Label7.Text = m_Translation.TT.GetText(def.eLabelID.UPGRADE_POSSIBLE)
        Label2.Text = m_Translation.TT.GetText(def.eLabelID.MULTIMEDIA_REQUIRED)
        Label1.Text = m_Translation.TT.GetText(def.eLabelID.NO_SAVE_POSSIBLE)

        tsStrings.SetLinkLabel(LinkLabel1, m_Translation.TT.GetText(def.eLabelID.ONLY_CONFIGURE))

        Text = m_Translation.TT.GetText(def.eLabelID.MISSING_OPTION)
    End Sub
 

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        ' Passes the address to the shell, so it opens in whatever program handles web links.
        System.Diagnostics.Process.Start("https://www.product-info.example")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button only closes the form and sets no dialog result.
        Me.Close()
    End Sub

End Class
