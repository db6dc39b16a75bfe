' Asks for a start date and launches FuelReport.exe from the application folder for the ship in
' _ShipID. It builds the command-line arguments and hands them to a frm_CreateReport window that
' it shows under this form's owner. It then closes itself, so the report window is left running on
' its own.
Imports System.IO
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector
Imports OBLEVIO.fbGroupBox

Public Class frm_QuestRptFuelReport

    ''' <summary>
    ''' ID des Schiffs für das der Report erzeugt werden soll
    ''' </summary>
    Friend _ShipID As Integer

    Private _styleErr As TripCon.Classes.DialogStyle

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    ''' <summary>
    ''' Report erzeugen
    ''' </summary>
    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click
        Dim ReportExe As String = "FuelReport.exe"
        Dim VonDZ As String = String.Empty
        Dim paras As String = String.Empty
        ' .Date drops the time of day, so the report starts at midnight of the chosen day.
        Dim timeVon As DateTime = dtp_Startdate.Value.Date

        DateTimeToMyTime(timeVon, VonDZ, "", True)

        ' The doubled braces emit a literal "{0}" after -Sender; with VonDZ "X" and ship 7 the
        ' result is "-VonDZ X -Sender {0} -ShipID 7".
        paras = String.Format("-VonDZ {0} -Sender {{0}} -ShipID {1}", VonDZ, _ShipID)
        Dim fi = New FileInfo(Path.Combine(AppPath(False), ReportExe))

        ' When the executable is missing, a message shows its full path and the dialog stays open.
        If Not (fi.Exists) Then
            MsgBox(String.Format(TT.GetText(eLabelID.MB_File_CantOpenRenamePath), vbCrLf, fi.FullName)) 'ML 10700 / {0} Die Datei konnte nicht gefunden werden.{0} Name: {1}
            Return
        End If
        Dim reportPath = fi.FullName

        Dim exp As New frm_CreateReport(eLabelID.str_FuelReportTitle, eLabelID.str_ReportIsBeingCreated, reportPath, paras, True, True)
        ' Manual positioning is needed, or the form would ignore the Location computed below.
        exp.StartPosition = FormStartPosition.Manual
        Dim pt = GetLocationToCenterForm(exp)
        exp.Location = pt
        ' The report window is owned by this form's owner rather than by this form, so closing
        ' this dialog leaves it open.
        exp.Show(Me.Owner)
        exp.Refresh()

        Me.Close()

    End Sub

    Private Sub frm_QuestRptFuelReport_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_QuestRptFuelReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Esc closes the dialog and Enter starts the report.
        Me.CancelButton = btn_Close
        Me.AcceptButton = btn_CreateBericht
        InitBackColor()

        _styleErr = MainForm.Get_DlgStyle_Error(Me)

        TranslateGUI()
    End Sub
    ''' <summary>
    ''' translate Gui
    ''' </summary>
    Private Sub TranslateGUI()
        btn_CreateBericht.Text = TT.GetText(eLabelID.CreateReport)
        btn_Close.Text = TT.GetText(eLabelID.butt_Close)
        FbGroupBox1.Text = TT.GetText(eLabelID.lbl_StartDate)
        Me.Text = TT.GetText(eLabelID.str_FuelReportTitle)
    End Sub

    ''' <summary>
    ''' setup BackColor as configured
    ''' </summary>
    Private Sub InitBackColor()
        Dim backColor = ProfessionalColors.ImageMarginGradientMiddle
        FbGroupBox1.BackColor = backColor
    End Sub
    ''' <summary>
    ''' ProfessionalColors follow the system colours, so the group box colour is reapplied whenever
    ''' they change.
    ''' </summary>
    Private Sub frm_QuestRptFuelReport_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub
End Class
