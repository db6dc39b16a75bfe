' Collects a trip name and two display options, validates the name, then starts an external report
' program through a progress form and closes itself. On load, Enter and Escape are bound to the
' create and close buttons, and colours and translated captions are applied. On create, InputError
' must pass and the report module must exist in the application folder. A command line is then
' built from the inputs and the _VonDZ and _BisDZ fields and handed to frm_CreateReport.
' FocusedObject links the Click and Leave handlers so that only the first click after entering the
' name box selects all its text.
Option Explicit On
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes


Public Class frm_QuestRptToernbericht_JPG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both values go unchanged into the -VonDZ and -BisDZ arguments. Nothing in this class assigns
    ''' them, so they stay empty unless set before create is clicked.
    ''' </summary>
    Friend _VonDZ As String = String.Empty
    Friend _BisDZ As String = String.Empty

    ''' <summary>
    ''' Holds the text box whose text the last click selected, and is reset to Nothing when that box
    ''' loses focus.
    ''' </summary>
    Private FocusedObject As Object

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_QuestRptToernbericht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Enter only moves focus from the name box to the create button, so the report is not
            ' started from the name box.
            If edt_Toern.Focused Then
                btn_CreateBericht.Focus()
            End If
        ElseIf (e.KeyCode = Keys.F1) Then
            Call OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_QuestRptFahrtenwettbewerb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.CancelButton = btn_Close
        Me.AcceptButton = btn_CreateBericht
        Call InitBackColor()
        Call TranslateGUI()
    End Sub

    Private Sub btn_CreateBericht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CreateBericht.Click

        If ((InputError() = False)) Then

            Dim ModulFile As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.Combine(AppPath(False), "Toernbericht_JPG.exe"))

            If Not ModulFile.Exists Then
                MsgBox(String.Format(TT.GetText(eLabelID.eLang_ReportModuleNotInstalled), vbNewLine, ModulFile.FullName))
                Exit Sub
            End If

            ' Keeps the form from taking input while the report form is set up. It is enabled
            ' again before closing.
            Me.Enabled = False

            Dim _Toern As String = SerializeString(edt_Toern.Text)
            Dim LocPhotoPath As String = SerializeString(DirExportDiashow)
            ' Convert.ToInt32 turns True into 1 and False into 0. An indeterminate check box
            ' counts as 0.
            Dim LocViewAutolog As Integer = Convert.ToInt32(chk_ViewAutolog.CheckState = CheckState.Checked)
            Dim LocViewWetter As Integer = Convert.ToInt32(chk_ViewWetter.CheckState = CheckState.Checked)
            Dim LocEnterprise As Integer = Convert.ToInt32(lic.Enterprise)

            Dim exePath As String = ModulFile.FullName
            ' The doubled braces in {{0}} leave a literal {0} in the finished argument string
            ' instead of using a Format argument. For example, "-Sender {0}" appears as is between
            ' the ViewAutolog and ViewWetter values.
            Dim arguments As String = String.Format("-Toern {0} -VonDZ {1} -BisDZ {2} -ViewAutolog {3} -Sender {{0}} -ViewWetter {4} -TargetPath {5} -Debug 0 -LangID {6} -Enterprise {7}",
                                                    _Toern, _VonDZ, _BisDZ, LocViewAutolog, LocViewWetter, LocPhotoPath, db.getLangID, LocEnterprise)

            Dim f As New frm_CreateReport(eLabelID.eLang_QuestRpts_ToernberichtJPG, eLabelID.eLang_ReportNoInformation, exePath, arguments, True, True)

            f.StartPosition = FormStartPosition.Manual
            f.Location = GetLocationToCenterForm(f)
            f.Show(MainForm)
            f.Refresh()

            Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
            Me.Close()
        End If
    End Sub

    Private Function InputError() As Boolean

        ' Returns True when the name is empty or not a valid file name. All messages are gathered
        ' and shown together in one dialog.
        InputError = False
        Dim strErr As String = String.Empty
        Dim strMsg As New Text.StringBuilder

        If (myTrim(edt_Toern.Text) = String.Empty) Then
            ' While the name box carries an error mark, it is narrowed from 212 to 202, and it
            ' goes back to 212 once the name is valid.
            edt_Toern.Width = 202
            strErr = TT.GetText(eLabelID.eLang_Report_ToernbezeichnungMissing)
            Err.SetError(edt_Toern, strErr)
            strMsg.AppendLine(strErr)

            InputError = True

        ElseIf (IsValidFilename(myTrim(edt_Toern.Text)) = False) Then
            edt_Toern.Width = 202
            ' The character list is passed into the message so the user sees which characters are
            ' not allowed.
            strErr = String.Format(TT.GetText(eLabelID.eLang_Report_ToernbezeichnungInvalid), "\/:*?""<>|")
            Err.SetError(edt_Toern, strErr)
            strMsg.AppendLine(strErr)

            InputError = True

        Else
            edt_Toern.Width = 212
            Err.SetError(edt_Toern, "")
        End If

        If (strMsg.Length > 0) Then
            Dim im As DialogStyle = MainForm.Get_DlgStyle_Close(Me)

            DialogBox.Show(strMsg.ToString, im, 0, 0)
        End If

    End Function

    Private Sub InitBackColor()
        ' Both group boxes get the same colour, read again from the current system colours each
        ' time this runs.
        Dim c As Color = ProfessionalColors.ImageMarginGradientMiddle
        gbx_Auswahl.BackColor = c
        gbx_Inhaber.BackColor = c
    End Sub

    Private Sub frm_QuestRptToernbericht_SystemColorsChanged(sender As Object, e As System.EventArgs) Handles Me.SystemColorsChanged
        Call InitBackColor()
    End Sub

    Private Sub Handle_TextClick(sender As Object, e As System.EventArgs) Handles edt_Toern.Click
        ' Checking FocusedObject limits SelectAll to the first click, so later clicks can place
        ' the caret normally.
        If (sender IsNot Nothing) AndAlso (sender.Equals(FocusedObject) = False) Then
            DirectCast(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub

    Private Sub Handle_TextLeave(sender As Object, e As System.EventArgs) Handles edt_Toern.Leave
        FocusedObject = Nothing
    End Sub

    Private Sub TranslateGUI()
        btn_CreateBericht.Text = TT.GetText(eLabelID.eLang_Button_Print)
        chk_ViewAutolog.Text = TT.GetText(eLabelID.eLang_Report_ShowAutologEntrys)
        gbx_Inhaber.Text = TT.GetText(eLabelID.eLang_Report_ToernBezeichnungUI)
        btn_Close.Text = TT.GetText(eLabelID.eLang_Button_Close)
        chk_ViewWetter.Text = TT.GetText(eLabelID.eLang_Report_ShowWetterberichte)

        Me.Text = TT.GetText(eLabelID.eLang_QuestRpts_ToernberichtJPG)
    End Sub

End Class
