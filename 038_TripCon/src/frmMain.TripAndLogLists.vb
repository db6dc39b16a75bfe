' Drives the main form's two lists: lv_FoundTrips, which lists trips, and lv_Logentries, which
' shows the logs of the selected trips. When the trip selection changes, FillLvLogentries appends
' logs for newly chosen trips and the rows of deselected trips are removed. The shared AddedTrips
' list records which trip IDs currently have rows shown. AddLogDetailsToListview builds each log
' row and stores its DC_LogDetails in the Tag, which the colouring, menu and deletion code read
' back. Context menus on both lists export pictures or multimedia, delete trips or logs and add
' logs, then reload through InitSearchTrip or RefreshLogEntries.
Imports System.IO

Imports OBLEVIO.DBConnector

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Objekte für Nachrichtendialoge

#Region "Contextmenu für Funktionen der Rechten Maustaste"

    'DK_Trips

    'DK_Log

#End Region
#Region "LivereportTab"
#End Region

    ''' <summary>
    ''' Applies the current m_Tools.UnitDistance to the distance edit control, the cached
    ''' _lastTripLog and column 5 of the trip list. The trip column is recomputed from TripDistance
    ''' on every call rather than converted in place, so repeated calls do not compound rounding.
    ''' </summary>
    Sub refreshDistanceUnit()
        ' Den Einheitenwechsel durchführen (Meilen->Kilometer oder umgekehrt).
        ' Hier die GUI - Controls setzen.

        Dim Unit As OBLEVIO.Common.TUnit = Nothing
        Unit.ID = m_Tools.UnitDistance
        Unit.Text = m_Translation.TT.GetText(m_Tools.UnitDistance)
        edt_ALDistanz.Unit = Unit

        ' Den Wert des zuletzt angezeigten Triplogeintrages ebenfalls wandeln.
        If _lastTripLog IsNot Nothing Then
            ' The LogID check makes each conversion one-way. An entry with LogID 102 is converted
            ' and relabelled 101 only when kilometres are active, and 101 becomes 102 only for
            ' nautical miles, so a second call with the same unit leaves the value unchanged.
            If m_Tools.UnitDistance = def.eLabelID.Common_Kilometer And _lastTripLog.LogID = 102 Then
                ' Meilen -> Kilometer
                _lastTripLog.LogID = 101
                _lastTripLog.Value = _lastTripLog.Value * m_Tools.NmToKm
            ElseIf m_Tools.UnitDistance = def.eLabelID.Common_NauticalMiles And _lastTripLog.LogID = 101 Then
                ' Kilometer -> Meilen
                _lastTripLog.LogID = 102
                _lastTripLog.Value = _lastTripLog.Value * m_Tools.KmToNm
            End If
        End If

        ' Entry in Listview updaten
        For i As Integer = 0 To lv_FoundTrips.Items.Count - 1
            Dim trip As def.DV_TripDetails = DirectCast(lv_FoundTrips.Items(i).Tag, def.DV_TripDetails)
            ' TripDistance is shown as is for nautical miles and multiplied by NmToKm for
            ' kilometres, rounded to two decimals; for example 12.3456 is displayed as 12.35
            ' followed by the unit label.
            If m_Tools.UnitDistance = def.eLabelID.Common_NauticalMiles Then
                ' Kilometer->Meilen
                lv_FoundTrips.Items(i).SubItems(5).Text = (Math.Round(trip.TripDistance, 2).ToString & " " _
                    & m_Translation.TT.GetText(def.eLabelID.Common_NauticalMiles))
            Else
                ' Meilen -> Kilometer
                lv_FoundTrips.Items(i).SubItems(5).Text = (Math.Round(trip.TripDistance * m_Tools.NmToKm, 2).ToString & " " _
                    & m_Translation.TT.GetText(def.eLabelID.Common_Kilometer))
            End If
        Next

    End Sub

#Region "ListView-Handling"


    'doppelklick auf eintrag für ansicht/editieren : anzeigen eines bestimmten eintrags!
    Private Sub lv_FoundTrips_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv_FoundTrips.MouseDoubleClick
        ViewLogEntry("lv_FoundTrips_MouseDoubleClick")
    End Sub

    Private Sub lv_FoundTrips_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lv_FoundTrips.ColumnWidthChanged
        ' The handler detaches itself while it writes the width back, so assigning
        ' currentColumn.Width cannot raise this event again and recurse; it is re-attached at the
        ' end.
        RemoveHandler lv_FoundTrips.ColumnWidthChanged, AddressOf lv_FoundTrips_ColumnWidthChanged

        Dim currentColumn As ColumnHeader = lv_FoundTrips.Columns(e.ColumnIndex)
        Dim currentWidth As Integer = currentColumn.Width
        ' The saved width is keyed by a fixed prefix plus the column index; for example, column 3
        ' is stored under FoundTrips_Column3.
        Dim currentHeader As String = "FoundTrips_Column" & currentColumn.Index.ToString
        SaveColumnWidth(currentWidth, currentHeader)
        currentColumn.Width = currentWidth

        AddHandler lv_FoundTrips.ColumnWidthChanged, AddressOf lv_FoundTrips_ColumnWidthChanged
    End Sub

#End Region

    ''' <summary>
    ''' Keeps lv_Logentries in step with the trip selection without a full reload. Selected trips
    ''' missing from AddedTrips get their logs appended, and trips in AddedTrips that are no longer
    ''' selected lose their rows. FillLvLogentries adds a trip to AddedTrips only when it returns at
    ''' least one log, so a selected trip without logs is queried again on every selection change.
    ''' </summary>
    Private Sub Handle_ItemSelectionChanged(sender As Object, e As EventArgs) Handles lv_FoundTrips.ItemSelectionChanged
        ' Neue Reisen hinzufügen
        ' Das funktioniert so, dass alle bereits angezeigten Reisen entfernt werden, die ab jetzt nicht mehr sichtbar sind, 
        ' und neue hinzugefügt, die nun sichtbar sein sollen

        ' Alle neu angewählten Reisen hinzufügen
        For Each item As ListViewItem In lv_FoundTrips.SelectedItems
            Dim trip As def.DV_TripDetails = DirectCast(item.Tag, def.DV_TripDetails)
            If Not AddedTrips.Contains(trip.ID) Then
                AddTripToTripLog(trip.ID)
            End If
        Next

        ' Nicht mehr gewählte Reisen entfernen
        Dim tripsToRemove As New List(Of Integer)
        ' A copy is taken because AddedTrips itself is changed in the removal loop below.
        ' Subtracting the selected IDs leaves the deselected trips; for example, added {3, 7, 9}
        ' with only 7 selected leaves 3 and 9 to remove.
        tripsToRemove.AddRange(AddedTrips.ToArray)

        For Each item As ListViewItem In lv_FoundTrips.SelectedItems
            Dim trip As def.DV_TripDetails = DirectCast(item.Tag, def.DV_TripDetails)
            If tripsToRemove.Contains(trip.ID) Then
                tripsToRemove.Remove(trip.ID)
            End If
        Next

        For Each tripID As Integer In tripsToRemove
            RemoveTripFromTripLog(tripID)
            AddedTrips.Remove(tripID)
        Next

    End Sub

    ''' <summary>
    ''' Both lists share this handler; the Enter handler below resets the colours of the selected
    ''' rows when focus returns.
    ''' </summary>
    Private Sub lv_FoundTrips_Leave(sender As Object, e As EventArgs) Handles lv_FoundTrips.Leave, lv_Logentries.Leave
        m_main1.HighlightSelectedItems(sender)
    End Sub

    Private Sub lv_FoundTrips_Enter(sender As Object, e As EventArgs) Handles lv_FoundTrips.Enter, lv_Logentries.Enter
        ' Resets each selected row to normal colours. Log rows marked as uploaded get
        ' TCWebUploadedBackColor and every other row gets the window colour. Subitems then copy
        ' the row colours, because log rows are built with UseItemStyleForSubItems off and would
        ' not follow the row otherwise.
        Dim lv As ListView = sender
        For Each item As ListViewItem In lv.SelectedItems
            ' Background-Color
            If TypeOf (item.Tag) Is def.DC_LogDetails Then
                If CType(item.Tag, def.DC_LogDetails).Uploaded Then
                    item.BackColor = m_Tools.TCWebUploadedBackColor
                Else
                    item.BackColor = SystemColors.Window
                End If
            Else
                item.BackColor = SystemColors.Window
            End If
            item.ForeColor = SystemColors.WindowText

            ' Bei SubItems das gleiche
            For Each SubItem As ListViewItem.ListViewSubItem In item.SubItems
                SubItem.BackColor = item.BackColor
                SubItem.ForeColor = item.ForeColor
            Next

            ' Autologs speziell hervorheben
            If TypeOf (item.Tag) Is def.DC_LogDetails Then
                Dim LogDetail As def.DC_LogDetails = CType(item.Tag, def.DC_LogDetails)
                If LogDetail.Autolog Then
                    If LogDetail.LogEventID = def.eLogEvent.Enter_or_Exit_Harbor Then
                        ' Spezial - Log für Hafenein - und Ausfahrt
                        item.SubItems(2).ForeColor = Color.Red
                    ElseIf LogDetail.Autolog Then
                        item.SubItems(2).ForeColor = Color.Blue
                    End If
                End If
            End If
        Next

    End Sub

#Region "Toolstrip"


    Private Sub lv_FoundTrips_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_FoundTrips.SelectedIndexChanged
    End Sub

    Private Sub lv_Logentries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_Logentries.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The uploaded back colour is decided only when a row is built, so toggling the checkbox
    ''' rebuilds the log list for the selected trips.
    ''' </summary>
    Private Sub chk_TCWebHighlightUploads_CheckedChanged(sender As Object, e As EventArgs)
        LiveReportStuff.TCWebHighlightUploads = chk_TCWebHighlightUploads.Checked
        RefreshLogEntries()
    End Sub

    ''' <summary>
    ''' Reloads the log list for all selected trips in one query. The IDs are joined as a comma list
    ''' (trips 12 and 15 give ",12,15"), and Mid from position 2 drops the leading comma to pass
    ''' "12,15". With nothing selected, the list is simply left empty.
    ''' </summary>
    Friend Sub RefreshLogEntries()
        lv_Logentries.Items.Clear()

        Dim TripID As String = ""
        For i As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
            Dim trip As def.DV_TripDetails = lv_FoundTrips.SelectedItems(i).Tag
            TripID &= "," & trip.ID.ToString
        Next

        If TripID <> String.Empty Then
            FillLvLogentries(Mid(TripID, 2))
        End If

    End Sub

