' Lets the user pick entries from a list and hands their local paths back to the caller in
' SelectedFiles. The window title comes from the label ID given to the constructor. Accepting
' turns each selected item into a path and closes with OK only when at least one path was
' gathered.
Imports OBLEVIO.DBConnector

Friend Class  frm_ImportFiles

    Private _TitleLabelID As def.eLabelID
    Friend SelectedFiles As New List(Of String)


    Public Sub New(ByVal TitleLabelID As def.eLabelID)
        InitializeComponent()
        Me._TitleLabelID = TitleLabelID
    End Sub

    Private Sub frm_ImportEasyLogbook_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.btn_Close.Text = TT.GetText(def.eLabelID.Dialog_Cancel)
        Me.btn_accept.Text = TT.GetText(def.eLabelID.Dialog_Accept)
        Me.Text = TT.GetText(_TitleLabelID)
    End Sub

    Private Sub btn_accept_Click(sender As Object, e As EventArgs) Handles btn_accept.Click
        Cursor = Cursors.WaitCursor
        For Each file As IFilename In Me.lst_Files.SelectedItems
            SelectedFiles.Add(GetFilename(file))
        Next
        If SelectedFiles.Count() > 0 Then
            DialogResult = DialogResult.OK
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Magicplex entries are downloaded first and give the path returned by DownloadFile. Easy
    ''' logbook entries already carry a path. Any other type gives an empty string, which the caller
    ''' still adds.
    ''' </summary>
    Private Function GetFilename(file As IFilename) As String
        Dim tmpStr = String.Empty
        If TypeOf file Is TMagicplexLogbookFile Then
            tmpStr = CType(file, TMagicplexLogbookFile).DownloadFile()
        ElseIf TypeOf file Is TEasyLogbookFile Then
            tmpStr = file.Filename
        End If
        Return tmpStr
    End Function

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
