' Sets the user-visible text of the main form's tabs, buttons, menu items, list columns, file
' dialog, list entries and the two console views from numeric text keys looked up through
' m_Translation.TT.GetText, and rebuilds the form's dialog style fields through the Get_DlgStyle_
' helpers. It also holds two device-change handlers, a routine that reopens the error log stream
' after reading the configuration, and a Paint handler that records the screen DPI until the form
' is initialised. TranslateGUI reads state owned by other parts of the form, such as
' MultimediaStyle and the th_AutoUpload queue count. Its output therefore reflects those values at
' the moment it is called.
Option Explicit On
#Region "Imports"
Imports System.Data.OleDb
Imports OBLEVIO.GoFreeLibrary
Imports WMPLib
Imports OBLEVIO.DBConnector
Imports System.IO
Imports System
Imports ftplib
Imports System.Text.RegularExpressions
Imports OBLEVIO.CommonDefinitions
Imports GoProLib.ClsCamera
Imports OBLEVIO.ExifData.def
Imports OBLEVIO.IPTextbox
Imports OBLEVIO.Common.CommonTools
Imports System.Text.RegularExpressions.Regex
Imports OBLEVIO.WEBClasses
Imports OBLEVIO.Common
Imports OBLEVIO.DeviceManagement

Imports OBLEVIO.fbGroupBox
Imports OBLEVIO.OfficeButton
Imports OBLEVIO.GrowLabel
Imports OBLEVIO.RtspMediaControl
Imports OBLEVIO.fbListBox
Imports OBLEVIO.VideoCaptureLib
Imports OBLEVIO.DeviceChangeNotify
Imports WindowsMediaFormats.WmfsdkLib
Imports WindowsMediaFormats.Mmedialib
Imports System.Net.Sockets
Imports OBLEVIO.OSMClasses

#End Region