#Region "Reise hinzufügen/entfernen"

    ''' <summary>
    ''' Converts the single ID to the string form FillLvLogentries expects; its rows are appended
    ''' after those already shown.
    ''' </summary>
    Private Sub AddTripToTripLog(TripID As Integer)
        FillLvLogentries(TripID.ToString)
    End Sub

    ''' <summary>
    ''' Walks the list from the end so that removing a row does not shift the indices still to be
    ''' visited. Rows are matched by the TripID of the DC_LogDetails in their Tag.
    ''' </summary>
    Private Sub RemoveTripFromTripLog(TripID As Integer)
        ' Zu Entfernende Logs bestimmen
        For i As Integer = lv_Logentries.Items.Count - 1 To 0 Step -1
            Dim lvLogItem As ListViewItem = lv_Logentries.Items(i)
            If CType(lvLogItem.Tag, def.DC_LogDetails).TripID = TripID Then
                ' Diesen Eintrag entfernen
                lv_Logentries.Items.Remove(lvLogItem)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' CanAutoRefresh is forced back to True first; otherwise InitSearchTrip would return False
    ''' without doing anything.
    ''' </summary>
    Friend Sub ResetSearch()
        CanAutoRefresh = True
        InitSearchTrip()
    End Sub

    ''' <summary>
    ''' Markiert einen Trip in der Liste
    ''' </summary>
    ''' <returns>True, wenn ein Eintrag gefunden wurde, der Markiert werden konnte. False, wenn nicht.</returns>
    Friend Function InitSearchTrip() As Boolean

        ' While auto refresh is disabled the search is skipped. DeleteTrips then falls back to
        ' RefreshLogEntries on the False result.
        If CanAutoRefresh = False Then Return False

        Dim TripID As Integer

        ' Markiert den Eintrag, wo drinsteckt. Hat es kein Eintrag, wird die erste genommen.
        TripID = GetOpenTripID()
        If TripID > 0 Then
            GetTripDet(TripID, m_Translation.TT.GetText(def.eLabelID.Dialog_TripOpen))
            Return True
        End If

        TripID = m_Tools.LastLog.TripID
        If TripID > 0 Then
            GetTripDet(TripID, m_Translation.TT.GetText(def.eLabelID.Dialog_SearchTripWithLog))
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Besides selecting the first row, this paints it with the highlight colours directly, which
    ''' is the colour ctx_LogMenu_Opening tests to decide whether a trip is marked.
    ''' </summary>
    Private Sub SelectFirstTrip()
        If lv_FoundTrips.Items.Count > 0 Then
            Dim item As ListViewItem = lv_FoundTrips.Items(0)
            item.Selected = True
            item.BackColor = SystemColors.Highlight
            item.ForeColor = SystemColors.HighlightText
        End If
    End Sub


    ''' <summary>
    ''' Logs einer oder mehrer Reisen in die Übersicht laden
    ''' </summary>
    ''' <param name="TripID"></param>
    Private Sub FillLvLogentries(TripID As String)
        ' The Finally block restores EndUpdate and the normal cursor even when the database query
        ' throws, so the list never stays frozen.
        Try
            Cursor = Cursors.WaitCursor
            lv_Logentries.BeginUpdate()

            ' TripID may hold one ID or a comma list. Each trip that appears in the result is
            ' recorded in AddedTrips once, which is how Handle_ItemSelectionChanged later knows
            ' which trips to remove.
            Dim log As List(Of def.DC_LogDetails) = db.DK_Log.GetListeLogDetails(TripID)
            For Each detail As def.DC_LogDetails In log
                If AddedTrips.Contains(detail.TripID) = False Then
                    AddedTrips.Add(detail.TripID)
                End If
                AddLogDetailsToListview(detail)
            Next

        Finally
            lv_Logentries.EndUpdate()
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Builds one log row. The item text is the converted log time and the Tag holds the
    ''' DC_LogDetails. Subitems follow in a fixed order (distance, event, motor, ground speed,
    ''' course, pictures, multimedia), so the event is always subitem 2, as the colouring code
    ''' elsewhere expects.
    ''' </summary>
    Private Sub AddLogDetailsToListview(log As def.DC_LogDetails)
        Dim tag As ListViewItem
        Dim SubItems As New List(Of ListViewItem.ListViewSubItem)
        Dim so As ListViewItem.ListViewSubItem
        Dim myDate As Date

        myDate = m_Translation.TT.convertDateTime(log.TripDZ)
        tag = New ListViewItem(myDate.ToString)
        tag.Tag = log
        ' Turning the item style off lets the event subitem keep its own fore colour and lets the
        ' loop at the end set each subitem's back colour.
        tag.UseItemStyleForSubItems = False

        ' The uploaded colour is applied only when the licence allows live reports, the highlight
        ' checkbox is on and the log was uploaded; otherwise the row keeps its default back
        ' colour.
        If m_Tools.lic.AllowLivereport AndAlso chk_TCWebHighlightUploads.Checked AndAlso log.Uploaded Then
            tag.BackColor = m_Tools.TCWebUploadedBackColor
        End If

        ' Aufgezeichnete Distanz
        If log.TripLog.HasValue Then
            ' TripLog is multiplied by NmToKm only for the kilometre unit and shown unchanged for
            ' nautical miles. The format groups thousands and keeps two decimals, so 1234.5 prints
            ' as 1,234.50 under an English culture. A missing value shows ---.
            If m_Tools.UnitDistance = def.eLabelID.Common_Kilometer Then
                SubItems.Add(New ListViewItem.ListViewSubItem(tag, String.Format("{0:#,0.00} {1}",
                                                                                 CDbl(log.TripLog.Value * m_Tools.NmToKm),
                                                                                 m_Translation.TT.GetText(def.eLabelID.Common_Kilometer))))
            Else
                SubItems.Add(New ListViewItem.ListViewSubItem(tag, String.Format("{0:#,0.00} {1}",
                                                                                 CDbl(log.TripLog),
                                                                                 m_Translation.TT.GetText(def.eLabelID.Common_NauticalMiles))))
            End If
        Else
            SubItems.Add(New ListViewItem.ListViewSubItem(tag, "---"))
        End If

        ' Event
        so = New ListViewItem.ListViewSubItem(tag, log.LogEvent)
        If log.LogEventID = def.eLogEvent.Enter_or_Exit_Harbor Then
            ' Spezial - Log für Hafenein - und Ausfahrt
            so.ForeColor = Color.Red
        ElseIf log.Autolog Then
            so.ForeColor = Color.Blue
        End If
        SubItems.Add(so)

        ' Motor
        SubItems.Add(New ListViewItem.ListViewSubItem(tag, log.Motor))

        ' Groundspeed
        If log.GroundSpeed > 0 Then
            so = New ListViewItem.ListViewSubItem(tag, String.Format("{0:0.00} {1}", CDbl(log.GroundSpeed), m_Translation.TT.GetText(def.eLabelID.GPS_KnotPerHour)))
        Else
            so = New ListViewItem.ListViewSubItem(tag, "---")
        End If
        SubItems.Add(so)

        ' Groundcourse
        If log.GroundCourse.HasValue Then
            ' The course is printed as stored, with a degree sign and no rounding.
            so = New ListViewItem.ListViewSubItem(tag, String.Format("{0}°", log.GroundCourse.Value))
        Else
            so = New ListViewItem.ListViewSubItem(tag, "---")
        End If
        SubItems.Add(so)

        ' Bilder
        If log.Bilder > 0 Then
            so = New ListViewItem.ListViewSubItem(tag, log.Bilder.ToString)
        Else
            so = New ListViewItem.ListViewSubItem(tag, "---")
        End If
        SubItems.Add(so)

        ' Multimedia
        If log.Multimedia > 0 Then
            so = New ListViewItem.ListViewSubItem(tag, log.Multimedia.ToString)
        Else
            so = New ListViewItem.ListViewSubItem(tag, "---")
        End If
        SubItems.Add(so)

        tag.SubItems.AddRange(SubItems.ToArray)

        ' Starts at 0 so the item's own text cell also takes the row back colour, not only the
        ' added subitems.
        For i As Integer = 0 To tag.SubItems.Count - 1
            tag.SubItems(i).BackColor = tag.BackColor
        Next

        lv_Logentries.Items.Add(tag)

    End Sub
 

