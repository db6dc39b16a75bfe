' Builds a KML trip report for a logbook date range and exports it. btn_CreateBericht_Click
' validates the name in InputError, fills KMLInfo and hands over to GenerateKML. GenerateKML loads
' the log entries, writes the styles and then adds trip start and end placemarks and log
' placemarks, with line segments drawn from track points taken from _TrackInfo. The file is
' written into a Temp folder below the export directory. That file is then either opened with the
' application registered for .kml, or the folder is moved to a timestamped folder and opened. The
' fields KMLInfo, _TrackInfo, pLastLatitude/pLastLongitude, _LineColor and the Style_ fields carry
' state between these methods during one run.
Imports System.IO
Imports System.Text
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.GoogleEarth
Imports TripCon.Classes

Public Class frm_GoogleToernbericht

    ''' <summary>
    ''' Friend, so that other code in the assembly can set the range as UTC strings. They are read
    ''' only when the report is created, where converter.UtcStringToDateTime turns them into the
    ''' dates in KMLInfo.
    ''' </summary>
    Friend _VonDZ As String = String.Empty
    Friend _BisDZ As String = String.Empty
    Private _ExportPath As String = m_Tools.DirExportGoogleEarth
    ''' <summary>
    ''' Built by plain concatenation, so _ExportPath must end in a path separator. Load creates this
    ''' folder, and a local export moves it away, which is why Load checks for it again on each new
    ''' form.
    ''' </summary>
    Private ExportPathTemp As String = _ExportPath & "Temp\"
    Private _ViewPic As Boolean = False
    ''' <summary>
    ''' Options of the current run. btn_CreateBericht_Click fills it before GenerateKML. Toern
    ''' appears both in every trip description and in the export folder name.
    ''' </summary>
    Private KMLInfo As TKMLInfo
    ''' <summary>
    ''' Track points of the trip being written, reloaded whenever the log switches to another
    ''' TripID. GetGglLines removes points from the front, so the list shrinks as log entries are
    ''' processed.
    ''' </summary>
    Private _TrackInfo As List(Of DV_TrackInfo)
    Private Color_LineMotorOn As Color = Color.Red
    Private Color_LineMotorOff As Color = Color.Aqua
    ''' <summary>
    ''' Kept between log entries: an entry whose Motor has no value keeps the colour set by the
    ''' previous entry.
    ''' </summary>
    Private _LineColor As Color = Color_LineMotorOff
    ''' <summary>
    ''' Last track position written as a line point, so the next entry's line can start where the
    ''' previous one ended.
    ''' </summary>
    Private pLastLatitude As Double
    Private pLastLongitude As Double
    ''' <summary>
    ''' Nothing until InitStyles runs the WriteStyle_ methods. GenerateKML assigns them to entries
    ''' and trips, so InitStyles must come before the entry loop.
    ''' </summary>
    Private Style_Start As GoogleEarth.StyleUrl
    Private Style_Between As GoogleEarth.StyleUrl
    Private Style_Ziel As GoogleEarth.StyleUrl
    Private Style_MOB As GoogleEarth.StyleUrl
    Private Style_Autolog As GoogleEarth.StyleUrl
    Private Style_Logentry As GoogleEarth.StyleUrl

    Private Structure TKMLInfo
        Friend Autolog As Boolean
        Friend Toern As String
        Friend VonDZ As Date
        Friend BisDZ As Date
    End Structure

#Region "Form Control"

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub   'Schliessen

    ''' <summary>
    ''' Runs only when InputError reports no problem. The window is disabled during the run and the
    ''' wait cursor is shown.
    ''' </summary>
    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click
        If Not InputError() Then
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.Enabled = False
                KMLInfo.VonDZ = converter.UtcStringToDateTime(_VonDZ)
                KMLInfo.BisDZ = converter.UtcStringToDateTime(_BisDZ)
                KMLInfo.Toern = edt_Toern.Text
                KMLInfo.Autolog = chk_ViewAutolog.CheckState = CheckState.Checked
                ' Always set before generating. GetMultiDescription receives it for every log
                ' entry.
                _ViewPic = True

                Dim labelLogevent As Boolean = chk_LabelingLogevent.Checked
                Dim labelStartEnd As Boolean = chk_LabelingStartAndDestination.Checked
                GenerateKML(labelLogevent, labelStartEnd)
                ' The form closes after a successful run. On an exception the cursor is restored
                ' and the form enabled, so it can be closed.
                Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
                Me.Close()
            Finally
                Me.Cursor = Cursors.Default
                Me.Enabled = True
            End Try
        End If
    End Sub

    Private Sub frm_QuestRptToernbericht_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Enter inside the name box only moves focus to the create button. Enter elsewhere does
        ' nothing here. F1 opens the help at its first page.
        If e.KeyCode = Keys.Enter Then
            If edt_Toern.Focused Then
                btn_CreateBericht.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)

        End If
    End Sub

    Private Sub frm_QuestRptFahrtenwettbewerb_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Button mit Escape deklarieren
        CancelButton = btn_Close
        'Button mit Return deklarieren
        AcceptButton = btn_CreateBericht
        ' Directory.GetFiles in GenerateKML throws on a missing folder. The folder also no longer
        ' exists after an earlier local export moved it, so it is recreated here.
        If Not System.IO.Directory.Exists(Me.ExportPathTemp) Then System.IO.Directory.CreateDirectory(Me.ExportPathTemp)

        'Init Background
        InitBackColor()
        'Init text-components
        TranslateGUI()

    End Sub

    Private Sub TranslateGUI()
        gbx_Inhaber.Text = m_Translation.TT.GetText(eLabelID.Toern) 'Toernbeschreibubg
        chk_ViewAutolog.Text = m_Translation.TT.GetText(eLabelID.Logbuch_AutologeintraegeAnzeigen) 'Autologeintraege anzeigen
        btn_Close.Text = m_Translation.TT.GetText(eLabelID.Cap_Cancel) 'Cancel
        btn_CreateBericht.Text = m_Translation.TT.GetText(eLabelID.Torn_CreateBericht) 'Bericht erstellen
        rb_SaveAsZip.Text = m_Translation.TT.GetText(eLabelID.Exporting_SaveInLocalDirectory) 'in lokalem Verzeichnis speichern
        rb_OpenWithGoogle.Text = String.Format(m_Translation.TT.GetText(eLabelID.Export_OpenWith), "™")
        Me.Text = m_Translation.TT.GetText(eLabelID.Torn_CreateGoogleTorn) 'Google Torn
        rb_UTC.Text = m_Translation.TT.GetText(eLabelID.cap_TripTimeUtc) 'UTC
        rb_LocalTime.Text = m_Translation.TT.GetText(eLabelID.cap_Utc2LocalTime) 'Lokale Zeit
        chk_LabelingLogevent.Text = m_Translation.TT.GetText(eLabelID.CreateGoogleTorn_LabelingLogevent)
        chk_LabelingStartAndDestination.Text = m_Translation.TT.GetText(eLabelID.CreateGoogleTorn_LabelingStartAndDestination)
    End Sub

    ''' <summary>
    ''' Returns True when the report name is empty or cannot be used as a file name, because the
    ''' name becomes part of the export folder name. Each problem is set on the Err control and
    ''' collected into one dialog.
    ''' </summary>
    Private Function InputError() As Boolean
        'Liefert True, wenn der User etwas eingegeben hat, das nicht verarbeitet
        '                           werden darf
        'Liefert False, wenn alles OK

        Dim ret As Boolean = False
        Dim strError As String = String.Empty
        Dim szTmp As New StringBuilder

        'Törnbeschreibung
        If Not myTrim(Me.edt_Toern.Text) = String.Empty Then
            If Not IsValidFilename(myTrim(Me.edt_Toern.Text)) Then
                ' The box is narrowed to 202 while an error is set and widened to 212 once the
                ' name is valid.
                Me.edt_Toern.Width = 202
                strError = String.Format(m_Translation.TT.GetText(eLabelID.Err_FilenameContainsInvalidCharacter), vbCrLf) 'Input kann nicht als Dateiname verwendet werden!
                Err.SetError(Me.edt_Toern, strError)
                szTmp.AppendLine(strError)
                ret = True
            Else
                Me.edt_Toern.Width = 212
                Err.SetError(Me.edt_Toern, "")
            End If
        Else
            edt_Toern.Width = 202
            strError = m_Translation.TT.GetText(eLabelID.Err_MustEnterReportName) 'Geben Sie eine Törnbezeichnung an
            Err.SetError(Me.edt_Toern, strError)
            szTmp.AppendLine(strError)
            ret = True
        End If


        ' The dialog appears only when at least one message was collected, which happens exactly
        ' when ret is True.
        If szTmp.Length > 0 Then
            'Ablauf verhindern
            Dim ds As DialogStyle = MainForm.Get_DlgStyle_Close(Me)
            DialogBox.Show(szTmp.ToString, ds, 0, 0)
        End If

        Return ret
    End Function

