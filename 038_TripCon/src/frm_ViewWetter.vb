' A form that lists a trip's weather reports and previews the selected one. A caller passes the
' reports to FillWeather, which sorts them into the list and selects the first. That selection
' fires the selection handler, which shows either the message text or the picture, along with the
' report's timestamp and comment. The edit flag stored by FillWeather decides whether Delete can
' be used. Delete asks for confirmation, then removes the entry from the database and the list.
' Clicking a picture opens a saved copy in the program associated with its file type.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes

Public Class frm_ViewWetter

    ''' <summary>
    ''' Set in Load and used by the delete confirmation, so it is empty until the form has loaded.
    ''' </summary>
    Private DlgStyle_DeleteOrNot As Classes.DialogStyle

    ''' <summary>
    ''' Set on every FillWeather call and read whenever the selection changes, so a later call can
    ''' switch deleting on or off.
    ''' </summary>
    Private _EditTrip As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm_ViewWetter_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_ViewWetter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DlgStyle_DeleteOrNot = MainForm.Get_DlgStyle_DelOrNot(Me)
        'einmalig mit dem Titelnamen füllen
        TranslateGUI()
    End Sub

    Private Sub pic_WEPreview_Click(sender As System.Object, e As System.EventArgs) Handles pic_WEPreview.Click
        If pic_WEPreview.Image IsNot Nothing Then
            ' GetTempFileName creates an empty file, and the extension is then replaced with
            ' translated text. The original temp file is deleted and the image is written under
            ' the new name, which is left on disk afterwards.
            Dim TmpName As String = My.Computer.FileSystem.GetTempFileName()
            Dim FilePath As String = ChangeFileExt(TmpName, "." & TT.GetText(eLabelID.Preview_Images))
            IO.File.Delete(TmpName)
            pic_WEPreview.Image.Save(FilePath)
            ' Process.Start can return Nothing when no new process is started for the file, hence
            ' the check before waiting.
            Using prc As Process = Process.Start(FilePath)
                If prc IsNot Nothing Then
                    prc.WaitForInputIdle()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The parameter shares the field's name, so Me is needed to reach the field.
    ''' </summary>
    Friend Sub FillWeather(lst As List(Of def.DC_Weather), _EditTrip As Boolean)
        Me._EditTrip = _EditTrip
        'Bereich Berichte 
        lst_WEWeather.Items.Clear()
        Dim itm As fbListBox.TImageItem
        If lst IsNot Nothing Then
            ' Sorts the caller's list in place, so the caller also sees the new order.
            lst.Sort(New SortWeatherDownByDate)
            For Each Feedback In lst

                itm = New fbListBox.TImageItem
                itm.Enabled = True
                itm.Item = Feedback
                ' A report whose type is none of these four gets an item with no icon.
                If Feedback.ValueType = eWeatherValueType.Nachricht Then
                    itm.Image = ButtonPics.Images(3)
                ElseIf Feedback.ValueType = eWeatherValueType.Bild Then
                    itm.Image = ButtonPics.Images(2)
                ElseIf Feedback.ValueType = eWeatherValueType.Anker Then
                    itm.Image = My.Resources.anker
                ElseIf Feedback.ValueType = eWeatherValueType.Stamm Then
                    itm.Image = My.Resources.windfinder_icon
                End If
                lst_WEWeather.Items.Add(itm)
            Next
        End If
        ' Setting the index raises SelectedIndexChanged, which fills the preview controls.
        If lst_WEWeather.Items.Count > 0 Then
            lst_WEWeather.SelectedIndex = 0
        End If
    End Sub

    Private Sub lst_WEWeather_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_WEWeather.SelectedIndexChanged
        Dim itm As fbListBox.TImageItem


        If lst_WEWeather.SelectedItem IsNot Nothing Then
            Me.btn_WEDelete.Enabled = Me._EditTrip
            itm = lst_WEWeather.SelectedItem
            Dim weather As DC_Weather = itm.Item


            ' For any other value type, both preview controls keep their previous visibility and
            ' content.
            Select Case weather.ValueType
                Case eWeatherValueType.Nachricht
                    Me.edt_WEPreview.Visible = True
                    Me.pic_WEPreview.Visible = False
                    Me.edt_WEPreview.Text = weather.ValueTxt
                Case eWeatherValueType.Bild, eWeatherValueType.Anker, eWeatherValueType.Stamm
                    Me.edt_WEPreview.Visible = False
                    Me.pic_WEPreview.Visible = True
                    Me.pic_WEPreview.Image = weather.Image
            End Select
            ' Both pickers get the same converted report timestamp.
            dtp_WEDate.Value = TT.convertDateTime(weather.ReportDZ)
            dtp_WETime.Value = TT.convertDateTime(weather.ReportDZ)
            edt_WEComment.Text = weather.Comment
        Else
            Me.btn_WEDelete.Enabled = False
            Me.edt_WEPreview.Visible = False
            Me.pic_WEPreview.Visible = False
        End If
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub btn_WEDelete_Click(sender As System.Object, e As System.EventArgs) Handles btn_WEDelete.Click
        If DialogBox.Show(TT.GetText(eLabelID.DeleteWetter), Me.DlgStyle_DeleteOrNot, 0, 0) = Windows.Forms.DialogResult.OK Then
            Dim weather As DC_Weather = CType(lst_WEWeather.SelectedItem, fbListBox.TImageItem).Item
            ' Nothing changes for an entry with no positive ID. It is also kept in the list when
            ' the database delete reports zero rows.
            If weather.ID > 0 Then
                If db.DK_Weather.Delete(weather.ID) > 0 Then
                    lst_WEWeather.Items.Remove(lst_WEWeather.SelectedItem)
                    If lst_WEWeather.Items.Count > 0 Then
                        lst_WEWeather.SelectedIndex = 0
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub TranslateGUI()
        ' Each call creates its own translator instance, which hides any other TT while this
        ' method runs.
        Dim TT As New m_Translation.TT
        btn_WEDelete.Text = TT.GetText(eLabelID.lblDelete)
        Label15.Text = TT.GetText(eLabelID.lblComment)
        Label11.Text = TT.GetText(eLabelID.lblStamp3)
        btn_Close.Text = TT.GetText(eLabelID.Close)
        Text = TT.GetText(eLabelID.frm_ViewWetterCaption)
    End Sub

End Class
