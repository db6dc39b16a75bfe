' Collects a trip name and an optional title picture, validates them, and starts an external
' report program through frm_CreateReport with a command line built from the inputs. The OK
' handler calls InputError first and goes on only when it returns False and the executable exists
' in the application folder. The date range comes from the Friend fields _VonDZ and _BisDZ.
' Ticking the title-picture box opens a file picker, and while it is open HandleMsg lets WndProc
' send one command to that picker.
Imports System.IO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.CommonDefinitions
Imports System.Text
Imports TripCon.Classes

Public Class frm_QuestRptToernuebersicht

#Region "Session-Control"
   ''' <summary>
   ''' Both bounds are inserted verbatim into -VonDZ and -BisDZ; if never assigned they stay empty
   ''' and those switches get no value.
   ''' </summary>
   Friend _VonDZ As String = String.Empty
   Friend _BisDZ As String = String.Empty
#End Region

   ''' <summary>
   ''' Only Full is used here; String.Format writes the member name, such as "Full", into -Type, not
   ''' its number.
   ''' </summary>
   Private Enum eType
      Full
      Crew
      Weather
      Small
   End Enum

   Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
      Me.Close()
   End Sub

   Private Sub frm_QuestRptToernuebersicht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      If e.KeyCode = Keys.Enter Then
         If edt_Toern.Focused Then
            btn_CreateBericht.Focus()
         End If
      ElseIf e.KeyCode = Keys.F1 Then
         Call m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
      End If
   End Sub

   Private Sub frm_QuestRptFahrtenwettbewerb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      Me.CancelButton = Me.btn_Close
      Me.AcceptButton = Me.btn_CreateBericht

      InitBackColor()
      Call TranslateGUI()
   End Sub

   Private Sub btn_CreateBericht_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CreateBericht.Click
      If InputError() = False Then
         Dim oFI = New FileInfo(Path.Combine(m_Tools.AppPath(False), "Toernuebersicht.exe"))
         If oFI.Exists = False Then
            MsgBox(String.Format(TT.GetText(eLabelID.Message_9), vbNewLine, oFI.FullName))
         Else
            Me.Enabled = False

            Dim sToernname = m_Tools.SerializeString(edt_Toern.Text)
            Dim iType As eType = eType.Full
            Dim iEnterprise = Convert.ToInt32(m_Tools.lic.Enterprise)
            Dim iTitelbild As Integer = Convert.ToInt32(chk_showTitelbild.Checked)

            Dim iShowEtappenbilder = Convert.ToInt32(chk_showEtappenbilder.Checked)

            Dim sApp As String = oFI.FullName
            ' The doubled braces survive this format as a literal {0} after -Sender. Checkbox
            ' states become 0 or 1 through Convert.ToInt32, so an unchecked stage-image box gives
            ' "-seb 0".
            Dim sPara As String = String.Format("-Toern {0} -VonDZ {1} -BisDZ {2} -Sender {{0}} -Type {3} -OpenPDF 1 -LangID {4}  -Enterprise {5} -seb {6}", sToernname, _VonDZ, _BisDZ, iType, db.getLangID, iEnterprise, iShowEtappenbilder)
            ' The picture path is wrapped in quotes so a path containing spaces stays one
            ' argument.
            If chk_showTitelbild.Checked Then sPara += " -tb """ & lbl_image.Text & """"
            Dim frmNewRep As New frm_CreateReport(eLabelID.Capt_90009, eLabelID.Capt_90007, sApp, sPara, True, True) With {.StartPosition = FormStartPosition.Manual}
            frmNewRep.Location = m_Tools.GetLocationToCenterForm(frmNewRep)
            frmNewRep.Show(m_Tools.MainForm)
            frmNewRep.Refresh()
            Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
            Me.Close()
         End If
      End If
   End Sub

   Private Function InputError() As Boolean
      Dim bTmp As Boolean = False
      Dim sTmp As String = String.Empty

      Dim sMsg = New StringBuilder

      ' BESCHREIBUNG
      If m_Tools.myTrim(edt_Toern.Text) = String.Empty Then
         ' The box is narrowed to 196 while an error is set on it and restored to 206 once the
         ' name is valid.
         edt_Toern.Width = 196
         sTmp = TT.GetText(eLabelID.Message_90000)
         Err.SetError(edt_Toern, sTmp) : sMsg.AppendLine(sTmp)
         bTmp = True
      Else
         ' The trimmed name must pass IsValidFilename; the message shows the characters it
         ' rejects.
         If m_Tools.IsValidFilename(m_Tools.myTrim(edt_Toern.Text)) = False Then
            edt_Toern.Width = 196
            sTmp = String.Format(TT.GetText(eLabelID.Message_90001), "\/:*?""<>|")
            Err.SetError(edt_Toern, sTmp) : sMsg.AppendLine(sTmp)
            bTmp = True
         Else
            edt_Toern.Width = 206
            Err.SetError(edt_Toern, "")
         End If
      End If

      ' The two checks above exclude each other, so the dialog shows at most one message.
      If sMsg.Length > 0 Then
         Dim iStyle = m_Tools.MainForm.Get_DlgStyle_Close(Me)
         DialogBox.Show(sMsg.ToString, iStyle, 0, 0)
      End If

      ' True means the input is invalid, so the OK handler proceeds only on False.
      Return bTmp
   End Function

   Private Sub InitBackColor()
      Dim sysColor = ProfessionalColors.ImageMarginGradientMiddle
      gbx_Inhaber.BackColor = sysColor
   End Sub
   Private Sub frm_QuestRptToernuebersicht_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
      InitBackColor()
   End Sub
   Private FocusedObject As Object = Nothing
   ''' <summary>
   ''' FocusedObject is never reset here, so only the first click on the box selects all its text
   ''' and later clicks behave normally.
   ''' </summary>
   Private Sub Handle_TextClick(ByVal sender As Object, ByVal e As EventArgs) Handles edt_Toern.Click
      If sender IsNot Nothing AndAlso sender.Equals(FocusedObject) = False Then
         CType(sender, TextBox).SelectAll()
         FocusedObject = sender
      End If
   End Sub
   Private Sub TranslateGUI()
      btn_Close.Text = TT.GetText(eLabelID.General_BTN_CLOSE)
      btn_CreateBericht.Text = TT.GetText(eLabelID.General_BTN_OK)

      gbx_Inhaber.Text = TT.GetText(eLabelID.Capt_90004)
      Me.Text = TT.GetText(eLabelID.Capt_90009)
   End Sub

   Private HandleMsg As Boolean
   Private m_lastDialogHandle As System.IntPtr
   Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
      MyBase.WndProc(m)

      ' &H121 is WM_ENTERIDLE, whose LParam is the idle dialog's handle. Comparing it with
      ' m_lastDialogHandle means the WM_COMMAND (&H111) is sent once per dialog, not on every idle
      ' message.
      If m.Msg = &H121 AndAlso HandleMsg AndAlso m.LParam <> m_lastDialogHandle Then
         m_Tools.SendMessage(m_Tools.FindWindowEx(m.LParam, System.IntPtr.Zero, "SHELLDLL_DefView", ""), &H111, New System.IntPtr(28717), System.IntPtr.Zero)

         m_lastDialogHandle = m.LParam
      End If
   End Sub

   Private Sub chk_showTitelbild_CheckedChanged(sender As Object, e As EventArgs) Handles chk_showTitelbild.CheckedChanged
      If chk_showTitelbild.Checked Then
         HandleMsg = True
         ' HandleMsg is true only for the duration of GetFilename, so WndProc acts only on dialogs
         ' opened from here.
         Dim sRes = uc_AddFoto.GetFilename(Me)
         HandleMsg = False
         If m_Tools.FileExists(sRes) Then
            lbl_image.Text = sRes
         Else
            ' Unchecking re-enters this handler through its Else branch, which resets the label to
            ' its default text.
            chk_showTitelbild.Checked = False
         End If
      Else
         lbl_image.Text = "kein Bild ausgewählt"
      End If
   End Sub
End Class
