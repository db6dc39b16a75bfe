' A small dialog with a link label and a close button. Clicking the link starts whatever Target
' holds through Process.Start, and the close button closes the form. F1 opens the first help page,
' and loading sets the button caption from the translation table.
Imports OBLEVIO.DBConnector.def

Public Class frm_ApplicationMissing

#Region "Variableninitialisierung"
    Friend Target As String
#End Region

    Public Sub New()
        InitializeComponent()
        ' KeyPreview lets the form's KeyDown handler see F1 even while a child control has the
        ' focus.
        Me.KeyPreview = True
    End Sub

#Region "Handles"

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenLink()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

#End Region

#Region "Routinen"

    Private Sub OpenLink()
        ' In Visual Basic a Nothing string compares equal to String.Empty, so an unset Target is
        ' skipped as well and the click does nothing.
        If Target <> String.Empty Then
            Process.Start(Target)
        End If
    End Sub
#End Region

    Private Sub frm_ApplicationMissing_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
    End Sub

    Private Sub frm_ApplicationMissing_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TranslateGUI()

    End Sub

    Private Sub TranslateGUI()
        btn_Close.Text = m_Translation.TT.GetText(eLabelID.lid_Ok)
    End Sub
End Class
