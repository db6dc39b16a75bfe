' Builds a KML overview of all trips logged in a date range and either opens it in the application
' associated with .kml files or saves it as a timestamped folder. The create button checks the
' trip name, copies the range and name into KMLInfo, and calls GenerateKML. GenerateKML loads the
' trips, registers three placemark styles, and marks the first and last trip. It then writes one
' start placemark with a track line per trip and a final destination placemark. All output goes
' first to a temporary folder under the export directory. In save mode that folder is then
' renamed.
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.DBConnector.db.DK_Log
Imports OBLEVIO.DBConnector.db.DK_TrackInfo
Imports OBLEVIO.Common
Imports OBLEVIO.CommonDefinitions
Imports TripCon.Classes
Imports System.IO
Imports TripCon.GoogleEarth

Public Class frm_GoogleToernuebersicht
    Private Enum eReportDetails
        Small
        Wetter
        Crew
        Full
    End Enum
#Region "Constants"
    ''' <summary>
    ''' Holds the settings for one export run. The trip name and date range are copied in from the
    ''' form just before GenerateKML runs.
    ''' </summary>
    Private Structure TKMLInfo
        Friend Autolog As Boolean
        Friend Toern As String
        Friend VonDZ As Date
        Friend BisDZ As Date
    End Structure

#End Region

#Region "Variables"
    ''' <summary>
    ''' These fields are not assigned anywhere in this form. Together they define the range passed
    ''' to the trip query.
    ''' </summary>
    Friend _VonDZ As DateTime
    Friend _BisDZ As DateTime
    Private _ExportPath As String = m_Tools.DirExportGoogleEarth
    ''' <summary>
    ''' Scratch folder for the images and the KML file. It is built by plain string concatenation,
    ''' so it depends on how the export path string ends.
    ''' </summary>
    Private ExportPathTemp As String = _ExportPath & "Temp\"

    Private KMLInfo As TKMLInfo
    ''' <summary>
    ''' Shared between AddTripEntry and GetGglLines. AddTripEntry reloads it for each trip, and
    ''' GetGglLines reads it to build that trip's line.
    ''' </summary>
    Private _TrackInfo As List(Of DV_TrackInfo)
    Private Color_Line1 As Color = Color.Magenta
    Private Color_Line2 As Color = Color.Lime
    ''' <summary>
    ''' This colour carries over from one trip to the next, so consecutive track lines alternate
    ''' magenta and lime.
    ''' </summary>
    Private _LineColor As Color = Color_Line1
    ''' <summary>
    ''' Style_Start, Style_Between and Style_Ziel stay Nothing until InitStyles runs. GenerateKML
    ''' calls InitStyles before any trip takes them.
    ''' </summary>
    Private Style_Start As StyleUrl
    Private Style_Between As StyleUrl
    Private Style_Ziel As StyleUrl
    ''' <summary>
    ''' Remembers which text box last had all its text selected by a click.
    ''' </summary>
    Private FocusedObject As Object
#End Region

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub btn_CreateBericht_Click(sender As Object, e As EventArgs) Handles btn_CreateBericht.Click
        If InputError() Then
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Try
            ' The form is disabled so the create button cannot start a second export while one is
            ' running.
            Me.Enabled = False
            KMLInfo.VonDZ = _VonDZ
            KMLInfo.BisDZ = _BisDZ
            KMLInfo.Toern = edt_Toern.Text

            Dim LabelingStartAndDestination As Boolean = chk_LabelingStartAndDestination.Checked
            ' In save mode the temp folder is renamed during this call. The Load handler recreates
            ' it the next time the form opens.
            GenerateKML(KMLInfo, LabelingStartAndDestination)

            Me.Enabled = True ' under Mono, Close leaves a disabled modal form open
            Me.Close()

        Finally
            Cursor = Cursors.Default
            Me.Enabled = True ' also after an error (e.g. the saved folder can't be opened), so the form can be closed
        End Try
    End Sub

    Private Sub frm_QuestRptToernuebersicht_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            If edt_Toern.Focused Then
                Me.btn_CreateBericht.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Call m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_QuestRptFahrtenwettbewerb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CancelButton = btn_Close
        Me.AcceptButton = btn_CreateBericht

        ' The folder must exist before anything is exported, because ExportGoogleImages and the
        ' KML writer both put files into it.
        If Not (System.IO.Directory.Exists(ExportPathTemp)) Then
            System.IO.Directory.CreateDirectory(ExportPathTemp)
        End If
        Call InitBackColor()
        Call TranslateGUI()
    End Sub
#Region "TranslateGUI"
    Private Sub TranslateGUI()
        gbx_Inhaber.Text = TT.GetText(eLabelID.ImTrip_BerichtTitel)
        btn_Close.Text = TT.GetText(eLabelID.IGEN_Cancel)
        btn_CreateBericht.Text = TT.GetText(eLabelID.IMG_Report_Create)

        rb_SaveAsZip.Text = TT.GetText(eLabelID.IT_SaveLocaly)
        ' The "™" argument fills a placeholder in the translated label.
        rb_OpenWithGoogle.Text = String.Format(TT.GetText(eLabelID.IT_DisplayIn), "™")
        Me.Text = TT.GetText(eLabelID.IT_Overview)

        rb_UTC.Text = TT.GetText(eLabelID.IT_UTC)
        rb_LocalTime.Text = TT.GetText(eLabelID.IT_Local)

        chk_LabelingStartAndDestination.Text = TT.GetText(eLabelID.IT_LabelingStartAndDestination)
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the trip name is empty or is not a valid filename. The name has to be a
    ''' valid filename because GenerateKML uses it in the saved folder name. Each error is set on
    ''' the error provider and also shown together in one dialog.
    ''' </summary>
    Private Function InputError() As Boolean
        Dim bError As Boolean = False
        Dim strError As String = String.Empty
        Dim strBody As New Text.StringBuilder()

        If m_Tools.myTrim(edt_Toern.Text) = String.Empty Then
            edt_Toern.Width = 196
            strError = m_Translation.TT.GetText(eLabelID.IT_EnterTripName)
            Me.Err.SetError(edt_Toern, strError)
            strBody.AppendLine(strError)
            bError = True
        ElseIf Not m_Tools.IsValidFilename(m_Tools.myTrim(edt_Toern.Text)) Then
            edt_Toern.Width = 196
            ' The listed characters are inserted into the translated message, so the user sees
            ' which ones are not allowed.
            strError = String.Format(m_Translation.TT.GetText(eLabelID.IT_InvalidChar), "\/:*?""<>|")
            Me.Err.SetError(edt_Toern, strError)
            strBody.AppendLine(strError)
            bError = True
        Else
            edt_Toern.Width = 206
            Me.Err.SetError(edt_Toern, "")
        End If

        If strBody.Length > 0 Then
            '->Formenstil abrufen
            Dim DlgStyle As TripCon.Classes.DialogStyle = MainForm.Get_DlgStyle_Close(Me)
            Call DialogBox.Show(strBody.ToString(), DlgStyle, 0, 0)
        End If
        Return bError
    End Function

