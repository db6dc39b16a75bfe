Imports OBLEVIO.DBConnector.def

Public Class frm_Lite

    Private Sub frm_Lite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_Lite_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The title link stays underlined but is switched off, so clicking the product name does
        ' nothing; only LinkLabel2 opens the website.
        LinkLabel1.Links(0).Enabled = False
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        tsStrings.SetLinkLabel(LinkLabel1, TT.GetText(eLabelID.frm_Lite__72201))          'you are working with "TripCon - Lite"!
        ' The translated text receives the trademark sign as placeholder {0}.
        Label1.Text = String.Format(TT.GetText(eLabelID.frm_Lite__72202), "™")            'the most important ... are available
        Label2.Text = TT.GetText(eLabelID.frm_Lite__72203)                                'the following restrictions apply:
        ' vbCrLf fills placeholder {0} so the NMEA restriction wraps onto a second line.
        Label3.Text = String.Format(TT.GetText(eLabelID.frm_Lite__72204), vbCrLf)         '- NMEA-data can be transferred ..., then only a manual acquisition is possible
        lbl_RestriktMultimedia.Text = TT.GetText(eLabelID.frm_Lite__72205)                '- Pictures, video and audio ... can be acquired for testing purpose, but are not stored
        ' Left empty, so the Bluetooth restriction is not listed while its row stays in the
        ' layout.
        Label5.Text = ""                '- TC-Bluetooth can be used for 30 Minutes from the start of the stage only
        Label7.Text = TT.GetText(eLabelID.frm_Lite__72208)                                'a upgrade of the programma to remove this limitations is possible at any time
        tsStrings.SetLinkLabel(LinkLabel2, TT.GetText(eLabelID.frm_Lite__72209))          'information on the website
        Label8.Text = TT.GetText(eLabelID.frm_Lite__72210)                                'Have fun using TripCon!
        Button1.Text = TT.GetText(eLabelID.General__10000)                                'OK
        Label4.Text = TT.GetText(eLabelID.frm_Lite__72212)
        Me.Text = TT.GetText(eLabelID.frm_Lite__72213)                                    'Information on TripCon_lite
    End Sub

    ''' <summary>
    ''' Opens the vendor site in the default browser.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        'open link in browser
        Process.Start("https://www.vendor.example")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
