' Handles the main form's log-entry and report actions: adding a log entry after the fact between
' two existing ones, browsing entries in the view console, saving list column widths, reacting to
' tab changes, and starting report dialogs from the report list. Adding an entry works on a time
' window built from the selected list row and the row above it. It then either imports track
' points through m_main1.ViewAddOLLogentry or opens frm_LogNachtrag. Browsing fills the shared
' fields _lst_LogsToView and _ViewLogIndex, which ViewLogEntry(Integer) passes to ViewConsole
' before switching to tab_Eintragungen. The tab handlers use _LastSelectedTab, set after each
' change in TabControl1_Selected, to know which tab is being left.
Imports TripCon.Classes
Imports OBLEVIO.NMEA0183
Imports OBLEVIO.DBConnector.def

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Logeintrag nachtragen"
    ''' <summary>
    ''' Adds a log entry after the selected one. The new entry's time must fall strictly between the
    ''' selected entry and the next later one, which the code takes to be the row above it. Without
    ''' a selection it falls back to NachtragOhneVorgaben.
    ''' </summary>
    Private Sub it_AddLogAfter_Click(sender As System.Object, e As System.EventArgs) Handles it_AddLogAfter.Click
        If Me.lv_Logentries.SelectedItems.Count > 0 Then
            Dim SelectedLogIndex As Integer = Me.lv_Logentries.SelectedItems(0).Index
            Dim myLog As DC_LogDetails = CType(lv_Logentries.SelectedItems(0).Tag, DC_LogDetails)
            Dim CompLog As DV_Log = TripCon.db.DK_Log.GetLog(myLog.ID)
            ' For an automatic log the preceding manual log is merged in, so the template for the
            ' new entry carries the manually entered values too.
            If TT.IsAutolog(CompLog.Status) Then ' Automatischer Log -> manueller Log Dahinter suchen
                Dim ManLog As DV_Log = db.DK_Log.GetManuallyLogBeforeAutolog(CompLog.ID, False)
                CompLog = CompLog.Merge(ManLog)
            End If

            ' Starts as an empty TPosition so a log without a position still passes a non-null
            ' position to ViewAddOLLogentry.
            Dim CompLogPosition As New TPosition
            If CompLog.Position IsNot Nothing Then
                CompLogPosition = New TPosition(CompLog.Position.Latitude, CompLog.Position.Longitude)
            End If

            ' Cleared so the apparent wind of the template entry is not carried into the new one.
            CompLog.ApparentWind = Nothing

            ' Lower bound is one second after the selected entry, so the new entry can never share
            ' its timestamp.
            Dim MinDZ As Date = CompLog.TripDZ.AddSeconds(1)
            Dim MaxDZ As Date
            Dim Meldung As String
            ' Row 0 has no later neighbour in the list, so the trip end bounds the window; for the
            ' active trip it is the current UTC time instead.
            If SelectedLogIndex = 0 Then
                MaxDZ = CompLog.Trip.ToDZ
                If CompLog.Trip.ID = _ActiveTrip.ID Then
                    MaxDZ = Date.UtcNow
                End If
                Meldung = TT.GetText(eLabelID._76128) ' Der ausgewählte Logeintrag ist der erste in diesem Törn.
            Else
                ' The row at index - 1 is treated as the next later entry; one second before it
                ' becomes the upper bound.
                Dim VorherLog As DV_Log = db.DK_Log.GetLog(CType(lv_Logentries.Items(SelectedLogIndex - 1).Tag, DC_LogDetails).ID)
                MaxDZ = VorherLog.TripDZ.AddSeconds(-1) ' Letzte Sekunden ist normaler LogEintrag
                Meldung = TT.GetText(eLabelID._76129) ' Nachträgliche Logeinträge sind nicht mehr möglich, bitte den letzten Logeintrag korrigieren.
            End If

            Dim Diff As Double = MaxDZ.Subtract(MinDZ).TotalSeconds
            Dim Abbruch As Boolean = False
            ' Example: selected entry at 12:00:00 and later entry at 12:00:04 give MinDZ 12:00:01
            ' and MaxDZ 12:00:03, so Diff is 2 and the insert is refused. With the later entry at
            ' 12:00:05 Diff is 3 and it is allowed.
            If Diff < 3 Then ' Nachtrag erlauben! bis +2sec - nur normale Logis:+1sec - erster LogGestartet:+3sec
                DialogBox.Show(Meldung, Me.DlgStyle_Close, 0, 0)
                Abbruch = True
            End If
            If Not Abbruch Then
                Dim LineStart As Double? = Nothing
                Dim MaxTriplog As Double? = Nothing
                ' LineStart and MaxTriplog are passed as empty nullables and read afterwards; pos
                ' falls back to 0 when no start value comes back.
                db.DK_Log.GetMinMaxTripLog(CompLog.Trip.ID, MinDZ, LineStart, MaxTriplog, False)

                Dim pos As Double = 0
                If LineStart.HasValue Then
                    pos = LineStart.Value
                End If
                ' If the trip has recorded track points inside the window, the entry is built from
                ' them through ViewAddOLLogentry. Only when exactly one entry comes back is it
                ' opened for editing.
                If db.DK_TrackInfo.GetGoogleLinePoints(myLog.TripID, MinDZ, MaxDZ).Count > 0 Then
                    Dim Abstand As New GD.TNMEAImport
                    Abstand.TripID = myLog.TripID
                    Abstand.VonDZ = MinDZ
                    Abstand.BisDZ = MaxDZ
                    Abstand.StartTriplog = pos
                    Dim lstDone As List(Of DV_Log) = m_main1.ViewAddOLLogentry(Abstand, Nothing, CompLogPosition, CompLog)
                    If lstDone.Count = 1 Then
                        EditLogEntry(lstDone(0))
                    End If
                Else
                    ' No track points: the manual form opens modeless, owned by this form, with
                    ' the window bounds and the triplog range.
                    Dim frm As New frm_LogNachtrag(CompLog, False, MinDZ, MaxDZ, pos, MaxTriplog, True)
                    frm.Owner = Me
                    frm.Show()
                End If
            End If
        Else
            NachtragOhneVorgaben()
        End If
    End Sub

    ''' <summary>
    ''' Adds an entry for a trip that has no log entries yet, using the last log before the trip
    ''' start as the template. Refused when the log list already has rows, or when no trip is
    ''' selected.
    ''' </summary>
    Private Sub NachtragOhneVorgaben()
        If Me.lv_Logentries.Items.Count > 0 Then
            DialogBox.Show(TT.GetText(eLabelID._76130), Me.DlgStyle_Close, 0, 0) ' Das Koppeln von vorher gibt es nur, wenn noch kein Logi eingetragen ist.
        Else
            If Me.lv_FoundTrips.SelectedItems.Count > 0 Then
                Dim mySelectedTrip As DV_Trip = TripCon.db.DK_Trips.GetTrip(CType(lv_FoundTrips.SelectedItems(0).Tag, DV_TripDetails).ID)
                ' The earlier log supplies the default values, and its trip and time are then
                ' overwritten with the selected trip and its start time.
                Dim CompLog As DV_Log = TripCon.db.DK_Log.GetLastLog(mySelectedTrip.FromDZ)
                CompLog.Trip = mySelectedTrip
                CompLog.TripDZ = CompLog.Trip.FromDZ
                CompLog.ApparentWind = Nothing

                ' The window is the whole trip, with the triplog starting at 0 and no upper
                ' triplog value.
                Dim MinDZ As Date = CompLog.Trip.FromDZ
                Dim MaxDZ As Date = CompLog.Trip.ToDZ
                Dim pos As Double = 0
                Dim Meldung As String = TT.GetText(eLabelID._76131)

                Dim Diff As Double = MaxDZ.Subtract(MinDZ).TotalSeconds
                Dim Abbruch As Boolean = False
                ' Uses the same under-three-seconds rule as it_AddLogAfter_Click, measured here
                ' over the full trip duration.
                If Diff < 3 Then ' Nachtrag erlauben! bis +2sec - nur normale Logis:+1sec - erster LogGestartet:+3sec
                    DialogBox.Show(Meldung, Me.DlgStyle_Close, 0, 0)
                    Abbruch = True
                End If
                If Not Abbruch Then
                    Dim frm As New frm_LogNachtrag(CompLog, False, MinDZ, MaxDZ, pos, Nothing, True)
                    frm.Owner = Me
                    frm.Show()
                End If
            Else
                DialogBox.Show(TT.GetText(eLabelID._76132), Me.DlgStyle_Close, 0, 0) ' Es sind keine Vorgaben vorhanden, bitte einen Eintrag auswählen, von dem nachgetragen werden soll.
            End If
        End If
    End Sub

    Private Sub it_ViewLog_Click(sender As System.Object, e As System.EventArgs) Handles it_ViewLog.Click
        ' A String argument binds to the Object overload of ViewLogEntry, and the text only labels
        ' the timing log.
        ViewLogEntry(String.Format("{0}.it_ViewLog_Click", Name))
    End Sub


