''' <summary>
''' Shows a dialog whose link label starts the Target string through the shell, but only when Target
''' is not empty, so Target must be set before the link is clicked. On Load the close button's
''' caption comes from TextLookup, and that button closes the form.
''' </summary>
Public Class frm_ApplicationMissing
    Friend Target As String

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenLink()
    End Sub

    Private Sub OpenLink()
        If Not (Target = String.Empty) Then
            System.Diagnostics.Process.Start(Target)
        End If
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_ApplicationMissing_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Handle_LanguageChange(Me, New EventArgs)
    End Sub
    Private Sub Handle_LanguageChange(sender As Object, e As System.EventArgs)


        Me.btn_Close.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0001)
        
    End Sub

End Class
