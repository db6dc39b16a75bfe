' Reminds the user how long ago the last manual backup was made and lets them back up now or
' continue. Loading fills in translated texts, including the day count read from configuration.
' The two buttons only set DialogResult, so the caller acts on OK or Ignore. F1 opens help.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Public Class frm_BackupReminder


    Private Sub frm_Info_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_Info_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TranslateGUI()
    End Sub

    Private Function GetLastManualBackupAge() As Integer
        Dim conf = db.DK_Config.GetConfig(TConfig.LastManualBackup)
        ' Whole days are rounded down from the UTC difference, so an age of 2.9 days shows as 2.
        Return CInt(Math.Floor((Date.UtcNow() - conf.D).TotalDays))
    End Function


    Private Sub TranslateGUI()
        Me.lbl_Info.Text = String.Format(TT.GetText(def.eLabelID.Sicherung_Alter_Sicherung), GetLastManualBackupAge())
        Me.btn_CreateBackup.Text = TT.GetText(def.eLabelID.Sicherung_Jetzt_Sichern)
        Me.btn_Ignore.Text = TT.GetText(def.eLabelID.Sicherung_Ohne_weiterfahren)
        Me.Text = TT.GetText(def.eLabelID.Sicherung_Erinnerung)
    End Sub

    Private Sub btn_Ignore_Click(sender As Object, e As EventArgs) Handles btn_Ignore.Click
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub btn_CreateBackup_Click(sender As Object, e As EventArgs) Handles btn_CreateBackup.Click
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
