' Writes one logbook entry for the active trip to the database and drives the write-log button and
' picture indicators on the live console. The parameterless WriteLogEntry checks that a trip is
' open, resolves the selected log event, gathers crew jobs on a watch change and takes an
' automatic snapshot, then calls the three-argument WriteLogEntry. That overload fills the
' form-level oLogEntry from console values, inserts it, adds comment, sail, job, photo and
' multimedia rows as the licence flags allow, and commits. Form fields such as _RemoteFoto,
' _AutoSnapshot, _ManuellSnapshot, pWithManSnapshot and _lstCrewJobs carry data from the capture
' helpers to the writer, which clears or resets them once used. SetWithPicture and
' UnSetWithPicture shift the write button to make or reclaim room for a small picture indicator.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.Common
Imports OBLEVIO.GoFree
Imports System.Reflection
Imports ccrp = OBLEVIO.Common.ReportStuff
Imports OBLEVIO.CommonDefinitions
Imports System.Threading
Imports OBLEVIO.TwitterApi
Imports System.Net.Mail
Imports OBLEVIO.Html2Img
Imports TripCon.Classes


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Trip"


#Region "LogEntry"

#Region "WriteLogEntry"
    ''' <summary>
    ''' Antrieb is the event the manual button always passes. Any other value is treated as an
    ''' automatic entry, which changes the status, the comment text and which attachments are
    ''' stored.
    ''' </summary>
    Friend Sub WriteLogEntry(sender As Object, e As eLogEvent, Writer As DC_Person)

        Dim MethName As String = String.Format("{0}.WriteLogEntry", Me.Name)
        Dim MethInfo As String = String.Format("{0} --> {1}.WriteLogEntry", If(IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name)
        Dim LogArDar As Boolean = False
        Dim PhotoFromDicon_or_Playlooger As Boolean = False
        Dim LogCommentText As String = String.Empty
        Dim Comment As String
        Dim Res As Integer

        ' The NMEA timer stays stopped for the whole write, so incoming data cannot change console
        ' values while the entry is built; the Finally block restarts it even when an exception
        ' escapes.
        tmr_GetNMEA.Stop()

        Try
            StartSubFunction(MethInfo)

            ' oLogEntry is one form-level object reused for every write. Its Trip is set first
            ' because later steps read oLogEntry.Trip.Ship and oLogEntry.Trip.ID.
            oLogEntry.Trip = _ActiveTrip

            ' Console readings are copied in before the status, writer and motor status below are
            ' set, so those assignments take precedence over anything GetConsoleValues filled.
            GetConsoleValues(clive, oLogEntry)

            SetCalculatedWind()

            LogCommentText = String.Empty

            oLogEntry.LogWriter = Writer

            Dim lstLogComment As New List(Of String)

            Select Case e
                Case eLogEvent.Antrieb      '28.02.2019
                    oLogEntry.Status = eStatus.Hand
                    oLogEntry.LogEvent = pLogEvent

                    ' The writer of this manual entry is kept in _InitLogWriter for later use
                    ' elsewhere on the form.
                    _InitLogWriter = oLogEntry.LogWriter

                    ' A pure sailing ship takes its motor status from the sail panel. Any other
                    ' drive rebuilds the engine list from the motor panel, and the loop overwrites
                    ' Auto with each engine's Power until one engine is AufDieserUeberfahrt. For
                    ' engines [Aus, AufDieserUeberfahrt, Aus] the result is AufDieserUeberfahrt;
                    ' for [Aus, Aus] it is Aus; with no engines it stays Auto.
                    If oLogEntry.Trip.Ship.TypeOfDrive = eAntriebsArt.reiner_Segler Then
                        oLogEntry.MotorStatus = pBesegelung.GetMotorStatus(oLogEntry.EngineState)
                    Else
                        ' Weil Antrieb nicht nur für die Besegelung gedacht ist
                        oLogEntry.EngineState = GetEngineState()
                        oLogEntry.MotorStatus = eMotorStatus.Auto
                        For Each oES In oLogEntry.EngineState
                            If oLogEntry.MotorStatus = eMotorStatus.AufDieserUeberfahrt Then
                                Exit For
                            End If
                            oLogEntry.MotorStatus = oES.Power
                        Next
                    End If

                Case Else
                    ' LogArDar marks an automatic entry; later it selects how LastLog is filled
                    ' and blocks the manual snapshot and multimedia attachments.
                    LogArDar = True
                    oLogEntry.Status = eStatus.MOBStatus
                    oLogEntry.LogEvent = db.DK_ParamValue.GetLogEvent(e)

                    oLogEntry.MotorStatus = eMotorStatus.Auto

                    Select Case e
                        Case eLogEvent.FotofromDICON_or_Playlooger  '05.01.2015 '["LEN"] = 76078 "Multimedia Foto oder Video hochgeladen."
                            ' Entries for an uploaded photo or video take the trip's start time as
                            ' their timestamp, and their comment is the standard label text
                            ' followed by the current crew jobs.
                            oLogEntry.TripDZ = _ActiveTrip.FromDZ
                            '--------------------------------------------------------------------------------------------------------------------------
                            LogCommentText = m_Translation.TT.GetText(eLabelID._Log_Kommentar_Standard) & vbNewLine
                            LogCommentText = LogCommentText & GetJobs()
                            '--------------------------------------------------------------------------------------------------------------------------

                            If clive.pic_Image.Visible = True And ShowSnapshot = False Then
                                SetShipPicture()
                            End If

                            ' This only flags NMEA as connected and stamps the time. It does so
                            ' when the licence lacks GPS or NMEA permission and NMEA is in use,
                            ' not blocked and not already flagged.
                            If Not (lic.AllowGPS = True And lic.AllowNMEA = True) Then
                                If UsingNMEA = True And TCBasis_NMEABlocked = False And TCBasis_NMEAConnected = False Then
                                    ' NMEA wird nicht mehr ausgewertet
                                    TCBasis_NMEAConnected = True
                                    TCBasis_NMEAConnectionTime = Now()
                                End If
                            End If

                        Case eLogEvent.ALbis1mWaterdepth    '06.01.2015
                            ' Each automatic-log case fills a translated template with the value
                            ' that triggered it, mostly read from the matching edit box.
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_Wassertiefe), _StartALIntervall)
                        Case eLogEvent.ALMagnetischeAblenkungKorrigiert
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_MagnetischeAblenkung), edt_ALGroundSpeed.Text)
                        Case eLogEvent.ALKorrigierterKompass
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_KorrigierterKompass), edt_ALWaterSpeed.Text)
                        Case eLogEvent.CorrectGPSSpeed
                            ' vbCrLf goes in as the first format argument, so the template can
                            ' place line breaks; the old and new speeds follow it.
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_CorrectGPSSpeed), vbCrLf, pInitAL_SpeedDelay, SpeedValueForLogComment.LastSpeed, SpeedValueForLogComment.AktSpeed)
                        Case eLogEvent.ALMinimaleWasserTiefeInMeter
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_MinimaleWasserTiefeInMeter), edt_ALWassertiefe.Text)
                        Case eLogEvent.ChangeCourseCorrectSpeed
                            LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_ChangeCourseCorrectSpeed), vbCrLf, edt_ALChangeCourse.Text, KursAlt, KursNeu)
                            ' When course averaging is checked, the averaged template replaces the
                            ' plain text and adds the averaging time from lst_TimeMittel.
                            If chk_KursMitteln.Checked = True Then
                                LogCommentText = String.Format(m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_ChangeCourseCorrectSpeed_Aver), vbCrLf, edt_ALChangeCourse.Text, KursAlt, KursNeu, lst_TimeMittel.Text)
                            End If
                        Case eLogEvent.SetWaypoint
                            ' For a waypoint the path in _ALRemoteFoto is read once and cleared at
                            ' once, so the same file cannot be handled on a later entry.
                            oLogEntry.Status = eStatus.LatLongChange
                            Dim Filepic As New IO.FileInfo(_ALRemoteFoto)
                            _ALRemoteFoto = String.Empty
                            If Filepic.Exists Then
                                ' An XML file carries its own comment, log event and optional
                                ' image path. The image is shrunk to DBMaxSize_kb and the image
                                ' file is deleted after shrinking.
                                If Filepic.Name.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                                    Dim oParsedXML As TXMLEntry = XMLImporter.ParseXMLFromFile(Filepic.FullName)
                                    LogCommentText = oParsedXML.Comment
                                    oLogEntry.LogEvent = GetLogevent(oParsedXML.Logevent)
                                    _RemoteFoto = Nothing
                                    If String.IsNullOrEmpty(oParsedXML.ImageFile) = False Then
                                        _RemoteFoto = ShrinkImage(oParsedXML.ImageFile, DBMaxSize_kb)
                                        IO.File.Delete(oParsedXML.ImageFile)
                                    End If

                                Else
                                    ' Any other file is treated as the photo itself and takes the
                                    ' standard waypoint comment.
                                    LogCommentText = m_Translation.TT.GetText(eLabelID._Log_Kommentar_AL_SetWaypoint)
                                    _RemoteFoto = ShrinkImage(Filepic.FullName, DBMaxSize_kb)
                                End If
                                ' The photo counts only when shrinking gave a non-empty result.
                                ' The source file is deleted either way, once it exists.
                                PhotoFromDicon_or_Playlooger = _RemoteFoto IsNot Nothing AndAlso _RemoteFoto.Length > 0
                                Filepic.Delete()
                            End If
                    End Select
            End Select

            '02.10.2021 each test by autolog
            If clive.ILTriplog.Value.HasValue Then
                ' Raising the trip log's minimum to the value just read keeps the distance input
                ' from being set below it afterwards.
                clive.ILTriplog.MinValue = clive.ILTriplog.Value.Value
            End If

            ' Clouds, precipitation and sight are stored only for statuses that IsAutolog rejects;
            ' autolog entries get Nothing for all three even when the console has values.
            If Not (m_Translation.TT.IsAutolog(oLogEntry.Status)) And clive.Clouds IsNot Nothing Then
                oLogEntry.Clouds = clive.Clouds
            Else
                oLogEntry.Clouds = Nothing
            End If
            If Not (m_Translation.TT.IsAutolog(oLogEntry.Status)) And clive.Precipitation IsNot Nothing Then
                oLogEntry.Precipitation = clive.Precipitation
            Else
                oLogEntry.Precipitation = Nothing
            End If
            If Not (m_Translation.TT.IsAutolog(oLogEntry.Status)) And clive.Sight IsNot Nothing Then
                oLogEntry.Sight = clive.Sight
            Else
                oLogEntry.Sight = Nothing
            End If

            'Was es mit Änderung der Runden ist, weiß ich überhaupt nicht
            Select Case e
                Case eLogEvent.Antrieb                  '28.02.2019
                    ' Res is the insert result. Later steps treat a positive value as success, and
                    ' it is passed on as the log ID for the upload.
                    Res = db.DK_Log.Insert(oLogEntry, False)
                Case Else
                    Res = db.DK_Log.Insert(oLogEntry, True)
            End Select
            Comment = LogCommentText

            If Res > 0 Then
                If Not IsNothing(oLogEntry.TripLog) Then
                    ' Displayed distance unit...
                    Dim trip_distance As Double = oLogEntry.TripLog.Value
                    If (UnitDistance = eLabelID.Kilometer) Then
                        ' Convert to kilometres (stored in nautical miles)
                        trip_distance *= NmToKm
                    End If
                    ' _lastTripLog is created on first use, and its LogID field holds the
                    ' distance-unit label set at that moment, not a log ID.
                    If _lastTripLog Is Nothing Then
                        _lastTripLog = New DC_VTriplog
                        _lastTripLog.LogID = UnitDistance
                    End If
                    _lastTripLog.Value = trip_distance
                End If
                If m_Translation.TT.IsDienstwechsel(oLogEntry.LogEvent.LabelID) Then
                    ' On a watch change, the job list prepared earlier by GetListeJobs is written
                    ' against this trip and log.
                    WriteChangedJobs(_lstCrewJobs, oLogEntry.Trip.ID, oLogEntry.ID, True)
                End If

                Select Case e
                    Case eLogEvent.Antrieb                  '28.02.2019
                        ' Sail settings are written only after the insert because each row needs
                        ' oLogEntry.ID. For manual entries the console's own trimmed comment then
                        ' replaces the generated text.
                        LogAntrieb(oLogEntry)
                        Comment = myTrim(clive.Comment)
                End Select

                ' LogComment writes nothing when the comment is empty after trimming.
                LogComment(oLogEntry, Comment)

                If LogArDar = False Then
                    ' A manual entry reloads last-log info through InitLastLogInfo. An automatic
                    ' entry copies the fields straight from oLogEntry, with TripDZ formatted as
                    ' dd.MM.yyyy HH:mm:ss, and then shows them.
                    InitLastLogInfo(False, True)
                Else
                    LastLog.LogID = oLogEntry.ID
                    LastLog.TripID = oLogEntry.Trip.ID
                    LastLog.TripDZ = Format$(m_Translation.TT.convertDateTime(oLogEntry.TripDZ), "dd.MM.yyyy HH:mm:ss")
                    LastLog.Logwriter = (oLogEntry.LogWriter.ToString)
                    LastLog.Logevent = oLogEntry.LogEvent
                    LastLog.Status = oLogEntry.Status

                    ViewLastLog()
                End If

                If LastPosition.isAvailable = False Then
                    ' The last position is taken from this entry only when none is available yet.
                    InitLastPosition(oLogEntry, False)
                End If

                ' A remote photo is stored only for an automatic entry that produced photo bytes,
                ' and only with the multimedia licence. getExifData builds metadata from the entry
                ' and comment, and setData wraps the image bytes with it.
                If PhotoFromDicon_or_Playlooger = True And LogArDar = True Then
                    If lic.AllowMultimedia = True Then  '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                        Dim binDat As New DV_BinDat()

                        binDat.DefBinDat = eDefaultBinDat.Log
                        binDat.BinType = eBinType.Foto
                        binDat.LogID = oLogEntry.ID
                        'Und Exif hier
                        binDat.Value = getExifData(oLogEntry, Comment).setData(_RemoteFoto)
                        binDat.CreateDZ = Date.UtcNow
                        If (db.DK_BinDat.Insert(binDat) <= 0) Then
                            DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_RemoteFoto_Tripdatabase), DlgStyle_Close, 0, 0)
                        End If
                    Else
                        ShowMultiMediaMissing(Me)
                    End If
                End If '-----------------------------------------------------------------------------

                If pWithAutoSnapshot = True Then
                    If Not (_AutoSnapshot Is Nothing) Then
                        If _AutoSnapshot.Length > 0 Then
                            If lic.AllowMultimedia = True Or (lic.AllowMFDControl = True And SelectedCamera.Type = eCameraType.GoFree) Then '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                                Dim binDat As New DV_BinDat()
                                ' Convert.ToInt32 gives 1 for True and 0 for False. The auto
                                ' snapshot is marked 0 when a remote photo was stored above and 1
                                ' otherwise.
                                binDat.DefBinDat = Convert.ToInt32(Not PhotoFromDicon_or_Playlooger)
                                binDat.BinType = eBinType.Foto
                                binDat.LogID = oLogEntry.ID
                                'Und Exif hier
                                binDat.Value = getExifData(oLogEntry, Comment).setData(_AutoSnapshot)
                                binDat.CreateDZ = Date.UtcNow
                                If (db.DK_BinDat.Insert(binDat) <= 0) Then
                                    DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_Snapshot_Tripdatabase), DlgStyle_Close, 0, 0)
                                End If
                                ' The snapshot is cleared once stored so it cannot be attached to
                                ' the next entry; then the camera is reviewed.
                                _AutoSnapshot = Nothing
                                ReviewCamera()
                            End If
                        End If
                    End If
                End If
            End If

            ' Manual snapshots go only with manual entries. Convert.ToInt32(True) stores 1 as the
            ' default marker, and the picture is then discarded through btn_ScrapPic_Click.
            If pWithManSnapshot = True And LogArDar = False Then
                ' Multimedia licence alone is enough. Without it, storing needs MFD control with
                ' the selected camera type checked here, or a manual image taken from a file.
                If (lic.AllowMultimedia = True Or (lic.AllowMFDControl = True And SelectedCamera.Type = eCameraType.GoFree) Or ManualImageSource = eImageSource.File) Then '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                    Dim binDat As New DV_BinDat()
                    binDat.DefBinDat = Convert.ToInt32(True)
                    binDat.BinType = eBinType.Foto
                    binDat.LogID = oLogEntry.ID
                    'Und Exif hier
                    binDat.Value = getExifData(oLogEntry, Comment).setData(_ManuellSnapshot)
                    binDat.CreateDZ = Date.UtcNow
                    If (db.DK_BinDat.Insert(binDat) <= 0) Then
                        DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_Snapshot_Tripdatabase), DlgStyle_Close, 0, 0)
                    End If
                    If LogArDar = False Then
                        btn_ScrapPic_Click(clive.btn_LiveWriteLogentry, EventArgs.Empty)
                    End If
                Else
                    ' Without permission the user is told and the captured picture is discarded
                    ' anyway.
                    ShowMultiMediaMissing(Me)
                    btn_ScrapPic_Click(clive.btn_LiveWriteLogentry, EventArgs.Empty)
                End If
            End If

            If _WithMultimedia = True And LogArDar = False Then
                If lic.AllowMultimedia = True Then '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                    Dim FileMulti As New IO.FileInfo(MediaFilename)
                    If Not IsNothing(FileMulti) Then
                        If FileMulti.Length > 0 Then
                            Dim fs As IO.FileStream = FileMulti.OpenRead
                            If Not IsNothing(fs) Then
                                Dim binDat As New DV_BinDat
                                binDat.BinType = MediaType
                                binDat.LogID = oLogEntry.ID
                                ' The upper bound is Length - 1, so a 5000-byte file gets indices
                                ' 0 to 4999. CInt limits this to files whose length fits an
                                ' Integer.
                                Dim buffer As Byte() = New Byte(CInt(FileMulti.Length - 1)) {}
                                fs.Read(buffer, 0, buffer.Length)
                                binDat.Value = New IO.MemoryStream(buffer)
                                binDat.CreateDZ = Date.UtcNow
                                If (db.DK_BinDat.Insert(binDat) <= 0) Then
                                    DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_Multimedia_Tripdatabase), DlgStyle_Close, 0, 0)
                                End If
                                ' The stream is disposed after the insert. The multimedia
                                ' attachment is then discarded so the next entry starts without
                                ' it.
                                DisposeObject(fs)
                                fs = Nothing
                                btn_ScrapMultimedia_Click(clive.btn_LiveWriteLogentry, EventArgs.Empty)
                            End If
                        End If
                    End If
                Else
                    ShowMultiMediaMissing(Me)
                    btn_ScrapMultimedia_Click(clive.btn_LiveWriteLogentry, EventArgs.Empty)
                End If
            End If
            ' One commit covers the log, comment, sail, job and attachment inserts made above.
            db.Commit()

            If lic.AllowMFDControl = True Then
                ' With MFD control licensed, a waypoint event is sent after the commit.
                goFree.jsonEventSetWaypoint()
            End If

            If CanAutoRefresh = True Then
                ' The entry list is cleared and refilled for the trip only when auto refresh is
                ' on.
                lv_Logentries.Items.Clear()
                FillLvLogentries(oLogEntry.Trip.ID.ToString)
            End If
            ' Send AutoUpload to TCWeb if we have PayLic
            ' activated the function in trip config
            TCWebAutoUpload(Res)

            '20.08.2022
            clive.gbx_LastEntry.BackColor = ProfessionalColors.ButtonPressedGradientBegin
            ' Refresh paints at once because Thread.Sleep blocks the UI thread. Without it the
            ' highlight colour would never appear before being reset.
            clive.gbx_LastEntry.Refresh()
            Thread.Sleep(200)
            clive.gbx_LastEntry.BackColor = ProfessionalColors.ImageMarginGradientMiddle
            clive.gbx_LastEntry.Refresh()
            '-------------------------------------------------------------

        Finally
            ' The Finally block ends timing of this method and restarts the NMEA timer on every
            ' exit path.
            StopDauerSubFunction(MethInfo)
            tmr_GetNMEA.Start()

        End Try

    End Sub
#End Region

    '<EhHeader>
    Private Sub TCWebAutoUpload(LogID As Integer)
        '</EhHeader>
        If lic.AllowLivereport = True Then ' Livereport is Mini Feature
            ' Upload runs only with the live report licence, with the option switched on, and for
            ' a positive log ID from the insert.
            If LiveReportStuff.TCWebAutoUpload = True And LogID > 0 Then
                LiveReportStuff.AutoUpload(_ActiveTrip.ID, LogID)
            End If
        End If
    End Sub
    '<EhHeader>
    Friend Sub WriteChangedJobs(lstJobs As List(Of DV_Job), TripID As Integer, LogID As Integer, SendToTCModuls As Boolean)
        '</EhHeader>
        If Not IsNothing(lstJobs) Then
            If lstJobs.Count > 0 Then
                For Each oJob As DV_Job In lstJobs
                    ' Jobs that already have an ID are updated; those with ID 0 or less are
                    ' inserted. Nothing is committed here.
                    If oJob.ID > 0 Then
                        db.DK_Jobs.Update(oJob)
                    Else
                        db.DK_Jobs.Insert(oJob)
                    End If
                Next
            End If
        End If


    End Sub

    '<EhHeader>
    Private Sub LogComment(Log As DV_Log, Comment As String)
        '</EhHeader>
        Dim cmt As String = myTrim(Comment)
        ' Comment rows get a UTC timestamp and point at the log's ID, so the log must already be
        ' inserted.
        If cmt <> "" Then
            Dim comm As New DV_Comment
            comm.Comment = cmt
            comm.LogID = Log.ID
            comm.CreateDZ = DateTime.UtcNow
            db.DK_Comment.Insert(comm)
        End If
    End Sub


    '<EhHeader>
    Private Sub WriteLogEntry()
        '</EhHeader>
        Dim IsOk As Boolean = True

        If CheckCondition() = True Then
            oLogEntry.Trip = _ActiveTrip

            Me.Cursor = Cursors.WaitCursor

            Try
                ' The button is disabled during the write to stop a second click; Finally
                ' re-enables it on every path.
                clive.btn_LiveWriteLogentry.Enabled = False

                pLogEvent = GetLogevent(clive.Logevent)

                ' An ID of 0 means the console's event could not be resolved. Exit Try skips the
                ' write, but the Finally block still runs.
                If pLogEvent.ID = 0 Then
                    DialogBox.Show(m_Translation.TT.GetText(eLabelID._Log_FehlerLogEvent), DlgStyle_Close, 0, 0)
                    Exit Try
                Else
                    ' A watch change requires the crew jobs to have been changed first. With more
                    ' than one person listed the crew dialog opens, otherwise a plain message is
                    ' shown.
                    If pLogEvent.LabelID = eLabelID._Wechsel Then
                        If SharedVar.JobInfo.Changed = False Then
                            IsOk = False
                            If clive.lst_LivePersons.Items.Count > 1 Then
                                ShowCrewInfo(m_Translation.TT.GetText(eLabelID._Log_ErforderlichJobwechsel), False)
                            Else
                                DialogBox.Show(m_Translation.TT.GetText(eLabelID._Log_ErforderlichJobwechsel), DlgStyle_Close, 0, 0)
                            End If
                            Exit Try
                        Else
                            tmr_GetNMEA.Stop()
                            ' The job list is built now with Update False and kept in
                            ' _lstCrewJobs, where the writer picks it up after inserting the log.
                            _lstCrewJobs = GetListeJobs(oLogEntry, False)
                        End If
                    End If
                End If

                If IsOk = True Then
                    ' The snapshot is taken before writing so _AutoSnapshot is ready. The writer
                    ' is always called with Antrieb, and the sender string names the click handler
                    ' for logging.
                    CreateAutoSnapshot()
                    WriteLogEntry(String.Format("{0}.btn_WriteLog_Click", Me.Name), eLogEvent.Antrieb, CType(clive.LogWriter, DV_Crew).Person)
                End If
            Finally
                clive.btn_LiveWriteLogentry.Enabled = True
                Me.Cursor = Cursors.Default
                If IsOk = True Then
                    ' After the attempt, focus moves to the control after the log event list and a
                    ' Tab is sent.
                    Me.SelectNextControl(clive.lst_Logevent, True, True, False, True)
                    SendKeys.Send(vbTab)
                End If
            End Try

        End If

    End Sub

    '<EhHeader>
    Private Function CheckCondition() As Boolean
        '</EhHeader>
        CheckCondition = False

        ' Returns True only for an open trip. Otherwise it offers to start a trip when ships
        ' exist, or quickstart info when none do, and still returns False, so the current entry is
        ' not written.
        If TripIsOpen = True Then
            Return True
        Else
            If db.DK_Ships.GetListeShips.Count > 0 Then
                If Classes.DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_Mouse_right_Start_Trip), DlgStyle_StarttripAbbrechen, 0, 0) = vbOK Then
                    StartTrip()
                End If
            Else
                If Classes.DialogBox.Show(m_Translation.TT.GetText(eLabelID._Error_Mouse_right_QuickStart), DlgStyle_QuickinfoAbbrechen, 0, 0) = vbOK Then
                    OpenQuickstartInfo()
                End If
            End If
        End If

    End Function

#Region "Design"
    '<EhHeader>
    Private Sub btn_WriteLog_MouseEnter(sender As Object, e As EventArgs)
        '</EhHeader>
        WriteLog_MouseIsOver = True
        ' Invalidating the button triggers its Paint handler, which draws the hover state from
        ' WriteLog_MouseIsOver.
        clive.btn_LiveWriteLogentry.Invalidate()
    End Sub

    '<EhHeader>
    Private Sub btn_WriteLog_MouseLeave(sender As Object, e As EventArgs)
        '</EhHeader>
        WriteLog_MouseIsOver = False
        clive.btn_LiveWriteLogentry.Invalidate()
    End Sub

    '<EhHeader>
    Private Sub btn_WriteLog_Paint(sender As Object, e As PaintEventArgs)
        '</EhHeader>
        If TransparentSaveImage Is Nothing Then
            ' The save icon is loaded once and cached, with magenta made transparent.
            TransparentSaveImage = My.Resources.save
            TransparentSaveImage.MakeTransparent(Color.Magenta)
        End If

        ' The button is drawn with gradient colours and the icon on the left; the hover flag
        ' selects the highlighted look.
        TripCon.DoRectangle(clive.btn_LiveWriteLogentry, e, SysColorToClVerlauf(ProfessionalColors.ImageMarginGradientEnd, Color.White), SysColorToClVerlauf(Color.Red, Color.White), SysColorToClVerlauf(SystemColors.ControlDarkDark, Color.White), TransparentSaveImage, eImageAlign.iaLeft, WriteLog_MouseIsOver)
    End Sub
#End Region


    '<EhHeader>
    Friend Function GetListeJobs(ByRef Log As DV_Log, Optional Update As Boolean = False) As List(Of DV_Job)
        '</EhHeader>
        GetListeJobs = New List(Of DV_Job)
        ' Each selected person detail becomes a job. A skipper entry also sets the trip's skipper
        ' and saves the trip at once.
        Dim lstPersonDetails As List(Of TPersonDetail) = SharedVar.JobInfo.GetSelectedItems
        Dim obj As DV_Job

        For Each pd In lstPersonDetails
            If pd.IsSkipper = True Then
                Log.Trip.Skipper = pd.Person
                db.DK_Trips.UpdateEditedTrip(Log.Trip)
            End If

            If Update = True Then
                ' Update mode deletes crew members marked for deletion. Other entries keep their
                ' existing job ID, and a new job (ID 0) starts at the log's TripDZ.
                If pd.Delete = True Then
                    db.DK_Crew.Delete(pd.MemberID)
                Else

                    obj = New DV_Job
                    obj.Job = pd.Job
                    obj.ID = pd.JobInfoID

                    If obj.ID = 0 Then
                        obj.FromDZ = Log.TripDZ
                    End If

                    If pd.MemberID > 0 Then
                        obj.Member = pd.MemberID
                    Else
                        ' A person without a member ID is first inserted as crew. The new member
                        ' ID is written back to JobInfo so later calls find it.
                        obj.FromDZ = Log.TripDZ
                        Dim objCrew As New DV_Crew
                        objCrew.TripID = Log.Trip.ID
                        objCrew.Person = pd.Person
                        obj.Member = db.DK_Crew.Insert(objCrew)

                        SharedVar.JobInfo.UpdateMemberID(pd.Person.ID, obj.Member)
                    End If

                    GetListeJobs.Add(obj)
                End If
            Else
                ' Outside update mode every job is new and starts at TripDZ. The member is looked
                ' up by person and trip, and an ID of 0 means the person is not yet crew on this
                ' trip, so they are inserted.
                obj = New DV_Job
                obj.ID = 0
                obj.FromDZ = Log.TripDZ
                obj.Job = pd.Job
                obj.Member = db.DK_Crew.GetMember(pd.Person.ID, Log.Trip.ID).ID
                If obj.Member = 0 Then
                    obj.FromDZ = Log.TripDZ
                    Dim objCrew As New DV_Crew
                    objCrew.TripID = Log.Trip.ID
                    objCrew.Person = pd.Person
                    obj.Member = db.DK_Crew.Insert(objCrew)

                    'Task3902
                    SharedVar.JobInfo.UpdateMemberID(pd.Person.ID, obj.Member)

                End If

                GetListeJobs.Add(obj)
            End If

        Next
        ' Resetting the changed flag means the next watch change again requires a fresh job
        ' change. The commit saves the crew and trip updates made in the loop.
        SharedVar.JobInfo.ResetChanged()
        db.Commit()

    End Function

    '<EhHeader>
    Private Sub LogAntrieb(Log As DV_Log)
        '</EhHeader>
        If Log.Trip.Ship.TypeOfDrive <> eAntriebsArt.reiner_Motorer Then
            ' Sail settings are logged for every drive type except a pure motor vessel.
            LogBesegelung(Log)
        End If
    End Sub

    '<EhHeader>
    Private Function GetEngineState() As List(Of DC_EngineState)
        '</EhHeader>
        GetEngineState = New List(Of DC_EngineState)
        Dim obj As DC_EngineState
        ' Each selected motor becomes one engine state. A null or empty selection returns an empty
        ' list.
        Dim lstMotors As List(Of Classes.TMotorDetail) = pMotorisierung.GetSelectedItems()

        If Not IsNothing(lstMotors) Then
            If lstMotors.Count > 0 Then

                For Each oMotorDetail In lstMotors
                    obj = New DC_EngineState

                    obj.Engine = oMotorDetail.Motor
                    obj.OilPressure = oMotorDetail.OilPressure
                    obj.RevCount = oMotorDetail.RevCount

                    ' An engine counts as running when its revolutions are above zero: 1800 gives
                    ' AufDieserUeberfahrt and 0 gives Aus.
                    If obj.RevCount > 0 Then
                        obj.Power = eMotorStatus.AufDieserUeberfahrt
                    Else
                        obj.Power = eMotorStatus.Aus
                    End If

                    GetEngineState.Add(obj)
                Next
            End If
        End If
    End Function

    '<EhHeader>
    Private Sub LogBesegelung(Log As DV_Log)
        '</EhHeader>
        Dim lstSails As List(Of Classes.TSailDetail)
        Dim obj As DV_SetSail

        ' One DV_SetSail row is inserted per sail status, linked by the log's ID, so the log must
        ' already be inserted.
        lstSails = pBesegelung.GetSegelStatus()
        If Not IsNothing(lstSails) Then
            If lstSails.Count > 0 Then

                For i = 0 To (lstSails.Count - 1)
                    obj = New DV_SetSail

                    obj.LogID = Log.ID
                    obj.Sail = lstSails(i).Sail
                    obj.SailPosID = lstSails(i).SailPos
                    obj.SailPosPercent = lstSails(i).SailPosPercent
                    db.DK_SetSails.Insert(obj)
                Next
            End If
        End If

    End Sub
#End Region

    '<EhHeader>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        '</EhHeader>
        Me.Close()
    End Sub

    '<EhHeader>
    Private Sub UnSetWithPicture()
        '</EhHeader>
        If Not (pic_WithPicture Is Nothing) Then
            ' This undoes SetWithPicture. The button moves back to where the indicator started and
            ' regains its 18 pixels, and with multimedia the multimedia icon returns to the
            ' picture icon's spot.
            If _WithMultimedia = True Then '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                With clive.btn_LiveWriteLogentry
                    .Location = New Point(pic_WithMultimedia.Left, pic_WithMultimedia.Top)
                    pic_WithMultimedia.Location = New Point(pic_WithPicture.Left, pic_WithPicture.Top)
                    .Width += 18
                End With
            Else
                With clive.btn_LiveWriteLogentry
                    .Location = New Point(pic_WithPicture.Left, pic_WithPicture.Top)
                    .Width += 18
                End With
            End If
        End If

        DisposeObject(pic_WithPicture)
        pic_WithPicture = Nothing
        ' Both snapshot flags are cleared, so no picture is attached to the next entry.
        pWithManSnapshot = False
        pWithAutoSnapshot = False

    End Sub

    '<EhHeader>
    Private Sub CapturePic()
        '</EhHeader>

        '17.01.2014; TdW3429 & TdW3417
        _SnapshotInTime = Date.MaxValue
        ' Snapshot timing is reset before capturing. The label shows "no picture", and DoEvents
        ' lets it paint before the capture blocks.
        _SnapshotSeconds = 0

        clive.LabelInfoPicture = m_Translation.TT.GetText(eLabelID._Keine_ShipPicture)
        Application.DoEvents()

        ' On success the manual snapshot flag is set, the indicator is added and the preview is
        ' shown. On failure the picture is discarded, and only a webcam reports an error.
        If CreateSnapshot(_ManuellSnapshot, True) = True Then
            pWithManSnapshot = True
            ShowSnapshot = True
            SetWithPicture()

            clive.LabelInfoPicture = String.Empty

            clive.pic_Image.Visible = True
            clive.btn_TrashPicture.Enabled = True
            clive.btn_TrashPicture.Focus()
            Application.DoEvents()

        Else
            btn_ScrapPic_Click(clive.btn_CapturePicture, New EventArgs())  '05.05.2017
            If getSelectedCameraType() = eCameraType.WebCam Then
                DialogBox.Show(String.Format(m_Translation.TT.GetText(eLabelID._Error_KeinSnapShot), vbNewLine), DlgStyle_Close, 0, 0)
            ElseIf getSelectedCameraType() <> eCameraType.MXPEG_IP AndAlso getSelectedCameraType() <> eCameraType.GoFree Then
                getSelectedCameraType()
            End If
        End If

    End Sub

    '<EhHeader>
    Private Sub SetWithPicture()
        '</EhHeader>
        Select Case _WithMultimedia
            Case False
                pic_WithPicture = New PictureBox
                With pic_WithPicture
                    ' The 16-pixel icon plus a 2-pixel gap gives the 18-pixel shift. A button at
                    ' Left 100 and Width 200 gets the icon at 100 and moves to Left 118 with Width
                    ' 182.
                    .Size = New Size(16, 16)
                    .Image = ButtonPics.Images("image")
                    .Location = New Point(clive.btn_LiveWriteLogentry.Left, clive.btn_LiveWriteLogentry.Top)
                End With

                With clive.btn_LiveWriteLogentry
                    .Location = New Point(.Left + 18, .Top)
                    .Width -= 18
                End With
                clive.gbx_WriteLogentry.Controls.Add(pic_WithPicture)
            Case True '67090 = "Bilder aufzeichnen und Multimedia-Funktion"
                pic_WithPicture = New PictureBox
                With pic_WithPicture
                    .Size = New Size(16, 16)
                    .Image = ButtonPics.Images("image")
                    ' With multimedia, the picture icon takes the multimedia icon's place, and the
                    ' multimedia icon moves to the button's old left edge.
                    .Location = New Point(pic_WithMultimedia.Left, pic_WithMultimedia.Top)
                End With
                pic_WithMultimedia.Location = New Point(clive.btn_LiveWriteLogentry.Left, clive.btn_LiveWriteLogentry.Top)
                With clive.btn_LiveWriteLogentry
                    .Location = New Point(.Left + 18, .Top)
                    .Width -= 18
                End With
                clive.gbx_WriteLogentry.Controls.Add(pic_WithPicture)
        End Select
    End Sub
#End Region

End Class
