' Handles the main form's weather tab, ribbon and menu events, and the conversion of console
' readings into a log entry. Selecting a weather item loads its stored text, image or link into a
' preview; saving writes the edited values back through db.DK_Weather.Insert and can delete the
' source file. GetConsoleValues reads the console's input fields, converts each value from the
' display unit chosen in the menus into the stored unit, and fills a DV_Log. Other handlers arm
' delayed snapshots, marshal upload-queue counts onto the UI thread, and run a database import
' that rebuilds the form once it finishes.
#Region "Imports"

Imports OBLEVIO.Common
Imports System.ComponentModel
Imports System.Deployment.Application
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.fbListBox
Imports System.Web
Imports System.Drawing.Imaging
Imports Mapi
Imports System.Runtime.InteropServices
Imports System.Management
Imports NMEA_Stuff
Imports Go_Pro
Imports Microsoft.Win32
Imports OBLEVIO.CircleComboBox

Imports TripConDataImport
Imports OBLEVIO.ColorComboBox
Imports OBLEVIO.TwitterApi
Imports OBLEVIO.ClassWaterKeel
Imports System.Web.UI
Imports TripCon.Classes
Imports TripconConsole
Imports System.Diagnostics.Eventing.Reader

#End Region

Partial Public Class frmMain
    Inherits Form

