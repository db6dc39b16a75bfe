' Builds a Google Earth KML stage report for the trip IDs in _TripID. It then either opens the
' file with the program registered for .kml or moves the whole working folder to a timestamped
' export folder. btn_CreateBericht_Click reads the options and calls GenerateKML. GenerateKML
' clears old KML files, registers the placemark styles through InitStyles, and walks each trip's
' log entries, writing start, log and destination placemarks through AddTripEntry and AddLogEntry.
' Track points of the current trip sit in _TrackInfo and are consumed from the front by
' GetGglLines, so each line continues from the position kept in pLastLatitude and pLastLongitude.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.GoogleEarth
Imports System.IO

Public Class frm_GoogleEtappenbericht

#Region " Declarations "
    ''' <summary>
    ''' Trip IDs to report, in drawing order; never assigned in this class. The first ID receives
    ''' the Start placemark and the last the destination placemark. Nothing or an empty list makes
    ''' GenerateKML only delete old KML files.
    ''' </summary>
    Friend _TripID As List(Of Integer)
    Private _ExportPath As String = m_Tools.DirExportGoogleEarth
    ''' <summary>
    ''' Working folder where the KML is assembled. Load creates it, and saving moves it away, so it
    ''' exists again only after the next Load.
    ''' </summary>
    Private ExportPathTemp As String = _ExportPath & "Temp\"
    ''' <summary>
    ''' Becomes True on Create and is handed to GetMultiDescription for each log.
    ''' </summary>
    Private _ViewPic As Boolean = False
    ''' <summary>
    ''' Track points of the trip being processed. GetGglLines removes points from the front as it
    ''' draws them, so the list shrinks while the trip's logs and destination are written.
    ''' </summary>
    Private _TrackInfo As List(Of OBLEVIO.DBConnector.def.DV_TrackInfo)
    Private Color_LineMotorOn As Color = Color.Red
    Private Color_LineMotorOff As Color = Color.Aqua
    ''' <summary>
    ''' Changed only by logs whose Motor has a value, so the color carries over to following logs,
    ''' later trips and the destination line.
    ''' </summary>
    Private _LineColor As Color = Color_LineMotorOff
    ''' <summary>
    ''' Last drawn track position. It is seeded per trip from the first track point and advanced by
    ''' GetGglLines; a line starts here when AddLastPos is True.
    ''' </summary>
    Private pLastLatitude As Double = Double.NaN
    Private pLastLongitude As Double = Double.NaN
    ''' <summary>
    ''' Filled by InitStyles for each new KML file and read inside the trip loop, so InitStyles has
    ''' to run before it.
    ''' </summary>
    Private Style_Start As StyleUrl
    Private Style_Ziel As StyleUrl
    Private Style_Between As StyleUrl
    Private Style_MOB As StyleUrl
    Private Style_Autolog As StyleUrl
    Private Style_Logentry As StyleUrl
#End Region

#Region " Form "
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub btn_CreateBericht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CreateBericht.Click
        ' The form stays disabled while the report is built, so a second click can't start another
        ' run.
        Me.Enabled = False
        _ViewPic = True
        Dim ViewAutolog As Boolean = chk_ViewAutolog.Checked
        Dim LabelingLogevent As Boolean = chk_LabelingLogevent.Checked
        Dim LabelingStartAndDestination As Boolean = chk_LabelingStartAndDestination.Checked
        GenerateKML(ViewAutolog, LabelingLogevent, LabelingStartAndDestination)
        Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
        Me.Close()
    End Sub

    Private Sub frm_GoogleEtappenbericht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_QuestRptEtappenbericht_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Escape closes the form and Enter starts report creation.
        Me.CancelButton = Me.btn_Close
        Me.AcceptButton = Me.btn_CreateBericht
        If Not Directory.Exists(ExportPathTemp) Then
            Directory.CreateDirectory(ExportPathTemp)
        End If
        InitBackColor()
        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        chk_ViewAutolog.Text = m_Translation.TT.GetText(def.eLabelID.VL_labelAutolog)
        btn_Close.Text = m_Translation.TT.GetText(def.eLabelID.VL_Cancel)
        btn_CreateBericht.Text = m_Translation.TT.GetText(def.eLabelID.RPT_CreateReports)
        rb_SaveAsZip.Text = m_Translation.TT.GetText(def.eLabelID.GE_labelSaveAsZip)
        ' The placeholder {0} in the translated text receives the trademark sign.
        rb_OpenWithGoogle.Text = String.Format(m_Translation.TT.GetText(def.eLabelID.GE_labelDisplayWithGE), "™")
        Me.Text = m_Translation.TT.GetText(def.eLabelID.GE_Etappenbericht)
        rb_UTC.Text = m_Translation.TT.GetText(def.eLabelID.QM_RadioUTC)
        rb_LocalTime.Text = m_Translation.TT.GetText(def.eLabelID.QM_RadioLT)
        chk_LabelingLogevent.Text = m_Translation.TT.GetText(def.eLabelID.FUP_Label_ViewLogevent)
        chk_LabelingStartAndDestination.Text = m_Translation.TT.GetText(def.eLabelID.FUP_Label_ViewStartAndEnd)
    End Sub