#Region " lv_TripLogs_ColumnWidthChanged "
    ''' <summary>
    ''' Speichert die Spaltenbreite nach Drag, Drop oder DoubleClick in der Datenbank.
    ''' </summary>
    Private Sub lv_TripLogs_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lv_Logentries.ColumnWidthChanged
        ' Ereignis abbestellen
        RemoveHandler Me.lv_Logentries.ColumnWidthChanged, AddressOf lv_TripLogs_ColumnWidthChanged

        ' The handler is detached before this point so that assigning the width below cannot
        ' re-enter it. The config key follows the column index, for example column 2 becomes
        ' "TripLogs_Column2".
        Dim CurrentColumn As ColumnHeader = Me.lv_Logentries.Columns(e.ColumnIndex)
        Dim Width As Integer = CurrentColumn.Width
        Dim ConfigName As String = "TripLogs_Column" + CurrentColumn.Index.ToString
        SaveColumnWidth(Width, ConfigName)
        ' Hack um erneute Resizedurchzuführen
        CurrentColumn.Width = Width
        ' Addressof lv_TripLogs_ColumnWidthChanged wieder anhängen
        AddHandler Me.lv_Logentries.ColumnWidthChanged, AddressOf lv_TripLogs_ColumnWidthChanged
    End Sub

    ''' <summary>
    ''' Prüft ob gerade was anderes läuft und speichert den aktuellen Wert in die DB.
    ''' </summary>
    ''' <param name="NewWidth">Neue Columbreite</param>
    ''' <param name="ConfigName">Name der Config in der DB</param>
    Private Sub SaveColumnWidth(NewWidth As Integer, ConfigName As String)
        ' Saves only when the flag allows it and the analysis tab is showing. Only config rows
        ' that already exist (ID > 0) are updated, and none are created. Any exception is ignored,
        ' and the cursor is always reset in Finally.
        If AllowSaveSplitterPositionAndColumnWidth AndAlso TabControl1.SelectedTab.Equals(tab_Auswertung) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' In DB speichern
                Dim lsConfig As DV_Config = db.DK_Config.GetConfig(ConfigName)
                If lsConfig.ID > 0 Then
                    lsConfig.I = NewWidth
                    db.DK_Config.Update(lsConfig)
                End If
            Catch ex As Exception
                ' tu nix
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

    Private Sub lv_TripLogs_DoubleClick(sender As Object, e As System.EventArgs) Handles lv_Logentries.DoubleClick
        ViewLogEntry(String.Format("{0}.lv_TripLogs_DoubleClick", Name))
    End Sub

    Private Sub ViewLastLog(ByVal TripID As Integer)
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Loads every entry of the trip and points at the last one. An empty list gives index
            ' -1, which the Integer overload ignores. Exceptions are ignored.
            _lst_LogsToView = db.DK_Log.GetListeLog(TripID)
            _ViewLogIndex = _lst_LogsToView.Count - 1
            ViewLogEntry(_ViewLogIndex)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Picks the entries to browse from the list view: all of them when zero or one row is
    ''' selected, only the selected rows when several are. It then works out which of them to show
    ''' first.
    ''' </summary>
    Private Sub ViewLogEntry(ByVal sender As Object)
        Dim MyName As String = String.Format("{0}.ViewLogEntry", Me.Name)
        Dim Sub_Name As String = String.Format("{0} --> {1}.ViewLogEntry", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        m_Tools.StartSubFunction(Sub_Name)
        Me.Cursor = Cursors.WaitCursor
        Try
            ' With no selection the starting position is the last list row; otherwise it is the
            ' first selected row.
            Dim ViewIndex As Integer = Me.lv_Logentries.Items.Count - 1
            _ViewLogIndex = ViewIndex
            If Me.lv_Logentries.SelectedItems.Count > 0 Then
                ViewIndex = Me.lv_Logentries.SelectedItems(0).Index
            End If
            ' #################################################################################################
            ' Prüfen ob zur Sortierung ab einem bestimmten Logeintrag gewechselt wurde -> Selectedindex
            ' #################################################################################################
            Dim lstSelectedIDs As New List(Of Integer)
            Dim ImageSetIndex As Integer = 0
            Dim IsSelectedIndex As Boolean = True
            ' Counts the selected rows before the one at ViewIndex. Because ViewIndex comes from
            ' SelectedItems(0), the match happens on the first pass and the count stays 0.
            For W As Integer = 0 To Me.lv_Logentries.SelectedItems.Count - 1
                lstSelectedIDs.Add(CType(Me.lv_Logentries.SelectedItems(W).Tag, DC_LogDetails).ID)
                If Me.lv_Logentries.SelectedItems(W).Index = ViewIndex Then
                    _ViewLogIndex = ImageSetIndex
                    IsSelectedIndex = False
                End If
                If IsSelectedIndex Then ImageSetIndex += 1
            Next
            ' #################################################################################################
            ' prüfen ob nur ein Eintrag markiert ist -> alle Einträge anzeigen
            ' prüfen ob mehrere Einträge markieren sind -> nur markierte Einträge anzeigen
            ' prüfen ob keine Einträge markierete sind -> alle anzeigen
            ' #################################################################################################
            If lstSelectedIDs.Count = 0 Then
                For W As Integer = 0 To Me.lv_Logentries.Items.Count - 1
                    lstSelectedIDs.Add(CType(Me.lv_Logentries.Items(W).Tag, DC_LogDetails).ID)
                Next
            ElseIf lstSelectedIDs.Count = 1 Then
                lstSelectedIDs.Clear()
                ImageSetIndex = 0
                IsSelectedIndex = True
                For W As Integer = 0 To Me.lv_Logentries.Items.Count - 1
                    lstSelectedIDs.Add(CType(Me.lv_Logentries.Items(W).Tag, DC_LogDetails).ID)
                    If Me.lv_Logentries.Items(W).Index = ViewIndex Then
                        _ViewLogIndex = ImageSetIndex
                        IsSelectedIndex = False
                    End If
                    If IsSelectedIndex Then ImageSetIndex += 1
                Next
            End If
            ' #################################################################################################
            _lst_LogsToView = db.DK_Log.GetLogs(lstSelectedIDs)
            ' #################################################################################################
            _ViewLogIndex = (_ViewLogIndex * -1) + _lst_LogsToView.Count - 1
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If _lst_LogsToView.Count > 0 Then
            BackToReview = True
            ViewLogEntry(_ViewLogIndex)
        End If
        m_Tools.StopDauerSubFunction(Sub_Name)
    End Sub
    ''' <summary>
    ''' Indexes outside the loaded list are ignored. Setting SelectedTab fires
    ''' TabControl1_Selecting. Since Logentries is assigned first, the console already holds
    ''' entries, so the branch for entering from the analysis tab does not reload.
    ''' </summary>
    Private Sub ViewLogEntry(ByVal Index As Integer)
        Dim cindex As Integer = Index
        If cindex >= 0 AndAlso cindex <= _lst_LogsToView.Count - 1 Then
            ViewConsole.Logentries = _lst_LogsToView
            ViewConsole.LogentryIndex = cindex
            TabControl1.SelectedTab = tab_Eintragungen
        End If
    End Sub
    ''' <summary>
    ''' Any sender other than a DV_Log, including Nothing, clears the console.
    ''' </summary>
    Private Sub Handle_SelectedLogentryChanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender IsNot Nothing Then
            If TypeOf (sender) Is DV_Log Then
                ReviewEntry(CType(sender, DV_Log))
            Else
                ViewConsole.Clear()
            End If
        Else
            ViewConsole.Clear()
        End If
    End Sub

    Private Sub Handle_LogentryImageIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ViewConsole.LogentryImageCount > 0 Then
            ' Converts the zero-based image index to a one-based display value; image 0 of 3 fills
            ' the label as 1 and 3.
            Dim CurrentPicture As Integer = ViewConsole.LogentryImageIndex + 1
            Dim AllPictures As Integer = ViewConsole.LogentryImageCount
            ViewConsole.LabelHeaderPicture = String.Format(TT.GetText(eLabelID._76026), CurrentPicture, AllPictures)
        Else
            ViewConsole.LabelHeaderPicture = TT.GetText(eLabelID._76007)
        End If
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Before the first Selected event no tab has been recorded, so tab_Console is assumed.
        If _LastSelectedTab Is Nothing Then _LastSelectedTab = tab_Console
        ' _LastSelectedTab is still the tab being left here. Coming back to analysis from the
        ' entries tab keeps the search; any other route resets it.
        If e.TabPage.Equals(tab_Auswertung) And Not _LastSelectedTab.Equals(tab_Eintragungen) Then
            ResetSearch()
        ElseIf e.TabPage.Equals(tab_Eintragungen) And Not _LastSelectedTab.Equals(tab_Auswertung) Then
            ' Entering the entries tab from anywhere but analysis reloads the latest trip only
            ' when the last recorded log differs from the one being viewed.
            If m_Tools.LastLog.LogID <> Me._ViewLogentry.ID Then
                ViewLastLog(m_Tools.LastLog.TripID)
            Else
                If Me._ViewLogentry.ID = 0 Then
                    Me.ViewConsole.gbx_ViewLogEntry.FocusWidth = 0
                End If
            End If
        ElseIf e.TabPage.Equals(tab_Eintragungen) Then
            If Me.ViewConsole.Logentries.Count = 0 Then
                ViewLastLog(m_Tools.LastLog.TripID)
            End If
        End If
        If e.TabPage.Equals(tab_Weather) Then SetWeatherCaptureTime()
    End Sub

    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        ' Runs after the change, so the next Selecting event sees this tab as the one being left.
        _LastSelectedTab = TabControl1.SelectedTab
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The preview controls are hidden before the weather data is reloaded.
        If TabControl1.SelectedTab.Equals(tab_Weather) Then
            ' Vowetter ausblenden und Weather neu laden
            Me.pic_WEPreview.Visible = False
            Me.edt_WEPreview.Visible = False
            Me.web_WEPreview.Visible = False
            Me.tab_Weather.Refresh()
            WeatherStuff.RefreshWeather()
        End If
    End Sub

#End Region

#Region "Auswertung"
    Private Sub btn_CreateReports_Click(sender As System.Object, e As System.EventArgs) Handles btn_CreateReport.Click, btn_Diashow.Click
        ' One handler serves both buttons; only btn_Diashow sets the slideshow flag.
        Dim Diashow As Boolean = sender Is btn_Diashow
        ChooseReport(Diashow)
    End Sub


    ''' <summary>
    ''' Enables the action buttons that apply to the chosen report ID. An unknown ID disables all of
    ''' them and shows the not-implemented message.
    ''' </summary>
    Private Sub lst_Reports_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lst_Reports.SelectedIndexChanged
        If Not IsNothing(lst_Reports.SelectedItem) Then
            Dim myItem As DV_ParamValue = CType(lst_Reports.SelectedItem, DV_ParamValue)
            Select Case CType(myItem.LabelID, eLabelID)
                Case eLabelID._311
                    btn_CreateReport.Enabled = True
                    btn_GoogleEarth.Enabled = True
                    btn_Diashow.Enabled = True
                    btn_WebReport.Enabled = False
                Case eLabelID._312
                    btn_CreateReport.Enabled = True
                    btn_GoogleEarth.Enabled = False
                    btn_Diashow.Enabled = False
                    btn_WebReport.Enabled = False
                Case eLabelID._314
                    btn_CreateReport.Enabled = True
                    btn_GoogleEarth.Enabled = True
                    btn_Diashow.Enabled = False
                    btn_WebReport.Enabled = False
                Case eLabelID._315
                    btn_CreateReport.Enabled = True
                    btn_GoogleEarth.Enabled = True
                    btn_Diashow.Enabled = True
                    btn_WebReport.Enabled = False
                Case eLabelID._316
                    btn_CreateReport.Enabled = False
                    btn_GoogleEarth.Enabled = False
                    btn_Diashow.Enabled = False
                    btn_WebReport.Enabled = True
                Case Else
                    btn_CreateReport.Enabled = False
                    btn_GoogleEarth.Enabled = False
                    btn_Diashow.Enabled = False
                    btn_WebReport.Enabled = False
                    System.Windows.Forms.MessageBox.Show(String.Format(TT.GetText(eLabelID._76115), myItem.Label, myItem.LabelID)) ' 76115 Bericht: {0} ({1}) noch nicht implementiert.
            End Select
        End If
    End Sub
    Private Sub lst_Reports_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lst_Reports.MouseDoubleClick
        ChooseReport(False)
    End Sub
    ''' <summary>
    ''' Runs the report for the selected item. Only IDs _311, _312, _314 and _315 have cases here,
    ''' and every other ID shows the not-implemented message.
    ''' </summary>
    Private Sub ChooseReport(ByVal Diashow As Boolean)
        If IsNothing(lst_Reports.SelectedItem) Then
            DialogBox.Show(TT.GetText(eLabelID._76116), Me.DlgStyle_Close, 0, 0) ' Bitte ein Werkzeug auswählen
            Exit Sub
        End If

        Dim myItem As DV_ParamValue = CType(lst_Reports.SelectedItem, DV_ParamValue)
        Select Case CType(myItem.LabelID, eLabelID)
            Case eLabelID._311
                Report_Etappenbericht(Diashow)
            Case eLabelID._312
                Report_Fahrtenbuch()
            Case eLabelID._314
                Report_Toernuebersicht()
            Case eLabelID._315
                Report_Toernbericht(Diashow)
            Case Else
                System.Windows.Forms.MessageBox.Show(String.Format(TT.GetText(eLabelID._76115), myItem.Label, myItem.LabelID)) ' 76115 Bericht: {0} ({1}) noch nicht implementiert.
        End Select
    End Sub

    Private Sub btn_GoogleEarth_Click(sender As System.Object, e As System.EventArgs) Handles btn_GoogleEarth.Click
        ' Map output exists only for IDs _311, _314 and _315.
        If IsNothing(lst_Reports.SelectedItem) Then
            DialogBox.Show(TT.GetText(eLabelID._76116), Me.DlgStyle_Close, 0, 0) ' Bitte ein Werkzeug auswählen
            Exit Sub
        End If

        Dim myItem As DV_ParamValue = CType(lst_Reports.SelectedItem, DV_ParamValue)
        Select Case CType(myItem.LabelID, eLabelID)
            Case eLabelID._311
                GoogleReport_Etappenbericht()
            Case eLabelID._314
                GoogleReport_Toernuebersicht()
            Case eLabelID._315
                GoogleReport_Toernbericht()
            Case Else
                System.Windows.Forms.MessageBox.Show(String.Format(TT.GetText(eLabelID._76115), myItem.Label, myItem.LabelID)) ' 76115 Bericht: {0} ({1}) noch nicht implementiert.
        End Select
    End Sub

    ''' <summary>
    ''' Needs exactly one selected trip. The loop stops after a second ID, since two are enough to
    ''' know the selection is too large.
    ''' </summary>
    Private Sub Report_Etappenbericht(ByVal Diashow As Boolean)
        Dim lstTripIDs As New List(Of Integer)
        For X As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
            lstTripIDs.Add(myTrip.ID)
            If lstTripIDs.Count > 1 Then Exit For
        Next
        If lstTripIDs.Count = 1 Then
            ' The slideshow flag picks the JPG dialog. Both dialogs run modally and are disposed
            ' through m_main1 afterwards.
            If Diashow Then
                Dim Etappe As New frm_QuestRptEtappenbericht_JPG
                Etappe.Owner = Me
                Etappe._TripID = lstTripIDs(0)
                Etappe.StartPosition = FormStartPosition.CenterParent
                Etappe.ShowDialog()
                m_main1.DisposeObject(Etappe)
            Else
                Dim Etappe As New frm_QuestRptEtappenbericht
                Etappe.Owner = Me
                Etappe._TripID = lstTripIDs(0)
                Etappe.StartPosition = FormStartPosition.CenterParent
                Etappe.ShowDialog()
                m_main1.DisposeObject(Etappe)
            End If
        Else
            If lstTripIDs.Count = 0 Then
                MsgBox(TT.GetText(eLabelID._76117))
            Else
                MsgBox(TT.GetText(eLabelID._76118))
            End If
        End If
    End Sub
    Private Sub GoogleReport_Etappenbericht()
        Dim lstTripIDs As New List(Of Integer)
        For X As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
            lstTripIDs.Add(myTrip.ID)
            If lstTripIDs.Count > 1 Then Exit For
        Next
        If lstTripIDs.Count = 1 Then
            Dim Etappe As New frm_GoogleEtappenbericht
            Etappe.Owner = Me
            ' Unlike the normal stage report, this dialog takes the whole ID list, which at this
            ' point holds exactly one element.
            Etappe._TripID = lstTripIDs
            Etappe.StartPosition = FormStartPosition.CenterParent
            Etappe.ShowDialog()
            m_main1.DisposeObject(Etappe)
        Else
            If lstTripIDs.Count = 0 Then
                MsgBox(TT.GetText(eLabelID._76117)) 'Kein Törn ausgewählt. Bitte einen Törn- oder eine Etappe.
            Else
                MsgBox(TT.GetText(eLabelID._76118)) ' Mehr als ein Törn ausgewählt, bitte nur eine Etappe auswählen.
            End If
        End If
    End Sub
    Private Sub Report_Fahrtenbuch()
        Dim MinDZ As Date
        Dim MinDZ_Str As String = String.Empty
        Dim MaxDZ As Date
        Dim MaxDZ_Str As String = String.Empty

        MinDZ = dtp_From.Value
        ' The upper bound is one day past the chosen To value, so entries on that day fall inside
        ' the range.
        MaxDZ = dtp_To.Value.AddDays(1)

        ' Converts both bounds to the text form the logbook dialog expects; the dialog receives
        ' strings, not dates.
        m_Tools.DateTimeToMyTime(MinDZ, MinDZ_Str, "", True)
        m_Tools.DateTimeToMyTime(MaxDZ, MaxDZ_Str, "", True)
        Dim Fahrtenbuch As New frm_QuestRptFahrtenbuch
        Fahrtenbuch.Owner = Me
        Fahrtenbuch.StartPosition = FormStartPosition.CenterParent
        Fahrtenbuch._VonDZ = MinDZ_Str
        Fahrtenbuch._BisDZ = MaxDZ_Str
        Fahrtenbuch.ShowDialog()

        m_main1.DisposeObject(Fahrtenbuch)
    End Sub
    Private Sub Report_Toernuebersicht()
        Dim MinDZ As Date
        Dim MinDZ_Str As String = String.Empty
        Dim MaxDZ As Date
        Dim MaxDZ_Str As String = String.Empty
        ' The first selected trip sets the end (ZielDZ + 1 second), and each later selected trip
        ' overwrites the start. The period therefore runs from the last selected trip's start to
        ' the first selected trip's end. A single selection leaves the start empty and is refused
        ' below.
        For X As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            If MaxDZ_Str = String.Empty Then
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MaxDZ = myTrip.ZielDZ
                MaxDZ = MaxDZ.AddSeconds(1)
                m_Tools.DateTimeToMyTime(MaxDZ, MaxDZ_Str, "", True)
            Else
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MinDZ = myTrip.StartDZ
                m_Tools.DateTimeToMyTime(MinDZ, MinDZ_Str, "", True)
            End If
        Next
        If MinDZ_Str = String.Empty Or MaxDZ_Str = String.Empty Then
            DialogBox.Show(TT.GetText(eLabelID._76119), Me.DlgStyle_Close, 0, 0) ' Zeitraum nicht vollständig!" & vbCrLf & "Das Tötnbericht kann nur bei einem vollständigen Törn ausgegeben werden.
            Exit Sub
        End If
        ' The overview needs exactly one ship in the period: more than one is refused, and none
        ' shows a not-found message.
        Dim ShipCount As Integer = db.DK_Ships.GetShipCount(MinDZ, MaxDZ)
        If ShipCount > 1 Then
            DialogBox.Show(TT.GetText(eLabelID._76120), Me.DlgStyle_Close, 0, 0) ' Es wurden mehr als ein Schiff gefunden. Deshalb kann eine zuverlässige Toernuebersicht nicht erstellt werden.
            Exit Sub
        ElseIf ShipCount = 1 Then
            Dim Toernuebersicht As New frm_QuestRptToernuebersicht
            Toernuebersicht.Owner = Me
            Toernuebersicht.StartPosition = FormStartPosition.CenterParent
            Toernuebersicht._VonDZ = MinDZ_Str
            Toernuebersicht._BisDZ = MaxDZ_Str
            Toernuebersicht.ShowDialog()

            m_main1.DisposeObject(Toernuebersicht)
        Else
            DialogBox.Show(TT.GetText(eLabelID._76121), Me.DlgStyle_Close, 0, 0) ' Das ausgewählte Schiff wurde kein einziges mal gefunden.
        End If
    End Sub
    ''' <summary>
    ''' Same period and ship checks as Report_Toernuebersicht, but the map dialog receives Date
    ''' values instead of strings.
    ''' </summary>
    Private Sub GoogleReport_Toernuebersicht()
        Dim MinDZ As Date
        Dim MinDZ_Str As String = String.Empty
        Dim MaxDZ As Date
        Dim MaxDZ_Str As String = String.Empty
        For X As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            If MaxDZ_Str = String.Empty Then
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MaxDZ = myTrip.ZielDZ
                MaxDZ = MaxDZ.AddSeconds(1)
                m_Tools.DateTimeToMyTime(MaxDZ, MaxDZ_Str, "", True)
            Else
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MinDZ = myTrip.StartDZ
                m_Tools.DateTimeToMyTime(MinDZ, MinDZ_Str, "", True)
            End If
        Next
        If MinDZ_Str = String.Empty Or MaxDZ_Str = String.Empty Then
            DialogBox.Show(TT.GetText(eLabelID._76119), Me.DlgStyle_Close, 0, 0) ' Zeitraum nicht vollständig!" & vbCrLf & "Das Tötnbericht kann nur bei einem vollständigen Törn ausgegeben werden.
            Exit Sub
        End If
        Dim ShipCount As Integer = db.DK_Ships.GetShipCount(MinDZ, MaxDZ)
        If ShipCount > 1 Then
            DialogBox.Show(TT.GetText(eLabelID._76120), Me.DlgStyle_Close, 0, 0) ' Es wurden mehr als ein Schiff gefunden. Deshalb kann eine zuverlässige Toernuebersicht nicht erstellt werden.
            Exit Sub
        ElseIf ShipCount = 1 Then
            Dim Toernuebersicht As New frm_GoogleToernuebersicht
            Toernuebersicht.Owner = Me
            Toernuebersicht.StartPosition = FormStartPosition.CenterParent
            Toernuebersicht._VonDZ = MinDZ
            Toernuebersicht._BisDZ = MaxDZ
            Toernuebersicht.ShowDialog()
            m_main1.DisposeObject(Toernuebersicht)
        Else
            DialogBox.Show(TT.GetText(eLabelID._76121), Me.DlgStyle_Close, 0, 0) ' Das ausgewählte Schiff wurde kein einziges mal gefunden.
        End If
    End Sub
    ''' <summary>
    ''' Builds the period from the selection the same way as Report_Toernuebersicht and applies the
    ''' same one-ship rule. The slideshow flag picks the JPG dialog.
    ''' </summary>
    Private Sub Report_Toernbericht(ByVal Diashow As Boolean)
        Dim MinDZ As Date
        Dim MinDZ_Str As String = String.Empty
        Dim MaxDZ As Date
        Dim MaxDZ_Str As String = String.Empty
        For X As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            If MaxDZ_Str = String.Empty Then
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MaxDZ = myTrip.ZielDZ
                MaxDZ = MaxDZ.AddSeconds(1)
                m_Tools.DateTimeToMyTime(MaxDZ, MaxDZ_Str, "", True)
            Else
                Dim myTrip As DV_TripDetails = CType(Me.lv_FoundTrips.SelectedItems(X).Tag, DV_TripDetails)
                MinDZ = myTrip.StartDZ
                m_Tools.DateTimeToMyTime(MinDZ, MinDZ_Str, "", True)
            End If
        Next
        If MinDZ_Str = String.Empty Or MaxDZ_Str = String.Empty Then
            DialogBox.Show(TT.GetText(eLabelID._76119), Me.DlgStyle_Close, 0, 0) ' Zeitraum nicht vollständig!" & vbCrLf & "Das Tötnbericht kann nur bei einem vollständigen Törn ausgegeben werden.
            Exit Sub
        End If
        Dim ShipCount As Integer = db.DK_Ships.GetShipCount(MinDZ, MaxDZ)
        If ShipCount > 1 Then
            DialogBox.Show(TT.GetText(eLabelID._76120), Me.DlgStyle_Close, 0, 0) ' Es wurden mehr als ein Schiff gefunden. Deshalb kann eine zuverlässige Toernuebersicht nicht erstellt werden.
            Exit Sub
        ElseIf ShipCount = 1 Then
            If Diashow Then
                Dim Toernbericht As New frm_QuestRptToernbericht_JPG
                Toernbericht.Owner = Me
                Toernbericht.StartPosition = FormStartPosition.CenterParent
                Toernbericht._VonDZ = MinDZ_Str
                Toernbericht._BisDZ = MaxDZ_Str
                Toernbericht.ShowDialog()
                m_main1.DisposeObject(Toernbericht)
            Else
                Dim Toernbericht As New frm_QuestRptToernbericht
                Toernbericht.Owner = Me
                Toernbericht.StartPosition = FormStartPosition.CenterParent
                Toernbericht._VonDZ = MinDZ_Str
                Toernbericht._BisDZ = MaxDZ_Str
                Toernbericht.ShowDialog()
                m_main1.DisposeObject(Toernbericht)
            End If
        Else
            DialogBox.Show(TT.GetText(eLabelID._76121), Me.DlgStyle_Close, 0, 0) ' Das ausgewählte Schiff wurde kein einziges mal gefunden.
        End If
    End Sub
#End Region

End Class