#Region "Weather"
    ''' <summary>
    ''' Shows only one of the three preview controls, chosen by the item's value type. When nothing
    ''' is selected, the info panel is disabled and all previews are hidden.
    ''' </summary>
    Private Sub lst_WEWeather_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WEWeather.SelectedIndexChanged
        If lst_WEWeather.SelectedItem IsNot Nothing Then
            pnl_WEWeatherInfo.Enabled = True
            Dim tmp As TImageItem = lst_WEWeather.SelectedItem
            Dim weather As DC_Weather = tmp.Item
            ' The checkbox for deleting the source file is offered only when the item came from a
            ' file that still exists on disk.
            If Not String.IsNullOrEmpty(weather.Filepath) Then
                Dim sourceFile As String = IO.Path.Combine(weather.Filepath, weather.Filename)
                chk_WEDeleteSource.Visible = IO.File.Exists(sourceFile)
            Else
                chk_WEDeleteSource.Visible = False
            End If
            Select Case weather.ValueType
                Case eWeatherValueType.isTextTransmission
                    'textvalue
                    edt_WEPreview.Visible = True
                    pic_WEPreview.Visible = False
                    web_WEPreview.Visible = False
                    ' Stored content is loaded lazily. FillBinaryData is called only when the text
                    ' or image has not been filled yet, so reselecting an item does not reload it.
                    If weather.ValueTxt = String.Empty Then
                        FillBinaryData(weather)
                    End If
                    edt_WEPreview.Text = weather.ValueTxt
                Case eWeatherValueType.isImageTransmission, eWeatherValueType.isGrpxTransmission
                    'picturevalue
                    edt_WEPreview.Visible = False
                    pic_WEPreview.Visible = True
                    web_WEPreview.Visible = False
                    If weather.ValueImage Is Nothing Then
                        FillBinaryData(weather)
                    End If
                    ' Shows weather.Image rather than ValueImage; the bytes were filled into
                    ' ValueImage above.
                    pic_WEPreview.Image = weather.Image
                Case eWeatherValueType.isLinkTransmission
                    'linkvalue
                    edt_WEPreview.Visible = False
                    pic_WEPreview.Visible = False
                    web_WEPreview.Visible = True
                    ' For a link item, ValueTxt holds the address, and the browser loads it on
                    ' every selection.
                    web_WEPreview.Navigate(weather.ValueTxt)
            End Select
            edt_WEComment.Text = weather.Comment
            ' Resets the capture date and time to now, but only while the date picker is enabled.
            SetWeatherCaptureTime()
        Else
            pnl_WEWeatherInfo.Enabled = False
            edt_WEPreview.Visible = False
            pic_WEPreview.Visible = False
            web_WEPreview.Visible = False
        End If
    End Sub
    Private Sub btn_WESave_Click(sender As Object, e As EventArgs) Handles btn_WESave.Click
        ' The licence check comes before the wait cursor, so a refused save never changes the
        ' cursor.
        If lic.AllowWeather = False Then
            DialogBox.Show(String.Format(TT.GetText(eLabelID.msg_featureNotAvaiable), vbCrLf), DlgStyle_Close, 0, 0)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            If lst_WEWeather.SelectedItem IsNot Nothing Then
                Dim tmpTImage As TImageItem = lst_WEWeather.SelectedItem
                Dim weather As DC_Weather = tmpTImage.Item
                'Wert setzen
                Select Case weather.ValueType
                    Case eWeatherValueType.isTextTransmission
                        weather.ValueTxt = edt_WEPreview.Text
                    Case eWeatherValueType.isImageTransmission, eWeatherValueType.isGrpxTransmission
                        ' Only file-based images are rebuilt from their stored bytes. The preview
                        ' is cleared first, so it never shows the old image while weather.Image is
                        ' replaced.
                        If weather.Filepath <> String.Empty Then
                            pic_WEPreview.Image = Nothing
                            weather.Image = m_Tools.GetImageFromStream(weather.ValueImage)
                            pic_WEPreview.Image = weather.Image
                        End If
                    Case eWeatherValueType.isLinkTransmission
                        ' For a link item, the picture is captured from the browser for the stored
                        ' address and kept as the item's image bytes.
                        weather.ValueImage = WeatherStuff.getImageFromWebBrowser(weather.ValueTxt)
                End Select

                ' IIf evaluates both branches. CreateDZ becomes now only for items without a file
                ' path; file-based items keep their own creation time.
                weather.CreateDZ = IIf(weather.Filepath = String.Empty, Now, weather.CreateDZ)
                ' Takes the date from the date picker and the time from the time picker, with
                ' milliseconds at zero. For example, a date of the 2nd and a time of 14:05:30 give
                ' the 2nd at 14:05:30.000.
                weather.ReportDZ = New Date(dtp_WEDate.Value.Year, dtp_WEDate.Value.Month, dtp_WEDate.Value.Day, dtp_WETime.Value.Hour, dtp_WETime.Value.Minute, dtp_WETime.Value.Second, 0)
                weather.Comment = edt_WEComment.Text
                ' A positive result means the row was stored, and -2 means the item is already in
                ' the database. No message is shown for any other value.
                Dim result As Int32 = db.DK_Weather.Insert(weather)

                If result > 0 Then
                    ' The source is deleted only after a successful insert. The list item is
                    ' removed only after File.Delete returns, so a failed delete leaves the item
                    ' in the list and shows the path in the error dialog.
                    If chk_WEDeleteSource.Checked Then
                        Dim WeatherPath As String = weather.Filepath
                        Try
                            If weather.Filepath <> String.Empty Then
                                IO.File.Delete(IO.Path.Combine(WeatherPath, weather.Filename))
                                lst_WEWeather.Items.Remove(lst_WEWeather.SelectedItem)
                            End If
                        Catch ex As Exception
                            DialogBox.Show(String.Format(TT.GetText(eLabelID.msg_errorWhileDeleting) & vbNewLine & ex.Message, IO.Path.Combine(WeatherPath, weather.Filename)), DlgStyle_Error, 0, 0)
                        End Try
                    End If
                ElseIf result = -2 Then
                    DialogBox.Show(TT.GetText(eLabelID.msg_weatherInfoAlreadyExists), DlgStyle_Close, 0, 0)
                End If
            End If
        Finally
            ' Restores the cursor even if the insert or a conversion throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#End Region

#Region "Ribbonbar"
    Private Sub btn_WERefresh_Click(sender As Object, e As EventArgs) Handles btn_WERefresh.Click
        WeatherStuff.RefreshWeather()
    End Sub

    ''' <summary>
    ''' Only changes the pickers while the date picker is enabled. Otherwise the time the user
    ''' entered is kept when the selection changes.
    ''' </summary>
    Private Sub SetWeatherCaptureTime()
        If dtp_WEDate.Enabled Then
            dtp_WEDate.Value = Now
            dtp_WETime.Value = Now
        End If
    End Sub


#End Region

