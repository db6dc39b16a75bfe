' Dialog that hosts a picture-adding user control and reports OK or Cancel through DialogResult;
' the picture itself stays with the control. Load fetches the close dialog style and translates
' captions, F1 opens help, and a missing clipboard picture shows a warning in that style.
Imports OBLEVIO.DBConnector.def

Public Class frm_AddPicture

#Region "Initialisierungen"
    ''' <summary>
    ''' Assigned in Load; the clipboard warning relies on it.
    ''' </summary>
    Dim DlgStyle_Close As TripCon.Classes.DialogStyle
#End Region

    Public Sub New(ByVal Titeltext As String)
        InitializeComponent()
        ' Lets the form's KeyDown see F1 even while a child control has focus.
        Me.KeyPreview = True
        Me.Text = Titeltext
    End Sub

#Region "Button Click"
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        'alles abbrechen
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' When the form is shown with ShowDialog, setting DialogResult closes it; nothing is validated
    ''' first.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
            'alles speichern
            Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
#End Region

#Region "Key Down"
    Private Sub frm_EtappenFoto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub
#End Region

#Region "Load"

    Private Sub frm_EtappenFoto_Load(sender As Object, e As EventArgs) Handles Me.Load
        'DialogBox
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)

        TranslateGUI()
    End Sub
#End Region

#Region "Subs"
    Private Sub TranslateGUI()
        'Überschriften und Buttons
        btn_Close.Text = TT.GetText(eLabelID.General__10003)                        'Cancel
        btn_Save.Text = TT.GetText(eLabelID.frm_EtappenFoto__73503)                 'Apply
    End Sub

    Private Sub Uc_AddFoto1_NoPicInClipboard(sender As Object, e As EventArgs) Handles Uc_AddFoto1.NoPicInClipboard
        'Warning: "no image in clipboard"
        Classes.DialogBox.Show(TT.GetText(eLabelID.frm_EtappenFoto__73501), DlgStyle_Close, 0, 0)  'no image in clipboard
    End Sub
#End Region
End Class
