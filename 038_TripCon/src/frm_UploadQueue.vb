' Shows the automatic upload queue as a list, with a running total of transmitted bytes and a
' button that counts down to the next upload attempt. The constructor subscribes to events from
' FTP and th_AutoUpload, and the handlers for those events may run on other threads. Each handler
' therefore first re-enters itself on the UI thread through Invoke or BeginInvoke before it
' touches a control. FillListe rebuilds the list from the shared queue while holding a lock on it.
' Every close request is cancelled and the form is hidden instead, so the same instance and its
' subscriptions last between showings.
Imports System.ComponentModel
Imports OBLEVIO.CommonDefinitions
Imports OBLEVIO.DBConnector
Imports TripCon.Classes
Imports TripCon.m_Translation

Public Class frm_UploadQueue

    ''' <summary>
    ''' These are status-column texts that TranslateGUI replaces with translated ones, so FillListe
    ''' and the state handler must run only after the constructor has called it.
    ''' </summary>
    Private processing As String = "processing"
    Private waiting As String = "waiting"

    ''' <summary>
    ''' This is True while countdown updates may rewrite btn_NextTry. It turns False while the
    ''' pointer is over the button or the button has focus, and then the button shows the start-now
    ''' text instead.
    ''' </summary>
    Private RefreshPauseCountdown As Boolean = True
    Friend DlgStyle_DeleteOrNot As DialogStyle

    Private _SumTxBytes As Long = 0

    ''' <summary>
    ''' The setter also refreshes the label in KB with two decimals. For example, 1536 bytes gives
    ''' 1.50, with separators following the current culture.
    ''' </summary>
    Private Property SumTxBytes As Long
        Set(ByVal Value As Long)
            _SumTxBytes = Value
            lbl_TxBytes.Text = String.Format("übertragen: {0:#,##0.00}kb", Value / 1024)
        End Set
        Get
            Return _SumTxBytes
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lbl_TxBytes.Text = String.Empty

        ' The dialog style is read once from the main form and is reused for the remove
        ' confirmation.
        DlgStyle_DeleteOrNot = m_Tools.MainForm.Get_DlgStyle_DelOrNot(Me)
        Call TranslateGUI()

        AddHandler FTP.OnTxBytes, AddressOf Handle_TxBytesChanged
        AddHandler th_AutoUpload.PauseCountdown, AddressOf Handle_PauseCountDown
        AddHandler th_AutoUpload.CountChanged, AddressOf Handle_CountChanged
        AddHandler th_AutoUpload.UploadStateChanged, AddressOf Handle_UploadStateChanged
        AddHandler th_AutoUpload.StartCountdown, AddressOf Handle_StartCountdown
        AddHandler th_AutoUpload.StopCountdown, AddressOf Handle_StopCountdown
        AddHandler th_AutoUpload.FacebookUploaded, AddressOf Handle_FacebookUploaded

    End Sub

    Private Sub frm_AutoUploadQueue_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        RemoveHandler FTP.OnTxBytes, AddressOf Handle_TxBytesChanged
        RemoveHandler th_AutoUpload.PauseCountdown, AddressOf Handle_PauseCountDown
        RemoveHandler th_AutoUpload.CountChanged, AddressOf Handle_CountChanged
        RemoveHandler th_AutoUpload.UploadStateChanged, AddressOf Handle_UploadStateChanged
        RemoveHandler th_AutoUpload.StartCountdown, AddressOf Handle_StartCountdown
        RemoveHandler th_AutoUpload.StopCountdown, AddressOf Handle_StopCountdown

    End Sub

    Private Sub TranslateGUI()
        Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_Text)

        With col_TripDZ
            .Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_col_TripDZ)
        End With
        With col_Logevent
            .Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_col_Logevent)
        End With
        With col_Size
            .Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_col_Size)
        End With
        With col_Status
            .Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_col_Status)
        End With
        With col_Target
            .Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_col_Target)
        End With

        ' The setter's fixed format replaces this label text the next time bytes are reported.
        lbl_TxBytes.Text = String.Format(TT.GetText(def.eLabelID.frm_AutoUploadQueue_lbl_TxBytes), SumTxBytes)
        If RefreshPauseCountdown Then
            ' "???" stays in the button text until the first PauseCountdown event supplies the
            ' remaining seconds.
            btn_NextTry.Text = String.Format(TT.GetText(def.eLabelID.frm_AutoUploadQueue_btn_NextTry), "???")
        Else
            btn_NextTry.Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_btn_NextTry_StartNow)
        End If

        btn_Close.Text = TT.GetText(def.eLabelID.Common_OK)

        it_remove.Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_remove)

        processing = TT.GetText(def.eLabelID.frm_AutoUploadQueue_processing)
        waiting = TT.GetText(def.eLabelID.frm_AutoUploadQueue_waiting)

    End Sub

    Private Sub Handle_StartCountdown()
        ' The Invoke call blocks the raising thread until the UI thread has run this same method
        ' again.
        If Me.InvokeRequired Then
            Dim d As New PauseStateChanged_DelegateObject(AddressOf Handle_StartCountdown)
            Me.Invoke(d, New Object() {})
        Else
            btn_NextTry.Visible = True
        End If
    End Sub

    Private Sub Handle_StopCountdown()
        If Me.InvokeRequired Then
            Dim d As New PauseStateChanged_DelegateObject(AddressOf Handle_StopCountdown)
            Me.Invoke(d, New Object() {})
        Else
            btn_NextTry.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The count argument is not used, because the whole list is rebuilt from the queue.
    ''' </summary>
    Private Sub Handle_CountChanged(Count As Integer)
        If Me.InvokeRequired Then
            Dim d As New CountChanged_DelegateObject(AddressOf Handle_CountChanged)
            Me.Invoke(d, New Object() {Count})
        Else
            Call FillListe()
        End If
    End Sub

    ''' <summary>
    ''' The list is cleared and refilled on every call. Holding the lock keeps out other code that
    ''' locks the same queue object while the loop enumerates it.
    ''' </summary>
    Private Sub FillListe()
        lv.Items.Clear()
        SyncLock th_AutoUpload.UploadQueue
            For Each Entry As th_AutoUpload.TAutoupload In th_AutoUpload.UploadQueue
                Dim lvi As New ListViewItem(Entry.TripDZ.ToString())
                ' The entry is kept in Tag so that Handle_UploadStateChanged and it_remove_Click
                ' can map a row back to its queue entry.
                lvi.Tag = Entry
                lvi.SubItems.Add(Entry.Logevent)
                ' SumFileSize is in bytes. For example, 2048 gives "2.00 KB".
                lvi.SubItems.Add(String.Format("{0:#,##0.00} KB", Entry.SumFileSize / 1024))
                Select Case Entry.UploadState
                    Case th_AutoUpload.eUploadState.processing
                        lvi.SubItems.Add(processing)
                    Case Else
                        lvi.SubItems.Add(waiting)
                End Select
                lvi.SubItems.Add(Entry.UploadTarget.ToString())
                ' A row is built for every entry, but only processing and waiting entries are
                ' added. Entries in any other state, such as ignore, are dropped from the view.
                If (Entry.UploadState = th_AutoUpload.eUploadState.processing) Or (Entry.UploadState = th_AutoUpload.eUploadState.waiting) Then
                    lv.Items.Add(lvi)
                End If
            Next
        End SyncLock
        ' The main form refreshes its own queue counter after every rebuild.
        m_Tools.MainForm.RefreshCountUploadQueue()
    End Sub

    ''' <summary>
    ''' Only entries that currently have a row are handled, so a state change for an unlisted entry
    ''' does nothing. Column index 3 is the status column, after the trip, log event and size
    ''' columns.
    ''' </summary>
    Private Sub Handle_UploadStateChanged(sender As th_AutoUpload.TAutoupload, UploadState As th_AutoUpload.eUploadState)
        If Me.InvokeRequired Then
            Dim d As New UploadStateChanged_DelegateObject(AddressOf Handle_UploadStateChanged)
            Me.Invoke(d, New Object() {sender, UploadState})
            ' The early return is needed because the code below has no Else branch and must not
            ' run on the worker thread.
            Return
        End If
        Dim FillIt As Boolean = False
        For Each item As ListViewItem In lv.Items
            If sender.Equals(item.Tag) Then
                Select Case UploadState
                    Case th_AutoUpload.eUploadState.finished
                        ' A finished entry is reported by its ID, and its row is left unchanged.
                        Call LiveReportStuff.FinishFileUpload(sender.ID)
                    Case th_AutoUpload.eUploadState.processing
                        item.SubItems(3).Text = processing
                    Case th_AutoUpload.eUploadState.remove
                        FillIt = True
                    Case Else
                        item.SubItems(3).Text = waiting
                End Select
                Exit For
            End If
        Next
        ' The rebuild waits until after the loop because FillListe clears lv.Items, the collection
        ' that the loop enumerates.
        If FillIt Then Call FillListe()
    End Sub

    Private Sub Handle_PauseCountDown(ByVal MilliSecondsToNextTry As Integer)
        If Me.InvokeRequired Then
            Dim d As New PauseCountDown_DelegateObject(AddressOf Handle_PauseCountDown)
            Me.Invoke(d, New Object() {MilliSecondsToNextTry})
        Else
            If RefreshPauseCountdown Then
                ' Integer division truncates the value. For example, 90500 ms gives 90 s, which
                ' FormatSeconds shows as "01:30".
                btn_NextTry.Text = String.Format(TT.GetText(def.eLabelID.frm_AutoUploadQueue_btn_NextTry), FormatSeconds(MilliSecondsToNextTry \ 1000))
            Else
                btn_NextTry.Text = TT.GetText(def.eLabelID.frm_AutoUploadQueue_btn_NextTry_StartNow)
            End If
        End If
    End Sub

    Private Sub Handle_TxBytesChanged(ByVal e As FTP.TxEvent)
        If Me.InvokeRequired Then
            Dim d As New TxBytesChanged_DelegateObject(AddressOf Handle_TxBytesChanged)
            ' Not waited for: an FTP upload on the UI thread (the FTP test) waits for the callback
            ' that reports these bytes.
            Me.BeginInvoke(d, New Object() {e})
        Else
            ' Adding through the property updates the label as well.
            SumTxBytes += e.TxBytes
        End If
    End Sub

    ''' <summary>
    ''' Facebook upload sizes go into the same byte total. Invoke needs a window handle, so the
    ''' event is skipped until the form has one. Invoke blocks until the UI thread has run
    ''' Handle_TxBytesChanged.
    ''' </summary>
    Private Sub Handle_FacebookUploaded(ByVal bytes As Long)
        If Not Me.IsHandleCreated Then Return
        Dim e As New FTP.TxEvent(bytes)
        Dim d As New TxBytesChanged_DelegateObject(AddressOf Handle_TxBytesChanged)
        Me.Invoke(d, New Object() {e})
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Call Me.Close()
    End Sub

    Private Sub frm_AutoUploadQueue_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form alive so that it can be shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' For example, 3725 gives 1 hour, 3725 Mod 3600 = 125, which gives 2 minutes and 5 seconds, so
    ''' the result is "01:02:05". The value 90 gives "01:30", and 45 gives an unpadded "45".
    ''' </summary>
    Private Function FormatSeconds(ByVal TotalSeconds As Integer) As String

        Dim Hours As Integer
        Dim Minutes As Integer
        Dim Seconds As Integer

        Hours = CInt(TotalSeconds \ 3600)
        Minutes = CInt(TotalSeconds Mod 3600) \ 60
        Seconds = TotalSeconds - (Hours * 3600) - (Minutes * 60)

        If Hours > 0 Then
            Return String.Format("{0:00}:{1:00}:{2:00}", Hours, Minutes, Seconds)
        ElseIf Minutes > 0 Then
            Return String.Format("{0:00}:{1:00}", Minutes, Seconds)
        Else
            Return String.Format("{0}", Seconds)
        End If

    End Function

    Private Sub ctx_EntryList_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ctx_EntryList.Opening
        ' Remove is only offered when at least one row is selected.
        If lv.SelectedItems.Count > 0 Then
            it_remove.Enabled = True
        Else
            it_remove.Enabled = False
        End If
    End Sub

    Private Sub it_remove_Click(sender As System.Object, e As System.EventArgs) Handles it_remove.Click
        ' A dialog result of 1 confirms the removal. Entries stay in the queue and are marked
        ' ignore, which makes the following FillListe leave them out.
        If TripCon.Classes.DialogBox.Show(TT.GetText(def.eLabelID.frm_AutoUploadQueue_RemoveQuestion), DlgStyle_DeleteOrNot, 0, 0) = 1 Then
            For Each lvi As ListViewItem In lv.SelectedItems
                Dim Item As th_AutoUpload.TAutoupload = DirectCast(lvi.Tag, th_AutoUpload.TAutoupload)
                Item.UploadState = th_AutoUpload.eUploadState.ignore
            Next
            Call FillListe()
        End If
    End Sub
    Private Sub btn_NextTry_MouseEnter(sender As Object, e As EventArgs) Handles btn_NextTry.MouseEnter
        RefreshPauseCountdown = False
    End Sub

    Private Sub btn_NextTry_MouseLeave(sender As Object, e As EventArgs) Handles btn_NextTry.MouseLeave
        ' The countdown does not resume while the button still has keyboard focus. Leave resets it
        ' once focus moves away.
        If btn_NextTry.Focused Then Return
        RefreshPauseCountdown = True
    End Sub

    Private Sub btn_NextTry_Leave(sender As Object, e As EventArgs) Handles btn_NextTry.Leave
        RefreshPauseCountdown = True
    End Sub

    Private Sub btn_NextTry_Enter(sender As Object, e As EventArgs) Handles btn_NextTry.Enter
        RefreshPauseCountdown = False
    End Sub

    ''' <summary>
    ''' These delegate types match the handler signatures, so each handler can pass itself to Invoke
    ''' or BeginInvoke.
    ''' </summary>
    Public Delegate Sub CountChanged_DelegateObject(Count As Integer)
    Public Delegate Sub UploadStateChanged_DelegateObject(sender As th_AutoUpload.TAutoupload, UploadState As th_AutoUpload.eUploadState)
    Public Delegate Sub PauseCountDown_DelegateObject(MilliSecondsToNextTry As Integer)
    Public Delegate Sub PauseStateChanged_DelegateObject()
    Public Delegate Sub TxBytesChanged_DelegateObject(e As FTP.TxEvent)

    ''' <summary>
    ''' While the button is hovered or focused it shows the start-now text, and a click calls
    ''' th_AutoUpload.StartThread.
    ''' </summary>
    Private Sub btn_NextTry_Click(sender As Object, e As EventArgs) Handles btn_NextTry.Click
        Call th_AutoUpload.StartThread()
    End Sub
End Class