#Region "KML Export"

    Private Sub GenerateKML(KMLInfo As TKMLInfo, LabelingStartAndDestination As Boolean)
        ' When the range contains no trips, nothing is written and no folder is opened or moved.
        Dim trips As List(Of DC_GoogleTrip) = db.DK_Log.GetListeGoogleTrip(KMLInfo.VonDZ, KMLInfo.BisDZ)

        If trips.Count > 0 Then
            Cursor = Cursors.WaitCursor
            Dim kml As GoogleEarth.GoogleEarth = Nothing
            Try
                ' The images are copied next to the KML file, so the style icons can be found
                ' relative to it.
                m_Tools.ExportGoogleImages(ExportPathTemp)

                Dim sFile As String = System.IO.Path.Combine(ExportPathTemp, m_Tools.KMLFileName)
                kml = New GoogleEarth.GoogleEarth(sFile)
                Call InitStyles(kml)
                ' The ids are taken from the first and last entries of the list in query order. If
                ' there is only one trip, that trip is marked as both first and last.
                Dim idStart As Integer = trips(0).TripID
                Dim idEnd As Integer = trips(trips.Count - 1).TripID
                For Each trip As DC_GoogleTrip In trips
                    ' Every trip starts with the Between style. Only the first trip is switched to
                    ' Start below.
                    trip.StartStyleUrl = Style_Between

                    If trip.TripID = idStart Then
                        ' Only the first trip's track is read here. Its first recorded position
                        ' replaces the stored start coordinates, unless the helper returns NaN for
                        ' latitude or longitude.
                        _TrackInfo = db.DK_TrackInfo.GetGoogleLinePoints(trip.TripID)

                        Dim lat As Double = TripCon.GoogleEarth.GoogleEarthHelper.GetFirstLatitude(_TrackInfo, trip.TripID)
                        Dim lon As Double = TripCon.GoogleEarth.GoogleEarthHelper.GetFirstLongitude(_TrackInfo, trip.TripID)
                        If Not Double.IsNaN(lat) Then
                            trip.VonLatitude = lat
                        End If
                        If Not Double.IsNaN(lon) Then
                            trip.VonLongitude = lon
                        End If

                        trip.StartStyleUrl = Style_Start
                        trip.IsFirst = True
                    End If

                    If trip.TripID = idEnd Then
                        trip.ZielStyleUrl = Style_Ziel
                        trip.IsLast = True
                    End If
                    Call AddTripEntry(kml, trip, LabelingStartAndDestination)
                Next

                ' The writer is closed before the file length is read. The variable is then set to
                ' Nothing so the Finally block does not close it again.
                kml.close()
                kml = Nothing

                Dim fInfo As FileInfo = New FileInfo(sFile)
                ' An empty file means nothing was written, so nothing is opened or saved.
                If fInfo.Length > 0 Then
                    If rb_OpenWithGoogle.Checked Then
                        ' GetFileExtApp is used to check whether an application is registered for
                        ' .kml. If it returns an empty string, a message is shown instead of
                        ' starting a process.
                        Dim ext As String = GetFileExtApp(".kml")
                        If ext <> String.Empty Then
                            Dim curProc As Process = System.Diagnostics.Process.Start(sFile)
                            If curProc IsNot Nothing Then
                                ' Waits until the started application is ready for input before
                                ' the form goes on to close.
                                curProc.WaitForInputIdle()
                            End If
                        Else
                            DialogBox.Show(Me, _
                                       String.Format(m_Translation.TT.GetText(eLabelID.IT_NoAppFound), "™"),
                                       m_Translation.TT.GetText(eLabelID.IT_OverviewTitle),
                                       DialogBox.eDialogButtonStyle.dbs_OK,
                                       DialogBox.eButtonPosition.middle,
                                       Nothing,
                                       Nothing,
                                       Nothing)
                        End If

                    Else
                        'mit fullpath aufrufen
                        Dim dstName As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}", Now(), KMLInfo.Toern)
                        Dim dstPath As String = _ExportPath & dstName
                        ' The whole temp folder, with the KML file and images, is renamed to a
                        ' folder whose name is a timestamp plus the trip name. Explorer is then
                        ' opened on it.
                        System.IO.Directory.Move(ExportPathTemp, dstPath)
                        System.Diagnostics.Process.Start(dstPath & "\")
                    End If
                End If
            Finally
                ' Runs only if an exception happened before the normal close, so the file handle
                ' is still released.
                If kml IsNot Nothing Then
                    kml.close()
                End If
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

#Region "Track"

    ''' <summary>
    ''' Turns the current _TrackInfo points, in their stored order, into one line geometry.
    ''' _TrackInfo must already have been loaded for the trip being drawn.
    ''' </summary>
    Private Function GetGglLines() As GoogleEarth.GoogleEarth.gglLine
        Dim gglLine As GoogleEarth.GoogleEarth.gglLine = New GoogleEarth.GoogleEarth.gglLine()
        For Each t As DV_TrackInfo In _TrackInfo
            gglLine.AddLine(t.Latitude, t.Longitude)
        Next
        Return gglLine
    End Function
#End Region

#Region "Placemarks"
    ''' <summary>
    ''' Writes a start placemark with its track line for each trip. For the last trip it also writes
    ''' a destination placemark with no line. Labels are left empty unless the user asked for start
    ''' and destination names.
    ''' </summary>
    Private Sub AddTripEntry(mkml As GoogleEarth.GoogleEarth, Trip As DC_GoogleTrip, LabelingStartAndDestination As Boolean)
        If Not IsNothing(mkml) Then
            Dim place As String = String.Empty
            If LabelingStartAndDestination Then
                place = Trip.StartOrt
            End If

            Dim eTime As DateTime = m_Translation.TT.convertDateTime(Trip.VonDZ)
            Dim SZ As String = Format(eTime, "dd.MM.yyyy HH:mm")

            Dim lat As Double = Trip.VonLatitude
            Dim lon As Double = Trip.VonLongitude

            ' Reloads the points for this trip so that GetGglLines, called as an argument below,
            ' draws this trip's line.
            _TrackInfo = db.DK_TrackInfo.GetGoogleLinePoints(Trip.TripID)
            ' The line colour is taken before it is toggled. With two trips, the first line is
            ' magenta and the second is lime.
            Dim _StyleUrl = New StyleUrl(Trip.StartStyleUrl, _LineColor)
            Dim pm As GoogleEarth.GoogleEarth.TPlacemark = Nothing
            pm.Visibility = GoogleEarth.GoogleEarth.eVisibility.visible
            ' The "pm_st" and "pm_et" prefixes keep the start and end placemark ids of one trip
            ' distinct.
            pm.ID = "pm_st" & Trip.TripID
            pm.Description = GetDescriptionData(Trip)

            mkml.AddPlacemark(pm, _StyleUrl, place, lat, lon, GetGglLines)
            If _LineColor = Color_Line1 Then
                _LineColor = Color_Line2
            Else
                _LineColor = Color_Line1
            End If

            If Trip.IsLast Then
                If LabelingStartAndDestination Then
                    place = Trip.ZielOrt
                End If

                eTime = m_Translation.TT.convertDateTime(Trip.BisDZ)
                SZ = Format(eTime, "dd.MM.yyyy HH:mm")

                lat = Trip.BisLatitude
                lon = Trip.BisLongitude
                ' The destination placemark uses the colour left after the toggle above. For a
                ' single trip that is lime, while its start line is magenta.
                _StyleUrl = New StyleUrl(Trip.ZielStyleUrl, _LineColor)
                pm.ID = "pm_et" & Trip.TripID
                pm.Description = GetDescriptionData(Trip)
                mkml.AddPlacemark(pm, _StyleUrl, place, lat, lon, Nothing)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills an HTML table for the placemark balloon with these rows: trip name, date or date
    ''' range, start and destination places, start and end times, and the distance summary. A trip
    ''' that ends on a later day shows both dates joined by " - ". A same-day trip shows a single
    ''' date.
    ''' </summary>
    Private Function GetDescriptionData(trip As DC_GoogleTrip) As String
        Dim Template As String = "<table width=220>" _
    & " <tr>    <td nowrap colspan=""3"" align=""center""><font face=""Arial"" size=""+2""><b><u>{0}</u></b></font></td> " _
    & "</tr>" _
    & " <tr>    <td nowrap colspan = ""3"" align=""center"">{1}</td> " _
    & "</tr>" _
    & " <tr>    <td nowrap align=""center"">{2}</td>" _
    & "    <td nowrap align=""center""><font face=""COURIER NEW"">--></font></td>" _
    & "    <td nowrap align=""center"">{3}</td> " _
    & "</tr>" _
    & " <tr>    <td nowrap align=""center"">{4}</td>" _
    & "    <td nowrap align=""center""></td>" _
    & "    <td nowrap align=""center"">{5}</td> " _
    & "</tr>" _
    & " <tr>    <td nowrap colspan=""3"" align=""center"">{6}</td> " _
    & "</tr>" _
    & "</table>"

        Dim name As String = KMLInfo.Toern

        Dim svon As String = Format(m_Translation.TT.convertDateTime(trip.VonDZ), "dd.MM.yyyy")
        Dim sbis As String = Format(m_Translation.TT.convertDateTime(trip.BisDZ), "dd.MM.yyyy")
        Dim sdate As String = svon
        If svon <> sbis Then
            sdate += " - " & sbis
        End If
        Dim sstart As String = trip.StartOrt
        Dim sziel As String = trip.ZielOrt
        Dim sZ As String = Format(m_Translation.TT.convertDateTime(trip.VonDZ), "HH:mm")
        Dim eZ As String = Format(m_Translation.TT.convertDateTime(trip.BisDZ), "HH:mm")
        ' In UTC mode the times are formatted from the stored values without convertDateTime. Each
        ' time gets a half-size UTC marker taken from the translation table.
        If rb_UTC.Checked Then
            Dim styleDetails As GoogleEarth.TFontDetails = New GoogleEarth.TFontDetails()
            styleDetails.FontSize = 0.5D
            sZ = Format(trip.VonDZ, "HH:mm") & String.Format("<font {0}>{1}</font>", styleDetails.GetStyle(), m_Translation.TT.GetText(eLabelID.GEN_UTCindicator))
            eZ = Format(trip.BisDZ, "HH:mm") & String.Format("<font {0}>{1}</font>", styleDetails.GetStyle(), m_Translation.TT.GetText(eLabelID.GEN_UTCindicator))
        End If
        ' The distance value is inserted into the translated summary text through its format
        ' placeholder.
        Dim sTotal As String = String.Format(m_Translation.TT.GetText(eLabelID.IT_Log_Summary), trip.GesamtNM)

        Return String.Format(Template, name, sdate, sstart, sziel, sZ, eZ, sTotal)
    End Function

#End Region

#Region "Styles"
    ''' <summary>
    ''' The three styles must be registered in the document before any placemark refers to them.
    ''' They are also stored in fields because GenerateKML assigns them to the trips.
    ''' </summary>
    Private Sub InitStyles(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then
            Call WriteStyle_Start(kml)
            Call WriteStyle_Between(kml)
            Call WriteStyle_Ziel(kml)
        End If
    End Sub

    Private Sub WriteStyle_Start(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then

            Dim iconstyle = New GoogleEarth.StyleUrl.IconStyle("Start." & m_Translation.TT.GetText(eLabelID.GEN_WP))
            Dim labelstyle = New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)

            ' "$[description]" is the KML entity that makes the balloon show each placemark's own
            ' description, meaning the table from GetDescriptionData.
            Dim descriptionData As String = "$[description]"
            Dim descriptionText As String = String.Format("{0}", descriptionData)
            Dim balloonstyle = New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, 187, 255, 255), descriptionText)

            ' The three style methods differ only in the style id and the icon name prefix. The
            ' label colour, scale and balloon colour are the same in each.
            Style_Start = New GoogleEarth.StyleUrl("Start", iconstyle, labelstyle, balloonstyle)

            kml.AddStyleUrl(Style_Start)
        End If
    End Sub

    Private Sub WriteStyle_Between(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then

            Dim iconstyle = New GoogleEarth.StyleUrl.IconStyle("Between." & m_Translation.TT.GetText(eLabelID.GEN_WP))
            Dim labelstyle = New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)

            Dim descriptionData As String = "$[description]"
            Dim descriptionText As String = String.Format("{0}", descriptionData)
            Dim balloonstyle = New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, 187, 255, 255), descriptionText)

            Style_Between = New GoogleEarth.StyleUrl("Between", iconstyle, labelstyle, balloonstyle)

            kml.AddStyleUrl(Style_Between)
        End If
    End Sub

    Private Sub WriteStyle_Ziel(ByRef kml As GoogleEarth.GoogleEarth)
        If Not IsNothing(kml) Then

            Dim iconstyle = New GoogleEarth.StyleUrl.IconStyle("Ziel." & m_Translation.TT.GetText(eLabelID.GEN_WP))
            Dim labelstyle = New GoogleEarth.StyleUrl.LabelStyle(Color.Magenta, 1.2)

            Dim descriptionData As String = "$[description]"
            Dim descriptionText As String = String.Format("{0}", descriptionData)
            Dim balloonstyle = New GoogleEarth.StyleUrl.BalloonStyle(Color.FromArgb(255, 187, 255, 255), descriptionText)

            Style_Ziel = New GoogleEarth.StyleUrl("Ziel", iconstyle, labelstyle, balloonstyle)

            kml.AddStyleUrl(Style_Ziel)
        End If
    End Sub
#End Region

#End Region

    '-	Form hintergrund
    Private Sub InitBackColor()
        Dim myBackColor As Color
        myBackColor = ProfessionalColors.ImageMarginGradientMiddle
        gbx_Inhaber.BackColor = myBackColor
        gbx_Doing.BackColor = myBackColor
        gbx_Auswahl.BackColor = myBackColor
    End Sub

    Private Sub frm_GoogleToernuebersicht_SystemColorsChanged(sender As Object, e As EventArgs) Handles MyBase.SystemColorsChanged
        Call InitBackColor()
    End Sub

    Private Sub Handle_TextClick(sender As Object, e As EventArgs) Handles edt_Toern.Click
        If sender Is Nothing Then
            Exit Sub
        End If
        ' Only the first click selects all the text. After that, FocusedObject holds the box, and
        ' later clicks place the caret normally.
        If sender.equals(FocusedObject) = False Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub
End Class