#End Region


#Region "KML create"

    ''' <summary>
    ''' Clears old images from Temp and loads the log entries for KMLInfo's range. It then writes
    ''' styles and walks the entries in order, adding trip and log placemarks. Finally it closes the
    ''' file and either opens it or moves the folder.
    ''' </summary>
    Private Sub GenerateKML(ByVal LabelingLogevent As Boolean, ByVal LabelingStartAndDestination As Boolean)
        ' Deletes files left in Temp that carry the photo file extension, before
        ' ExportGoogleImages writes the current ones.
        Dim allKMLfiles() As String = System.IO.Directory.GetFiles(ExportPathTemp, "*." & m_Translation.TT.GetText(eLabelID.Foto_DefaultFileExtension))
        For Each oldFile As String In allKMLfiles
            System.IO.File.Delete(oldFile)
        Next

        Dim Log As List(Of DC_GoogleLog) = db.DK_Log.GetListeGoogleLog(KMLInfo.VonDZ, KMLInfo.BisDZ, KMLInfo.Autolog)
        ' With no log entries, no file is written and nothing is shown to the user.
        If Log.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim kml As TripCon.GoogleEarth.GoogleEarth = Nothing
            Try
                'Bilder speichern
                m_Tools.ExportGoogleImages(ExportPathTemp)

                Dim kmlFilename As String = System.IO.Path.Combine(ExportPathTemp, m_Tools.KMLFileName)

                kml = New TripCon.GoogleEarth.GoogleEarth(kmlFilename)
                InitStyles(kml)
                ' The first entry's TripID and LogID mark the start of the whole range, and the
                ' last entry's mark its end. Only these two entries can receive Style_Start and
                ' Style_Ziel.
                Dim fTripID As Integer = Log.Item(0).TripID
                Dim lTripID As Integer = Log.Item(Log.Count - 1).TripID
                Dim AddNextEntry As Boolean = False
                Dim AddLastEntry As Boolean = False
                Dim firstEntryID As Integer = Log.Item(0).LogID
                Dim lastEntryID As Integer = Log.Item(Log.Count - 1).LogID

                ' Holds the previous entry's TripID. It starts at 0, so the first entry is treated
                ' as the start of a trip unless its TripID is 0.
                Dim lastLogentry As Integer = 0
                For Each Entry As DC_GoogleLog In Log
                    If Entry.TripID <> lastLogentry Then
                        ' Reloaded on each trip change. The previous position is reset to the
                        ' trip's first track point, so lines never join two trips.
                        _TrackInfo = db.DK_TrackInfo.GetGoogleLinePoints(Entry.TripID)
                        If _TrackInfo.Count > 0 Then
                            pLastLatitude = _TrackInfo(0).Latitude
                            pLastLongitude = _TrackInfo(0).Longitude
                        End If
                    End If


                    AddLastEntry = False
                    ' On a trip change, the trip start is moved to its first track point unless
                    ' the helper returns NaN. The entry is placed at that start, and the trip is
                    ' marked IsFirst with Style_Between.
                    If Entry.TripID <> lastLogentry Then
                        'Start eines neuen Tab
                        Dim firstlatitude As Double = GoogleEarthHelper.GetFirstLatitude(_TrackInfo, Entry.TripInfo.TripID)
                        Dim firstlongitude As Double = GoogleEarthHelper.GetFirstLongitude(_TrackInfo, Entry.TripInfo.TripID)
                        If Not Double.IsNaN(firstlatitude) Then Entry.TripInfo.VonLatitude = firstlatitude
                        If Not Double.IsNaN(firstlongitude) Then Entry.TripInfo.VonLongitude = firstlongitude

                        Entry.Latitude = Entry.TripInfo.VonLatitude
                        Entry.Longitude = Entry.TripInfo.VonLongitude

                        Entry.TripInfo.IsFirst = True
                        Entry.TripInfo.StartStyleUrl = Style_Between
                        AddLastEntry = True
                    End If
                    ' Example: entries of trips 5, 5, 7. The first entry (trip 5) is overridden to
                    ' Style_Start. The third entry starts trip 7 with Style_Between, and as the
                    ' last entry it also gets Style_Ziel and IsLast.
                    If Entry.LogID = firstEntryID And Entry.TripID = fTripID Then
                        'Start eines neuen Törn mit Start-ID (High)
                        Entry.TripInfo.IsFirst = True
                        Entry.TripInfo.StartStyleUrl = Style_Start
                        AddLastEntry = True
                    End If

                    If lastEntryID = Entry.LogID And Entry.TripID = lTripID Then
                        Entry.TripInfo.ZielStyleUrl = Style_Ziel
                        Entry.TripInfo.IsLast = True
                        AddLastEntry = True
                    End If


                    ' The start placemark is written before the entry's own placemark.
                    ' AddTripEntry clears IsFirst, so the trip start is added only once.
                    If AddLastEntry And Entry.TripInfo.IsFirst Then
                        'Eindrag in der Kopfzeile erfassen
                        AddTripEntry(kml, Entry.TripInfo, LabelingStartAndDestination)
                    End If

                    lastLogentry = Entry.TripID

                    ' Autolog and MOB entries get their own styles; every other style value falls
                    ' back to Style_Logentry.
                    Select Case Entry.Style
                        Case eLogeventStyle.Autolog
                            Entry.StyleUrl = Style_Autolog
                        Case eLogeventStyle.MOB
                            Entry.StyleUrl = Style_MOB
                        Case Else
                            Entry.StyleUrl = Style_Logentry
                    End Select

                    ' AddNextEntry is False only for the very first entry. That entry's line
                    ' therefore does not begin at the previous position; every later entry's line
                    ' does.
                    AddLogEntry(kml, Entry, AddNextEntry, LabelingLogevent)
                    If AddLastEntry And Entry.TripInfo.IsLast Then
                        'Eindrag in der Kopfzeile erfassen
                        AddTripEntry(kml, Entry.TripInfo, LabelingStartAndDestination)
                    End If
                    AddNextEntry = True
                Next
                AddNextEntry = False

                ' Closed and set to Nothing here, so the Finally block closes it only when an
                ' exception happened before this point.
                kml.close()
                kml = Nothing
                Dim fi As New FileInfo(kmlFilename)
                ' An empty file is neither opened nor exported.
                If fi.Length > 0 Then   'Eine KML-Datei ist nicht leer.
                    If rb_OpenWithGoogle.Checked Then
                        ' An empty result means no application is associated with .kml. In that
                        ' case only a message is shown, and the file stays in Temp.
                        If Not GetFileExtApp(".kml") = String.Empty Then
                            Dim p As Process = Process.Start(kmlFilename)
                            If Not p Is Nothing Then
                                ' Process.Start can return Nothing, for example when an already
                                ' running process handles the file. The wait is skipped then.
                                p.WaitForInputIdle()
                            End If
                        Else
                            'Kein Programm für die Verarbeitung des Formates gefunden
                            DialogBox.Show(Me, String.Format(m_Translation.TT.GetText(eLabelID.Err_FileFormatCantProcessReport), "™"), m_Translation.TT.GetText(eLabelID.cap_NoApp), DialogBox.eDialogButtonStyle.dbs_OK, DialogBox.eButtonPosition.middle, Nothing, Nothing, Nothing)
                        End If
                    Else
                        ' The name is the current time as yyyyMMdd_HHmmss, an underscore, then the
                        ' report name. This is why InputError requires a name that is valid in a
                        ' file name.
                        Dim exportName As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}", Now(), KMLInfo.Toern)
                        Dim exportFullPath As String = _ExportPath & exportName
                        ' Renames the whole Temp folder, images included. Directory.Move throws if
                        ' the target exists, so two exports with the same name in the same second
                        ' collide.
                        Directory.Move(ExportPathTemp, exportFullPath)
                        Process.Start(exportFullPath & "\")
                    End If
                End If
            Finally
                If kml IsNot Nothing Then
                    kml.close()
                End If
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes one placemark per description returned by GetMultiDescription, in reverse list order.
    ''' Every placemark uses the entry's position and a line style built from its StyleUrl and the
    ''' current motor colour. Entries lacking latitude or longitude produce nothing.
    ''' </summary>
    Private Sub AddLogEntry(ByVal kml As GoogleEarth.GoogleEarth, ByVal log As DC_GoogleLog, ByVal DrawLine As Boolean, ByVal LabelingLogevent As Boolean)
        If Not IsNothing(kml) Then

            Dim mdescription As List(Of GoogleEarth.GoogleEarth.TPlacemark)
            mdescription = GoogleEarth.GoogleEarth.GetMultiDescription(log, rb_UTC.Checked, Me._ViewPic)

            If log.Motor.HasValue Then
                If log.Motor.Value Then
                    _LineColor = Color_LineMotorOn
                Else
                    _LineColor = Color_LineMotorOff
                End If
            End If

            Dim lineStyle As New GoogleEarth.StyleUrl(log.StyleUrl, _LineColor)
            ' GetGglLines removes track points as it runs. The first visible placemark reached in
            ' this reverse order therefore receives the trip's points up to NextTripDZ, and later
            ' ones receive what is left.
            For i As Integer = (mdescription.Count - 1) To 0 Step -1

                Dim placemark As GoogleEarth.GoogleEarth.TPlacemark = mdescription(i)

                If log.Latitude.HasValue And log.Longitude.HasValue Then

                    Dim psztmp As String = String.Empty
                    ' The label is the entry's LogEvent only when log event labelling is checked;
                    ' otherwise it is empty.
                    If LabelingLogevent Then psztmp = log.LogEvent
                    If placemark.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible Then
                        ' Only visible placemarks carry a line; invisible ones are written with
                        ' Nothing in its place.
                        kml.AddPlacemark(placemark, lineStyle, psztmp, log.Latitude.Value, log.Longitude.Value, GetGglLines(DrawLine, log.NextTripDZ))
                    Else
                        kml.AddPlacemark(placemark, lineStyle, psztmp, log.Latitude.Value, log.Longitude.Value, Nothing)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes points from the front of _TrackInfo while their CreateDZ is at or before TripDZ, and
    ''' always takes the last remaining point. The first point after TripDZ is dropped if it lies
    ''' less than 30 seconds later; otherwise it is kept for the next call. With no points or no
    ''' TripDZ the returned line is empty.
    ''' </summary>
    Private Function GetGglLines(ByVal AddLastPos As Boolean, ByVal TripDZ As DateTime?) As GoogleEarth.GoogleEarth.gglLine
        Dim ret As New GoogleEarth.GoogleEarth.gglLine
        If _TrackInfo.Count > 0 AndAlso TripDZ.HasValue Then


            Dim timeDiffMin As Double
            Dim killloop As Boolean

            Do
                ' Positive when the point was recorded before TripDZ; measured in seconds.
                timeDiffMin = TripDZ.Value.Subtract(_TrackInfo(0).CreateDZ).TotalSeconds
                ' Example: AddLastPos True, previous position A, points at 10:00, 10:01 and 10:05,
                ' TripDZ 10:02. The result is A, 10:00, 10:01, and the 10:05 point stays for the
                ' next entry because it lies 180 seconds after TripDZ.
                If timeDiffMin >= 0 Or _TrackInfo.Count = 1 Then 'Zeitdifferenz liegt vor der NMEA-Position

                    ' The previous position is put first once, so this line joins the end of the
                    ' previous entry's line.
                    If AddLastPos And ret.Count = 0 Then
                        ret.AddLine(pLastLatitude, pLastLongitude)
                    End If
                    pLastLatitude = _TrackInfo(0).Latitude
                    pLastLongitude = _TrackInfo(0).Longitude
                    ret.AddLine(pLastLatitude, pLastLongitude)
                    _TrackInfo.RemoveAt(0)
                    ' Reached only when the previous position was not added. One more point is
                    ' taken, whatever its time, so the line has at least two points.
                    If ret.Count = 1 And _TrackInfo.Count > 0 Then
                        pLastLatitude = _TrackInfo(0).Latitude
                        pLastLongitude = _TrackInfo(0).Longitude
                        ret.AddLine(pLastLatitude, pLastLongitude)
                        _TrackInfo.RemoveAt(0)
                    End If
                Else
                    If timeDiffMin > -30 Then
                        _TrackInfo.RemoveAt(0)
                    End If
                    killloop = True
                End If
            Loop Until killloop Or _TrackInfo.Count = 0
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Adds the trip's start and/or end placemark with the trip description. IsFirst is cleared
    ''' after the start is written, so a later call for the same trip adds only the end. Labels are
    ''' the start or destination place only when that option is checked.
    ''' </summary>
    Private Sub AddTripEntry(ByVal kml As GoogleEarth.GoogleEarth, ByVal Trip As DC_GoogleTrip, ByVal LabelingStartAndDestination As Boolean)
        If Not IsNothing(kml) Then

            Dim label As String = String.Empty

            If Trip.IsFirst Then
                Trip.IsFirst = False
                If LabelingStartAndDestination Then label = Trip.StartOrt
                Dim dtext As String = Format(m_Translation.TT.convertDateTime(Trip.VonDZ), "dd.MM.yyyy HH:mm")
                Dim Latitude As Double = Trip.VonLatitude
                Dim Longitude As Double = Trip.VonLongitude

                Dim pmstart As New GoogleEarth.GoogleEarth.TPlacemark
                pmstart.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible
                ' Placemark IDs combine a prefix with TripID, so start and end of one trip differ
                ' and each trip has its own pair.
                pmstart.ID = "pm_st" & Trip.TripID
                pmstart.Description = GetDescriptionData(Trip)
                kml.AddPlacemark(pmstart, Trip.StartStyleUrl, label, Latitude, Longitude, Nothing)
            End If

            If Trip.IsLast Then
                If LabelingStartAndDestination Then label = Trip.ZielOrt
                Dim dtext As String = Format(m_Translation.TT.convertDateTime(Trip.BisDZ), "dd.MM.yyyy HH:mm")
                Dim Latitude As Double = Trip.BisLatitude
                Dim Longitude As Double = Trip.BisLongitude

                Dim pmEnd As New GoogleEarth.GoogleEarth.TPlacemark
                pmEnd.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible
                pmEnd.ID = "pm_et" & Trip.TripID
                pmEnd.Description = GetDescriptionData(Trip)
                kml.AddPlacemark(pmEnd, Trip.ZielStyleUrl, label, Latitude, Longitude, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills an HTML table with the report name, the date or date range, the start and destination
    ''' places, the two times and the total distance text. KML viewers show it through the styles'
    ''' $[description] balloon.
    ''' </summary>
    Private Function GetDescriptionData(ByVal trip As DC_GoogleTrip) As String
        Dim s As String = "<table width=300> " & _
