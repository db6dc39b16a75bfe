' Asks for the network address of a Magicplex device and closes with OK only once an FTP
' connection to it succeeds. When the form is shown, the address field is filled from stored
' configuration. Pressing OK checks the address format, pings it and then tries FTP, showing a
' message if the address is invalid or unreachable. The input and both buttons stay disabled while
' the check runs.
Imports OBLEVIO.DBConnector
Imports TripCon.Classes

Public Class frm_ImportMagicplex
    Private Sub frm_ImportMagicplex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = TT.GetText(def.eLabelID.MagicPlex_import)
        Me.btn_OK.Text = TT.GetText(def.eLabelID.Dialog_OK)
        Me.btn_Cancel.Text = TT.GetText(def.eLabelID.Dialog_Cancel)
        Me.lbl_IPAddress.Text = TT.GetText(def.eLabelID.MagicPlexIPAddress)
        ' The placeholder in the translated info text receives the major number of TripConVersion.
        Me.lbl_Info.Text = String.Format(TT.GetText(def.eLabelID.Settings_MagicplexFTPImport), TripConVersion.Major)
    End Sub

    Private Sub frm_ImportMagicplex_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        If TestFTP() Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub


    Private Function TestFTP() As Boolean
        Dim connOK As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.edt_IPAddress.Enabled = False
            btn_OK.Enabled = False
            btn_Cancel.Enabled = False
            ' AndAlso means the ping runs only for a well-formed address, and FTP is tried only
            ' when the ping answers.
            If IsValidIPAddress(Me.edt_IPAddress.Text) AndAlso Ping(Me.edt_IPAddress.Text) Then
                connOK = TryFTPConnect(Me.edt_IPAddress.Text)
            Else
                Dim dlgStyle As DialogStyle = MainForm.Get_DlgStyle_Close(Me)
                DialogBox.Show(TT.GetText(def.eLabelID.LFF_IPAddress_Not_Avalible), dlgStyle, 0, 0)
            End If
        Finally
            Me.Cursor = Cursors.Default
            Me.edt_IPAddress.Enabled = True
            btn_OK.Enabled = True
            btn_Cancel.Enabled = True
        End Try
        Return connOK
    End Function

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frm_ImportMagicplex_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim ip = db.DK_Config.GetConfig(def.TConfig.MagicplexFTPIPAddress)
        Me.edt_IPAddress.Text = ip.S
    End Sub

End Class