#End Region

#Region " Create KMl "
    Private Sub GenerateKML(ByVal ViewAutolog As Boolean, _
                            ByVal LabelingLogevent As Boolean, _
                            ByVal LabelingStartAndDestination As Boolean)
        ' Only files with the translated KML extension are deleted; other files in the temp folder
        ' are left in place.
        Dim FileList() As String = System.IO.Directory.GetFiles(ExportPathTemp, "*." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtKML))
        For i As Integer = 0 To FileList.Length - 1
            File.Delete(FileList(i))
        Next
        If Not IsNothing(Me._TripID) AndAlso _TripID.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim kml As GoogleEarth.GoogleEarth = Nothing
            Try
                m_Tools.ExportGoogleImages(ExportPathTemp)
                Dim KMLFileName As String = IO.Path.Combine(ExportPathTemp, m_Tools.KMLFileName)
                ' InitStyles runs right after this because the Style_ fields it fills are read in
                ' the loop below.
                kml = New GoogleEarth.GoogleEarth(KMLFileName)
                InitStyles(kml)
                Dim FirstTripID As Integer = _TripID(0)
                Dim LastTripID As Integer = _TripID(_TripID.Count - 1)
                ' False for the first log of each trip and True afterwards. It is passed to
                ' AddLogEntry as DrawLine, so only later logs start their line at the previous
                ' position.
                Dim ForceNewPlacemark As Boolean = False

                ' Each ID is loaded in turn. A trip gets the Start style only when it equals
                ' FirstTripID and the Ziel style only when it equals LastTripID, so a single ID
                ' gets both.
                Dim Trip As DC_GoogleTrip = Nothing
                For Each CurTripID As Integer In _TripID
                Trip = db.DK_Log.GetGoogleTrip(CurTripID)
                _TrackInfo = db.DK_TrackInfo.GetGoogleLinePoints(Trip.TripID)
                If _TrackInfo.Count > 0 Then
                    ' Each trip's line origin starts at its own first track point. With no track
                    ' points, the position left by the previous trip stays.
                    pLastLatitude = _TrackInfo(0).Latitude
                    pLastLongitude = _TrackInfo(0).Longitude
                End If

                Dim NewLogEntry As Boolean = False
                Dim Logs As List(Of DC_GoogleLog) = db.DK_Log.GetListeGoogleLog(Trip.TripID, ViewAutolog)
                If Logs.Count > 0 Then
                    Dim FirstLogID As Integer = Logs(0).LogID
                    Dim LastLogID As Integer = Logs(Logs.Count - 1).LogID
                    For Each Log As DC_GoogleLog In Logs
                        NewLogEntry = False
                        ' The first log is placed on the trip's start position, which is replaced
                        ' by the first track position whenever the helper returns a number. With a
                        ' single log, this block and the next one both apply.
                        If Log.LogID = FirstLogID Then
                            'first Logentry after start
                            Dim Latitude As Double = GoogleEarthHelper.GetFirstLatitude(_TrackInfo, Trip.TripID)
                            Dim Longitude As Double = GoogleEarthHelper.GetFirstLongitude(_TrackInfo, Trip.TripID)
                            If Not Double.IsNaN(Latitude) Then Trip.VonLatitude = Latitude
                            If Not Double.IsNaN(Longitude) Then Trip.VonLongitude = Longitude
                            Log.Latitude = Trip.VonLatitude
                            Log.Longitude = Trip.VonLongitude
                            ' Trips after the first get the Between style at their start; the
                            ' block below overrides it for the first trip.
                            Trip.StartStyleUrl = Style_Between
                            NewLogEntry = True
                        End If
                        If Log.LogID = LastLogID Then
                            'last loggentry before ziel
                            Dim Latitude As Double = GoogleEarthHelper.GetLastLatitude(_TrackInfo, Trip.TripID, pLastLatitude)
                            Dim Longitude As Double = GoogleEarthHelper.GetLastLongitude(_TrackInfo, Trip.TripID, pLastLongitude)
                            If Not Double.IsNaN(Latitude) Then Trip.BisLatitude = Latitude
                            If Not Double.IsNaN(Longitude) Then Trip.BisLongitude = Longitude
                            Trip.StartStyleUrl = Style_Between
                            NewLogEntry = True
                        End If
                        If Log.LogID = FirstLogID And Trip.TripID = FirstTripID Then
                            Trip.IsFirst = True
                            Trip.StartStyleUrl = Style_Start
                            NewLogEntry = True
                        End If
                        If LastLogID = Log.LogID And Trip.TripID = LastTripID Then
                            Trip.ZielStyleUrl = Style_Ziel
                            Trip.IsLast = True
                            NewLogEntry = True
                        End If
                        ' The start placemark goes before the first log's placemark and the
                        ' destination after the last log's. Example with one trip and one log:
                        ' start, log, destination. AddTripEntry clears IsFirst on its first call,
                        ' so the second call takes the IsLast branch.
                        If NewLogEntry And Trip.IsFirst Then
                            AddTripEntry(kml, Trip, LabelingStartAndDestination)
                        End If
                        ' Any other style value gets the Logentry style.
                        Select Case Log.Style
                            Case eLogeventStyle.Autolog : Log.StyleUrl = Style_Autolog
                            Case eLogeventStyle.MOB : Log.StyleUrl = Style_MOB
                            Case Else : Log.StyleUrl = Style_Logentry
                        End Select
                        AddLogEntry(kml, Log, ForceNewPlacemark, LabelingLogevent)
                        If NewLogEntry And Trip.IsLast Then
                            AddTripEntry(kml, Trip, LabelingStartAndDestination)
                        End If
                        ForceNewPlacemark = True

                    Next 'Log
                    ' Reset so the next trip's first log again starts without a connecting line.
                    ForceNewPlacemark = False
                End If 'GPS>0
                Next 'Trip

                ' Closing writes out the file. Setting kml to Nothing keeps the Finally block from
                ' closing it a second time.
                kml.close()
                kml = Nothing
                Dim fi As New System.IO.FileInfo(KMLFileName)
                ' An empty file opens neither a viewer nor a folder.
                If fi.Length > 0 Then
                    If rb_OpenWithGoogle.Checked Then
                        ' An empty result for the .kml association shows a message instead of
                        ' starting a process.
                        If m_Tools.GetFileExtApp(".kml") <> String.Empty Then
                            Dim proc As Process = Process.Start(KMLFileName)
                            ' Process.Start can return Nothing when the file is handed to a
                            ' program that is already running, so the wait only happens for a new
                            ' process.
                            If Not IsNothing(proc) Then proc.WaitForInputIdle()
                        Else
                            Classes.DialogBox.Show(Me, String.Format(m_Translation.TT.GetText(def.eLabelID.GE_msgNoGEApp), "™"), m_Translation.TT.GetText(def.eLabelID.GE_labelCloud), Classes.DialogBox.eDialogButtonStyle.dbs_OK, Classes.DialogBox.eButtonPosition.middle, Nothing, Nothing, Nothing)
                        End If

                    Else
                        ' StartOrt and ZielOrt go into the folder name with characters invalid in
                        ' file names replaced, after a yyyyMMdd_HHmmss timestamp.
                        Dim DstFileName As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}-{2}", Now, CleanFileName(Trip.StartOrt), CleanFileName(Trip.ZielOrt))
                        ' Trip still holds the last trip of the loop, so both place names come
                        ' from it; for example "A/B" becomes "A_B".
                        Dim DstPath As String = _ExportPath & DstFileName
                        ' Moving the folder takes the KML and every other file in the temp folder
                        ' along. The temp folder is gone until Load creates it again.
                        System.IO.Directory.Move(ExportPathTemp, DstPath)
                        Process.Start(DstPath & "\")
                    End If

                End If


            Finally
                ' Restores the cursor and enables the form even when an exception leaves this
                ' method (e.g. the saved folder can't be opened), so the form can be closed. The
                ' exception itself is not caught here.
                If kml IsNot Nothing Then
                    kml.close()
                End If
                Me.Cursor = Cursors.Default
                Me.Enabled = True
            End Try

        End If
    End Sub

    ''' <summary>
    ''' For a log with both coordinates, writes one placemark per entry from GetMultiDescription,
    ''' all sharing one StyleUrl built from the log's style and the current line color. Only visible
    ''' placemarks get a track line. Because GetGglLines consumes the track and the loop runs
    ''' backwards, the last visible entry in the list receives the points up to log.NextTripDZ, and
    ''' earlier ones find those points already removed.
    ''' </summary>
    Private Sub AddLogEntry(ByVal kml As GoogleEarth.GoogleEarth, _
                            ByVal log As DC_GoogleLog, _
                            ByVal DrawLine As Boolean, _
                            ByVal LabelingLogevent As Boolean)
        If Not IsNothing(kml) Then
            Dim pms As List(Of GoogleEarth.GoogleEarth.TPlacemark) = GoogleEarth.GoogleEarth.GetMultiDescription(log, rb_UTC.Checked, _ViewPic)
            If log.Motor.HasValue Then
                If log.Motor.Value Then
                    _LineColor = Color_LineMotorOn
                Else
                    _LineColor = Color_LineMotorOff
                End If
            End If
            Dim su As New StyleUrl(log.StyleUrl, _LineColor)
            For i As Integer = pms.Count - 1 To 0 Step -1
                Dim pm As GoogleEarth.GoogleEarth.TPlacemark = pms(i)
                If log.Latitude.HasValue And log.Longitude.HasValue Then
                    Dim PlacemarkName As String = String.Empty
                    ' The name is the log event text only when labeling is on; otherwise it stays
                    ' empty.
                    If LabelingLogevent Then PlacemarkName = log.LogEvent
                    If pm.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible Then
                        kml.AddPlacemark(pm, su, PlacemarkName, log.Latitude.Value, log.Longitude.Value, GetGglLines(DrawLine, log.NextTripDZ))
                    Else
                        kml.AddPlacemark(pm, su, PlacemarkName, log.Latitude.Value, log.Longitude.Value, Nothing)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes points from the front of _TrackInfo: every point whose CreateDZ is not later than
    ''' TripDZ, and the last remaining point regardless of time. With AddLastPos the line begins at
    ''' pLastLatitude/pLastLongitude, and pLast ends on the last point taken, so the next call
    ''' continues from there. No track points or no TripDZ gives an empty line.
    ''' </summary>
    Private Function GetGglLines(ByVal AddLastPos As Boolean, _
                                 ByVal TripDZ As DateTime?) As GoogleEarth.GoogleEarth.gglLine

        Dim stop_loop As Boolean
        Dim gl As New GoogleEarth.GoogleEarth.gglLine

        If _TrackInfo.Count > 0 AndAlso TripDZ.HasValue Then
            Do
                Dim secs As Double = TripDZ.Value.Subtract(_TrackInfo(0).CreateDZ).TotalSeconds
                ' Example: TripDZ 12:00:00, points at 11:59:50, 12:00:10 and 12:01:00, AddLastPos
                ' True. The first point has secs 10, so the line runs from the previous position
                ' to it. The second has secs -10, is dropped undrawn and the loop stops, leaving
                ' 12:01:00 for the next call.
                If secs >= 0 Or _TrackInfo.Count = 1 Then
                    If AddLastPos And gl.Count = 0 Then
                        gl.AddLine(pLastLatitude, pLastLongitude)
                    End If
                    pLastLatitude = _TrackInfo(0).Latitude
                    pLastLongitude = _TrackInfo(0).Longitude
                    gl.AddLine(pLastLatitude, pLastLongitude)
                    _TrackInfo.RemoveAt(0)
                    ' Without AddLastPos the line would hold one point, so the following point is
                    ' added whatever its time. In the example above with AddLastPos False, the
                    ' line runs 11:59:50 to 12:00:10, then 12:01:00 (secs -60) stops the loop and
                    ' stays.
                    If gl.Count = 1 And _TrackInfo.Count > 0 Then
                        pLastLatitude = _TrackInfo(0).Latitude
                        pLastLongitude = _TrackInfo(0).Longitude
                        gl.AddLine(pLastLatitude, pLastLongitude)
                        _TrackInfo.RemoveAt(0)
                    End If
                Else
                    ' A point less than 30 seconds after TripDZ is discarded without being drawn;
                    ' later points stay for the next log.
                    If secs > -30 Then _TrackInfo.RemoveAt(0)
                    stop_loop = True
                End If
            Loop Until stop_loop = True Or _TrackInfo.Count = 0
        End If
        Return gl
    End Function

    ''' <summary>
    ''' Writes the start placemark when Trip.IsFirst is set, otherwise the destination when
    ''' Trip.IsLast is set. It clears the flag it used, so each is written once, and with both flags
    ''' set a call writes only the start. The start has no line. The destination gets the rest of
    ''' the track up to BisDZ, joined to the last drawn position, in the current line color.
    ''' </summary>
    Private Sub AddTripEntry(ByVal kml As GoogleEarth.GoogleEarth, _
                             ByRef Trip As DC_GoogleTrip, _
                             ByVal LabelingStartAndDestination As Boolean)
        If Not IsNothing(kml) Then
            Dim PlacemarkName As String = String.Empty
            Dim UTC As DateTime
            If Trip.IsFirst Then
                Trip.IsFirst = False
                If LabelingStartAndDestination Then PlacemarkName = Trip.StartOrt
                UTC = m_Translation.TT.convertDateTime(Trip.VonDZ)
                Dim TimeUtc As String = Format(UTC, "dd.MM.yyyy HH:mm")
                Dim Latitude As Double = Trip.VonLatitude
                Dim Longitude As Double = Trip.VonLongitude
                Dim pm As New GoogleEarth.GoogleEarth.TPlacemark
                pm.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible
                ' The prefixes "pm_st" and "pm_et" plus the trip ID keep the start and destination
                ' placemarks of different trips distinct.
                pm.ID = "pm_st" & Trip.TripID
                kml.AddPlacemark(pm, Trip.StartStyleUrl, PlacemarkName, Latitude, Longitude, Nothing)

            ElseIf Trip.IsLast Then
                If LabelingStartAndDestination Then PlacemarkName = Trip.ZielOrt
                UTC = m_Translation.TT.convertDateTime(Trip.BisDZ)
                Dim TimeUtc As String = Format(UTC, "dd.MM.yyyy HH:mm")
                Dim Latitude As Double = Trip.BisLatitude
                Dim Longitude As Double = Trip.BisLongitude
                Dim su As New StyleUrl(Trip.ZielStyleUrl, _LineColor)
                Dim pm As New GoogleEarth.GoogleEarth.TPlacemark
                pm.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible
                pm.ID = "pm_et" & Trip.TripID
                kml.AddPlacemark(pm, su, PlacemarkName, Latitude, Longitude, GetGglLines(True, Trip.BisDZ))
                Trip.IsLast = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves the log's DefaultPicture into the temp folder under Log plus the log ID and returns
    ''' HTML showing it at three tenths of its size. Example: 1024 x 768 gives 1024\10*3 = 306 by
    ''' 228, since integer division runs first. Returns an empty string with no picture or when
    ''' GetImageFromStream returns Nothing.
    ''' </summary>
    Private Function SaveImage(ByVal Log As DC_GoogleLog) As String
        Dim imgData As String = String.Empty
        If Not IsNothing(Log.DefaultPicture) AndAlso Log.DefaultPicture.Length > 0 Then
            Dim filename As String = String.Format("{0}Log{1}." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtKML), ExportPathTemp, Log.LogID)
            Dim img As Bitmap = m_Tools.GetImageFromStream(Log.DefaultPicture)
            If Not IsNothing(img) Then
                img.Save(filename)
                imgData = GetImageData(String.Format("Log{0}." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtKML), Log.LogID), _
                                                 img.Width \ 10 * 3, _
                                                 img.Height \ 10 * 3)
            End If
        End If
        Return imgData
    End Function

    ''' <summary>
    ''' Replaces each character that Path.GetInvalidFileNameChars lists for the running platform
    ''' with an underscore; Nothing becomes an empty string.
    ''' </summary>
    Private Function CleanFileName(ByVal Name As String) As String
        If IsNothing(Name) Then Return String.Empty
        For Each c As Char In Path.GetInvalidFileNameChars()
            Name = Name.Replace(c, "_"c)
        Next
        Return Name
    End Function

    ''' <summary>
    ''' The image is referenced by relative name, so it resolves against the folder holding the KML
    ''' file.
    ''' </summary>
    Private Function GetImageData(ByVal Filename As String, ByVal w As Integer, ByVal h As Integer) As String
        Return String.Format("<Table width=""300""><tr><td><img src=""{0}"" width=""{1}"" height=""{2}""></td></tr></table>", Filename, w, h)
    End Function

    ''' <summary>
    ''' Each GenerateKML run makes a new file, so all six styles are registered with it again and
    ''' the Style_ fields are replaced.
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
            Dim iconstyle As New StyleUrl.IconStyle("Start." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            Dim labelstyle As New StyleUrl.LabelStyle(Color.Magenta, 1.2)
            ' $[description] is the KML entity that fills the balloon with the placemark's
            ' description.
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_Start = New StyleUrl("Start", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_Start)
        End If
    End Sub

    Private Sub WriteStyle_Between(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim iconstyle As New StyleUrl.IconStyle("Between." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            Dim labelstyle As New StyleUrl.LabelStyle(Color.Magenta, 1.2)
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_Between = New StyleUrl("Between", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_Between)
        End If
    End Sub

    Private Sub WriteStyle_Ziel(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim iconstyle As New StyleUrl.IconStyle("Ziel." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            Dim labelstyle As New StyleUrl.LabelStyle(Color.Magenta, 1.2)
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_Ziel = New StyleUrl("Ziel", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_Ziel)
        End If
    End Sub

    Private Sub WriteStyle_MOB(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim iconstyle As New StyleUrl.IconStyle("Autolog." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            ' A red label at 0.6 scale sets MOB placemarks apart from autolog ones, which use lime
            ' at the same scale.
            Dim labelstyle As New StyleUrl.LabelStyle(Color.Red, 0.6)
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_MOB = New StyleUrl("MOB", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_MOB)
        End If
    End Sub

    Private Sub WriteStyle_Autolog(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim iconstyle As New StyleUrl.IconStyle("Autolog." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            Dim labelstyle As New StyleUrl.LabelStyle(Color.Lime, 0.6)
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_Autolog = New StyleUrl("Autolog", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_Autolog)
        End If
    End Sub

    Private Sub WriteStyle_Logentry(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Dim iconstyle As New StyleUrl.IconStyle("Logentry." & m_Translation.TT.GetText(def.eLabelID.GE_labelExtPng))
            ' Scale 1 sits between the 0.6 of autolog and MOB labels and the 1.2 of start, between
            ' and destination labels.
            Dim labelstyle As New StyleUrl.LabelStyle(Color.LightSkyBlue, 1)
            Dim txt As String = String.Format("{0}", "$[description]")
            Dim bgColor As Color = Color.FromArgb(255, 187, 255, 255)
            Dim ballonStyle As New StyleUrl.BalloonStyle(bgColor, txt)
            Style_Logentry = New StyleUrl("Logentry", iconstyle, labelstyle, ballonStyle)
            kml.AddStyleUrl(Style_Logentry)
        End If
    End Sub

#End Region

#Region " Color "
    Private Sub InitBackColor()
        ' ProfessionalColors follows the system colors, so the same assignment runs again on
        ' SystemColorsChanged.
        Dim bc As Color = ProfessionalColors.ImageMarginGradientMiddle
        gbx_Auswahl.BackColor = bc
        gbx_Doing.BackColor = bc
    End Sub

    Private Sub frm_GoogleEtappenbericht_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub
#End Region


End Class
