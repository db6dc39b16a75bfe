' Dialog that collects report options for one trip and starts an external report generator program
' with matching command-line arguments. On load it wires Enter and Esc to the two buttons, colours
' the option group and loads translated captions. The layout radio buttons decide which generator
' runs and which options are offered. Creating the report builds the argument string, checks that
' the generator file exists beside the application, opens the progress form owned by MainForm and
' then closes this dialog.
Option Infer Off

Public Class frm_QuestRptEtappenbericht

    ''' <summary>
    ''' Must be set by the caller before the create button is used, because it selects the trip
    ''' details and is passed directly in the table layout arguments.
    ''' </summary>
    Friend _TripID As Integer
    Private _styleErr As Classes.DialogStyle

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click

        Dim cReportFileName As String = "Toernbericht.exe"

        'create commandline parameters for reportgenerator
        Dim ViewAutolog As Integer = Convert.ToInt32(chk_ViewAutolog.CheckState = CheckState.Checked)
        ' Each checkbox becomes 0 or 1 for the command line, since Convert.ToInt32 maps True to 1
        ' and False to 0.
        Dim ViewWetter As Integer = Convert.ToInt32(chk_ViewWetter.CheckState = CheckState.Checked)
        Dim LockComment As Integer = Convert.ToInt32(chk_LockComment.CheckState = CheckState.Checked)
        Dim Revision As Integer = Convert.ToInt32(chk_Revision.CheckState = CheckState.Checked)
        Dim Enterprise As Integer = Convert.ToInt32(lic.Enterprise)

        Dim iDetail As OBLEVIO.DBConnector.def.DV_TripDetails = db.DK_Trips.GetTripDetails(_TripID)
        Dim ShipName As String = SerializeString(iDetail.ShipName)

        Dim TripStart As String = String.Empty
        Dim TripEnd As String = String.Empty

        Dim TripStartZ As Date = iDetail.StartDZ
        Dim TripEndZ As Date
        Dim tmp As String = ""
        ' TripStart is filled with the formatted start time, and tmp receives a second output that
        ' is discarded.
        DateTimeToMyTime(TripStartZ, TripStart, tmp, True)

        'set tripend to current time only if trip is the open one
        If MainForm.GetOpenTripID() = iDetail.ID Then
            TripEndZ = Date.UtcNow
            tmp = ""
            DateTimeToMyTime(TripEndZ, TripEnd, tmp, True)
        Else
            TripEndZ = iDetail.ZielDZ
            tmp = ""
            DateTimeToMyTime(TripEndZ, TripEnd, tmp, True)
        End If

        Dim args As String

        ' The doubled braces produce a literal {0} in args, so the -Sender value is left as a
        ' placeholder for frm_CreateReport.
        args = String.Format("-Toern {0} -VonDZ {1} -BisDZ {2} -ViewAutolog {3} -Sender {{0}} -ViewWetter {4} -Enterprise {5} -Etappenbericht 1 -Revision {6}", ShipName, TripStart, TripEnd, ViewAutolog, ViewWetter, Enterprise, Revision)

        ' The table layout replaces both the program and its arguments. It identifies the trip by
        ' ID rather than by ship name and time span, and it adds LockComment.
        If rbtn_TableLayout.Checked Then

            cReportFileName = "Tabellenbericht.exe"
            args = String.Format("-TripID {0} -ViewAutolog {1} -Sender {{0}} -ViewWetter {2} -LockComment {3} -Enterprise {4} -Revision {5}", _TripID, ViewAutolog, ViewWetter, LockComment, Enterprise, Revision)

        End If

        'check if report generator exists
        Dim fi As New System.IO.FileInfo(System.IO.Path.Combine(AppPath(False), cReportFileName))
        If Not fi.Exists Then
            MsgBox(String.Format(TT.GetText(10700), vbNewLine, fi.FullName))
            Exit Sub
        End If

        'create report
        Dim report As String = fi.FullName
        ' 69006 is the same text ID that TranslateGUI uses for this dialog's caption.
        Dim FrmPrint As New frm_CreateReport(69006, 10750, report, args, True, True)
        FrmPrint.StartPosition = FormStartPosition.Manual
        FrmPrint.Location = GetLocationToCenterForm(FrmPrint)
        FrmPrint.Show(MainForm)
        FrmPrint.Refresh()
        ' This dialog closes as soon as the report form has been shown, so the report form
        ' continues without it.
        Close()

    End Sub

    Private Sub frm_QuestRptEtappenbericht_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then OpenHelpFile(eHelpContext.FirstPage)

    End Sub

    Private Sub frm_QuestRptEtappenbericht_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Esc closes the dialog and Enter creates the report.
        CancelButton = btn_Close
        AcceptButton = btn_CreateBericht

        InitBackColor()
        _styleErr = MainForm.Get_DlgStyle_Error(Me)
        TranslateGUI()

    End Sub

    Private Sub TranslateGUI()

        btn_CreateBericht.Text = TT.GetText(10006)
        btn_Close.Text = TT.GetText(10003)
        chk_LockComment.Text = TT.GetText(69002)
        chk_ViewAutolog.Text = TT.GetText(69004)
        chk_ViewWetter.Text = TT.GetText(69005)
        Text = TT.GetText(69006)
        rbtn_GraphicLayout.Text = TT.GetText(69007)
        rbtn_TableLayout.Text = TT.GetText(69008)
        chk_Revision.Text = TT.GetText(66003)

    End Sub

    ''' <summary>
    ''' This runs at load and again on SystemColorsChanged, so the group box follows the current
    ''' system colour scheme.
    ''' </summary>
    Private Sub InitBackColor()
        Dim pc As Color
        pc = ProfessionalColors.ImageMarginGradientMiddle
        gbx_Auswahl.BackColor = pc
    End Sub
    Private Sub frm_QuestRptEtappenbericht_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged

        InitBackColor()

    End Sub

    Private Sub rbtn_GraphicLayout_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_GraphicLayout.CheckedChanged

        SetLayout()

    End Sub

    Private Sub rbtn_TableLayout_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_TableLayout.CheckedChanged

        SetLayout()

    End Sub
    ''' <summary>
    ''' Both radio handlers call this method. In the table layout the weather option is disabled and
    ''' cleared, so it is sent as 0, and the comment lock option appears only there because only the
    ''' table arguments use it.
    ''' </summary>
    Private Sub SetLayout()

        Dim IsTable As Boolean = rbtn_TableLayout.Checked
        chk_ViewWetter.Enabled = Not IsTable
        chk_LockComment.Visible = IsTable

        If IsTable Then
            chk_ViewWetter.Checked = False
            btn_CreateBericht.ImageIndex = 2
        Else
            btn_CreateBericht.ImageIndex = 1
        End If

    End Sub

End Class