#Region "mainForm"
Partial Public Class frmMain
    Inherits Form
    ''' <summary>
    ''' Every text is looked up again on each call, so calling this again after the active
    ''' translation changes re-labels the form. Items of the two autolog lists are cleared before
    ''' they are refilled, so repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub TranslateGUI()
        ' The comparison sign is passed as format argument {0}, so each of these translated texts
        ' must carry a {0} placeholder where the sign belongs. Only the water depth option gets ≤;
        ' the others get ≥.
        chk_ALGroundSpeed.Text = String.Format(m_Translation.TT.GetText(76008), "≥")
        chk_ALWaterSpeed.Text = String.Format(m_Translation.TT.GetText(76009), "≥")
        chk_ALChangeCourse.Text = String.Format(m_Translation.TT.GetText(76010), "≥")
        chk_ALWassertiefe.Text = String.Format(m_Translation.TT.GetText(76011), "≤")
        chk_ALSpeedDelay.Text = String.Format(m_Translation.TT.GetText(76012), "≥")
        ' chk_ALSpeedDelay.Text is assigned again further down from key 76258 without a sign, and
        ' that later value is the one left on the control.
        chk_ALDistanz.Text = String.Format(m_Translation.TT.GetText(492), "≥")

        ' Each dialog style field is rebuilt here from a helper that receives the form itself, so
        ' dialogs shown after this call use the styles created in this call.
        DlgStyle_Close = Get_DlgStyle_Close(Me)
        DlgStyle_Error = Get_DlgStyle_Error(Me)
        DlgStyle_UeberschreibenAbbrechen = Get_DlgStyle_UeberschreibenAbbrechen(Me)
        DlgStyle_WiederherstellenAbbrechen = Get_DlgStyle_WiederherstellenAbbrechen(Me)
        DlgStyle_DBErzeugenAbbrechen = Get_DlgStyle_DBErzeugenAbbrechen(Me)
        DlgStyle_DeleteOrNot = Get_DlgStyle_DelOrNot(Me)
        DlgStyle_ClearOrNot = Get_DlgStyle_ClearOrNot(Me)
        DlgStyle_BeendenOrNot = Get_DlgStyle_BeendenOrNot(Me)
        DlgStyle_StarttripAbbrechen = Get_DlgStyle_StarttripAbbrechen(Me)
        DlgStyle_QuickinfoAbbrechen = Get_DlgStyle_QuickinfoAbbrechen(Me)

        '' MFStaticInfos
        lbl_ProgressGesamt.Text = m_Translation.TT.GetText(76002)
        tab_Configuration.Text = m_Translation.TT.GetText(76150)
        btn_Close.Text = m_Translation.TT.GetText(76151)
        gbx_ConfigData.Text = m_Translation.TT.GetText(76152)
        btn_DBBackup.Text = m_Translation.TT.GetText(76153)
        btn_RestoreFromBackup.Text = m_Translation.TT.GetText(76154)
        ' Key 76155 is formatted with a line break as {0} and the ™ sign as {1}, so the translated
        ' text decides where the break and the sign appear.
        lbl_AutologInfo1.Text = String.Format(m_Translation.TT.GetText(76155), ControlChars.NewLine, "™")
        btn_ClearDatabase.Text = m_Translation.TT.GetText(76157)
        gbx_Information.Text = m_Translation.TT.GetText(76159)
        btn_DBCreateInitial.Text = m_Translation.TT.GetText(76160)
        btn_DBCreateStamm.Text = m_Translation.TT.GetText(76161)
        gbx_Configuration.Text = m_Translation.TT.GetText(76162)
        btn_EdtSchiffsdaten.Text = m_Translation.TT.GetText(76163)
        btn_EdtParamValue.Text = m_Translation.TT.GetText(76164)
        btn_EdtPersons.Text = m_Translation.TT.GetText(76165)
        btn_ConfigUnits.Text = m_Translation.TT.GetText(75111)
        it_QuickstartInfo.Text = m_Translation.TT.GetText(76167)
        it_Handbuch.Text = m_Translation.TT.GetText(76168)
        it_Lizenzverwaltung.Text = m_Translation.TT.GetText(76169)
        it_Info.Text = m_Translation.TT.GetText(76170)
        it_SearchForUpdates.Text = m_Translation.TT.GetText(76308)

        ' An OpenFileDialog filter is a description and a pattern separated by |. Only the
        ' description comes from the translation, and the pattern is fixed, so the restore dialog
        ' lists only .tcdb files.
        ofd_DBRestore.Filter = String.Format("{0}(*.tcdb)|*.tcdb", m_Translation.TT.GetText(76171))
        ofd_DBRestore.Title = m_Translation.TT.GetText(76172)
        it_AddTrip.Text = m_Translation.TT.GetText(76173)
        it_ExportPictures.Text = m_Translation.TT.GetText(76174)
        it_ExportMultimedia.Text = m_Translation.TT.GetText(76175)
        ' Key 10005 is shared with the log delete menu item and the view console's delete button,
        ' and key 76178 is shared with it_ViewLog. Changing either text changes every place that
        ' uses it.
        it_DeleteTrip.Text = m_Translation.TT.GetText(10005)
        it_ViewEditTrip.Text = m_Translation.TT.GetText(76178)
        it_AddLogAfter.Text = m_Translation.TT.GetText(76176)
        it_AddLogPrev.Text = m_Translation.TT.GetText(76177)
        it_ImportNMEA.Text = m_Translation.TT.GetText(76307)
        it_DefaultNMEA.Text = m_Translation.TT.GetText(76316)

        it_ViewLog.Text = m_Translation.TT.GetText(76178)
        it_DeleteLog.Text = m_Translation.TT.GetText(10005)
        TTip.ToolTipTitle = m_Translation.TT.GetText(76179)

        '' TabKonsole
        tab_Console.Text = m_Translation.TT.GetText(76180)
        ' clive and ViewConsole receive largely the same header keys. ViewConsole sets the course
        ' and wind captions through its compass controls' MainText instead of Label properties.
        clive.LabelHeaderCrew = m_Translation.TT.GetText(76181)
        clive.LabelCrewButton = m_Translation.TT.GetText(76182)
        clive.LabelNewEntryFrom = m_Translation.TT.GetText(76183)
        clive.LabelButtonWrite = m_Translation.TT.GetText(10007)
        clive.LabelHeaderSeegang = m_Translation.TT.GetText(76186)
        clive.LabelCourse = m_Translation.TT.GetText(76188)
        clive.LabelHeaderPicture = m_Translation.TT.GetText(76189)
        clive.LabelInfoPicture = m_Translation.TT.GetText(76190)
        clive.LabelButtonTrashPicture = m_Translation.TT.GetText(76191)
        clive.LabelButtonCaptutePicture = m_Translation.TT.GetText(76192)
        clive.LabelEtappe = m_Translation.TT.GetText(76193)
        clive.LabelTripButton = m_Translation.TT.GetText(76194)
        clive.LabelHeaderComment = m_Translation.TT.GetText(76195)
        clive.LabelHeaderWassertemperatur = m_Translation.TT.GetText(76196)
        clive.LabelHeaderWassertiefe = m_Translation.TT.GetText(76197)
        clive.LabelHeaderLastLogentry = m_Translation.TT.GetText(76198)
        clive.LabelHeaderWind = m_Translation.TT.GetText(76199)
        clive.LabelWind = m_Translation.TT.GetText(76200)
        clive.LabelHeaderLogevent = m_Translation.TT.GetText(76201)
        clive.LabelHeaderSight = m_Translation.TT.GetText(76202)
        clive.LabelHeaderPrecipitation = m_Translation.TT.GetText(76203)
        clive.LabelHeaderClouds = m_Translation.TT.GetText(76204)
        clive.LabelHeaderLufttemperatur = m_Translation.TT.GetText(76205)
        clive.LabelHeaderLuftdruck = m_Translation.TT.GetText(76206)
        clive.LabelHeaderAntrieb = m_Translation.TT.GetText(76207)
        clive.LabelHeaderPosition = m_Translation.TT.GetText(76209)
        clive.LabelLatitude = m_Translation.TT.GetText(76210)
        clive.LabelLongitude = m_Translation.TT.GetText(76211)
        clive.LabelHeaderTriplog = m_Translation.TT.GetText(76212)
        clive.LabelHeaderMultimedia = m_Translation.TT.GetText(76213)
        ' The capture button text follows the current MultimediaStyle. For example, StopCapture
        ' gives key 76214, while Capture reuses key 76192, the picture-capture label. Any other
        ' style value leaves the button text as it was.
        Select Case MultimediaStyle
            Case eMultimediaStyle.Capture
                clive.btn_CaptureMM.Text = m_Translation.TT.GetText(76192)
            Case eMultimediaStyle.StopCapture
                clive.btn_CaptureMM.Text = m_Translation.TT.GetText(76214)
            Case eMultimediaStyle.Play
                clive.btn_CaptureMM.Text = m_Translation.TT.GetText(76215)
        End Select
        clive.LabelButtonTrashMultimedia = m_Translation.TT.GetText(76191)

        '' TabEintragungen
        tab_Eintragungen.Text = m_Translation.TT.GetText(76218)
        ViewConsole.LabelHeaderCrew = m_Translation.TT.GetText(76181)
        ViewConsole.LabelCrewButton = m_Translation.TT.GetText(76182)
        ViewConsole.LabelHeaderSeegang = m_Translation.TT.GetText(76186)
        ViewConsole.fbKompassCourse.MainText = m_Translation.TT.GetText(76188)
        ViewConsole.LabelEtappe = m_Translation.TT.GetText(76193)
        ViewConsole.LabelTripButton = m_Translation.TT.GetText(76194)
        ViewConsole.LabelHeaderComment = m_Translation.TT.GetText(76195)
        ViewConsole.LabelHeaderWassertemperatur = m_Translation.TT.GetText(76196)
        ViewConsole.LabelHeaderWassertiefe = m_Translation.TT.GetText(76197)
        ViewConsole.LabelHeaderLogentry = m_Translation.TT.GetText(76222)
        ViewConsole.LabelFlipThroughArchive = m_Translation.TT.GetText(76223)
        ViewConsole.LabelViewFrom = m_Translation.TT.GetText(76224)
        ViewConsole.LabelButtonDeleteLogentry = m_Translation.TT.GetText(10005)
        ViewConsole.LabelButtonEditLogentry = m_Translation.TT.GetText(76229)
        ViewConsole.LabelViewLogState = m_Translation.TT.GetText(76230)
        ViewConsole.LabelHeaderWind = m_Translation.TT.GetText(76199)
        ViewConsole.fbKompassWind.MainText = m_Translation.TT.GetText(76200)
        ViewConsole.LabelHeaderLogevent = m_Translation.TT.GetText(76201)
        ViewConsole.LabelHeaderSight = m_Translation.TT.GetText(76202)
        ViewConsole.LabelHeaderPrecipitation = m_Translation.TT.GetText(76203)
        ViewConsole.LabelHeaderClouds = m_Translation.TT.GetText(76204)
        ViewConsole.LabelHeaderLufttemperatur = m_Translation.TT.GetText(76205)
        ViewConsole.LabelHeaderLuftdruck = m_Translation.TT.GetText(76206)
        ViewConsole.LabelHeaderAntrieb = m_Translation.TT.GetText(76207)
        ViewConsole.LabelHeaderPosition = m_Translation.TT.GetText(76209)
        ViewConsole.LabelLatitude = m_Translation.TT.GetText(76210)
        ViewConsole.LabelLongitude = m_Translation.TT.GetText(76211)
        ViewConsole.LabelHeaderTriplog = m_Translation.TT.GetText(76212)
        ViewConsole.LabelHeaderMultimedia = m_Translation.TT.GetText(76213)
        ViewConsole.LabelButtonPlayMultimedia = m_Translation.TT.GetText(76215)

        '' TabAuswertung
        tab_Auswertung.Text = m_Translation.TT.GetText(76231)
        gbx_Reports.Text = m_Translation.TT.GetText(76232)
        btn_GoogleEarth.Text = String.Format(m_Translation.TT.GetText(76233), "™")
        btn_CreateReport.Text = m_Translation.TT.GetText(76234)
        gbx_SearchTrips.Text = m_Translation.TT.GetText(76235)
        btn_SearchTrips.Text = m_Translation.TT.GetText(76236)
        Label3.Text = m_Translation.TT.GetText(76237)
        Label2.Text = m_Translation.TT.GetText(76224)

        gbx_FoundTrips.Text = m_Translation.TT.GetText(76239)
        col_Datum.Text = m_Translation.TT.GetText(76240)
        col_Ship.Text = m_Translation.TT.GetText(76241)
        col_Revier.Text = m_Translation.TT.GetText(76242)
        col_FromLocation.Text = m_Translation.TT.GetText(76238)
        col_ToLocation.Text = m_Translation.TT.GetText(76243)
        col_TripLength.Text = m_Translation.TT.GetText(76244)

        gbx_Logentries.Text = m_Translation.TT.GetText(76245)
        ' The date/time column header joins keys 76240 and 76246 with " / " into one string
        ' instead of using a single key.
        col_LogDate.Text = m_Translation.TT.GetText(76240) & " / " & m_Translation.TT.GetText(76246)
        col_LogTripLog.Text = m_Translation.TT.GetText(76247)
        col_LogEvent.Text = m_Translation.TT.GetText(76201)
        col_LogMotor.Text = m_Translation.TT.GetText(76248)
        col_LogSpeed.Text = m_Translation.TT.GetText(76208)
        col_LogCourse.Text = m_Translation.TT.GetText(76148)
        col_LogImage.Text = m_Translation.TT.GetText(76189)
        col_LogMultimedia.Text = m_Translation.TT.GetText(76213)

        '' TabAutoLogbuch
        tab_Autolog.Text = m_Translation.TT.GetText(76216)
        FbGroupBox2.Text = m_Translation.TT.GetText(76251)
        chk_ALRemoteFoto.Text = m_Translation.TT.GetText(76252)
        chk_ALInterval.Text = m_Translation.TT.GetText(76253)
        ' stemp is the unit word from key 10506. It is appended after the numbers 1 to 9, so list
        ' index 0 holds "1 " & stemp and index i holds the value i+1.
        Dim stemp As String = m_Translation.TT.GetText(10506)
        lst_ALSpeedDelay.Items.Clear()
        lst_ALSpeedDelay.Items.AddRange(New Object() {"1 " & stemp, "2 " & stemp, "3 " & stemp, "4 " & stemp, "5 " & stemp, _
                                                      "6 " & stemp, "7 " & stemp, "8 " & stemp, "9 " & stemp})
        lst_ALIntervall.Items.Clear()
        ' Three entries come in key order 76254, 76255, 76256, and clearing first keeps the count
        ' at three however often this runs.
        lst_ALIntervall.Items.AddRange(New Object() {m_Translation.TT.GetText(76254), m_Translation.TT.GetText(76255), m_Translation.TT.GetText(76256)})

        chk_KursMitteln.Text = m_Translation.TT.GetText(76257)
        chk_ALSpeedDelay.Text = m_Translation.TT.GetText(76258)
        chk_AutoLog.Text = m_Translation.TT.GetText(76259)

        '' TabWetter
        tab_Weather.Text = m_Translation.TT.GetText(76268)
        btn_WESave.Text = m_Translation.TT.GetText(10007)
        chk_WEDeleteSource.Text = m_Translation.TT.GetText(76280)
        Label15.Text = m_Translation.TT.GetText(76281)
        Label11.Text = m_Translation.TT.GetText(76282)

        ' Text without a qualifier is the form's own caption.
        Text = m_Translation.TT.GetText(76283)
        btn_Diashow.Text = m_Translation.TT.GetText(76284)
        btn_WebReport.Text = m_Translation.TT.GetText(76300)

        it_WaitThirtySecondsBeforeCreateSnapshot.Text = m_Translation.TT.GetText(76302)
        it_WaitSixtySecondsBeforeCreateSnapshot.Text = m_Translation.TT.GetText(76303)

        rbtn_WEDWDSeewetter.Text = m_Translation.TT.GetText(76285)
        rbtn_WENAVTEX.Text = m_Translation.TT.GetText(76286)
        rbtn_WESonstQuellen.Text = m_Translation.TT.GetText(76287)
        ' Both group boxes, for the DWD and the NAVTEX sources, use the same key 76288 for their
        ' caption.
        gbx_DWDInfoTyp.Text = m_Translation.TT.GetText(76288)
        gbx_NAVTEXInfoTyp.Text = m_Translation.TT.GetText(76288)

        rbtn_DWDStatMeldungen.Text = m_Translation.TT.GetText(76289)
        gbx_DWDSeerevier.Text = m_Translation.TT.GetText(76290)
        rbtn_NAVTEXNavWarnings.Text = m_Translation.TT.GetText(76291)
        rbtn_NAVTEXStormwarnings.Text = m_Translation.TT.GetText(76292)
        rbtn_NAVTEXIceReports.Text = m_Translation.TT.GetText(76293)
        rbtn_NAVTEXSAR.Text = m_Translation.TT.GetText(76294)
        rbtn_NAVTEXWeatherInfo.Text = m_Translation.TT.GetText(76295)
        rbtn_NAVTEXLotsendienst.Text = m_Translation.TT.GetText(76296)
        rbtn_NAVTEXSonstige.Text = m_Translation.TT.GetText(76297)

        rbtn_DWDHints.Text = m_Translation.TT.GetText(76274)
        rbtn_DWDWarnings.Text = m_Translation.TT.GetText(76275)
        rbtn_DWDReports.Text = m_Translation.TT.GetText(76276)
        rbtn_DWDNordatlantik.Text = m_Translation.TT.GetText(76270)
        rbtn_DWDWestEurSeas.Text = m_Translation.TT.GetText(76271)
        rbtn_DWDMittelmeer.Text = m_Translation.TT.GetText(76272)
        rbtn_DWDNordOstsee.Text = m_Translation.TT.GetText(76273)


        it_EasyLogbook.Text = m_Translation.TT.GetText(76312)

        it_Magicplex.Text = m_Translation.TT.GetText(76015)
        gbx_TCWebUploadResult.Text = m_Translation.TT.GetText(76156)
        chk_TCWebHighlightUploads.Text = m_Translation.TT.GetText(76217)
        ' The queue count is read once as format argument {0} from th_AutoUpload.Count. This
        ' method does not refresh the label when the queue changes later.
        lbl_TCWebUploadQueue.Text = String.Format(m_Translation.TT.GetText(76249), th_AutoUpload.Count)
        btn_TCWebWaitingQueue.Text = m_Translation.TT.GetText(76250)
        lbl_TCWebAutoUploadWarning.Text = m_Translation.TT.GetText(76301)

        btn_WERefresh.Text = m_Translation.TT.GetText(76325)

        btn_ConfigFolders.Text = m_Translation.TT.GetText(75025)
        btn_ConfigCameras.Text = m_Translation.TT.GetText(75039)
        btn_ConfigAllgemein.Text = m_Translation.TT.GetText(75037)
        btn_ConfigNMEA.Text = m_Translation.TT.GetText(75042)
        btn_ConfigLivereport.Text = m_Translation.TT.GetText(75034)

        ' The info link is set through tsStrings.SetLinkLabel rather than its Text property, with
        ' a line break supplied as {0} of key 76184.
        tsStrings.SetLinkLabel(lnk_opgInfo, String.Format(m_Translation.TT.GetText(76184), ControlChars.NewLine))

        btn_DBImport.Text = m_Translation.TT.GetText(76339)

        ' The eight expandable panels follow a fixed pattern: an even key from 402 to 416 gives
        ' the header, and the next odd key gives the description label below it.
        expnl_TCBasic.HeaderText = m_Translation.TT.GetText(402)
        lbl_DescTCBasic.Text = m_Translation.TT.GetText(403)
        expnl_TCGPS.HeaderText = m_Translation.TT.GetText(404)
        lbl_DescTCGPS.Text = m_Translation.TT.GetText(405)
        expnl_TCNMEA.HeaderText = m_Translation.TT.GetText(406)
        lbl_DescTCNMEA.Text = m_Translation.TT.GetText(407)
        expnl_TCMM.HeaderText = m_Translation.TT.GetText(408)
        lbl_DescTCMM.Text = m_Translation.TT.GetText(409)
        expnl_TCWE.HeaderText = m_Translation.TT.GetText(410)
        lbl_DescTCWE.Text = m_Translation.TT.GetText(411)
        expnl_TCLIV.HeaderText = m_Translation.TT.GetText(412)
        lbl_DescTCLIV.Text = m_Translation.TT.GetText(413)
        expnl_TCOL.HeaderText = m_Translation.TT.GetText(414)
        lbl_DescTCOL.Text = m_Translation.TT.GetText(415)
        expnl_TCMFDC.HeaderText = m_Translation.TT.GetText(416)
        lbl_DescTCMFDC.Text = m_Translation.TT.GetText(417)

        ' The trip time-zone header is not a translation. Both console views show the Id of
        ' m_Tools.DefaultTimeZone unchanged.
        clive.LabelHeaderTripDZ = m_Tools.DefaultTimeZone.Id
        ViewConsole.LabelHeaderTripDZ = m_Tools.DefaultTimeZone.Id

    End Sub
    ''' <summary>
    ''' Takes no action when a device is connected.
    ''' </summary>
    Private Sub Handle_DeviceConnect(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' The loop ends at the first camera of network type, or after the last camera when there is
    ''' none. As shown, neither path changes any state.
    ''' </summary>
    Private Sub Handle_DeviceDisconnect(sender As Object, e As EventArgs)
        For Each Camera In Cameras
            If Camera.Type = def.eCameraType.Netzwerk Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' When m_Tools.ExtendedDebugInfo is set, append is forced to True, so an existing log is kept
    ''' instead of truncated. The configuration file is read before the log path is used. The path
    ''' is built by plain concatenation, so DirLogfiles must already end with a directory separator.
    ''' </summary>
    Friend Sub OpenLogFiles(append As Boolean)
        append = append Or m_Tools.ExtendedDebugInfo
        ReadConfigFile()
        ' The previous writer is disposed before the same file is reopened. Without this, the new
        ' StreamWriter could fail because the old stream still holds the file open for writing.
        m_main1.DisposeObject(m_Tools.ErrLog)
        m_Tools.ErrLog = New StreamWriter(m_Tools.DirLogfiles & "TripCon.txt", append)
        ' Writes a start entry containing Application.ProductVersion, which fills placeholder {1},
        ' with info type info and level argument 3.
        m_Tools.LogInfo(String.Format("TripCon {1} gestartet", vbNewLine, Application.ProductVersion.ToString), m_Tools.eLogInfoType.info, 3)
    End Sub
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this frequently raised handler. Until
    ''' FormIsInit becomes True, every paint stores the horizontal DPI of the painting Graphics in
    ''' dpi. After that, later paints leave dpi unchanged.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub frmMain_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not FormIsInit Then dpi = e.Graphics.DpiX
    End Sub

End Class
#End Region
