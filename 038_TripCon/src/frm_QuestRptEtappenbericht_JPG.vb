' Dialog that starts building a stage report as JPG by launching the external
' Etappenbericht_JPG.exe from the application path. On load it wires Escape and Enter to the two
' buttons, applies the group box colour and sets translated captions. The colour is reapplied
' whenever system colours change. The create handler checks that the executable exists and builds
' its command line from _TripID, the checkbox, the export directory, the language and the license
' flag. It hands that command line to frm_CreateReport, shown owned by the main form, and then
' closes itself.
Imports System.IO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports m_Translation
Imports m_Tools

Public Class frm_QuestRptEtappenbericht_JPG

    ''' <summary>
    ''' die aktuelle Etappe
    ''' </summary>
    ''' <remarks></remarks>
    Friend _TripID As Integer


    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click
        Dim fiEtappenberichtExe As New IO.FileInfo(IO.Path.Combine(AppPath(False), "Etappenbericht_JPG.exe"))
        If fiEtappenberichtExe.Exists = False Then
            ' The line break and the missing file's full path fill the translated text's
            ' placeholders.
            MsgBox(String.Format(TT.GetText(eLabelID.frm_CreateReport_SEnderNotExists), vbCrLf, fiEtappenberichtExe.FullName))
            Exit Sub
        End If
        ' Only Checked gives 1, because Convert.ToInt32(True) is 1; Unchecked and Indeterminate
        ' give 0.
        Dim ViewAutolog As Integer = Convert.ToInt32(Me.chk_ViewAutolog.CheckState = CheckState.Checked)
        ' The doubled braces survive formatting as a literal {0}, so TripID 5 with the box checked
        ' yields "-TripID 5 -ViewAutolog 1 -Sender {0} ...".
        Dim arguments As String = String.Format("-TripID {0} -ViewAutolog {1} -Sender {{0}} -TargetPath {2} -LangID {3} -Enterprise {4}", _TripID, ViewAutolog, SerializeString(m_Tools.DirExportDiashow), db.getLangID, Convert.ToInt32(lic.Enterprise))
        ' A manual start position is required, or the Location assigned next would be ignored.
        Dim frmCR As New frm_CreateReport(eLabelID.frm_QuestRptEtappenbericht_ReportName, eLabelID.Info_Etappenbericht_CreateReport, fiEtappenberichtExe.FullName, arguments, True, True) With {.StartPosition = FormStartPosition.Manual}
        frmCR.Location = m_Tools.GetLocationToCenterForm(frmCR)
        frmCR.Show(MainForm)
        frmCR.Refresh()
        ' Only this dialog closes; the report form stays open under MainForm.
        Me.Close()
    End Sub
#Region "GUI"
    Private Sub frm_QuestRptEtappenbericht_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If

    End Sub

    Private Sub frm_QuestRptEtappenbericht_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CancelButton = btn_Close
        Me.AcceptButton = btn_CreateBericht

        InitBackColor()
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.btn_CreateBericht.Text = TT.GetText(eLabelID.btn_CreateReport)
        Me.btn_Close.Text = TT.GetText(eLabelID.btn_Abbrechen)
        Me.chk_ViewAutolog.Text = TT.GetText(eLabelID.Info_QuestRptEtappenbericht_ViewAutolog)
        Me.Text = TT.GetText(eLabelID.frm_QuestRptEtappenbericht_ReportName)
    End Sub

    Private Sub InitBackColor()
        Dim col As Color = System.Windows.Forms.ProfessionalColors.ImageMarginGradientMiddle
        gbx_Auswahl.BackColor = col
    End Sub
    Private Sub frm_QuestRptEtappenbericht_SystemColorsChanged(sender As Object, e As EventArgs) Handles MyBase.SystemColorsChanged
        InitBackColor()
    End Sub

#End Region

End Class