#End Region

#Region "Reiseverwaltung - rechte Maustaste"

    ''' <summary>
    ''' Hier wird vor dem Anzeigen des Kontextmenüs ausgeführt.
    ''' rechte maustaste : löschen, exportieren, neu einlesen
    ''' </summary>
    Private Sub ctx_TripMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_TripMenu.Opening
        ' Trips löschen/bearbeiten
        Dim HasTrips As Boolean = lv_FoundTrips.SelectedItems.Count > 0

        ' Medien 
        Dim hasPic As Boolean
        Dim hasMulti As Boolean

        ' Für alle angezeigten Logs überprüfen ob Medien vorhanden
        For Each litem As ListViewItem In lv_Logentries.Items
            ' Stops scanning as soon as both kinds of media have been seen. The check covers only
            ' the logs currently listed, that is the logs of the selected trips, not a fresh
            ' database query.
            If Not hasPic Then
                hasPic = CType(litem.Tag, def.DC_LogDetails).Bilder > 0
            End If
            If Not hasMulti Then
                hasMulti = CType(litem.Tag, def.DC_LogDetails).Multimedia > 0
            End If
            If hasMulti = True And hasPic = True Then
                Exit For
            End If
        Next

        ' Exporting needs both a selected trip and media among the displayed logs; deleting needs
        ' only a selection.
        it_ExportPictures.Enabled = HasTrips And hasPic
        it_ExportMultimedia.Enabled = HasTrips And hasMulti
        it_DeleteTrip.Enabled = HasTrips

        m_main1.GetListOfTripsToImportFromNMEALog(lv_FoundTrips)
    End Sub

    ''' <summary>
    ''' Neue Reise anlegen
    ''' </summary>
    Private Sub it_AddTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_AddTrip.Click
        ' A new trip can be created only while no trip is open; otherwise just a message is shown.
        If Not TripIsOpen Then
            Dim frm As New frm_TripViewAddEdit() With {.Owner = Me, .StartPosition = FormStartPosition.CenterParent}
            frm.ShowDialog()
            m_main1.DisposeObject(frm)
        Else
            classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_TripOpenEdit), DlgStyle_Close, 0, 0)
        End If
    End Sub

    Private Sub it_ExportPictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_ExportPictures.Click
        ' Pictures exportieren
        Dim ExportCount As Integer
        Cursor = Cursors.WaitCursor
        Try
            ' Each selected trip gets its own folder, named from the current time and the trip's
            ' from and to locations as yyyyMMdd_HHmmss_From-To. The folder name is appended
            ' directly to DirExportPicture, so that path has to end with a separator.
            Dim maxTrips As Integer = lv_FoundTrips.SelectedItems.Count - 1
            For i As Integer = 0 To maxTrips
                'Kriegt den aktuellen Trip
                ExportCount = 0
                Dim dirpath As String = String.Empty

                Dim trip As def.DV_TripDetails = lv_FoundTrips.SelectedItems(i).Tag
                'Kriegt Liste aller Bilder des Trips
                Dim subdir As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}-{2}", Now, trip.FromLocation, trip.ToLocation)
                ' Templist with all bases of a Trip
                Dim tmpPictures As List(Of def.DV_BinDat) = db.DK_BinDat.GetListeTripPictures(trip.ID)

                If tmpPictures.Count > 0 Then
                    dirpath = m_Tools.DirExportPicture & subdir
                    Try
                        'Check if path exists
                        Directory.CreateDirectory(dirpath)
                        Dim maxPictures As Integer = tmpPictures.Count - 1
                        For j As Integer = 0 To maxPictures
                            ' File names use the picture's creation time plus a 1-based running
                            ' number, with the extension text taken from the translation table.
                            ' For example, the third picture ends in _3, so pictures with the same
                            ' timestamp do not overwrite each other.
                            Dim tmpImage As Bitmap = m_Tools.GetImageFromStream(tmpPictures(j).Value)
                            Dim filename As String = String.Format("{0}\{1}_{2}.{3}",
                                           dirpath,
                                           Format(tmpPictures(j).CreateDZ, "yyyyMMdd_HHmmss"),
                                           j + 1,
                                           m_Translation.TT.GetText(def.eLabelID.EntityField_png))
                            tmpImage.Save(Path.GetFullPath(filename)) ' GDI+ takes the path as it is (Mono maps no backslashes there)
                            ExportCount += 1
                        Next
                    Catch ex As NullReferenceException
                        classes.DialogBox.Show(ex.ToString, DlgStyle_Error, 0, 0)

                    Catch ex As Exception
                        classes.DialogBox.Show(ex.ToString, DlgStyle_Error, 0, 0)
                    End Try
                End If

                If ExportCount > 0 Then
                    ' Verzeichnis der Bilder anzeigen
                    Process.Start(dirpath)
                End If
            Next

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub it_ExportMultimedia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_ExportMultimedia.Click
        'Multimedia exportieren
        Dim ExportCount As Integer

        Cursor = Cursors.WaitCursor
        Try
            ' Uses the same per-trip folder scheme as the picture export, under
            ' DirExportMultimedia. Here a trip that yields no files produces a message instead of
            ' being skipped silently.
            For i As Integer = 0 To lv_FoundTrips.SelectedItems.Count - 1
                'Kriegt den aktuellen Trip

                ExportCount = 0
                Dim dirpath As String = String.Empty

                Dim trip As def.DV_TripDetails = lv_FoundTrips.SelectedItems(i).Tag
                'Kriegt Liste aller Multimedien des Trips
                Dim subdir As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}-{2}",
                                           Now,
                                           trip.FromLocation,
                                           trip.ToLocation)

                Dim tmpPictures As List(Of def.DV_BinDat) = db.DK_BinDat.GetListeTripMultimedia(trip.ID)
                If tmpPictures.Count > 0 Then

                    dirpath = m_Tools.DirExportMultimedia & subdir
                    Try
                        'Check if path exists
                        Directory.CreateDirectory(dirpath)
                        Dim maxPictures As Integer = tmpPictures.Count - 1

                        For j As Integer = 0 To maxPictures
                            ' Entries with no data or zero length are skipped and not counted.
                            If Not IsNothing(tmpPictures(j).Value) AndAlso tmpPictures(j).Value.Length > 0 Then

                                ' The file name is the creation time to the millisecond, with the
                                ' BinType name as the extension.
                                Dim filename As String = String.Format("{0}\{1}.{2}",
                                               dirpath,
                                               Format(tmpPictures(j).CreateDZ, "yyyyMMdd-HHmmssfff"),
                                               tmpPictures(j).BinType.ToString)

                                ' create a writer and open the file
                                Dim tw As StreamWriter
                                ' The StreamWriter is used only for its underlying file stream.
                                ' WriteTo copies the whole stream content into it byte for byte,
                                ' with no text encoding applied.
                                tw = New StreamWriter(filename)

                                ' write the data to the file
                                tmpPictures(j).Value.WriteTo(tw.BaseStream)

                                ' close the stream
                                m_main1.DisposeObject(tw)
                                tw = Nothing

                                ExportCount += 1
                            End If
                        Next

                    Catch ex As Exception
                        classes.DialogBox.Show(ex.ToString, DlgStyle_Error, 0, 0)
                    End Try
                End If

                If ExportCount > 0 Then
                    ' Verzeichnis der Multimedien anzeigen
                    Process.Start(dirpath)
                Else
                    classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_TripError_NoMultisFound), DlgStyle_Close, 0, 0)
                End If
            Next
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub it_DeleteTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_DeleteTrip.Click
        DeleteTrips()
    End Sub

    Private Sub DeleteTrips()
        ' Reise samt Bilder und anderen zugehörigen Einträgen löschen.
        If classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_TripDeleteQuestion),
                                         DlgStyle_DeleteOrNot, 0, 0) = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            Try
                Dim tmpCfg As def.DV_Config = db.DK_Config.GetConfig(def.TConfig.OpenTrip)

                Dim CurrentTrip As Integer = tmpCfg.I
                Dim unsetCurrentTrip As Boolean = False
                Dim LogsUpdated As Boolean = False

                ' Runs backwards because each removed row drops out of SelectedItems; a forward
                ' loop would skip entries.
                For i As Integer = lv_FoundTrips.SelectedItems.Count - 1 To 0 Step -1
                    Dim item As ListViewItem = lv_FoundTrips.SelectedItems(i)
                    Dim dv_trip As def.DV_TripDetails = DirectCast(item.Tag, def.DV_TripDetails)
                    db.DK_Trips.Delete(dv_trip.ID)
                    If dv_trip.ID = CurrentTrip Then
                        ' Den momentan geöffneten Trip aus der Config entfernen, Aufzeichnung stoppen.
                        tmpCfg.I = 0
                        db.DK_Config.Update(tmpCfg)
                        unsetCurrentTrip = True

                        ' GUI Control setzen
                        SetTripState(False)
                    End If

                    ' Log anpassen.
                    If dv_trip.ID = m_Tools.LastLog.TripID Then
                        ' Den letzten momentan geöffneten Trip aus dem letzten Triplog entfernen.
                        tmpCfg.F = 0
                        db.DK_Config.Update(tmpCfg)
                        unsetCurrentTrip = True
                    End If
                    LogsUpdated = True 'Da der Trip gelöscht ist, muss ein update erfolgen
                    lv_FoundTrips.Items.RemoveAt(item.Index)
                Next

                ' Haben sich Logs verändert?
                If unsetCurrentTrip Then InitLastLogInfo(True, False)

                ' LogsUpdated becomes True as soon as one trip is deleted. The single commit
                ' follows all deletions and config changes of the loop, and InitLastLogInfo has
                ' already run by then.
                If LogsUpdated Then
                    db.Commit()
                    If InitSearchTrip() = False Then
                        RefreshLogEntries()
                    End If
                End If
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

    'easylogbook nmea import
    Private Sub it_EasyLogbook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_EasyLogbook.Click
        If Not m_Tools.lic.AllowNMEAImport Then classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_MissingLicence), DlgStyle_Close, 0, 0)

        m_main1.EasyLogbookNMEAImport()
    End Sub

    'Magicplex nmea import
    Private Sub it_Magicplex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_Magicplex.Click
        If Not m_Tools.lic.AllowNMEAImport Then classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_MissingLicence), DlgStyle_Close, 0, 0)

        m_main1.MagicplexNMEAImport()
    End Sub

    Private Sub it_DefaultNMEA_Click(sender As Object, e As EventArgs) Handles it_DefaultNMEA.Click
        If Not m_Tools.lic.AllowNMEAImport Then classes.DialogBox.Show(m_Translation.TT.GetText(def.eLabelID.Dialog_MissingLicence), DlgStyle_Close, 0, 0)

        m_main1.DefaultNMEAImport()
    End Sub

    ''' <summary>
    ''' Opens the trip dialog in view mode; trips without a positive ID are ignored.
    ''' </summary>
    Private Sub ViewTrip(Trip As def.DV_Trip)
        If Trip.ID > 0 Then
            Dim frm As New frm_TripViewAddEdit() With {._Trip = Trip, ._ShowTrip = True, .Owner = Me, .StartPosition = FormStartPosition.CenterParent}
            frm.ShowDialog()
            m_main1.DisposeObject(frm)
        End If
    End Sub