#Region "Events"


    Private Sub it_Lizenzverwaltung_Click(sender As Object, e As EventArgs) Handles it_Lizenzverwaltung.Click
        ShowLizenzverwaltung(Nothing)
    End Sub

    ''' <summary>
    ''' Opens the licence dialog modally over this form and disposes it afterwards. The menu passes
    ''' Nothing; the database import passes the serial numbers it found.
    ''' </summary>
    Private Sub ShowLizenzverwaltung(serialnumbers As List(Of GD.TTclElement))
        Dim frmLic = New frm_Lizenzverwaltung(serialnumbers)
        frmLic.StartPosition = FormStartPosition.CenterParent
        frmLic.ShowDialog(Me)
        DisposeObject(frmLic)

    End Sub
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' The splitter position is saved only while AllowSaveSplitterPositionAndColumnWidth is
        ' set.
        If AllowSaveSplitterPositionAndColumnWidth Then
            AnalysisStuff.SaveSplitterDistance(SplitContainer1.SplitterDistance)
        End If
    End Sub


    Private Sub chk_ShowUploadedEntries_CheckedChanged(sender As Object, e As EventArgs)
        RefreshLogEntries()
    End Sub

    ''' <summary>
    ''' Arms an immediate snapshot by setting the due time to now. The live picture's context menu
    ''' is removed while a snapshot is pending; btn_ScrapPic_Click puts it back.
    ''' </summary>
    Private Sub btn_CapturePic_ButtonClick(Sender As Object, E As EventArgs)
        clive.gbx_Picture.ContextMenuStrip = Nothing
        _SnapshotInTime = Now
    End Sub

    ''' <summary>
    ''' Arms a snapshot 30 seconds from now and sets the flag that plays multimedia before it is
    ''' taken. The menu is removed as in the immediate case.
    ''' </summary>
    Private Sub it_WaitThirtySecondsBeforeCreateSnapshot_Click(sender As Object, e As EventArgs) Handles it_WaitThirtySecondsBeforeCreateSnapshot.Click
        clive.gbx_Picture.ContextMenuStrip = Nothing
        _SnapshotSeconds = 30
        _SnapshotInTime = Now.AddSeconds(_SnapshotSeconds)
        _PlayMultimediaBeforeCreateSnapshot = True
    End Sub

    ''' <summary>
    ''' Same as the 30-second item, but with a 60-second delay.
    ''' </summary>
    Private Sub it_WaitSixtySecondsBeforeCreateSnapshot_Click(sender As Object, e As EventArgs) Handles it_WaitSixtySecondsBeforeCreateSnapshot.Click
        clive.gbx_Picture.ContextMenuStrip = Nothing
        _SnapshotSeconds = 60
        _SnapshotInTime = Now.AddSeconds(_SnapshotSeconds)
        _PlayMultimediaBeforeCreateSnapshot = True
    End Sub

    ''' <summary>
    ''' Cancels every opening, so a menu attached to this handler never appears.
    ''' </summary>
    Private Sub ctx_Dummy_Opening(sender As Object, e As CancelEventArgs)
        e.Cancel = True
    End Sub


    ''' <summary>
    ''' Applies only to ships driven by motor. Each engine of the active trip is selected in
    ''' pMotorisierung with the default oil pressure and RPM.
    ''' </summary>
    Friend Sub EnableMotorForMotoryacht()
        'bugfix für motoryacht - mtorenwerte in übersicht aktualisieren
        If _ActiveTrip.Ship.TypeOfDrive = eAntriebsArt.Motor Then
            For Each Engine In _ActiveTrip.Ship.Engines
                pMotorisierung.SelectItem(Engine.Engine.ID, EngineDefaultOilPressure, EngineDefaultRPM)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Called from a thread that is not the UI thread, it re-invokes itself through a delegate.
    ''' Invoke blocks until the label has been updated on the UI thread.
    ''' </summary>
    Private Sub Handle_AutoUploadQueueCountChanged(ByVal entriesInQueue As Integer)
        If Me.InvokeRequired Then
            Dim cc As New AutoUploadQueueCountChanged_DelegateObject(AddressOf Handle_AutoUploadQueueCountChanged)
            Invoke(cc, entriesInQueue)
        Else
            'Label OK 
            lbl_TCWebUploadQueue.Text = String.Format(TT.GetText(eLabelID.AL_EntriesInAutouploadQueue), entriesInQueue)

        End If
    End Sub

    Private Sub btn_TCWebWaitingQueue_Click(sender As Object, e As EventArgs) Handles btn_TCWebWaitingQueue.Click
        OpenWaitingQueue()
    End Sub

    ''' <summary>
    ''' Shows frmWaitingQueue without a modal loop, so the main form stays usable while it is open.
    ''' </summary>
    Private Sub OpenWaitingQueue()

        frmWaitingQueue.StartPosition = FormStartPosition.CenterParent
        frmWaitingQueue.Show()
    End Sub

    Public Sub RefreshCountUploadQueue()
        ' Uses the same self-invoking pattern as Handle_AutoUploadQueueCountChanged, but reads
        ' th_AutoUpload.Count on the UI thread instead of taking a count.
        If Me.InvokeRequired Then
            Dim cc As New CountChanged_DelegateObject(AddressOf RefreshCountUploadQueue)
            Invoke(cc)
        Else
            lbl_TCWebUploadQueue.Text = String.Format(TT.GetText(eLabelID.AL_EntriesInAutouploadQueue), th_AutoUpload.Count)
        End If
    End Sub

    Private Sub EventAudioDeviceChanged(sender As Object, e As EventArgs)
        ' Ignores device changes until the form has finished initialising, so values set during
        ' setup are not remembered as the last microphone.
        If FormIsInit AndAlso clive.AudioDevice IsNot Nothing Then
            LastMicrophone = clive.AudioDevice.ToString
        End If
    End Sub

    Public Sub SaveButtonClick(sender As Object, e As EventArgs)
        WriteLogEntry()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Zero counts as north. If the menu item for the value's hemisphere is not checked yet,
    ''' SetLatitude is called with the value before it is formatted with that hemisphere's
    ''' indicator.
    ''' </summary>
    Private Function FormatILLatitude(value As Double) As String
        Dim Hemisphere As String = String.Empty

        If value < 0 Then	 'S
            Hemisphere = TT.GetText(eLabelID.CC_LatitudeSouthIndicator)
            If Not it_PosLat_S.Checked Then
                SetLatitude(value)
            End If
        Else	 'N
            Hemisphere = TT.GetText(eLabelID.CC_LatitudeNorthIndicator)
            If Not it_PosLat_N.Checked Then
                SetLatitude(value)
            End If
        End If
        Return FormatLatitude(value, Hemisphere)
    End Function

    ''' <summary>
    ''' Mirrors FormatILLatitude: zero counts as east, and a negative value uses the west indicator.
    ''' </summary>
    Private Function FormatILLongitude(value As Double) As String
        Dim Hemisphere As String = String.Empty
        If value < 0 Then	 'W
            Hemisphere = TT.GetText(eLabelID.CC_LongitudeWestIndicator)
            If Not it_PosLon_W.Checked Then
                SetLongitude(value)
            End If
        Else	 'E
            Hemisphere = TT.GetText(eLabelID.CC_LongitudeEastIndicator)
            If Not it_PosLon_E.Checked Then
                SetLongitude(value)
            End If
        End If
        Return FormatLongitude(value, Hemisphere)
    End Function

    Private Sub lst_LogEvent_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Not (IsNothing(clive.lst_Logevent.SelectedItem)) Then
            Dim ParamValue As DV_ParamValue = clive.lst_Logevent.SelectedItem
            ' A duty-change event turns the crew button into an editor (duty-changes label, "edit"
            ' image). Any other event shows the crew view ("show" image).
            If TT.IsDienstwechsel(ParamValue.LabelID) Then
                clive.LabelCrewButton = TT.GetText(eLabelID.CC_DutyChanges)
                clive.ImageKeyCrewButton = "edit"
            Else
                clive.LabelCrewButton = TT.GetText(eLabelID.CC_Crew)
                clive.ImageKeyCrewButton = "show"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Discards the captured picture and restores the state of the selected camera. With no camera
    ''' or an unknown camera type, the ship picture is shown instead. It also clears the snapshot
    ''' state and reattaches the live picture's context menu.
    ''' </summary>
    Private Sub btn_ScrapPic_Click(sender As Object, e As EventArgs)
        UnSetWithPicture()
        clive.btn_TrashPicture.Enabled = False
        clive.btn_CapturePicture.Focus()
        If SelectedCamera Is Nothing Then
            SetShipPicture()
        Else
            clive.gbx_Picture.Text = SelectedCamera.Comment
            Select Case SelectedCamera.Type
                Case eCameraType.isDocumentCamera
                    clive.btn_CapturePicture.Enabled = True  'Buttons für den Aufruf aktivieren
                    clive.PictureStyle = uc_Console.ePictureStyle.isDocumentCam
                Case eCameraType.istTripCamera
                    clive.btn_CapturePicture.Enabled = True  'Buttons für den Aufruf aktivieren
                    clive.PictureStyle = uc_Console.ePictureStyle.isTripCam
                Case eCameraType.istFishCam
                    clive.btn_CapturePicture.Enabled = True  'Buttons für den Aufruf aktivieren
                    clive.PictureStyle = uc_Console.ePictureStyle.isFishCam
                Case eCameraType.isUserSelectableCamera
                    clive.btn_CapturePicture.Enabled = True  'Buttons für den Aufruf aktivieren
                    clive.PictureStyle = uc_Console.ePictureStyle.isCustomPicture
                Case Else
                    SetShipPicture()
            End Select

        End If
        clive.LabelInfoPicture = String.Empty
        _ShowSnapShot = False
        clive.gbx_Picture.ContextMenuStrip = Me.mnu_LifeBild
    End Sub

    Private Sub btn_CrewInfo_Click(sender As Object, e As EventArgs)
        ShowCrewInfo(String.Empty, False)
    End Sub



    ''' <summary>
    ''' Fills log from the console's fields. Every empty field clears its part of the log instead of
    ''' leaving an old value. Values are converted into the stored units: nautical miles, knots,
    ''' metres, °C and hPa.
    ''' </summary>
    Private Sub GetConsoleValues(Console As uc_Console, ByRef log As DV_Log)
        'Strecke
        If Console.ILTriplog.Value IsNot Nothing Then
            Dim tmp As New DC_VTriplog
            tmp.Value = Console.ILTriplog.Value
            If UnitDistance = eLabelID.Kilometer Then
                ' Kilometres are converted with KmToNm, so a distance entered in km is stored in
                ' nautical miles.
                tmp.Value *= KmToNm
            End If
            ' And evaluates both sides. The value is marked auto-recorded only if the GPS position
            ' test passes and the licence allows GPS.
            tmp.AutoRecord = NMEAData.testPosition() And lic.AllowGPS
            log.TripLog = tmp
        Else
            log.TripLog = Nothing
        End If

        'Geschwindigkeit
        If Console.ILSpeed.Value IsNot Nothing Then
            Dim tmp As New DC_VSpeed
            tmp.Value = Console.ILSpeed.Value
            If UnitSpeed = eLabelID.AL_UnitKMH Then
                tmp.Value *= KmhToKn
            End If
            ' Selects the first menu item whose state is Checked. The speed goes to either ground
            ' speed or water speed; if neither item is checked, log is left unchanged.
            Select Case CheckState.Checked
                Case it_GroundSpeed.CheckState
                    tmp.AutoRecord = NMEAData.testGroundSpeed() And lic.AllowGPS
                    log.GroundSpeed = tmp
                Case it_WaterSpeed.CheckState
                    tmp.AutoRecord = NMEAData.testWaterSpeed() And lic.AllowNMEA
                    log.WaterSpeed = tmp
            End Select
        Else
            Select Case CheckState.Checked
                Case it_GroundSpeed.CheckState
                    log.GroundSpeed = Nothing
                Case it_WaterSpeed.CheckState
                    log.WaterSpeed = Nothing
            End Select
        End If

        'Position
        If Console.ILLatitude.Value IsNot Nothing And Console.ILLongitude.Value IsNot Nothing Then
            Dim PosnewLog As New DC_VPosition
            PosnewLog.AutoRecord = NMEAData.testPosition() And lic.AllowGPS
            ' Signs follow the hemisphere menu: north and east stay positive, anything else is
            ' negated. For example, 54.3 with north unchecked is stored as -54.3.
            If it_PosLat_N.Checked Then	 'nord = +, süd = -
                PosnewLog.Latitude = Console.ILLatitude.Value
            Else
                PosnewLog.Latitude = (Console.ILLatitude.Value * -1)
            End If
            If it_PosLon_E.Checked Then	 'Ost = +, West = -
                PosnewLog.Longitude = Console.ILLongitude.Value
            Else
                PosnewLog.Longitude = (Console.ILLongitude.Value * -1)
            End If
            log.Position = PosnewLog
        Else
            log.Position = Nothing
        End If


        'Seegang
        If Console.ILSeegang.Value IsNot Nothing Then
            Dim tmp As New DC_VSea
            tmp.Value = Console.ILSeegang.Value
            ' Sea state is always entered by hand, so it is never marked as auto-recorded.
            tmp.AutoRecord = False
            log.Sea = tmp
        Else
            log.Sea = Nothing
        End If


        'Wassertiefe unter der Oberfläche
        If Console.ILWassertiefe.Value IsNot Nothing Then
            Dim tmpValue = Console.ILWassertiefe.Value

            ' The reading is shifted to the chosen reference. Draught or transducer depth is held
            ' in metres, so it is scaled into the display unit first, and the sum is stored in
            ' metres. For example, 10 ft read at the keel with 1.5 m draught stores
            ' (10 + 1.5 * MToFt) * FtToM. With no reference checked, the reading is only turned into metres.
            Select Case True
                Case it_WTKeel.Checked
                    Select Case UnitWaterDepth
                        Case eLabelID.AL_UnitFath
                            tmpValue += CalcWaterDepth.Tiefgang * MToFaden
                        Case eLabelID.AL_UnitFeet
                            tmpValue += CalcWaterDepth.Tiefgang * MToFt
                        Case eLabelID.AL_UnitMtr
                            tmpValue += CalcWaterDepth.Tiefgang
                    End Select
                Case it_WTTransducer.Checked
                    Select Case UnitWaterDepth
                        Case eLabelID.AL_UnitFath
                            tmpValue += CalcWaterDepth.EinbautiefeSensor * MToFaden
                        Case eLabelID.AL_UnitFeet
                            tmpValue += CalcWaterDepth.EinbautiefeSensor * MToFt
                        Case eLabelID.AL_UnitMtr
                            tmpValue += CalcWaterDepth.EinbautiefeSensor
                    End Select
            End Select
            ' Metres need no conversion, so only fathoms and feet are scaled back.
            Select Case UnitWaterDepth
                Case eLabelID.AL_UnitFath
                    tmpValue *= FadenToM
                Case eLabelID.AL_UnitFeet
                    tmpValue *= FtToM
            End Select


            Dim tmp As New DC_VWaterDepth
            tmp.Value = tmpValue
            tmp.AutoRecord = NMEAData.testWassertiefe() And lic.AllowNMEA
            log.DepthBelowSurface = tmp
        Else
            log.DepthBelowSurface = Nothing
        End If

        'Wassertemperatur
        If Console.ILWassertemperatur.Value IsNot Nothing Then
            Dim tmp As New DC_VTemperature
            tmp.Value = Console.ILWassertemperatur.Value
            'geänderter wert in grad fahrenheit (?)
            If UnitTemperatur = eLabelID.AL_UnitFahrenheit Then
                ' Assumes the entered value is in °F whenever Fahrenheit is the display unit, and
                ' converts it to Celsius.
                tmp.Value = FahrenheitToCelsius(tmp.Value)
            End If
            tmp.AutoRecord = NMEAData.testWaterTemp() And lic.AllowNMEA
            log.WaterTemp = tmp
        Else
            log.WaterTemp = Nothing
        End If

        'Luftdruck
        If Console.ILLuftdruck.Value IsNot Nothing Then
            Dim tmp As New DC_VAirPressure
            tmp.Value = Console.ILLuftdruck.Value
            If UnitBaroPressure = eLabelID.AL_UnitLuftdruck_Torr Then
                ' Torr is converted to hPa. Other pressure units are stored as they were entered.
                tmp.Value *= TorrTohPa
            End If
            tmp.AutoRecord = NMEAData.testLuftdruck() And lic.AllowNMEA
            log.AirPressure = tmp
        Else
            log.AirPressure = Nothing
        End If

        'Lufttemperatur
        If Console.ILLufttemperatur.Value IsNot Nothing Then
            Dim tmp As New DC_VTemperature
            tmp.Value = Console.ILLufttemperatur.Value
            'geänderter wert in grad fahrenheit (?)
            If UnitTemperatur = eLabelID.AL_UnitFahrenheit Then
                tmp.Value = FahrenheitToCelsius(tmp.Value)
            End If
            tmp.AutoRecord = NMEAData.testLuftTemp() And lic.AllowNMEA
            log.AirTemp = tmp
        Else
            log.AirTemp = Nothing
        End If
        Dim angle As Integer?
        'Kurs
        angle = Console.fbKompassCourse.Angle
        If angle IsNot Nothing Then
            Dim tmp As New DC_VCourse

            tmp.Value = Console.fbKompassCourse.Angle
            Select Case CheckState.Checked
                Case it_MissKurs.CheckState
                    log.MagneticCourse = tmp
                Case it_RechtKurs.CheckState
                    tmp.AutoRecord = NMEAData.testGroundCourse() And lic.AllowGPS

                    log.GroundCourse = tmp
            End Select
        Else
            Select Case CheckState.Checked
                Case it_MissKurs.CheckState
                    log.MagneticCourse = Nothing
                Case it_RechtKurs.CheckState
                    log.GroundCourse = Nothing
            End Select
        End If

        'Wind
        If Console.ILWindspeed.Value IsNot Nothing Then
            Dim tmp As New DC_VWind
            tmp.Speed = Console.ILWindspeed.Value
            angle = Console.fbKompassWind.Angle
            If angle IsNot Nothing Then
                ' The wind direction is optional; the speed is stored even when the wind compass
                ' has no angle.
                tmp.Direction = Console.fbKompassWind.Angle
            End If
            'geänderter wert in knoten oder bft? - >> immer ein txt in bft, ansonsten Bft in kn umrechnen
            Select Case UnitWindspeed
                Case eLabelID.AL_UnitBft
                    ' CInt rounds the Beaufort value before BftTokn converts it to knots. For
                    ' example, 4.6 becomes force 5, and an exact .5 rounds to the even number.
                    tmp.Speed = BftTokn(CInt(tmp.Speed))
                Case eLabelID.AL_UnitWindKMH
                    tmp.Speed *= KmhToKn
                Case eLabelID.AL_UnitMS
                    tmp.Speed *= MsToKn
            End Select
            ' The first checked wind item wins. Apparent wind is never auto-recorded; true wind
            ' depends on the NMEA wind test and the licence.
            Select Case True
                Case it_WindSchein.Checked
                    tmp.AutoRecord = False
                    log.ApparentWind = tmp
                Case it_WindWahr.Checked
                    tmp.AutoRecord = NMEAData.testWind() And lic.AllowNMEA

                    log.TrueWind = tmp
            End Select
        Else
            Select Case CheckState.Checked
                Case it_WindWahr.CheckState
                    log.TrueWind = Nothing
                Case it_WindSchein.CheckState
                    log.ApparentWind = Nothing
            End Select
        End If

    End Sub

    Private Sub Handle_EnableOnScreenKeyboardChanged(e As System.EventArgs)
        uc_Console.OnScreenKeyboardIsEnabled = EnableOnScreenKeyboard
    End Sub
    ''' <summary>
    ''' Writes directly to oLogEntry while the course compass changes. Unlike GetConsoleValues, any
    ''' state other than magnetic checked counts as ground course.
    ''' </summary>
    Private Sub HandleCourseChanged(sender As Object, e As EventArgs)
        Dim angle As Integer? = CType(sender, OBLEVIO.fbKompass).Angle
        If angle IsNot Nothing Then
            Dim tmp As New DC_VCourse
            tmp.Value = angle
            If it_MissKurs.Checked Then
                oLogEntry.MagneticCourse = tmp
            Else
                oLogEntry.GroundCourse = tmp
            End If
        Else
            If it_MissKurs.Checked Then
                oLogEntry.MagneticCourse = Nothing
            Else
                oLogEntry.GroundCourse = Nothing
            End If
        End If


    End Sub

    ''' <summary>
    ''' Clears both list views, the trip groups and the AddedTrips set together, so they stay in
    ''' step.
    ''' </summary>
    Friend Sub ClearFoundTrips()
        lv_FoundTrips.Items.Clear()
        lv_FoundTrips.Groups.Clear()
        AddedTrips.Clear()
        lv_Logentries.Items.Clear()
    End Sub

#End Region

    Private Sub lnk_opgInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnk_opgInfo.LinkClicked
        System.Diagnostics.Process.Start("https://www.openportguide.org/wiki_/Main_Page")
    End Sub

    ''' <summary>
    ''' Entering any of these six edit fields opens the on-screen keyboard.
    ''' </summary>
    Private Sub KeyboardInputControl_Enter(sender As Object, e As EventArgs) Handles edt_ALWaterSpeed.Enter, edt_ALGroundSpeed.Enter, edt_ALChangeCourse.Enter, edt_ALWassertiefe.Enter, edt_WEComment.Enter, edt_WEPreview.Enter
        TripconConsole.uc_Console.OpenVirtualKeyboard()
    End Sub

    Private Sub btn_DBImport_Click(sender As Object, e As EventArgs) Handles btn_DBImport.Click
        ' The import runs only if an import folder could be prepared.
        If DBImportFromXML.initImportFolder() Then
            PrepareDatabaseImport()
        End If
    End Sub

    Friend Sub PrepareDatabaseImport()
        ' The form is shrunk first; the Finally block always restores full size, even after an
        ' error.
        SetSmallSize()

        ' Automatic logging is switched off before PrepareToClose, so nothing is written while the
        ' database is replaced.
        chk_AutoLog.CheckState = CheckState.Unchecked
        Dim formRenewed As Boolean = False
        Try
            PrepareToClose()
            SetSingleProgress(-1, TT.GetText(eLabelID.msg_bgwThread_ImportData))
            DBImportFromXML.importDataAsync() 'asynchon starten, immer trigern
            ' Waits for the background import without freezing the window, pumping messages every
            ' 10 ms until a result exists.
            While DBImportFromXML.getBgwResult Is Nothing
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
            End While
            Dim filename As String = DBImportFromXML.getDatabaseFilename
            If Not String.IsNullOrEmpty(filename) Then
                ' After a successful restore, the form is rebuilt at once and formRenewed is set.
                ' This keeps the Finally block from initialising it a second time.
                If db.RestoreDatabase(filename) Then
                    DBImportFromXML.CopyTcr()
                    OpenLogFiles(True)
                    InitForm("PrepareDatabaseImport", True)
                    formRenewed = True
                    MemorizeLastManualBackup()
                End If
                ' Licence serial numbers from the import are offered whenever a database file name
                ' was returned, even if the restore itself failed.
                Dim lic = DBImportFromXML.GetLicinf()
                If lic.Count > 0 Then
                    ShowLizenzverwaltung(lic)
                End If
            End If


        Catch ex As Exception

            m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.[Error], 0)
            DialogBox.Show(ex.Message, DlgStyle_Error, 0, 0)

        Finally
            ' If the restore failed, returned no file or threw, the log files and the form are
            ' still reinitialised here.
            If Not formRenewed Then
                OpenLogFiles(True)
                InitForm("PrepareDatabaseImport", True)
            End If
            SetFullSize(True)

        End Try

    End Sub


    Private Sub it_SearchForUpdates_Click(sender As Object, e As EventArgs) Handles it_SearchForUpdates.Click
        StartUpdater(Nothing)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If SelectedMFD IsNot Nothing Then
            ' Sends 200 setting requests with indices 1 to 200 to the selected display. Each
            ' response is shown in the title bar, with a 100 ms pause after each request, so the
            ' UI thread is blocked for at least 20 seconds.
            For i = 1 To 200
                Me.Text = SelectedMFD.jsonSendString("{""SettingInfoReq"":[" & i.ToString & "]}").ToString
                Threading.Thread.Sleep(100)
            Next
        End If
        MessageBox.Show("fertig")
    End Sub

    Private Sub it_ViewEditTrip_Click(sender As Object, e As EventArgs) Handles it_ViewEditTrip.Click
        ' Prefers the focused item and falls back to the first selected one. The item's Tag must
        ' be a DV_TripDetails, whose ID loads the full trip.
        Dim item = lv_FoundTrips.FocusedItem
        If item Is Nothing AndAlso lv_FoundTrips.SelectedItems.Count > 0 Then
            item = lv_FoundTrips.SelectedItems.Item(0)
        End If
        If item IsNot Nothing Then
            Dim Trip As DV_Trip = db.DK_Trips.GetTrip(CType(item.Tag, DV_TripDetails).ID)
            ViewTrip(Trip)
        End If
    End Sub

    ''' <summary>
    ''' Makes the three panels act as an accordion: whichever panel starts expanding, the other two
    ''' are collapsed.
    ''' </summary>
    Private Sub expnl_TCBasic_Expanding(sender As Object, e As EventArgs) Handles expnl_TCBasic.Expanding, expnl_TCGPS.Expanding, expnl_TCNMEA.Expanding
        'Leider funktioniert das nur in VB.net von Hand
        If Not sender.Equals(Me.expnl_TCBasic) Then
            Me.expnl_TCBasic.Collapse()
        End If
        If Not sender.Equals(Me.expnl_TCGPS) Then
            Me.expnl_TCGPS.Collapse()
        End If
        If Not sender.Equals(Me.expnl_TCNMEA) Then
            Me.expnl_TCNMEA.Collapse()
        End If
    End Sub

    Private Sub btn_ConfigLivereport_Click(sender As Object, e As EventArgs) Handles btn_ConfigLivereport.Click
        ' The Using block disposes the configuration form when the modal dialog closes.
        Using hf As New frm_LiveReportConfig
            hf.ShowDialog()

        End Using
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components created by the designer are disposed only on an explicit dispose, not from
        ' the finaliser path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
