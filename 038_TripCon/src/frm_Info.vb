''' <summary>
''' Shows an info dialog whose labels and title are filled with translated texts on load, with the
''' executable's file version inserted into the product name line. F1 opens the help file at its
''' first page, the close button closes the form, and the link labels pass web or mail targets to
''' Process.Start. Helper functions build version strings from the application version, from a
''' file's version resource and from a registry value, each with a default when the data is missing.
''' </summary>
Public Class frm_Info

    Private Sub frm_Info_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
            m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If

    End Sub

    Private Sub frm_Info_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs before the first display and replaces the designer placeholder texts such as
        ' "frm_Info_1005".
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()

        ' FileVersion is read from the version resource of the running executable, so it can
        ' differ from Application.ProductVersion, which GetHandbuchVersion uses.
        Dim VI As FileVersionInfo = _
            System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath)

        ' The translated text takes the file version as placeholder {0}. An index above {0} in
        ' that text throws a FormatException here.
        lbl_ProductName.Text = String.Format(m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1001), VI.FileVersion)

        Label3.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1003)
        Label14.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1004)
        Label15.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1005)
        Label16.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1006)
        btn_Close.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.CommonExpressions_13)
        Label1.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Label1)
        Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Title)
        ' The licence note reuses the streaming group box text, so editing that text changes both
        ' places.
        lbl_ffmpeg_lgpl.Text = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.OnlineStreaming_GoPro_GroupBox_Lbl_11)

    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs)
        System.Diagnostics.Process.Start("https://www.biz.example")
    End Sub

    Private Function GetHandbuchVersion() As String

        Dim A() As String = Split(Application.ProductVersion, ".")

        Dim Major As String = "0"
        Dim Minor As String = "0"
        Dim Revis As String = "0"

        If Not A Is Nothing Then
            If A.Length >= 1 Then Major = A(0)
            If A.Length >= 2 Then Minor = A(1)
            If A.Length >= 3 Then Revis = A(2)
        End If

        Return String.Format("{0}.{1}.{2}", Major, Minor, Revis)

    End Function

    Private Function GetReportViewerVersion() As String

        Dim Version As String = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1002)

        Dim RedistFolder As String = OBLEVIO.Common.API.GetNetPath()
        ' Path.Combine joins the relative file name below the folder from GetNetPath and adds a
        ' separator only if that folder lacks one.
        RedistFolder = System.IO.Path.Combine(RedistFolder, "Microsoft Report Viewer Redistributable 2008\install.res.1031.dll")
        Dim FI As New System.IO.FileInfo(RedistFolder)
        ' If the file does not exist, the translated fallback text frm_Info_Lbl_1002 is returned
        ' in place of a version.
        If FI.Exists() Then
            ' The version is read from the resource of the file at that path, not from any running
            ' component.
            Version = System.Diagnostics.FileVersionInfo.GetVersionInfo(RedistFolder).ProductVersion
        End If

        Return Version

    End Function

    Private Function GetWMEncoderVersion() As String

        Dim RegPath As String
        Dim Version As String
        ' The translated fallback text is set before the registry lookup.
        Version = m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.frm_Info_Lbl_1002)
        RegPath = "SOFTWARE\Microsoft\Windows Media\Encoder\"
        ' Version can only be overwritten here if GetRegistryValue takes that parameter ByRef;
        ' otherwise the translated fallback is always returned.
        m_Tools.GetRegistryValue(m_Tools.eRootKey.HKEY_LOCAL_MACHINE, RegPath, "Version", Version)
        Return Version

    End Function

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Process.Start opens each link target with the system's default handler for its scheme, such
    ''' as the browser for https or the mail client for mailto.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("https://www.lb.example")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("https://www.biz.example")
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        System.Diagnostics.Process.Start("mailto:logbook-support@lb.example")
    End Sub

End Class
