' Runs the main form's startup and its device, camera and menu setup. InitForm calls the Init…
' steps in a fixed order and reports each phase through SetSingleProgress (0 to 100 per phase) and
' SetGlobalProgress (steps 6, 8, 9 and 10). Camera panels on clive host a code-created ActiveX
' control or RtspMediaControlLib instances. Plotter search results arrive through goFree events,
' and tmrGoFreeReconnect retries a dropped websocket. Each radio-style context menu (speed, wind,
' depth, course) applies a choice through its Set… method, which sets the checkmarks, retitles the
' group box and saves the LabelID to a DK_Config row. On rebuild, the Check… method reads that row
' back, so the last choice survives a restart.
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security

Imports AxMXPEG_ACTIVEXLib
Imports OBLEVIO.Common
Imports OBLEVIO.CommonDefinitions
Imports OBLEVIO.DBConnector.[def]
Imports OBLEVIO.fbListBox
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.RtspMediaControl
Imports OBLEVIO.TwitterApi
Imports OBLEVIO.VideoCaptureLib
Imports GoProLib
Imports NMEALib3
Imports OBLEVIO.ExifData.ExifTags
Imports OBLEVIO.DBConnector

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

#Region "... Init ..."

    Friend Sub InitForm(ByVal Funktionsname As String, StartNMEATimer As Boolean)
        '.....  Falls das Datensprachpaket fehlt, so muss es mit Innosetup_Update.exe upgedated werden ..........
        '----------------------------------------------------------------------------------------------------------

        TabControl1.SelectedTab = tab_Console
        ' Runs ahead of the lines that read m_Tools.lic flags to show or hide btn_Diashow and
        ' chk_ALRemoteFoto.
        InitLicence()
        btn_Diashow.Visible = m_Tools.lic.AllowDiashowReports
        ' The language is set up before TranslateGUI and before any of the translated progress
        ' texts that follow.
        db.InitLanguage()
        TranslateGUI()
        ViewConsole.Clear()

        ' The current keyboard setting is copied once here. The handler then forwards every later
        ' change of m_Tools.EnableOnScreenKeyboard to the console.
        TripconConsole.uc_Console.OnScreenKeyboardIsEnabled = m_Tools.EnableOnScreenKeyboard
        AddHandler m_Tools.EnableOnScreenKeyboardChanged, AddressOf Handle_EnableOnScreenKeyboardChanged

        SetSingleProgress(0, m_Translation.TT.GetText(eLabelID.TTMSG_InitWithoutDBTriggerAndPlausiCheck))
        '.... Hide or Show Elements
        '---------------------------
        chk_ALRemoteFoto.Visible = m_Tools.lic.AllowMultimedia

        SetSingleProgress(100, m_Translation.TT.GetText(eLabelID.Base_Done))
        m_main1.RefreshTitleText()

        SetGlobalProgress(6)
        ' Configuration and hashtables are loaded before the menus are built, because the menu
        ' Check… methods read saved config rows.
        ReadConfigFile()
        db.InitHashtables()

        SetSingleProgress(0, m_Translation.TT.GetText(eLabelID.TTMSG_InitContextmenu))
        ' Funktionsname is passed as the sender. CreateContextMenus only uses it to build the
        ' trace name for StartSubFunction.
        CreateContextMenus(Funktionsname)
        SetSingleProgress(50, m_Translation.TT.GetText(eLabelID.TTMSG_InitContextmenu))
        CreateViewContextMenus(Funktionsname)
        SetSingleProgress(100, m_Translation.TT.GetText(eLabelID.Base_Done))
        SetGlobalProgress(8)

        SetSingleProgress(0, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        ClearFoundTrips()
        InitMiniMaxi()
        SetSingleProgress(15, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitLogEvent(Funktionsname)
        SetSingleProgress(22, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitBewoelkung(Funktionsname)
        SetSingleProgress(30, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitNiederschlag(Funktionsname)
        SetSingleProgress(37, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitSicht(Funktionsname)
        SetSingleProgress(45, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitOpenTrip(Funktionsname)
        SetSingleProgress(52, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitAutoLog()
        SetSingleProgress(75, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitBerichte()
        SetSingleProgress(82, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        ' TripDZ is reset to Date.MinValue before the web upload and last-log info are
        ' initialised.
        clive.TripDZ = Date.MinValue
        InitTCWebUpload()
        InitLastLogInfo(True, False)
        SetSingleProgress(85, m_Translation.TT.GetText(eLabelID.TTMSG_InitWeather))
        InitWetter()
        InitCrew()
        SetSingleProgress(90, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitSearchTrip()
        SetSingleProgress(93, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        ' For an open trip, the last manual log entry of that trip supplies the drive state. An ID
        ' of 0 or less means there is no such entry, and nothing is restored.
        If TripIsOpen Then
            Dim LastManLogID As Integer = db.DK_Log.GetLastManuellLogID(oLogEntry.Trip.ID)
            If LastManLogID > 0 Then
                RestoreAntriebBeimFortsetzenEinesTrips(LastManLogID)
            End If
        End If

        SetSingleProgress(95, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        SetColumnWidth()
        SetSingleProgress(97, m_Translation.TT.GetText(eLabelID.TTMSG_InitVariables))
        InitEreignistotzeit()
        SetSingleProgress(100, m_Translation.TT.GetText(eLabelID.Base_Done))
        SetGlobalProgress(9)

        ' >>>>> NMEA wird asynchron gestartet!!!
        SetSingleProgress(75, m_Translation.TT.GetText(eLabelID.TTMSG_InitNMEA))
        SetGlobalProgress(10)
        InitNMEA()

        ' The search runs asynchronously. Its result comes back through EventSearchCompleted,
        ' which InitGoFree routes to Handle_GofreeSearchCompleted.
        If m_Tools.UsingGoFree Then
            m_Tools.goFree.searchForMFDDevicesAsync()
        End If

        InitLiteInfo()

        '<< Progressbars zurücksetzen
        ResetProgressBars()
        '>>

        '>> Serverzertifikat des Webservers überprüfen
        ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate

        ' The NMEA timer is started last, so its ticks only begin after every init step above has
        ' run. Callers pass False to start it elsewhere.
        If StartNMEATimer Then
            tmr_GetNMEA.Start()
        End If
    End Sub

    '>> Serverzertifikat des Webservers überprüfen
    Public Function ValidateServerCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        ' This is installed in InitForm as the ServicePointManager callback, so it judges the TLS
        ' certificates of all ServicePointManager-based connections in the process. A certificate
        ' is accepted only when no policy error is reported; a name mismatch, chain error or
        ' missing certificate rejects it.
        If sslPolicyErrors = SslPolicyErrors.None Then
            Return True
        End If

        ' The error flags are written to the console output only, not to m_Tools.LogInfo.
        Console.WriteLine("Certificate error {0}", sslPolicyErrors)

        ' Do not allow this client to communicate with unauthenticated servers.
        Return False
    End Function

    Private Sub ShowQuickInfoOnMissingShip()
        ' The quick-start info opens only when the ship list is empty.
        Dim ListeShips = db.DK_Ships.GetListeShips()

        If ListeShips.Count = 0 Then
            m_Tools.OpenQuickstartInfo()
        End If
    End Sub

    Private Sub SetColumnWidth()
        ' Stored widths are applied by position. Entries beyond the column count are ignored, and
        ' columns without an entry keep their width. Example: 7 stored widths for 5 columns set
        ' only columns 0 to 4.
        Dim ListeFoundTripsWidth As List(Of DV_Config) = db.DK_Config.FoundTripsWidth()

        For i As Integer = 0 To ListeFoundTripsWidth.Count - 1
            Dim Item As DV_Config = ListeFoundTripsWidth.Item(i)
            If i <= (lv_FoundTrips.Columns.Count - 1) Then
                lv_FoundTrips.Columns(i).Width = Item.I
            End If
        Next

        Dim ListeTripLogsWidth As List(Of DV_Config) = db.DK_Config.TripLogsWidth()

        For i As Integer = 0 To ListeTripLogsWidth.Count - 1
            Dim Item As DV_Config = ListeTripLogsWidth.Item(i)
            If i <= (lv_Logentries.Columns.Count - 1) Then
                lv_Logentries.Columns(i).Width = Item.I
            End If
        Next

    End Sub

    Private Sub SplitContainer1_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.HandleCreated
        ' Saving of splitter and column sizes is enabled once the splitter has a handle. A config
        ' ID of 0 or less counts as no saved row, and the designer distance stays.
        AllowSaveSplitterPositionAndColumnWidth = True

        Dim Config As DV_Config = db.DK_Config.GetConfig(TConfig.FoundTrips_TripLogs_Splitter)
        If Config.ID > 0 Then
            SplitContainer1.SplitterDistance = Config.I
        End If
    End Sub

#Region "... Video_Form_MxPEG Mobotix ..."

    ''' <summary>
    ''' The control is created in code, and its OcxState is read from the frmMain resources under
    ''' the key "ax_MxPEG.OcxState". That happens before the control is added to clive.pnl_Mobotix
    ''' and filled into it.
    ''' </summary>
    Private Sub InitMxPEG()
        ' -----------------------
        ax_MxPEG = New AxMXPEG_ACTIVEXLib.AxMxPEG_ActiveX

        ' ax_MxPEG
        CType(ax_MxPEG, System.Windows.Forms.AxHost).Dock = System.Windows.Forms.DockStyle.Fill
        CType(ax_MxPEG, System.Windows.Forms.AxHost).Enabled = True
        CType(ax_MxPEG, System.Windows.Forms.AxHost).Name = "ax_MxPEG"
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        CType(ax_MxPEG, System.Windows.Forms.AxHost).OcxState = CType(resources.GetObject("ax_MxPEG.OcxState"), System.Windows.Forms.AxHost.State)

        clive.pnl_Mobotix.Controls.Add(ax_MxPEG)
    End Sub

#End Region

#Region "... RTSP Stream - Login to RTSP camera ..."

    Private Sub Handle_AddInfo(sender As Object, args As OBLEVIO.StringEventArgs)
        ' Info strings raised by the goFree library are logged as info-level entries.
        m_Tools.LogInfo(args.Value, m_Tools.eLogInfoType.info, 0)
    End Sub

    ''' <summary>
    ''' The RTSP control starts disabled. Clicks are taken by clive.pnl_RtspStream, whose handler
    ''' opens the enlarged live view.
    ''' </summary>
    Private Sub InitRtsp()
        ax_RTSP = New OBLEVIO.RtspMediaControl.RtspMediaControlLib
        clive.pnl_RtspStream.Cursor = New System.Windows.Forms.Cursor(My.Resources.magnifier.GetHicon())
        ' ax_RTSP
        CType(ax_RTSP, System.Windows.Forms.Control).Enabled = False
        ax_RTSP.name = "ax_RTSP"

        clive.pnl_RtspStream.Controls.Add(ax_RTSP)

        CType(ax_RTSP, System.Windows.Forms.Control).Dock = System.Windows.Forms.DockStyle.Fill

        ' Only the panel click is wired here. The recording events report completion and timer
        ' steps of ax_RTSP to this form.
        AddHandler clive.pnl_RtspStream.Click, AddressOf Handle_RTSPVideoClick
        AddHandler ax_RTSP.OnVideoRecordingCompleted, AddressOf Handle_RtspVideoRecordingCompleted
        AddHandler ax_RTSP.OnVideoRecordingTimerElapsed, AddressOf Handle_RtspVideoRecordingTimerElapsed

    End Sub

    Private Sub Handle_RTSPVideoClick(sender As Object, e As EventArgs)
        ' The live window opens only when the selected camera is of type RTSPStream; other camera
        ' types ignore the click.
        If Not SelectedCamera Is Nothing Then
            If SelectedCamera.Type = eCameraType.RTSPStream Then
                ' Any earlier live window is disposed before a new one is built on the same
                ' ax_RTSP, so at most one exists at a time.
                m_main1.DisposeObject(RtspVideoForm)
                RtspVideoForm = New frm_Lifestream(ax_RTSP)
                RtspVideoForm.Show()
            End If
        End If
    End Sub

    Private Sub InitGoFree()
        ' The library's info messages and search results are routed to this form before the video
        ' control is created.
        AddHandler m_Tools.goFree.AddInfo, AddressOf Handle_AddInfo
        AddHandler m_Tools.goFree.EventSearchCompleted, AddressOf Handle_GofreeSearchCompleted

        ax_GoFree = New OBLEVIO.RtspMediaControl.RtspMediaControlLib
        clive.pnl_GoFree.Cursor = New System.Windows.Forms.Cursor(My.Resources.magnifier.GetHicon())
        ax_GoFree.Enabled = False
        ax_GoFree.name = "ax_GoFree"
        clive.pnl_GoFree.Controls.Add(ax_GoFree)
        CType(ax_GoFree, System.Windows.Forms.Control).Dock = System.Windows.Forms.DockStyle.Fill
        ' ADDHANDLER must not be called twice! Otherwise the Sub is executed more than once every time
        RemoveHandler clive.pnl_GoFree.Click, AddressOf Handle_GoFreeVideoClick
        AddHandler clive.pnl_GoFree.Click, AddressOf Handle_GoFreeVideoClick

    End Sub

#End Region

#Region "... GoFree - Login to GoFree server ..."

    Private Sub Handle_GofreeSearchCompleted(o As Object, e As GoFreeSearchResultEventArgs)
        analyzeGofreeResult(e.FoundDevices)
    End Sub

    ''' <summary>
    ''' The current plotter is disconnected and cleared first, so each search result replaces the
    ''' earlier selection.
    ''' </summary>
    Private Sub analyzeGofreeResult(ByVal devices As List(Of MFD))
        Try
            m_Tools.DisconnectMFD()
            m_Tools.SelectedMFD = Nothing
            ' With no device, a message shows the connection error. With exactly one, that device
            ' is taken. With several, a selection dialog decides, and cancelling it leaves no
            ' plotter selected.
            If devices.Count = 0 Then
                MessageBox.Show(m_Translation.TT.GetText(eLabelID.Error_NoMFDFound) & vbCrLf & m_Tools.goFree.getConnectionError)
            ElseIf devices.Count = 1 Then
                m_Tools.SelectedMFD = devices(0)
            ElseIf devices.Count > 1 Then
                ' --> open device selection
                Dim frm As New frm_MFDSelection(devices)
                frm.StartPosition = Windows.Forms.FormStartPosition.CenterParent
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    m_Tools.SelectedMFD = frm.getSelectedMFD
                End If
                m_main1.DisposeObject(frm)
            End If
            ' The MAC of the chosen plotter is kept as the preferred one before connecting.
            If Not (m_Tools.SelectedMFD Is Nothing) Then
                m_Tools.GoFreePreferredMacAddress = NetworkHelper.getMacAddressDataAsString(m_Tools.SelectedMFD.MacAddressData)
                m_Tools.ConnectMFD(False)
            End If
        Finally
            ' The cursor is reset even when something above throws. With no Catch, the exception
            ' still propagates to the caller.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Handle_GoFreeVideoClick(sender As Object, e As EventArgs)
        ' The camera's Name goes to the form constructor and its Comment becomes the window title.
        ' Without a selected camera, both are empty.
        Dim Comment As String = String.Empty
        Dim Text As String = String.Empty
        If Not (SelectedCamera Is Nothing) Then
            Comment = SelectedCamera.Comment
            Text = SelectedCamera.Name
        End If
        ' The old window is disposed before the plotter check, so a click without a selected
        ' plotter only closes the open video window.
        m_main1.DisposeObject(m_Tools.MFDVideoForm)
        If Not (m_Tools.SelectedMFD Is Nothing) Then
            m_Tools.MFDVideoForm = New frm_MFDControl(Text, m_Tools.SelectedMFD.getMFDStream())
            m_Tools.MFDVideoForm.Text = Comment
            m_Tools.MFDVideoForm.Show()
        End If

    End Sub

    Sub Handle_JsonConnectionClosed(sender As Object, e As EventArgs)
        ' Requires m_Tools.SelectedMFD to be set. One reconnect attempt is made, and tmrGoFreeReconnect,
        ' started before it, tries again at its interval until the websocket is open. The open is
        ' asynchronous (True only means it started), and a refused one closes again: while the timer
        ' runs, that close makes no attempt of its own.
        If tmrGoFreeReconnect.Enabled Then Exit Sub
        m_Tools.LogInfo(String.Format("Die Verbindung {0}:{1} wurde getrennt. Versuche reconnect ...", m_Tools.SelectedMFD.IP, m_Tools.SelectedMFD.getPort(eService.Json)), m_Tools.eLogInfoType.info, 0)
        ' Start runs through Invoke on the thread that owns the form, because a Windows Forms
        ' timer depends on that thread's message loop.
        Invoke(New MethodInvoker(AddressOf tmrGoFreeReconnect.Start))
        If Not (m_Tools.SelectedMFD.openJsonConnection) Then
            m_Tools.LogInfo("   ... die Verbindung konnte nicht wiederhergestellt werden.", m_Tools.eLogInfoType.error, 0)
        End If
    End Sub

    ''' <summary>
    ''' Connects the selected plotter anew each interval until its websocket is open again.
    ''' </summary>
    Private Sub tmrGoFreeReconnect_Tick(sender As Object, e As EventArgs) Handles tmrGoFreeReconnect.Tick
        ' The timer stops as soon as the plotter is cleared or its JSON socket is open. Otherwise
        ' each tick fully disconnects and then reconnects.
        If m_Tools.SelectedMFD Is Nothing OrElse m_Tools.SelectedMFD.isJsonOpened Then
            tmrGoFreeReconnect.Stop()
        Else
            m_Tools.DisconnectMFD()
            m_Tools.GoFreeReconnect()
        End If
    End Sub


    ''' <summary>
    ''' The opened event needs no action here. The reconnect timer detects the open socket by
    ''' polling isJsonOpened.
    ''' </summary>
    Sub Handle_JsonConnectionOpened(o As Object, e As System.EventArgs)
        '-> Nichts zu tun
    End Sub

#End Region

#End Region

#Region "... Init License -> TripCon Standard or TripCon lite"

    Friend Sub ShowLite()
        ' The dialog is modal and centred on this form, and it is disposed once closed.
        Dim frm As New frm_Lite
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog(Me)
        m_main1.DisposeObject(frm)
    End Sub

    Friend Sub ShowMultiMediaMissing(Owner As Form)
        ' This works like ShowLite, but the caller chooses the owner form, so the dialog can
        ' centre on a form other than this one.
        Dim frm As New frm_MultiMediaMissing
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog(Owner)
        m_main1.DisposeObject(frm)
    End Sub

#End Region

#Region " ... ContextMenus ... "

    Private Sub CreateContextMenus(ByVal sender As Object)
        ' -----------------------------------------

        Dim Funktionsname As String = String.Format("{0} --> {1}.CreateContextMenus", m_Tools.IIf(IsNothing(sender) = False, sender.ToString, "[Sender is Nothing]"), Me.Name)

        ' The start and stop calls bracket the five menu builders so their duration is logged
        ' under one name.
        m_Tools.StartSubFunction(Funktionsname)
        InitSpeedMenu()
        InitWindMenu()
        InitDepthMenu()
        InitKursMenu()
        InitPositionMenu()
        m_Tools.StopDauerSubFunction(Funktionsname)

    End Sub

    Private Sub DisposeContextMenus()
        ' Every menu built in this region is released, including mnu_LifeBild, which
        ' InitLifeBildMenu builds separately.
        DisposeContextMenu(mnu_Position)
        DisposeContextMenu(mnu_Kurs)
        DisposeContextMenu(mnu_Depth)
        DisposeContextMenu(mnu_Wind)
        DisposeContextMenu(mnu_ChgSpeed)
        DisposeContextMenu(mnu_LifeBild)
    End Sub

    Private Sub DisposeContextMenu(menu As System.Windows.Forms.ContextMenuStrip)
        If (Not menu Is Nothing) Then
            ' Items are taken from the front one at a time and disposed only after removal, so the
            ' collection is never enumerated while it changes.
            While (menu.Items.Count > 0)
                Dim i As System.Windows.Forms.ToolStripItem = menu.Items.Item(0)
                menu.Items.RemoveAt(0)
                i.Dispose()
            End While

            m_main1.DisposeObject(menu)
            menu = Nothing
        End If
    End Sub

#Region "... ContextMenu LifeBild ..."

    Private Sub it_Camera_Click(sender As Object, e As EventArgs)
        ' Any current snapshot is discarded before the camera changes, and the webcam reference is
        ' dropped.
        btn_ScrapPic_Click(Nothing, New EventArgs())

        Webcam = Nothing

        Dim item As System.Windows.Forms.ToolStripMenuItem = sender
        Dim Camera As DC_Camera
        ' The Tag holds the DC_Camera set in InitLifeBildMenu. An item without a Tag leaves the
        ' earlier SelectedCamera in place.
        If (Not (item.Tag) Is Nothing) Then
            Camera = item.Tag
            SelectedCamera = Camera
        End If
        ' Capture is enabled only for Mobotix, RTSPStream, Webcam and MFDVision cameras. Undefined
        ' and all other types disable it.
        Select Case getSelectedCameraType()
            Case eCameraType.Mobotix, eCameraType.RTSPStream, eCameraType.Webcam, eCameraType.MFDVision
                clive.btn_CapturePicture.Enabled = True

            Case Else
                clive.btn_CapturePicture.Enabled = False
        End Select

    End Sub

    Private Sub it_ImportPhotoFromFile_Clicked()
    End Sub

    Private Sub it_Screenshot_Click(sender As Object, e As EventArgs)
        ' The clipboard image is saved as BMP into a fresh _ManuellSnapshot stream, and the
        ' display image is then read back from that stream. This lets the clipboard image be
        ' disposed right away.
        If System.Windows.Forms.Clipboard.ContainsImage() Then
            _ManuellSnapshot = New IO.MemoryStream
            Dim img = System.Windows.Forms.Clipboard.GetImage()
            If Not img Is Nothing Then
                m_Tools.ManualImageSource = m_Tools.eImageSource.Screenshot

                ' The picture box loses its context menu, so no other source can be picked from it
                ' while this snapshot is shown.
                clive.gbx_Picture.ContextMenuStrip = Nothing
                clive.gbx_Picture.Text = it_Screenshot.Text


                img.Save(_ManuellSnapshot, System.Drawing.Imaging.ImageFormat.Bmp)
                img.Dispose()
                clive.pic_Image.Image = m_Tools.GetImageFromStream(_ManuellSnapshot)


                ' The snapshot flags are set before SetWithPicture runs. Capture is disabled and
                ' trash is focused, so the next step is keeping or discarding this picture.
                pWithManSnapshot = True
                ShowSnapshot = True
                SetWithPicture()

                clive.LabelInfoPicture = String.Empty
                clive.pic_Image.Enabled = True
                clive.btn_CapturePicture.Enabled = False
                clive.btn_TrashPicture.Enabled = True
                clive.btn_TrashPicture.Focus()
            End If
        End If
    End Sub

    Private Sub mnu_LifeBild_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Visibility is checked each time the menu opens, so the screenshot item appears only
        ' while the clipboard holds an image.
        it_Screenshot.Visible = System.Windows.Forms.Clipboard.ContainsImage()
    End Sub

    Private Sub InitLifeBildMenu()

        ' Any earlier strip is disposed first, so repeated calls do not leave old menus behind.
        DisposeContextMenu(mnu_LifeBild)

        ' ContextMenu
        mnu_LifeBild = New AnimatedContextMenuStrip
        AddHandler mnu_LifeBild.Opening, AddressOf mnu_LifeBild_Opening
        ' Each entry in Cameras gets one item, titled with its Comment and carrying the camera in
        ' its Tag.
        For Each Camera As DC_Camera In Cameras
            Dim it_Camera As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem(Camera.Comment, Nothing, AddressOf it_Camera_Click)
            it_Camera.Tag = Camera
            mnu_LifeBild.Items.Add(it_Camera)
        Next

        ' The screenshot item is created only once and is appended after the camera items on each
        ' rebuild.
        If it_Screenshot Is Nothing Then
            it_Screenshot = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Dlg_ImportPictureOrScreenshot), Nothing, AddressOf it_Screenshot_Click)
            it_Screenshot.Visible = False
        End If

        mnu_LifeBild.Items.Add(it_Screenshot)
        clive.gbx_Picture.ContextMenuStrip = mnu_LifeBild

    End Sub

    Friend Function getSelectedCameraType() As eCameraType
        ' Without a selected camera, Undefined is returned, which callers treat as no capturable
        ' source.
        If (SelectedCamera Is Nothing) Then
            Return eCameraType.Undefined
        Else
            Return SelectedCamera.Type
        End If
    End Function


#End Region 'ContextMenu LifeBild

#Region "... ContextMenu Speed ..."

    Private Sub it_GroundSpeed_Click(sender As Object, e As EventArgs)
        ' The choice is applied and saved first. GetNMEA(True) then refreshes the display using
        ' the new speed source.
        SetSpeed(eLabelID.Speed_GroundSpeed)
        GetNMEA(True)
    End Sub

    Private Sub it_WaterSpeed_Click(sender As Object, e As EventArgs)
        SetSpeed(eLabelID.Speed_WaterSpeed)
        GetNMEA(True)
    End Sub

    Private Sub SetSpeed(ByVal LabelID As Integer)
        ' A LabelID of 0 or less is ignored entirely. Otherwise the checkmarks and title follow
        ' the ID, and it is saved.
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.Speed_GroundSpeed
                    it_GroundSpeed.Checked = True
                    clive.gbx_Speed.Text = m_Translation.TT.GetText(eLabelID.Speed_GroundSpeed)
                    it_WaterSpeed.Checked = False

                Case eLabelID.Speed_WaterSpeed
                    it_WaterSpeed.Checked = True
                    clive.gbx_Speed.Text = m_Translation.TT.GetText(eLabelID.Speed_WaterSpeed)
                    it_GroundSpeed.Checked = False
            End Select

            ' in DB merken
            SaveLastSpeed(LabelID)
        End If

    End Sub

    Private Sub SaveLastSpeed(ByVal LabelID As Integer)
        Dim Config = db.DK_Config.GetConfig(TConfig.LastSpeed)
        Config.I = LabelID
        db.DK_Config.Update(Config)
    End Sub

    Private Sub InitSpeedMenu()

        DisposeContextMenu(mnu_ChgSpeed)

        mnu_ChgSpeed = New AnimatedContextMenuStrip

        ' RadioCheckRenderer draws the checks as radio marks, matching the one-of-two choice
        ' SetSpeed enforces.
        mnu_ChgSpeed.Renderer = New OBLEVIO.Common.RadioCheckRenderer()

        it_GroundSpeed = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Speed_GroundSpeed), Nothing, AddressOf it_GroundSpeed_Click)
        mnu_ChgSpeed.Items.Add(it_GroundSpeed)

        it_WaterSpeed = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Speed_WaterSpeed), Nothing, AddressOf it_WaterSpeed_Click)
        mnu_ChgSpeed.Items.Add(it_WaterSpeed)

        clive.gbx_Speed.ContextMenuStrip = mnu_ChgSpeed

        ' This runs after both items exist, because SetSpeed sets their Checked state.
        CheckLastSpeed()

    End Sub

    Private Sub CheckLastSpeed()
        Dim Config = db.DK_Config.GetConfig(TConfig.LastSpeed)

        ' A stored value of 0 or less means nothing was saved, so ground speed is used and saved.
        If Config.I > 0 Then
            SetSpeed(Config.I)
        Else
            SetSpeed(eLabelID.Speed_GroundSpeed)
        End If
    End Sub

#End Region 'Speed

#Region "... ContextMenu Wind ..."

    Private Sub it_WindWahr_Click(sender As Object, e As EventArgs)
        ' The wind reference is switched and saved, and GetNMEA(True) then reloads the values for
        ' it.
        SetWind(eLabelID.Wind_WindTrue)
        GetNMEA(True)
    End Sub

    Friend Sub it_WindSchein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetWind(eLabelID.Wind_WindApparent)
        GetNMEA(True)
    End Sub

    Private Sub SetWind(ByVal LabelID As Integer)
        ' Unlike SetSpeed, the group box title comes straight from LabelID after the Select, for
        ' either case.
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.Wind_WindApparent
                    it_WindSchein.Checked = True
                    it_WindWahr.Checked = False

                Case eLabelID.Wind_WindTrue
                    it_WindWahr.Checked = True
                    it_WindSchein.Checked = False
            End Select
            clive.gbx_Wind.Text = m_Translation.TT.GetText(LabelID)

            ' in DB merken
            SaveLastWind(LabelID)
        End If
    End Sub

    Private Sub SaveLastWind(ByVal LabelID As Integer)
        Dim Config = db.DK_Config.GetConfig(TConfig.LastWind)
        Config.I = LabelID
        db.DK_Config.Update(Config)
    End Sub

    Private Sub InitWindMenu()

        DisposeContextMenu(mnu_Wind)

        mnu_Wind = New AnimatedContextMenuStrip

        mnu_Wind.Renderer = New OBLEVIO.Common.RadioCheckRenderer()

        it_WindWahr = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Wind_WindTrue), Nothing, AddressOf it_WindWahr_Click)
        mnu_Wind.Items.Add(it_WindWahr)

        it_WindSchein = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Wind_WindApparent), Nothing, AddressOf it_WindSchein_Click)
        mnu_Wind.Items.Add(it_WindSchein)

        clive.gbx_Wind.ContextMenuStrip = mnu_Wind

        ' The saved wind choice is applied once both items exist. True wind is the default when
        ' nothing is stored.
        CheckLastWind()
    End Sub

    Private Sub CheckLastWind()
        Dim Config = db.DK_Config.GetConfig(TConfig.LastWind)

        ' A stored value of 0 or less falls back to true wind.
        If Config.I > 0 Then
            SetWind(Config.I)
        Else
            SetWind(eLabelID.Wind_WindTrue)
        End If
    End Sub

#End Region 'Wind

#Region "... ContextMenu Wassertiefe ..."

    Private Sub it_WTKeel_Click(sender As Object, e As EventArgs)
        ' The depth is re-based to the new reference and saved, and GetNMEA(True) then refreshes
        ' the live values.
        SetDepth(eLabelID.Depth_Keel)
        GetNMEA(True)
    End Sub

    Private Sub it_WTSurface_Click(sender As Object, e As EventArgs)
        SetDepth(eLabelID.Depth_Surface)
        GetNMEA(True)
    End Sub

    Private Sub it_WTTransducer_Click(sender As Object, e As EventArgs)
        SetDepth(eLabelID.Depth_Transducer)
        GetNMEA(True)
    End Sub

    Private Sub SetDepth(ByVal LabelID As eLabelID)
        If LabelID > 0 Then
            ' The displayed depth is converted from the currently checked reference to the new
            ' one. The checkmarks must therefore change only after the arithmetic. With no depth
            ' value the arithmetic keeps Nothing, and the choice still applies and is saved.
            Dim Tiefe As System.Nullable(Of Double) = clive.ILWassertiefe.Value
            ' Draught and transducer depth are metres; the console shows the chosen unit.
            Dim df As Double = m_Tools.MToUnitWaterDepth()
                ' Example with df 1, Tiefgang 1.8 and EinbautiefeSensor 0.5: switching from keel
                ' to surface turns 3.0 into 4.8. Switching from transducer to keel turns 5.0 into
                ' 5.0 − 1.3 = 3.7.
                Select Case LabelID
                    Case eLabelID.Depth_Keel
                        If it_WTSurface.Checked Then
                            ' Surface depth minus the draught gives the depth below the keel.
                            Tiefe = Tiefe - CalcWaterDepth.Tiefgang * df
                        ElseIf it_WTTransducer.Checked Then
                            Tiefe = Tiefe - (CalcWaterDepth.Tiefgang - CalcWaterDepth.EinbautiefeSensor) * df
                        End If
                        it_WTKeel.Checked = True
                        clive.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.Depth_Keel)
                        it_WTSurface.Checked = False
                        it_WTTransducer.Checked = False

                    Case eLabelID.Depth_Surface
                        If it_WTKeel.Checked Then
                            Tiefe = Tiefe + CalcWaterDepth.Tiefgang * df
                        ElseIf it_WTTransducer.Checked Then
                            ' The sensor depth is added to go from the transducer reading to the
                            ' depth from the surface.
                            Tiefe = Tiefe + CalcWaterDepth.EinbautiefeSensor * df
                        End If
                        it_WTSurface.Checked = True
                        clive.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.Depth_Surface)
                        it_WTKeel.Checked = False
                        it_WTTransducer.Checked = False

                    Case eLabelID.Depth_Transducer
                        ' das ist der Echtwert
                        If it_WTSurface.Checked Then
                            Tiefe = Tiefe - CalcWaterDepth.EinbautiefeSensor * df
                        ElseIf it_WTKeel.Checked Then
                            ' Keel depth plus (draught − sensor depth) gives the transducer
                            ' reading back.
                            Tiefe = Tiefe + (CalcWaterDepth.Tiefgang - CalcWaterDepth.EinbautiefeSensor) * df
                        End If
                        it_WTTransducer.Checked = True
                        clive.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.Depth_Transducer)
                        it_WTKeel.Checked = False
                        it_WTSurface.Checked = False
                End Select
            ' The converted value, or Nothing, is written back before the choice is saved.
            clive.ILWassertiefe.Value = Tiefe

            ' in DB merken
            SaveLastDepth(LabelID)
        End If
    End Sub

    Private Sub SaveLastDepth(ByVal LabelID As Integer)
        Dim Config = db.DK_Config.GetConfig(TConfig.LastDepth)
        Config.I = LabelID
        db.DK_Config.Update(Config)
    End Sub

    Private Sub InitDepthMenu()

        DisposeContextMenu(mnu_Depth)

        mnu_Depth = New AnimatedContextMenuStrip

        mnu_Depth.Renderer = New OBLEVIO.Common.RadioCheckRenderer()

        it_WTKeel = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Depth_Keel), Nothing, AddressOf it_WTKeel_Click)
        mnu_Depth.Items.Add(it_WTKeel)

        it_WTSurface = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Depth_Surface), Nothing, AddressOf it_WTSurface_Click)
        mnu_Depth.Items.Add(it_WTSurface)

        it_WTTransducer = New System.Windows.Forms.ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Depth_Transducer), Nothing, AddressOf it_WTTransducer_Click)
        mnu_Depth.Items.Add(it_WTTransducer)

        ' This runs while no item is checked yet, so SetDepth applies the saved reference without
        ' converting the displayed value.
        CheckLastDepth()

        clive.gbx_Wassertiefe.ContextMenuStrip = mnu_Depth


    End Sub
    Private Sub CheckLastDepth()
        Dim Config = db.DK_Config.GetConfig(TConfig.LastDepth)

        ' A stored value of 0 or less falls back to depth from the surface.
        If Config.I > 0 Then
            SetDepth(Config.I)
        Else
            SetDepth(eLabelID.Depth_Surface)
        End If
    End Sub

