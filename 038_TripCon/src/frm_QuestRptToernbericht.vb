' Collects a trip name and three display options, checks the name, then starts the external
' Toernbericht.exe with them through frm_CreateReport. The caller fills _VonDZ and _BisDZ before
' showing the form, and they are passed on unchanged. btn_CreateBericht_Click runs InputError
' first and launches nothing if it reports a problem. On a successful launch the report form is
' shown, owned by the main form, and this dialog closes itself.
Option Strict On
Option Explicit On
Option Infer Off

Imports OBLEVIO.DBConnector.def

Public Class frm_QuestRptToernbericht
    Inherits System.Windows.Forms.Form

#Region "private Members"
    ''' <summary>
    ''' Both bounds start empty and go into the -VonDZ and -BisDZ arguments exactly as set.
    ''' </summary>
    Friend _VonDZ As String = String.Empty
    Friend _BisDZ As String = String.Empty
    ''' <summary>
    ''' Holds the text box that has already had its text selected by a click, so further clicks in
    ''' it place the caret instead of selecting everything again; Leave clears it.
    ''' </summary>
    Private FocusedObject As Object
#End Region

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_QuestRptToernbericht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '*** Altes Fenstersystem 
        Select Case e.KeyCode
            Case Keys.Enter
                '*** Der Focus liegt auf dem Eingabefeld !!!, Ein Enter springt in der Regel zum nächsten Control,
                ' je nach TabOrder. In diesem Fall, Enter = OK !
                If edt_Toern.Focused Then
                    ' Only moves focus to the create button; Exit Sub ends the handler.
                    btn_CreateBericht.Focus()
                    Exit Sub
                End If
            Case Keys.F1
                OpenHelpFile(eHelpContext.FirstPage)
        End Select
    End Sub

    Private Sub frm_QuestRptFahrtenwettbewerb_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        '*** ESC
        Me.CancelButton = btn_Close
        '*** Enter
        Me.AcceptButton = btn_CreateBericht

        InitBackColor()

        TranslateGUI()

    End Sub

    Private Sub btn_CreateBericht_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CreateBericht.Click

        If InputError() Then
            Exit Sub
        End If

        ' The report program must be in the application directory; if it is missing, the message
        ' shows its full path and the form stays enabled.
        Dim fiReportMenu As New System.IO.FileInfo(System.IO.Path.Combine(AppPath(False), "Toernbericht.exe"))
        If Not fiReportMenu.Exists Then
            MsgBox(String.Format(TT.GetText(eLabelID.Value_10700), vbNewLine, fiReportMenu.FullName))
            Exit Sub
        End If
        Me.Enabled = False

        Dim Toern As String = SerializeString(edt_Toern.Text)
        ' Convert.ToInt32 turns a checked box into 1 and anything else, including indeterminate,
        ' into 0.
        Dim vewAuto As Integer = Convert.ToInt32(chk_ViewAutolog.CheckState = System.Windows.Forms.CheckState.Checked)
        Dim ViewWet As Integer = Convert.ToInt32(chk_ViewWetter.CheckState = System.Windows.Forms.CheckState.Checked)

        Dim enterprise As Integer = Convert.ToInt32(m_Tools.lic.Enterprise)
        Dim Revision As Integer = Convert.ToInt32(chk_Revision.CheckState = System.Windows.Forms.CheckState.Checked)


        ' The doubled braces leave a literal {0} after -Sender in the argument string. With the
        ' name Ostsee and only the weather box checked, the text reads "-Toern <serialized Ostsee>
        ' ... -ViewAutolog 0 -Sender {0} -ViewWetter 1 ...".
        Dim frm As New frm_CreateReport( _
        eLabelID.Value_66009, _
        eLabelID.Value_10750, _
        fiReportMenu.FullName, _
        String.Format("-Toern {0} -VonDZ {1} -BisDZ {2} -ViewAutolog {3} -Sender {{0}} -ViewWetter {4} -Enterprise {5} -Revision {6}", Toern, _VonDZ, _BisDZ, vewAuto, ViewWet, enterprise, Revision), _
        True, _
        True)

        frm.StartPosition = FormStartPosition.Manual
        frm.Location = m_Tools.GetLocationToCenterForm(frm)
        frm.Show(m_Tools.MainForm)
        frm.Refresh()
        Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the trip name is empty or not a valid file name. The box is narrowed to
    ''' 202 while the error icon is set and restored to 212 once the name is accepted. All messages
    ''' are shown together in one dialog.
    ''' </summary>
    Private Function InputError() As Boolean

        Dim Bool As Boolean = False
        Dim ErrMsgSingle As String = String.Empty
        Dim ErrMsg As New System.Text.StringBuilder()

        '*** Törn
        If myTrim(edt_Toern.Text) = String.Empty Then
            Me.edt_Toern.Width = 202
            ErrMsgSingle = TT.GetText(eLabelID.Value_66000)
            Me.Err.SetError(Me.edt_Toern, ErrMsgSingle)
            ErrMsg.AppendLine(ErrMsgSingle)
            Bool = True
        Else
            '*** Törn auf zulässige Zeichen prüfen
            If Not IsValidFilename(myTrim(Me.edt_Toern.Text)) Then
                Me.edt_Toern.Width = 202
                ' The forbidden characters are put into the localized message text.
                ErrMsgSingle = String.Format(TT.GetText(eLabelID.Value_66001), "\/:*?""<>|")
                Me.Err.SetError(Me.edt_Toern, ErrMsgSingle)
                ErrMsg.AppendLine(ErrMsgSingle)
                Bool = True
            Else
                Me.edt_Toern.Width = 212
                Me.Err.SetError(Me.edt_Toern, "")
            End If
        End If

        ' The dialog box appears only when at least one message was added.
        If ErrMsg.Length > 0 Then
            Dim ds As TripCon.Classes.DialogStyle = m_Tools.MainForm.Get_DlgStyle_Close(Me)
            TripCon.Classes.DialogBox.Show(ErrMsg.ToString(), ds, 0, 0)
        End If

        Return Bool
    End Function

    Private Sub InitBackColor()
        ' Called on Load and again whenever the system colors change, so both group boxes follow
        ' the current theme.
        Dim ClrBack As Color = ProfessionalColors.ImageMarginGradientMiddle

        Me.gbx_Auswahl.BackColor = ClrBack
        Me.gbx_Inhaber.BackColor = ClrBack
    End Sub

    Private Sub frm_QuestRptToernbericht_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub

    Private Sub Handle_TextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles edt_Toern.Click

        If sender Is Nothing OrElse sender.Equals(FocusedObject) Then Exit Sub

        ' This handler is wired only to edt_Toern, so the cast to TextBox holds.
        DirectCast(sender, TextBox).SelectAll()
        FocusedObject = sender

    End Sub

    Private Sub Handle_TextLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edt_Toern.Leave
        FocusedObject = Nothing
    End Sub

    ''' <summary>
    ''' Runs on Load after the colors are set and replaces the designer captions with localized
    ''' texts.
    ''' </summary>
    Private Sub TranslateGUI()

        Me.btn_CreateBericht.Text = TT.GetText(eLabelID.Value_10006)
        Me.chk_ViewAutolog.Text = TT.GetText(eLabelID.Value_66005)
        Me.gbx_Inhaber.Text = TT.GetText(eLabelID.Value_66006)
        Me.btn_Close.Text = TT.GetText(eLabelID.Value_10003)
        Me.chk_ViewWetter.Text = TT.GetText(eLabelID.Value_66008)
        Me.Text = TT.GetText(eLabelID.Value_66009)
        Me.chk_Revision.Text = TT.GetText(eLabelID.Value_66003)

    End Sub

End Class
