' Fills the three weather pick lists (clouds, precipitation and visibility) from active parameter
' values, restores an open trip from the config table, reads the settings file into m_Tools fields
' and directories, and sets up upload and weather options. Closing runs in stages. FormClosing
' asks the user, may end the open trip or store its max speed, then sets GoExit and calls
' Application.Exit. FormClosed stops the worker threads, stores player window values, optionally
' makes a backup, closes the database and log, and kills the process. PrepareToClose is a separate
' teardown of streams, MFD connections and view objects, and ends with a commit.
Imports TripCon.m_translation
Imports OBLEVIO.DBConnector.def
Imports TripCon.RTSP
Imports OBLEVIO.RtspMediaControl
Imports OBLEVIO.VideoCaptureLib
Imports GoPro
Imports OBLEVIO.NMEA0183
Imports TripCon.m_Tools
Imports WMPLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the clouds list on clive and tries to keep the user's earlier choice. The selection
    ''' is read before the list property is replaced so it can be matched against the new entries.
    ''' If no new entry equals it, the placeholder at index 0 becomes the selection. The Count check
    ''' always passes, because the placeholder has just been inserted.
    ''' </summary>
    Friend Sub InitBewoelkung(ByVal sender As Object)
        Dim PName As String = String.Format("{0}.InitBewoelkung", Name)
        Dim DName As String = String.Format("{0} --> {1}.InitBewoelkung", If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)

        m_Tools.StartSubFunction(DName)

        Dim AkkuPrecipitation As Object = clive.lst_Clouds.SelectedItem
        Dim lstAkkuPrecipitation As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.istaktiv, TParameter.Bewoelkung)

        Dim dv_Clouds As New DV_ParamValue
        With dv_Clouds
            .Label = TT.GetText(eLabelID.bitteauswaehlen)
        End With
        ' The placeholder carries only the translated "please select" label and no other values.
        ' Its position at index 0 makes it the fallback selection.
        lstAkkuPrecipitation.Insert(0, dv_Clouds)

        clive.lstClouds = lstAkkuPrecipitation

        If lstAkkuPrecipitation.Count > 0 Then
            Dim dv_Clouds1 As Object = Nothing
            For Each dv_Item As DV_ParamValue In lstAkkuPrecipitation
                ' The first entry visited (the placeholder) is kept as the default. On a match,
                ' the old selected object itself is assigned, not the new list entry. Example: if
                ' the old selection equals the third entry, the loop stops there and Clouds gets
                ' that old object. If nothing was selected or nothing matches, Clouds gets the
                ' placeholder.
                If dv_Clouds1 Is Nothing Then dv_Clouds1 = dv_Item
                If dv_Item.Equals(AkkuPrecipitation) Then
                    dv_Clouds1 = AkkuPrecipitation
                    Exit For
                End If
            Next
            clive.Clouds = dv_Clouds1
        End If

        m_Tools.StopDauerSubFunction(DName)
    End Sub

    ''' <summary>
    ''' Works the same way as the clouds list, but uses the precipitation parameter values and
    ''' clive's precipitation list and property.
    ''' </summary>
    Friend Sub InitNiederschlag(ByVal sender As Object)
        Dim PName As String = String.Format("{0}.InitNiederschlag", Name)
        Dim DName As String = String.Format("{0} --> {1}.InitNiederschlag", If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)

        m_Tools.StartSubFunction(DName)

        Dim AkkuPrecipitation As Object = clive.lst_Precipitation.SelectedItem
        Dim lstAkkuPrecipitation As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.istaktiv, TParameter.Niederschlag)

        Dim dv_Precipitation As New DV_ParamValue
        With dv_Precipitation
            .Label = TT.GetText(eLabelID.bitteauswaehlen)
        End With
        lstAkkuPrecipitation.Insert(0, dv_Precipitation)

        clive.lstPrecipitation = lstAkkuPrecipitation

        If lstAkkuPrecipitation.Count > 0 Then
            Dim dv_Precipitation1 As Object = Nothing
            For Each dv_Item As DV_ParamValue In lstAkkuPrecipitation
                If dv_Precipitation1 Is Nothing Then dv_Precipitation1 = dv_Item
                If dv_Item.Equals(AkkuPrecipitation) Then
                    dv_Precipitation1 = AkkuPrecipitation
                    Exit For
                End If
            Next
            clive.Precipitation = dv_Precipitation1
        End If

        m_Tools.StopDauerSubFunction(DName)
    End Sub

    ''' <summary>
    ''' Works the same way as the clouds list, but uses the visibility parameter values and clive's
    ''' sight list and property.
    ''' </summary>
    Friend Sub InitSicht(ByVal sender As Object)
        Dim PName As String = String.Format("{0}.InitSicht", Name)
        Dim DName As String = String.Format("{0} --> {1}.InitSicht", If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)

        m_Tools.StartSubFunction(DName)

        Dim AkkuPrecipitation As Object = clive.lst_Sight.SelectedItem
        Dim lstAkkuPrecipitation As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.istaktiv, TParameter.Sicht)

        Dim dv_Sight As New DV_ParamValue
        With dv_Sight
            .Label = TT.GetText(eLabelID.bitteauswaehlen)
        End With
        lstAkkuPrecipitation.Insert(0, dv_Sight)

        clive.lstSight = lstAkkuPrecipitation

        If lstAkkuPrecipitation.Count > 0 Then
            Dim dv_Sight1 As Object = Nothing
            For Each dv_Item As DV_ParamValue In lstAkkuPrecipitation
                If dv_Sight1 Is Nothing Then dv_Sight1 = dv_Item
                If dv_Item.Equals(AkkuPrecipitation) Then
                    dv_Sight1 = AkkuPrecipitation
                    Exit For
                End If
            Next
            clive.Sight = dv_Sight1
        End If

        m_Tools.StopDauerSubFunction(DName)
    End Sub

    Friend Function GetOpenTripID() As Integer
        Return db.DK_Config.GetConfig(TConfig.OpenTrip).I
    End Function

    ''' <summary>
    ''' Reads the floating field F of the same OpenTrip record, not a separate key. CInt rounds to
    ''' the nearest integer, with halves going to even, so F = 7.0 gives 7.
    ''' </summary>
    Friend Function GetLastTripID() As Integer
        Return CInt(db.DK_Config.GetConfig(TConfig.OpenTrip).F)
    End Function

    Private Sub InitOpenTrip(ByVal sender As Object)
        Dim PName As String = String.Format("{0}.InitOpenTrip", Name)
        Dim DName As String = String.Format("{0} --> {1}.InitOpenTrip", If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)

        m_Tools.StartSubFunction(DName)

        With db.DK_Config.GetConfig(TConfig.OpenTrip)
            If .I > 0 Then
                _ActiveTrip = db.DK_Trips.GetTrip(.I)
                MaxSpeed = db.DK_MaxSpeed.GetMaxSpeed(_ActiveTrip.ID)
                LastPosition = Nothing
                SetTripState(True)
            Else
                SetTripState(False)
            End If
        End With

        m_Tools.StopDauerSubFunction(DName)
    End Sub

    ''' <summary>
    ''' Applies one menu-margin color from ProfessionalColors to the tabs, group boxes and clive.
    ''' The console view gets SystemColors.GradientInactiveCaption instead. Both values are read
    ''' fresh on each call, which is why OnSystemColorsChanged calls this method again.
    ''' </summary>
    Private Sub InitBackColor()
        Dim KnownColor As Drawing.Color = ProfessionalColors.ImageMarginGradientMiddle

        tab_Configuration.BackColor = KnownColor
        tab_Autolog.BackColor = KnownColor
        tab_Auswertung.BackColor = KnownColor
        tab_Weather.BackColor = KnownColor
        tab_Console.BackColor = KnownColor
        tab_Eintragungen.BackColor = KnownColor
        clive.BackColor = KnownColor
        ViewConsole.BackColor = KnownColor
        clive.ColorLive = KnownColor
        gbx_ConfigData.BackColor = KnownColor
        gbx_Configuration.BackColor = KnownColor
        gbx_Information.BackColor = KnownColor

        KnownColor = System.Drawing.SystemColors.GradientInactiveCaption
        ViewConsole.ColorView = KnownColor
    End Sub

    ''' <summary>
    ''' Creates a value container on oLogEntry only for each measurement whose NMEAData test flag is
    ''' set. Containers for unset flags are left as they are, not cleared. GetNMEA(False) runs only
    ''' after the containers exist.
    ''' </summary>
    Private Sub InitNMEAContainer()
        With oLogEntry
            If NMEAData.testWassertiefe Then .DepthBelowSurface = New DC_VWaterDepth()

            If NMEAData.testGroundSpeed Then .GroundSpeed = New DC_VSpeed()
            If NMEAData.testWaterSpeed Then .WaterSpeed = New DC_VSpeed()

            If NMEAData.testGroundCourse Then .GroundCourse = New DC_VCourse()

            ' A single wind flag creates both the true and the apparent wind containers.
            If NMEAData.testWind Then
                .TrueWind = New DC_VWind()
                .ApparentWind = New DC_VWind()
            End If
            If NMEAData.testLuftdruck Then .AirPressure = New DC_VAirPressure()
            If NMEAData.testLuftTemp Then .AirTemp = New DC_VTemperature()

            If NMEAData.testWaterTemp Then .WaterTemp = New DC_VTemperature()

            If NMEAData.testPosition Then .TripLog = New DC_VTriplog()

        End With

        GetNMEA(False)
    End Sub

    Private Sub InitBerichte()
        Dim l As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.istaktiv, TParameter.Berichte)

        ' The list is cleared first, so repeated calls do not add duplicates. The first report is
        ' preselected only when at least one active entry exists; otherwise nothing is selected.
        lst_Reports.Items.Clear()

        If l.Count > 0 Then
            For i As Integer = 0 To l.Count - 1
                lst_Reports.Items.Add(l.Item(i))
            Next
            lst_Reports.SelectedIndex = 0
        End If
    End Sub

    Private Sub ReadConfigFile()
        Dim sValue As String

        ' Each setting follows the same pattern. sValue starts as the current value, so that value
        ' remains if GetConfig leaves sValue unchanged. The text is then parsed into the field and
        ' written back, so the key always exists afterwards. If the text is not a number,
        ' Integer.TryParse sets the field to 0 and 0 is written back.
        sValue = m_Tools.MaxSize_kb_FTP.ToString
        m_Tools.Config.GetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeFTP, sValue)
        Integer.TryParse(sValue, m_Tools.MaxSize_kb_FTP)
        m_Tools.Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeFTP, m_Tools.MaxSize_kb_FTP.ToString)

        sValue = m_Tools.MaxSize_kb_EMail.ToString
        m_Tools.Config.GetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeEMail, sValue)
        Integer.TryParse(sValue, m_Tools.MaxSize_kb_EMail)
        m_Tools.Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeEMail, m_Tools.MaxSize_kb_EMail.ToString)

        sValue = m_Tools.ResetNavilockGPSMouse.ToString
        m_Tools.Config.GetConfig(eSettingsSections.Common, eSettingsParameter.ResetNavilockGPSMouse, sValue)
        ' Boolean.TryParse sets the field to False when the text is neither "True" nor "False",
        ' and False is then stored.
        Boolean.TryParse(sValue, m_Tools.ResetNavilockGPSMouse)
        m_Tools.Config.SetConfig(eSettingsSections.Common, eSettingsParameter.ResetNavilockGPSMouse, m_Tools.ResetNavilockGPSMouse.ToString)

        ' The e-mail address is passed straight in and out as text, with no parsing.
        m_Tools.Config.GetConfig(eSettingsSections.Upload, eSettingsParameter.EMail, m_Tools.UploadEMail)
        m_Tools.Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.EMail, m_Tools.UploadEMail)

        ' Each directory starts from an empty string, so CheckDir keeps the current m_Tools path
        ' when nothing is configured. Setting keys and target fields are not always named alike.
        ' For example, DirExportAudio fills DirExportMultimedia, and DirWetterQuelle fills
        ' DirImportWeather.
        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirBackup, sValue)
        CheckDir(m_Tools.DirBackup, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirLogfiles, sValue)
        CheckDir(m_Tools.DirLogfiles, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirExportPicture, sValue)
        CheckDir(m_Tools.DirExportPicture, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirExportAudio, sValue)
        CheckDir(m_Tools.DirExportMultimedia, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirExportGoogleEarth, sValue)
        CheckDir(m_Tools.DirExportGoogleEarth, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirImportRemoteFoto, sValue)
        CheckDir(m_Tools.DirImportRemoteFoto, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirDiashow, sValue)
        CheckDir(m_Tools.DirExportDiashow, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirWetterQuelle, sValue)
        CheckDir(m_Tools.DirImportWeather, sValue)

        sValue = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Common, eSettingsParameter.UseInternalGPS, sValue)
        Boolean.TryParse(sValue, m_Tools.UseInternalGPS)
        m_Tools.Config.SetConfig(eSettingsSections.Common, eSettingsParameter.UseInternalGPS, m_Tools.UseInternalGPS.ToString)


        ' enableDTR is reset to empty before it is read. It is neither parsed nor written back,
        ' unlike the settings above.
        m_Tools.enableDTR = String.Empty
        m_Tools.Config.GetConfig(eSettingsSections.Common, eSettingsParameter.EnableDTR, m_Tools.enableDTR)

    End Sub
    ''' <summary>
    ''' Copies position, ground speed and course from the log entry only where they are present. Any
    ''' missing part stays at the ExifData default. The comment is always set, even when it is
    ''' empty.
    ''' </summary>
    Private Function getExifData(ByVal log As DV_Log, ByVal comment As String) As OBLEVIO.ExifData
        Dim ret As New OBLEVIO.ExifData

        With ret
            If (log.Position IsNot Nothing) Then
                .OwnLatitude = New Nullable(Of Double)(log.Position.Latitude)
                .OwnLongitude = New Nullable(Of Double)(log.Position.Longitude)
            End If

            If (log.GroundSpeed IsNot Nothing) Then .OwnSpeed = New Nullable(Of Double)(log.GroundSpeed.Value)

            If (log.GroundCourse IsNot Nothing) Then .OwnCourse = New Nullable(Of Double)(log.GroundCourse.Value)
        End With

        ret.Comment = comment
        Return ret
    End Function


    ''' <summary>
    ''' Runs in two steps. First, a non-empty NewDir replaces AktDir if it exists or can be created;
    ''' a failed create is ignored and AktDir keeps its old value. Second, a non-empty AktDir gets a
    ''' trailing backslash and is created if missing; if that fails, AktDir falls back to
    ''' Application.StartupPath. Example: AktDir "C:\Logs\" with an existing NewDir "D:\TC" becomes
    ''' "D:\TC\". If both are empty, AktDir stays empty.
    ''' </summary>
    Private Sub CheckDir(ByRef AktDir As String, ByVal NewDir As String)

        If NewDir <> String.Empty Then
            If IO.Directory.Exists(NewDir) Then
                AktDir = NewDir
            Else
                Try
                    IO.Directory.CreateDirectory(NewDir)
                    AktDir = NewDir
                Catch ex As Exception

                End Try
            End If
        End If

        If AktDir <> String.Empty Then
            If AktDir.EndsWith("\") = False Then AktDir &= "\"
            If IO.Directory.Exists(AktDir) = False Then
                Try
                    IO.Directory.CreateDirectory(AktDir)
                Catch ex As Exception
                    AktDir = Application.StartupPath
                End Try
            End If
        End If
    End Sub

    Private Sub InitTCWebUpload()

        LoadLiveReportCustomFTPSettings()

        LiveReportStuff.ReloadEMailRecipients()

        Dim dbConfig As DV_Config = db.DK_Config.GetConfig(TConfig.TCWebAutoUpload)
        If dbConfig.ID > 0 Then
            LiveReportStuff.SetTCWebAutoUploadWithoutSave(Not (dbConfig.I = 0))
            th_AutoUpload.PauseDuration = CType(dbConfig.F, Integer)
        End If

        dbConfig = db.DK_Config.GetConfig(TConfig.TCWebHighlightUploads)
        chk_TCWebHighlightUploads.Checked = (dbConfig.I > 0)
        LiveReportStuff.SetTCWebHighlightUploadsWithoutSave(dbConfig.I > 0)
        ' The handler is attached after Checked is assigned, so this initial assignment does not
        ' go through it. The "WithoutSave" setter mirrors the stored value without writing it
        ' again.
        AddHandler chk_TCWebHighlightUploads.CheckedChanged, AddressOf chk_TCWebHighlightUploads_CheckedChanged

    End Sub

    Private Sub InitWetter()
        ' Reads the weather source directory straight into the field, with no CheckDir step. So no
        ' trailing backslash is added and no folder is created here.
        m_Tools.Config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirWetterQuelle, m_Tools.DirImportWeather)

        chk_WEDeleteSource.Checked = (db.DK_Config.GetConfig(TConfig.WEDeleteSource).I > 0)

        ' FillWEWeather is called with Nothing and -1 as its arguments.
        FillWEWeather(Nothing, -1)
    End Sub
    ''' <summary>
    ''' Colors are reapplied before the base call, which still raises the SystemColorsChanged event
    ''' for other listeners.
    ''' </summary>
    Protected Overrides Sub OnSystemColorsChanged(ByVal e As EventArgs)
        InitBackColor()
        MyBase.OnSystemColorsChanged(e)
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' sw_Multimedia is stopped on every pass, including one that is later cancelled.
        If sw_Multimedia IsNot Nothing Then sw_Multimedia.Stop()

        ' Prompts appear only for a user-initiated close that is neither the second pass after
        ' Application.Exit nor a restore-triggered close. A result of 2 from the confirm dialog
        ' keeps the form open.
        If Not GoExit And Not _CloseByRestore And e.CloseReason = CloseReason.UserClosing Then
            If Classes.DialogBox.Show(TT.GetText(eLabelID.ReallyClose),
                                      DlgStyle_BeendenOrNot, 0, 0) = 2 Then
                e.Cancel = True
                Exit Sub
            End If

            Dim TripConfig As DV_Config = db.DK_Config.GetConfig(TConfig.OpenTrip)
            ' Shown only while the config marks a trip as open. The message includes the start and
            ' end location of _ActiveTrip. Both dialog icons come from the same bitmap resource,
            ' with fuchsia made transparent.
            If TripConfig.I > 0 Then
                Dim msg As String = String.Format(TT.GetText(eLabelID.TripIsOpen), _ActiveTrip.FromLocation, _ActiveTrip.ToLocation)
                Dim resAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

                Dim ignoreIconPic As Bitmap = GetImageFromStream(resAsm.GetManifestResourceStream(m_Tools.MainForm.GetType.Namespace & ".achtung.bmp"))
                Dim cancelIconPic As Bitmap = GetImageFromStream(resAsm.GetManifestResourceStream(m_Tools.MainForm.GetType.Namespace & ".achtung.bmp"))

                ignoreIconPic.MakeTransparent(Color.Fuchsia)
                cancelIconPic.MakeTransparent(Color.Fuchsia)

                Dim ImgList As New ImageList

                ImgList.Images.Add(GetImageFromStream(resAsm.GetManifestResourceStream(m_Tools.MainForm.GetType.Namespace & ".flag_To.bmp")))
                ImgList.Images.Add(GetImageFromStream(resAsm.GetManifestResourceStream(m_Tools.MainForm.GetType.Namespace & ".flag_TripOpen.bmp")))
                ImgList.TransparentColor = Color.Fuchsia

                Dim res As Integer = Classes.DialogBox.Show(Me, msg, "", New String() {TT.GetText(eLabelID.TripReopen), TT.GetText(eLabelID.CloseTrip)}, Classes.DialogBox.eButtonPosition.middle, ImgList, ignoreIconPic, cancelIconPic)

                ' Result 2 ends trips and re-reads the config after each EndTrip, looping until no
                ' trip is marked open. Result 1 keeps the trip open and stores the current max
                ' speed under its ID, so InitOpenTrip can load it again. Result 3 cancels the
                ' close. Any other result simply continues closing.
                If res = 2 Then
                    While TripConfig.I > 0
                        EndTrip(False)
                        TripConfig = db.DK_Config.GetConfig(TConfig.OpenTrip)
                    End While
                ElseIf res = 1 Then
                    If MaxSpeed.IsAvailable Then db.DK_MaxSpeed.Insert(MaxSpeed, TripConfig.I)
                ElseIf res = 3 Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' GoExit is set before Application.Exit, which raises FormClosing again. With GoExit true,
        ' that second pass skips both prompts and does not call Application.Exit once more (Mono's
        ' has no guard against that).
        If GoExit Then Exit Sub
        GoExit = True
        Application.Exit()
    End Sub

    Friend Sub PrepareToClose()
        ' FormIsInit is cleared before any teardown starts.
        FormIsInit = False
        RemoveHandler EnableOnScreenKeyboardChanged, AddressOf Handle_EnableOnScreenKeyboardChanged
        _EnableOnScreenKeyboard = Nothing
        DisposeContextMenus()

        ' Disconnects the RTSP stream and stops the GoPro live stream, and detaches the RTSP click
        ' and recording handlers. GoFree is then marked unused and disconnected.
        ax_RTSP.disconnect()
        GoProHero5.stopLiveStream()
        RemoveHandler clive.pnl_RtspStream.Click, AddressOf Handle_RTSPVideoClick
        RemoveHandler ax_RTSP.OnVideoRecordingCompleted, AddressOf Handle_RtspVideoRecordingCompleted
        RemoveHandler ax_RTSP.OnVideoRecordingTimerElapsed, AddressOf Handle_RtspVideoRecordingTimerElapsed

        _UsingGoFree = False
        LogInfo("Trenne GoFree", m_Tools.eLogInfoType.info, 0)
        ax_GoFree.disconnect()

        ' The MFD close handler is detached before Disconnect.
        If SelectedMFD IsNot Nothing Then
            RemoveHandler SelectedMFD.JsonConnectionClosed, AddressOf MainForm.Handle_JsonConnectionClosed
            SelectedMFD.Disconnect()
        End If

        ' Each disposed object is also set to Nothing, so a later check on these fields sees it as
        ' gone.
        m_main1.DisposeObject(MFDVideoForm)
        MFDVideoForm = Nothing

        tmr_GetNMEA.Stop()

        m_main1.DisposeObject(pViewBmpStream)
        pViewBmpStream = Nothing
        lbl_ProgressInfo.Text = TT.GetText(eLabelID.lbl_unconfigured)
        SetSmallSize()
        m_main1.DisposeObject(pBesegelung)
        pBesegelung = Nothing
        m_main1.DisposeObject(pMotorisierung)
        pMotorisierung = Nothing
        m_main1.DisposeObject(pViewBesegelung)
        pViewBesegelung = Nothing
        m_main1.DisposeObject(pViewMotorisierung)
        pViewMotorisierung = Nothing

        Webcam = Nothing

        ' The commit ends the method, after all devices and views have been released.
        db.Commit()
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The clipboard, upload-count and web-response handlers are detached before the threads
        ' behind them are stopped.
        RemoveHandler cb.DrawClipboard, AddressOf Handle_DrawClipboard
        RemoveHandler th_AutoUpload.CountChanged, AddressOf Handle_AutoUploadQueueCountChanged
        RemoveHandler AsyncWebResponse.DataRecorded, AddressOf Handle_DataRecorded

        LogInfo("Beende NMEA-Thread", m_Tools.eLogInfoType.info, 0)
        nmea.stopThread()

        ' Waits at most 100 × 50 ms = 5 seconds for the NMEA thread, then goes on whether or not
        ' it has finished. Each pass adds a dot to the progress label, and DoEvents lets the label
        ' repaint while the UI thread waits.
        For i As Integer = 1 To 100
            If nmea.hasFinished Then Exit For
            Threading.Thread.Sleep(50)
            lbl_ProgressInfo.Text &= "."
            Application.DoEvents()
        Next

        LogInfo("Beende WIB-Thread", m_Tools.eLogInfoType.info, 0)
        WeatherStuff.StopWIBThread()

        LogInfo("Beende Upload-Thread", m_Tools.eLogInfoType.info, 0)
        th_AutoUpload.ExitThread()

        SetSmallSize()

        m_main1.DisposeObject(JobInfo)
        JobInfo = Nothing

        Try
            ' The Media Player size and position are written only when a height above zero was
            ' recorded. Any registry error is logged and does not stop closing.
            If wmplayer_H > 0 Then
                SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Height", wmplayer_H)
                SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Width", wmplayer_W)
                SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "X", wmplayer_X)
                SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Y", wmplayer_Y)
            End If
        Catch ex As Exception
            LogInfo(ex.Message, m_Tools.eLogInfoType.error, 0)
        End Try

        ' No backup is made for a restore-triggered close. Otherwise a backup is made only when
        ' BackupOnClose has I = 1; any other value skips it.
        If Not _CloseByRestore Then
            If db.DK_Config.GetConfig(TConfig.BackupOnClose).I = 1 Then
                LogInfo("Erstelle Datenbank-Backup", m_Tools.eLogInfoType.info, 0)
                AutoBackup("Closed", True)
            End If
        End If

        LogInfo("Commit and close database connection", m_Tools.eLogInfoType.info, 0)
        db.CloseConnection()

        LogInfo("Close logfile and exit application", m_Tools.eLogInfoType.info, 0)
        m_main1.DisposeObject(ErrLog)
        ErrLog = Nothing

        ' Killing the process ends it at once, so nothing after this line runs and any thread
        ' still running stops with it.
        Process.GetCurrentProcess.Kill()
    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' In VB, And binds more tightly than Or. So only U needs Ctrl, and the previous-track,
        ' stop and next-track media keys trigger RaiseUserclick on their own. The Ctrl+S branch
        ' works the same way, with the play/pause and volume keys.
        If e.Control And e.KeyCode = Keys.U Or e.KeyCode = Keys.MediaPreviousTrack Or e.KeyCode = Keys.MediaStop Or e.KeyCode = Keys.MediaNextTrack Then
            RaiseUserclick()
        ElseIf e.Control And e.KeyCode = Keys.S Or e.KeyCode = Keys.MediaPlayPause Or e.KeyCode = Keys.VolumeDown Or e.KeyCode = Keys.VolumeMute Or e.KeyCode = Keys.VolumeUp Then
            ' A log entry is written only while a trip is open and SaveDeathTime is zero or less.
            ' Setting it to Ereignistotzeit makes further key presses do nothing while it stays
            ' above zero.
            If SaveDeathTime <= 0 Then
                If TripIsOpen Then
                    SaveDeathTime = Ereignistotzeit
                    WriteLogEntry()
                End If
            End If
        ElseIf e.KeyCode = Keys.Return Then

            ' Return moves focus from an autolog edit box to the checkbox of the next setting. The
            ' distance box wraps round to the ground speed checkbox.
            If edt_ALGroundSpeed.Focused Then
                chk_ALWaterSpeed.Focus()

            ElseIf edt_ALWaterSpeed.Focused Then
                chk_ALSpeedDelay.Focus()

            ElseIf edt_ALChangeCourse.Focused Then
                chk_ALWassertiefe.Focus()

            ElseIf edt_ALWassertiefe.Focused Then
                chk_ALDistanz.Focus()

            ElseIf edt_ALDistanz.Focused Then
                chk_ALGroundSpeed.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)

        ElseIf e.KeyCode = Keys.Delete Then

            ' Delete acts only on the list that has focus, found trips or log entries, and does
            ' nothing elsewhere.
            If lv_FoundTrips.Focused Then
                DeleteTrips()
            ElseIf lv_Logentries.Focused Then
                DeleteLogEntries()
            End If

        End If
    End Sub

    Private Sub InitLiteInfo()
        ' Runs only when the license lacks GPS or NMEA permission, or both. If NMEA is in use and
        ' a trip is open, the basic NMEA connection is marked as established and the current time
        ' is recorded.
        If Not (lic.AllowGPS And lic.AllowNMEA) Then
            If UsingNMEA And TripIsOpen = True Then
                TCBasis_NMEAConnected = True
                TCBasis_NMEAConnectionTime = Now
            End If
        End If
    End Sub

End Class