"<tr>    " & _
"<td nowrap colspan=""3"" align=""center""><font face=""Arial"" size=""+2""><b><u>{0}</u></b></font></td> " & _
"</tr> " & _
"<tr>    " & _
"<td nowrap colspan = ""3"" align=""center"">{1}</td> " & _
"</tr> " & _
"<tr>    " & _
 "<td nowrap align=""center"">{2}</td>    " & _
     "<td nowrap align=""center""><font face=""COURIER NEW"">--></font></td>    " & _
     "<td nowrap align=""center"">{3}</td> " & _
                    "</tr> " & _
                    "<tr>    " & _
                        "<td nowrap align=""center"">{4}</td>    " & _
                        "<td nowrap align=""center""></td>    " & _
                        "<td nowrap align=""center"">{5}</td> " & _
                    "</tr> " & _
                    "<tr>    " & _
                    "<td nowrap colspan=""3"" align=""center"">{6}</td> " & _
                    "</tr></table>"
        Dim Targa As String = KMLInfo.Toern
        Dim datumVon As String = Format(m_Translation.TT.convertDateTime(trip.VonDZ), "dd.MM.yyyy")
        Dim datumBis As String = Format(m_Translation.TT.convertDateTime(trip.BisDZ), "dd.MM.yyyy")
        Dim DateString As String = datumVon
        ' Example: VonDZ and BisDZ on the same day give a single date. Otherwise both dates are
        ' shown, joined by " - ".
        If Not datumVon = datumBis Then
            DateString &= " - " & datumBis
        End If
        Dim StartOrt As String = trip.StartOrt
        Dim ZielOrt As String = trip.ZielOrt
        Dim Uhrzeit1 As String = Format(m_Translation.TT.convertDateTime(trip.VonDZ), "HH:mm")
        Dim Uhrzeit2 As String = Format(m_Translation.TT.convertDateTime(trip.BisDZ), "HH:mm")
        ' With UTC selected, the stored times are formatted directly and followed by a small UTC
        ' label. Otherwise the values returned by convertDateTime are used.
        If rb_UTC.Checked Then
            Dim style As New TFontDetails
            style.FontSize = 0.5D
            Uhrzeit1 = Format(trip.VonDZ, "HH:mm") & String.Format("<font {0}>{1}</font>", style.GetStyle, m_Translation.TT.GetText(eLabelID.cap_Utc)) 'utc
            Uhrzeit2 = Format(trip.BisDZ, "HH:mm") & String.Format("<font {0}>{1}</font>", style.GetStyle, m_Translation.TT.GetText(eLabelID.cap_Utc)) 'utc
        End If
        Dim GesamtNM As String = String.Format(m_Translation.TT.GetText(eLabelID.Torn_KmlDescriptionEntireDistance), trip.GesamtNM) ' entfernung gesamt & " nm"
        Return String.Format(s, Targa, DateString, StartOrt, ZielOrt, Uhrzeit1, Uhrzeit2, GesamtNM)
    End Function

    ''' <summary>
    ''' Writes the entry's picture to Temp as Log plus LogID with the photo extension, then returns
    ''' image HTML at three tenths of its pixel size. Integer division first: a 1024 by 768 image
    ''' gives 306 by 228. It returns an empty string when there is no picture or no bitmap.
    ''' </summary>
    Private Function SaveImage(ByVal Log As DC_GoogleLog) As String
        Dim ret As String = String.Empty
        If Not IsNothing(Log.DefaultPicture) AndAlso Log.DefaultPicture.Length > 0 Then
            Dim ImageFilename As String = String.Format("{0}Log{1}." & m_Translation.TT.GetText(eLabelID.Foto_DefaultFileExtension), ExportPathTemp, Log.LogID)
            Dim imagBmp As Bitmap = DirectCast(m_Tools.GetImageFromStream(Log.DefaultPicture), Bitmap)
            If Not IsNothing(imagBmp) Then
                imagBmp.Save(ImageFilename)
                ret = GetImageData(String.Format("Log{0}." & m_Translation.TT.GetText(eLabelID.Foto_DefaultFileExtension), Log.LogID), imagBmp.Width \ 10 * 3, imagBmp.Height \ 10 * 3)
            End If
        End If
        Return ret
    End Function

    Private Function GetImageData(ByVal Filename As String, ByVal w As Integer, ByVal h As Integer) As String
        ' The source is only the file name, so the image resolves relative to the KML file in the
        ' same folder.
        Return String.Format("<Table width=""210""><tr><td><img src=""{0}"" width=""{1}"" height=""{2}""></td></tr></table>", Filename, w, h)
    End Function


#Region "Stiles"
    ''' <summary>
    ''' Writes the six shared styles into the file and stores them in the Style_ fields. Placemarks
    ''' added later refer to these fields.
    ''' </summary>
    Private Sub InitStyles(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            WriteStyle_MOB(kml)
            WriteStyle_Autolog(kml)
            WriteStyle_Start(kml)
            WriteStyle_Between(kml)
            WriteStyle_Ziel(kml)
            WriteStyle_Logentry(kml)
        End If
    End Sub

    Private Sub WriteStyle_Start(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            ' Each style combines an icon file named after the style with the icon extension, a
            ' label colour and scale, and a balloon. $[description] in the balloon text is the
            ' standard KML entity that KML viewers replace with the placemark's description.
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Start." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_Start = New GoogleEarth.StyleUrl("Start", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_Start)
        End If
    End Sub

    Private Sub WriteStyle_Between(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Between." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_Between = New GoogleEarth.StyleUrl("Between", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_Between)
        End If
    End Sub

    Private Sub WriteStyle_Ziel(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Ziel." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_Ziel = New GoogleEarth.StyleUrl("Ziel", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_Ziel)
        End If
    End Sub

    Private Sub WriteStyle_MOB(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            ' Uses the same icon file as the Autolog style. Only the red label and the style id
            ' set the two apart.
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Autolog." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Drawing.Color.Red, 0.6)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_MOB = New GoogleEarth.StyleUrl("MOB", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_MOB)
        End If
    End Sub

    Private Sub WriteStyle_Autolog(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Autolog." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Drawing.Color.Lime, 0.6)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_Autolog = New GoogleEarth.StyleUrl("Autolog", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_Autolog)
        End If
    End Sub

    Private Sub WriteStyle_Logentry(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim Icon As New GoogleEarth.StyleUrl.IconStyle("Logentry." & m_Translation.TT.GetText(eLabelID.Foto_IconFileExtension))
            Dim Label As New GoogleEarth.StyleUrl.LabelStyle(Drawing.Color.LightSkyBlue, 1)
            Dim desctxt As String = String.Format("{0}", "$[description]")
            Dim Ballon As New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, &HBB, &HFF, &HFF), desctxt)
            Style_Logentry = New GoogleEarth.StyleUrl("Logentry", Icon, Label, Ballon)
            kml.AddStyleUrl(Style_Logentry)
        End If
    End Sub

#End Region

#End Region

#Region "Form Eigenschaften"
    ''' <summary>
    ''' All three group boxes share one colour taken from the current system colour profile.
    ''' </summary>
    Private Sub InitBackColor()
        Dim clr As Color = ProfessionalColors.ImageMarginGradientMiddle
        gbx_Inhaber.BackColor = clr
        gbx_Auswahl.BackColor = clr
        gbx_Doing.BackColor = clr
    End Sub

    ''' <summary>
    ''' Reapplies the background colour because it comes from system colours that have just changed.
    ''' </summary>
    Private Sub frm_GoogleToernbericht_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SystemColorsChanged
        'Neuer Wert für die Formularfarbe zuweisen
        InitBackColor()
    End Sub
#End Region

    ''' <summary>
    ''' Remembers which text box last had its text selected by a click.
    ''' </summary>
    Private FocusedObject As Object

    Private Sub Handle_TextClick(sender As Object, e As EventArgs) Handles edt_Toern.Click
        'alles markieren, wenn das Textelement fokussiert wird.
        If Not sender Is Nothing Then
            ' Text is selected only on the first click in a box. Further clicks in the same box
            ' leave the caret where the user put it, until another box has been clicked.
            If Not sender.Equals(FocusedObject) Then
                DirectCast(sender, TextBox).SelectAll()
                FocusedObject = sender
            End If
        End If
    End Sub

End Class