#End Region 'Depth

#Region "... ContextMenu Kurs ..."

    Private Sub it_MissKurs_Click(sender As Object, e As EventArgs)
        ' Magnetic course is selected and saved, and GetNMEA(True) then reloads the course values.
        SetKurs(eLabelID.MissKurs_Magnetisch)
        GetNMEA(True)
    End Sub

    Private Sub it_RechtKurs_Click(sender As Object, e As EventArgs)
        SetKurs(eLabelID.MissKurs_Rechtweisend)
        GetNMEA(True)
    End Sub

    Private Sub SetKurs(ByVal LabelID As Integer, Optional ByVal Save As Boolean = True)
        ' Save lets callers apply a choice without writing it to the config. The compass angle
        ' changes only when the log entry's course was recorded manually; otherwise it is left as
        ' it is.
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.MissKurs_Magnetisch
                    it_MissKurs.Checked = True
                    clive.gbx_Course.Text = m_Translation.TT.GetText(eLabelID.MissKurs_Magnetisch)
                    it_RechtKurs.Checked = False
                    ' The course value is cast to ManualOrAutoRecord to read its ManualRecord
                    ' flag.
                    If Not oLogEntry.MagneticCourse Is Nothing AndAlso (CType(oLogEntry.MagneticCourse, ManualOrAutoRecord).ManualRecord) Then
                        clive.fbKompassCourse.Angle = oLogEntry.MagneticCourse.Value
                    End If

                Case eLabelID.MissKurs_Rechtweisend
                    it_RechtKurs.Checked = True
                    clive.gbx_Course.Text = m_Translation.TT.GetText(eLabelID.MissKurs_Rechtweisend)
                    it_MissKurs.Checked = False
                    ' The ground course follows the same rule as the magnetic course: it is taken
                    ' over only when it was recorded manually.
                    If Not oLogEntry.GroundCourse Is Nothing AndAlso (CType(oLogEntry.GroundCourse, ManualOrAutoRecord).ManualRecord) Then
                        clive.fbKompassCourse.Angle = oLogEntry.GroundCourse.Value
                    End If

            End Select

            ' in DB merken
            If Save Then SaveLastKurs(LabelID)
        End If
    End Sub

#End Region

#End Region

End Class