#Region "Triplog - rechte Maustaste"

    ''' <summary>
    ''' Befehle die vor dem Anzeigen des Kontextmenüs ausgeführt werden müssen
    ''' </summary>
    Private Sub ctx_LogMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_LogMenu.Opening
        ' A trip counts as marked by its highlight back colour rather than its selection state,
        ' matching the colouring done by SelectFirstTrip. Without such a row the menu is cancelled
        ' and not shown.
        Dim tripselected As Boolean = False
        Dim firstTripEntry As Boolean
        For Each item As ListViewItem In lv_FoundTrips.Items
            If item.BackColor = SystemColors.Highlight Then
                tripselected = True
                Exit For
            End If
        Next

        If tripselected Then


            Dim logselected As Boolean = False
            If lv_Logentries.SelectedItems.Count > 0 Then
                ' Only the first selected log decides whether adding a log before it is allowed;
                ' the first entry of a trip never allows it.
                firstTripEntry = CType(lv_Logentries.SelectedItems(0).Tag, def.DC_LogDetails).FirstTripEntry
                logselected = True
            End If


            If logselected Then
                it_AddLogAfter.Text = m_Translation.TT.GetText(def.eLabelID.Dialog_AddLogAfter)
            Else
                it_AddLogAfter.Text = m_Translation.TT.GetText(def.eLabelID.Dialog_AddLog)

            End If

            If firstTripEntry Then
                it_AddLogPrev.Enabled = False
            Else
                it_AddLogPrev.Enabled = logselected
            End If
            it_ViewLog.Enabled = logselected
            it_DeleteLog.Enabled = logselected
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub it_DeleteLog_Click(sender As Object, e As EventArgs) Handles it_DeleteLog.Click
        DeleteLogEntries()
    End Sub

    Private Sub DeleteLogEntries()
        ' Die/den markierten Triplogeinträge löschen
        Dim CurrentLogDeleted As Boolean = False
        Dim logCount As Integer

        If lv_Logentries.Items.Count > 0 Then

            ' Liste der zu löschenden Logs erstellen
            Dim logsToDelete As New List(Of Integer)

            ' Logs with event ID 247 or 248 are left out of the delete list but still counted in
            ' logCount, so the prompt and the later report refer to the whole selection. For
            ' example, with 5 selected, 2 of them with those IDs, and 3 returned by Delete, the
            ' report shows 5 - 3 = 2 entries not deleted.
            For i As Integer = 0 To lv_Logentries.SelectedItems.Count - 1
                Dim log As def.DC_LogDetails = CType(lv_Logentries.SelectedItems(i).Tag, def.DC_LogDetails)

                If Not log.LogEventID = 247 _
                      And Not log.LogEventID = 248 Then
                    logsToDelete.Add(log.ID)
                End If

                CurrentLogDeleted = CurrentLogDeleted Or (log.ID = m_Tools.LastLog.LogID)
                logCount += 1
            Next

            ' When every selected log carries one of those two IDs, no prompt appears and nothing
            ' is deleted.
            If logsToDelete.Count > 0 Then
                Dim resp As Integer = classes.DialogBox.Show(String.Format(m_Translation.TT.GetText(def.eLabelID.Dialog_LogEntryDeleteQuestion), logCount), DlgStyle_DeleteOrNot, 0, 0)
                If resp = DialogResult.OK Then
                    ' Tripeinträge löschen.
                    Dim entrydel As Integer = db.DK_Log.Delete(logsToDelete)

                    ' The report appears only for a non-negative count below the selection size,
                    ' and the list is reloaded only when at least one row was deleted.
                    If entrydel >= 0 And entrydel < logCount Then
                        classes.DialogBox.Show(String.Format(
                                        m_Translation.TT.GetText(def.eLabelID.Dialog_LogEntryProtectedDeleteReport),
                                        logCount - entrydel), DlgStyle_Close, 0, 0)
                    End If
                    ' Treelog updaten
                    If entrydel > 0 Then
                        RefreshLogEntries()
                    End If
                End If

            End If

        End If

        ' InitLastLogInfo is rerun whenever the selection contained the last log. Its second
        ' argument is True only while a trip is active, that is while _ActiveTrip.ID is nonzero.
        If CurrentLogDeleted Then
            If _ActiveTrip.ID = 0 Then
                InitLastLogInfo(True, False)
            Else
                InitLastLogInfo(True, True)
            End If
        End If
    End Sub

#End Region

#Region "Add Log"

    ''' <summary>
    ''' Inserts a log just before the selected one. The list runs newest first, so the time window
    ''' starts one second after the next row down (the older log), or at the trip start when the
    ''' selected row is the last. It ends one second before the selected log.
    ''' </summary>
    Private Sub it_AddLogPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_AddLogPrev.Click
        If lv_Logentries.SelectedItems.Count > 0 Then
            Dim LogDetails As def.DC_LogDetails = lv_Logentries.SelectedItems(0).Tag
            Dim LogReference As def.DV_Log = db.DK_Log.GetLog(LogDetails.ID)

            ' Wenn aktueller Listeneintrag vom Typ Autolog ist, so den vorherigen manuellen Log ermitteln
            If m_Translation.TT.IsAutolog(LogReference.Status) Then
                Dim manLogBeforeAutolog As def.DV_Log = db.DK_Log.GetManuallyLogBeforeAutolog(LogReference.ID, False)
                LogReference = LogReference.Merge(manLogBeforeAutolog)
            End If

            ' Position nutzen
            Dim mypos As OBLEVIO.NMEA0183.TPosition = Nothing
            ' The position is copied into a new TPosition when present, and apparent wind is
            ' cleared on the reference so that it is not passed on with it.
            If Not LogReference.Position Is Nothing Then mypos = New OBLEVIO.NMEA0183.TPosition(LogReference.Position.Latitude, LogReference.Position.Longitude)
            LogReference.ApparentWind = Nothing

            ' Zeit ermitteln
            Dim myTo As Date = LogReference.TripDZ.AddSeconds(-1)
            Dim myFrom As Date
            Dim Message As String

            ' Start
            If lv_Logentries.SelectedItems(0).Index = lv_Logentries.Items.Count - 1 Then
                ' Listeneinträge beginnen mit Aktuellem Datum -> Gehen bis zum ersten Trip-Tag
                myFrom = LogReference.Trip.FromDZ
                Message = m_Translation.TT.GetText(def.eLabelID.Dialog_AddLog_FirstTripEntry)
            Else
                ' der nächste LogEintrag wird genommen um das Datum davor zu definieren
                Dim nextref As def.DV_Log = db.DK_Log.GetLog(CType(lv_Logentries.Items(lv_Logentries.SelectedItems(0).Index + 1).Tag, def.DC_LogDetails).ID)
                myFrom = nextref.TripDZ.AddSeconds(1)
                Message = m_Translation.TT.GetText(def.eLabelID.Dialog_AddLog_AnotherLogBefore)
            End If

            ' Falls zu wenig Platz
            Dim CancelLogEntry As Boolean
            ' At least three seconds must lie between from and to. For example, a selected log at
            ' 10:00:10 and an older one at 10:00:07 give from 10:00:08 and to 10:00:09, one second
            ' apart, so the entry is refused with the message chosen above.
            If myTo.Subtract(myFrom).TotalSeconds < 3 Then
                ' Nachträglichen Eintrag nicht unterstützen
                classes.DialogBox.Show(Message, DlgStyle_Close, 0, 0)
                CancelLogEntry = True
            End If

            If Not CancelLogEntry Then

                ' Triplog ermitteln
                Dim max As Double? = Nothing
                Dim min As Double? = Nothing
                ' min and max are filled by reference; a missing min becomes 0.0 as the starting
                ' trip log, and max is passed unchanged to the manual entry form.
                db.DK_Log.GetMinMaxTripLog(LogReference.Trip.ID, myFrom, min, max, False)

                ' Kleinstes Triplog für existierende Log suchen (Nur beim starten des Trips)
                Dim minTripLog As Double = 0.0
                If min.HasValue Then minTripLog = min.Value

                ' When track points exist in the window, the entry goes through ViewAddOLLogentry
                ' with an import template, and exactly one returned log is opened for editing
                ' right away. Without track points, the non-modal frm_LogNachtrag form collects
                ' the entry.
                If db.DK_TrackInfo.GetGoogleLinePoints(LogDetails.TripID, myFrom, myTo).Count > 0 Then
                    ' Kein neuer Eintrag von Hand möglich (Kein NewLog). 
                    ' Ausser ev. Start/Ende eines Ankerplatzes (Kreis mit Radius*2)
                    Dim LogTpl As GD.TNMEAImport = New GD.TNMEAImport() With
                        {.TripID = LogDetails.TripID, .VonDZ = myFrom, .BisDZ = myTo, .StartTriplog = minTripLog}

                    Dim resp As List(Of def.DV_Log) = m_main1.ViewAddOLLogentry(LogTpl, Nothing, mypos, LogReference)
                    If resp.Count = 1 Then
                        EditLogEntry(resp(0))
                        Exit Sub
                    End If
                Else
                    Dim Log_Nachtrag As frm_LogNachtrag = New frm_LogNachtrag(LogReference, False, myFrom, myTo, minTripLog, max, True)
                    Log_Nachtrag.Owner = Me
                    Log_Nachtrag.Show()
                End If


            End If

        Else
            ' Es ist kein Eintrag ausgewählt.
            ' Der Benutzer muss Dauer und Distanz erfassen.
            NachtragOhneVorgaben()
        End If
    End Sub

#End Region

End Class
