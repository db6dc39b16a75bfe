' Sets up the main window at startup and holds the state its event handlers share. The constructor
' publishes the form to m_Tools. Load wires the handlers of the live console (clive), the view
' console, the clipboard spy and the NMEA listener, then starts the NMEA thread. Shown does the
' database work only if the configuration file exists: it reads the loader handle and database
' path from the registry, checks the database, runs InitForm, and then switches from the small
' progress layout to the full layout. SetSmallSize and SetFullSize toggle FormIsInit, which gates
' the clipboard handler, and the camera, microphone and webcam properties persist or release their
' previous values.
Imports System.Threading


Imports DirectShowLib
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Imports OBLEVIO.Common
Imports OBLEVIO.Common.myConverter
Imports OBLEVIO.CommonDefinitions
Imports OBLEVIO.CommonDefinitions.def
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.NMEA0183

Imports FacebookAPI
Imports TripCon.Classes
Imports TripCon.Classes.Native
Imports OBLEVIO.VideoCaptureLib
Imports Html2Image
Imports TwitterApi


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Controls "

#End Region

#Region " Declarations "

#Region " DrawToClipboard "

    ''' <summary>
    ''' Window handle read from the registry value LoaderHandle in frmMain_Shown; a message is
    ''' posted to it only when it is nonzero.
    ''' </summary>
    Private HWND_Loader As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Clipboard watcher; its DrawClipboard event is wired to Handle_DrawClipboard in frmMain_Load.
    ''' </summary>
    Private cb As ClipboardSpy = New ClipboardSpy
    ' Wir merken uns das letzte Fenster, das wir schließen wollen, damit er nicht dauernd durchprobiert

    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Base processing runs first for every message. Afterwards, on WM_ENTERIDLE and only while
        ' HandleMsg is set, LParam is used as the idle window's handle: its child of class
        ' SHELLDLL_DefView is looked up and sent a WM_COMMAND with a fixed command id.
        Const WM_ENTERIDLE As Integer = &H121
        Const WM_COMMAND As UInteger = &H111

        'Hier nur eingreifen, wenn im Formload die Var initialisiert wurde
        'und nur, wenn der die richtige Message erhalten hat
        MyBase.WndProc(m)

        ' Comparing with m_lastDialogHandle sends the command once per window; repeated idle
        ' messages from the same window are skipped until a different handle arrives.
        If m.Msg = WM_ENTERIDLE AndAlso Me.HandleMsg AndAlso m.LParam <> Me.m_lastDialogHandle Then
            m_Tools.SendMessage(m_Tools.FindWindowEx(m.LParam, IntPtr.Zero, "SHELLDLL_DefView", ""), WM_COMMAND, New IntPtr(28717), IntPtr.Zero)

            ' Wir merken uns das letzte Fenster, das wir geschlossen haben, damit er nicht dauernd meldet, das das Fenster nicht existiert
            Me.m_lastDialogHandle = m.LParam
        End If

    End Sub

#End Region

#Region " Form Allgemeine Var "

    ''' <summary>
    ''' False while the small startup layout is active (SetSmallSize) and True only after
    ''' SetFullSize; Handle_DrawClipboard reacts only when it is True.
    ''' </summary>
    Private FormIsInit As Boolean = False
    Friend oLogEntry As DV_Log = New DV_Log
    Dim CanConnect As Boolean = True
    Private _TripIsOpen As Boolean = False
    Friend GroundCourseTimeSpan As Integer = 11
    Private pDefaultColor As Color = Color.Transparent
    Private pAlternateColor As Color = Color.Red
    Private pViewAlternateColor As Boolean = True
    Private GoExit As Boolean = False
    Friend CorrFactLog As Double = 1

    ''' <summary>
    ''' The setter keeps the two database creation buttons disabled while a trip is open and enables
    ''' them otherwise. Handle_NMEADataProcessed stores AIS data only while this is True.
    ''' </summary>
    Friend Property TripIsOpen() As Boolean
        Get
            Return _TripIsOpen
        End Get
        Set(value As Boolean)
            _TripIsOpen = value
            btn_DBCreateInitial.Enabled = Not _TripIsOpen
            btn_DBCreateStamm.Enabled = Not _TripIsOpen
        End Set
    End Property
#End Region

#Region " Video Declarationen "

    Private _LastCamera As String = ""
    ''' <summary>
    ''' The setter writes only on change. If the value differs, it loads the UseWebcam config
    ''' record, puts the name into its S field, updates the database and then caches the value.
    ''' Setting the same name again causes no database write.
    ''' </summary>
    Friend Property LastCamera() As String
        Get
            Return _LastCamera
        End Get
        Set(value As String)
            If value <> LastCamera Then
                Dim cfg As DV_Config = db.DK_Config.GetConfig(TConfig.UseWebcam)
                cfg.S = value
                db.DK_Config.Update(cfg)
                _LastCamera = value
            End If
        End Set
    End Property

    Private _LastMicrophone As String = String.Empty
    ''' <summary>
    ''' Same pattern as LastCamera, but the value is stored in the LastMicrophone config record.
    ''' </summary>
    Friend Property LastMicrophone() As String
        Get
            Return _LastMicrophone
        End Get
        Set(value As String)
            If value <> LastMicrophone Then
                Dim cfg As DV_Config = db.DK_Config.GetConfig(TConfig.LastMicrophone)
                cfg.S = value
                db.DK_Config.Update(cfg)
                _LastMicrophone = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replacing the webcam first frees the unmanaged block in m_ip, then stops and disposes the
    ''' previous capture object, so only one capture object is held at a time. Exceptions during
    ''' cleanup are swallowed, and the new value is assigned in every case. Assigning Nothing
    ''' therefore just releases the old object.
    ''' </summary>
    Friend Property Webcam As CameraPreviewCaptureSnapshot
        Get
            Return Me._Webcam
        End Get
        Set(value As CameraPreviewCaptureSnapshot)
            Try
                If m_ip <> IntPtr.Zero Then
                    Marshal.FreeCoTaskMem(m_ip)
                    m_ip = IntPtr.Zero
                End If

                If Me._Webcam IsNot Nothing Then
                    Me._Webcam.Stop()
                    Me._Webcam.Dispose()
                    Me._Webcam = Nothing
                End If
            Catch ex As Exception

            End Try

            Me._Webcam = value

        End Set
    End Property

    ''' <summary>
    ''' COM task memory pointer; zero means there is nothing to free. The Webcam setter frees it and
    ''' resets it to zero.
    ''' </summary>
    Private m_ip As IntPtr = IntPtr.Zero
#End Region

#Region " Progressbar "

    ''' <summary>
    ''' These progress controls are created in code, not by the designer; InitProgressBars positions
    ''' them and adds them to the form.
    ''' </summary>
    Private prg_Single As ProgressBar = New ProgressBar
    Private prg_Global As ProgressBar = New ProgressBar
    Friend lbl_ProgressInfo As Label = New Label
    Private lbl_ProgressGesamt As Label = New Label
    ''' <summary>
    ''' Maximum of prg_Global. The values 2 and 5 passed to SetGlobalProgress in frmMain_Shown are
    ''' steps out of this total.
    ''' </summary>
    Private GlobalProgressSteps As Integer = 10

#End Region

#Region " GoFree Var "

    Private _GoFreeReconnectAction As eGoFreeReconnectAction = eGoFreeReconnectAction.none


#End Region

#Region " Media Player "

    ''' <summary>
    ''' The player window geometry starts at -1 and is read from the player's registry preferences
    ''' in frmMain_Shown.
    ''' </summary>
    Private wmplayer_W As Integer = -1
    Private wmplayer_H As Integer = -1
    Private wmplayer_X As Integer = -1
    Private wmplayer_Y As Integer = -1

#End Region


    ''' <summary>
    ''' SetSmallSize sets this to False. SetFullSize sets it to True only once SplitContainer1 has a
    ''' window handle.
    ''' </summary>
    Private AllowSaveSplitterPositionAndColumnWidth As Boolean = False
    Private Cameras As List(Of DC_Camera) = New List(Of DC_Camera)

    Private toggle As Boolean = False

#Region " Autologvariablen "

    Private _InitializingAL As Boolean = False
    Private _StartALIntervall As Integer = -1
    Private RMCCourseIsValid As Boolean = False
    Private LastPosition As TPosition = New TPosition()
    Private AktPosition As TPosition = New TPosition()
    Private _TmrLogTicks As Integer = 0
    Private pGroundCourseProgress As Integer = 0
    Private _ALIntervalMinute As Double = -1


    ' GPS Var

    Private lastDataFromClipboard As String = String.Empty

    ' Tracklog

    Private _LastTracklog As Date = New Date(2000, 12, 31)
    Private _CanWriteTracklog As Boolean = False
    Private _CanWriteLog As Boolean = False

#End Region

#Region " CloseVar "

    ''' <summary>
    ''' Set in frmMain_Shown just before Close when the configuration file is missing.
    ''' </summary>
    Friend _CloseByRestore As Boolean = False

#End Region

#Region " Log Var "

    Private pLogEvent As New DV_ParamValue
    Private MediaType As eBinType = eBinType.PDA
    Private MultimediaStyle As eMultimediaStyle = eMultimediaStyle.Capture
    Dim CanAutoRefresh As Boolean = True
    Dim AddedTrips As List(Of Integer) = New List(Of Integer)

#End Region

#Region " Logübersicht "

    Dim BackToReview As Boolean = False
    Private _ViewLogIndex As Integer = -1
    Friend _lst_LogsToView As New List(Of DV_Log)


#End Region

#Region " Snapshot Var "

    Private _SnapshotInTime As DateTime = DateTime.MaxValue
    Private _SnapshotSeconds As Integer = 0
    Private _PlayMultimediaBeforeCreateSnapshot As Boolean = False

#End Region

    Private pViewLastPic As Boolean = False

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Runs after InitializeComponent, so the designer controls exist before the form is published
    ''' as m_Tools.MainForm.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        m_Tools.MainForm = Me

    End Sub

#End Region

#Region " Methods "
#Region " Ereignisbehandlung allgemein Einstellungen "

    ''' <summary>
    ''' Handles clipboard changes. A bitmap refreshes the weather view through FillWEWeather, but
    ''' only after FormIsInit is set. The refresh happens when "other sources" is selected, or when
    ''' neither DWD sea weather nor NAVTEX is selected.
    ''' </summary>
    Private Sub Handle_DrawClipboard(sender As Object, e As IDataObject)
        'overridden DrawClipboard event for ClipboardSpy

        If e.GetDataPresent(DataFormats.Bitmap) And FormIsInit Then
            If rbtn_WESonstQuellen.Checked OrElse Not (rbtn_WEDWDSeewetter.Checked Or rbtn_WENAVTEX.Checked) Then
                Me.FillWEWeather(Nothing, 0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only wires handlers and prepares state that needs no database; database access waits for
    ''' frmMain_Shown. The NMEA handlers are subscribed and the listeners initialised before the
    ''' thread starts, so no processed data arrives unhandled.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load

        AddHandler cb.DrawClipboard, AddressOf Handle_DrawClipboard

        AddHandler th_AutoUpload.CountChanged, AddressOf Handle_AutoUploadQueueCountChanged
        AddHandler AsyncWebResponse.DataRecorded, AddressOf Handle_DataRecorded

        AddHandler ViewConsole.EventClickTripButton, AddressOf btn_ViewTrip_Click
        AddHandler ViewConsole.EventClickCrewButton, AddressOf btn_ViewCrewInfo_Click
        AddHandler ViewConsole.EventClickLogentryEdit, AddressOf btn_EditLogEntry_Click
        AddHandler ViewConsole.EventClickLogentryDelete, AddressOf btn_DeleteLogEntry_Click
        AddHandler ViewConsole.EventLogentryChanged, AddressOf Handle_SelectedLogentryChanged
        AddHandler ViewConsole.EventLogentryImageIndexChanged, AddressOf Handle_LogentryImageIndexChanged
        AddHandler ViewConsole.EventClickAISInfo, AddressOf Handle_ViewAISInfo_Click
        ' The view console's position labels get their own formatting delegates; the live console
        ' gets a different pair below.
        ViewConsole.ILLatitude.CustomFormatLatitude = New OBLEVIO.InputLabel.FormatValueDelegate(AddressOf ViewFormatLatitude)
        ViewConsole.ILLongitude.CustomFormatLongitude = New OBLEVIO.InputLabel.FormatValueDelegate(AddressOf ViewFormatLongitude)

        AddHandler clive.EventClickAISInfo, AddressOf btn_AISInfo_Click
        AddHandler clive.EventClickMultimediaCapture, AddressOf btn_RecordAudio_Click
        AddHandler clive.EventClickMultimediaTrash, AddressOf btn_ScrapMultimedia_Click
        AddHandler clive.EventAudioDeviceChanged, AddressOf EventAudioDeviceChanged
        AddHandler clive.EventClickPictureCapture, AddressOf btn_CapturePic_ButtonClick
        AddHandler clive.EventClickPictureTrash, AddressOf btn_ScrapPic_Click
        AddHandler clive.EventClickCrewButton, AddressOf btn_CrewInfo_Click
        AddHandler clive.btn_LiveWriteLogentry.MouseEnter, AddressOf btn_WriteLog_MouseEnter
        AddHandler clive.btn_LiveWriteLogentry.MouseLeave, AddressOf btn_WriteLog_MouseLeave
        AddHandler clive.btn_LiveWriteLogentry.Paint, AddressOf btn_WriteLog_Paint
        AddHandler clive.EventClickSaveButton, AddressOf SaveButtonClick
        AddHandler clive.lst_Logevent.SelectedIndexChanged, AddressOf lst_LogEvent_SelectedIndexChanged
        AddHandler clive.EventClickTripButton, AddressOf btn_StartEndTrip_Click
        clive.ILLatitude.CustomFormatLatitude = New OBLEVIO.InputLabel.FormatValueDelegate(AddressOf FormatILLatitude)
        clive.ILLongitude.CustomFormatLongitude = New OBLEVIO.InputLabel.FormatValueDelegate(AddressOf FormatILLongitude)

        ' Right-clicking the picture capture button opens mnu_WaitBeforeCreateSnapshot.
        clive.btn_CapturePicture.ContextMenuStrip = mnu_WaitBeforeCreateSnapshot

        ' Typing "-" into one coordinate clears the other; see Handle_LatitudeChanged and
        ' Handle_LongitudeChanged.
        AddHandler clive.fbKompassCourse.AngleChanged, AddressOf HandleCourseChanged
        AddHandler clive.ILLatitude.TempValueChanged, AddressOf Handle_LatitudeChanged
        AddHandler clive.ILLongitude.TempValueChanged, AddressOf Handle_LongitudeChanged

        m_Tools.TripConVersion = New TVersion(Application.ProductVersion)

        ' Starts in the 500x135 layout. SetSingleProgress(-1, "") then shows an animated marquee
        ' with no text until Shown continues.
        SetSmallSize()

        InitProgressBars()
        SetSingleProgress(-1, String.Empty)

        TripCon.Classes.TripConLizenzanforderung.RegisterLicenseFile()

        OpenLogFiles(True)

        FillTimeMittel()

        ' Image keys "starttrip" and "endtrip" come from fixed indexes 4 and 5 of ButtonPics.
        clive.AddImage(ButtonPics.Images(4), "starttrip")
        clive.AddImage(ButtonPics.Images(5), "endtrip")
        ViewConsole.ImageKeyTripButton = "show"


        WeatherStuff.bmp_Textfile = ButtonPics.Images("textfile")
        WeatherStuff.bmp_Image = ButtonPics.Images("image")

        ' Both lists keep their items sorted newest first through these comparers.
        Me.lv_FoundTrips.ListViewItemSorter = New SortTripsDownByDate
        Me.lv_Logentries.ListViewItemSorter = New SortLogentryDownByDate

        AddHandler NMEA_Stuff.nmea.DataProcessed, AddressOf Handle_NMEADataProcessed

        AddHandler NMEA_Stuff.nmea.AddInfo, AddressOf Handle_AddInfo

        NMEA_Stuff.NMEAThreadHandler.InitNMEAListeners()

        NMEA_Stuff.nmea.StartThread(Me.Handle)

    End Sub

    ''' <summary>
    ''' Only PAIS data is handled, and only when the license allows NMEA and a trip is open; the raw
    ''' sentence is stored with the current UTC time. All other data types are ignored.
    ''' </summary>
    Private Sub Handle_NMEADataProcessed(sender As Object, e As NMEAListenerEventArgs)

        If m_Tools.lic.AllowNMEA Then
            Select Case e.dataType
                Case eNMEADataType.PAIS
                    If Me.TripIsOpen Then
                        ' Das Log ist offen, Daten einfügen
                        db.insertAisRawData(New DC_NMEARawData(DateTime.UtcNow, e.data.getRawdata))

                    End If

                Case Else

            End Select
        End If

    End Sub


    ''' <summary>
    ''' When the latitude input is just "-", the longitude value is set to Nothing as well.
    ''' </summary>
    Private Sub Handle_LatitudeChanged(sender As Object, e As OBLEVIO.InputLabel.TempValueChangedEventArgs)
        Dim il As OBLEVIO.InputLabel = sender

        If e.NewValue = "-" Then
            clive.ILLongitude.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Handle_LatitudeChanged: a lone "-" in longitude clears the latitude.
    ''' </summary>
    Private Sub Handle_LongitudeChanged(sender As Object, e As OBLEVIO.InputLabel.TempValueChangedEventArgs)
        Dim il As OBLEVIO.InputLabel = sender

        If e.NewValue = "-" Then
            clive.ILLatitude.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empties both labels, zeroes both bars and hides them; SetSingleProgress makes them visible
    ''' again.
    ''' </summary>
    Private Sub ResetProgressBars()
        lbl_ProgressInfo.Text = String.Empty
        lbl_ProgressGesamt.Text = String.Empty
        prg_Single.Value = 0
        prg_Global.Value = 0
        prg_Single.Visible = False
        prg_Global.Visible = False
    End Sub

    ''' <summary>
    ''' Both bars span the client width minus 15 px on each side, with the single bar at y=65 and
    ''' the global bar at y=150. Each label's top is the bar's top minus the label height, so the
    ''' label sits just above its bar. Width comes from the current client size, which is why
    ''' frmMain_Load calls this after SetSmallSize.
    ''' </summary>
    Private Sub InitProgressBars()

        prg_Single.Width = Me.ClientSize.Width - 30
        prg_Single.Location = New Point(15, 65)

        lbl_ProgressInfo.AutoSize = True
        lbl_ProgressInfo.BackColor = Color.Transparent
        lbl_ProgressInfo.Location = New Point(15, prg_Single.Top - lbl_ProgressInfo.Height)

        prg_Global.Width = Me.ClientSize.Width - 30
        prg_Global.Location = New Point(15, 150)
        prg_Global.Maximum = GlobalProgressSteps

        lbl_ProgressGesamt.AutoSize = True
        lbl_ProgressGesamt.BackColor = Color.Transparent
        lbl_ProgressGesamt.Location = New Point(15, prg_Global.Top - lbl_ProgressGesamt.Height)
        lbl_ProgressGesamt.Text = String.Empty

        Me.Controls.Add(prg_Single)
        Me.Controls.Add(prg_Global)
        Me.Controls.Add(lbl_ProgressInfo)
        Me.Controls.Add(lbl_ProgressGesamt)

    End Sub

    ''' <summary>
    ''' A negative value switches the single bar to marquee, hides the global bar and shrinks the
    ''' window to 500x135. Zero or more shows both bars, sets the value and grows the window to
    ''' 500x250. Every call recenters the form and runs DoEvents so the change paints while the
    ''' caller keeps the UI thread busy. Example: SetSingleProgress(100, text) after the database
    ''' check shows a full bar in the taller layout. Value must lie within the bar's range,
    ''' otherwise the ProgressBar throws.
    ''' </summary>
    Friend Sub SetSingleProgress(ByVal Value As Integer, ByVal info As String)

        Me.prg_Single.Visible = True
        Me.prg_Global.Visible = True

        Me.lbl_ProgressInfo.Text = info

        If Value < 0 Then
            Me.prg_Single.Style = ProgressBarStyle.Marquee
            Me.prg_Global.Value = 0
            Me.Size = New Size(500, 135)
            Reposition()
            Me.lbl_ProgressGesamt.Visible = False
            Me.prg_Global.Visible = False
        Else
            Me.lbl_ProgressGesamt.Visible = True
            Me.prg_Global.Visible = True
            Me.prg_Single.Style = ProgressBarStyle.Blocks
            Me.prg_Single.Value = Value
            Me.Size = New Size(500, 250)
            Reposition()
        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Value must lie between 0 and GlobalProgressSteps; DoEvents repaints the bar immediately.
    ''' </summary>
    Private Sub SetGlobalProgress(ByVal Value As Integer)

        Me.prg_Global.Value = Value
        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Rebuilds the list with nine fixed minute values from 5 to 120. Clearing first keeps repeated
    ''' calls from duplicating entries. frmMain_Shown later selects index 0, which is 5 minutes.
    ''' </summary>
    Friend Sub FillTimeMittel()
        'FillTimeMittel
        With lst_TimeMittel.Items
            .Clear()

            .Add(New TValueUnit(5, eLabelID.Zeit_Min))
            .Add(New TValueUnit(10, eLabelID.Zeit_Min))
            .Add(New TValueUnit(20, eLabelID.Zeit_Min))
            .Add(New TValueUnit(30, eLabelID.Zeit_Min))
            .Add(New TValueUnit(40, eLabelID.Zeit_Min))
            .Add(New TValueUnit(50, eLabelID.Zeit_Min))
            .Add(New TValueUnit(60, eLabelID.Zeit_Min))
            .Add(New TValueUnit(90, eLabelID.Zeit_Min))
            .Add(New TValueUnit(120, eLabelID.Zeit_Min))
        End With
    End Sub

    ''' <summary>
    ''' Switches to the progress-only layout by hiding the tabs and clearing FormIsInit and the
    ''' splitter-saving flag. WorkSize is recorded only on the first call, so a later call cannot
    ''' overwrite it with the small size.
    ''' </summary>
    Friend Sub SetSmallSize()

        Me.AllowSaveSplitterPositionAndColumnWidth = False

        Me.AutoScroll = False
        Me.FormIsInit = False
        Me.TabControl1.Hide()
        Me.lbl_TCWebAutoUploadWarning.Hide()

        If Not WorkSize.HasValue Then
            WorkSize = Size
        End If

        Me.MinimumSize = New Size(500, 135)
        Me.Size = New Size(500, 135)
        Me.Reposition()

        Me.Refresh()


    End Sub

    ''' <summary>
    ''' Width is 1014, or 1352 when dpi is above 96. Height scales 600 on Windows 8 and 590
    ''' otherwise by dpi/96. Example: at dpi 144 the non-Windows-8 height is CInt(590 * 1.5) = 885.
    ''' </summary>
    Friend Sub SetFullSize(ByVal initVideoDevices As Boolean)

        Me.AutoScroll = True

        m_main1.RefreshTitleText()

        Dim WindowsVersion As String = ""

        ' On Windows 8 the computed size is applied without screen caps, and both consoles are
        ' moved to (2,10).
        If SysInfo.GetWindowsVersion(WindowsVersion) = SysInfo.TWinVer.Win8 Then
            Dim w As Integer = m_Tools.IIf(Me.dpi > 96, 1352, 1014)
            Dim h As Integer = m_Tools.IIf(Me.dpi > 96, CInt(600 * (Me.dpi / 96)), 600)

            Me.MinimumSize = New Size(w, h)
            Me.Size = New Size(w, h)
            Me.clive.Location = New Point(2, 10)
            Me.ViewConsole.Location = New Point(2, 10)
        Else
            Dim w As Integer = m_Tools.IIf(Me.dpi > 96, 1352, 1014)
            Dim h As Integer = m_Tools.IIf(Me.dpi > 96, CInt(590 * (Me.dpi / 96)), 590)

            Me.MinimumSize = New Size(w, h)

            ' The minimum size is set before these caps. For example, at dpi 96 on a 1920x1080
            ' screen the minimum is 1014x590 and the requested size becomes 1280x720.
            If Screen.PrimaryScreen.Bounds.Width > 1280 Then
                w = 1280 ' TPC-142
            End If

            If Screen.PrimaryScreen.Bounds.Height > 720 Then
                h = 720 ' TPC-142
            End If

            Me.Size = New Size(w, h)
        End If

        Me.Reposition()

        ' FormIsInit becomes True only here, after resizing, which enables the clipboard handler.
        ' Splitter and column saving is allowed only if the splitter already has a handle.
        FormIsInit = True
        TabControl1.Visible = True
        AllowSaveSplitterPositionAndColumnWidth = SplitContainer1.IsHandleCreated

        Refresh()

        ' Video devices are initialised last, after the full layout is visible; frmMain_Shown
        ' passes True.
        If initVideoDevices Then
            Me.InitVideoDevices()
        End If

    End Sub

    ''' <summary>
    ''' Centers the form with GetLocationToCenterForm. Every size change in this file calls it so
    ''' the resized window stays centered.
    ''' </summary>
    Private Sub Reposition()

        Me.Location = GetLocationToCenterForm(Me)

    End Sub

#End Region

#Region " Form "

    ''' <summary>
    ''' Runs the database-dependent startup once the form is visible. Dialog styles and the
    ''' streaming and GoFree setups come first. Everything else requires the configuration file;
    ''' without it a message is shown, GoExit and _CloseByRestore are set and the form closes.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim actFunction As String = String.Format("{0}.frmMain_Shown", Me.Name)
        Dim AblaufText As String = String.Format("{0} --> {1}.frmMain_Shown", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        StartSubFunction(AblaufText)

        Me.DlgStyle_Close = Get_DlgStyle_Close(Me)
        Me.DlgStyle_Error = Get_DlgStyle_Error(Me)
        Me.DlgStyle_UeberschreibenAbbrechen = Get_DlgStyle_UeberschreibenAbbrechen(Me)
        Me.DlgStyle_WiederherstellenAbbrechen = Get_DlgStyle_WiederherstellenAbbrechen(Me)
        Me.DlgStyle_DBErzeugenAbbrechen = Get_DlgStyle_DBErzeugenAbbrechen(Me)
        Me.DlgStyle_DeleteOrNot = Get_DlgStyle_DelOrNot(Me)
        Me.DlgStyle_ClearOrNot = Get_DlgStyle_ClearOrNot(Me)
        Me.DlgStyle_BeendenOrNot = Get_DlgStyle_BeendenOrNot(Me)
        Me.DlgStyle_StarttripAbbrechen = Get_DlgStyle_StarttripAbbrechen(Me)
        Me.DlgStyle_QuickinfoAbbrechen = Get_DlgStyle_QuickinfoAbbrechen(Me)

        InitRtsp()
        InitMxPEG()
        InitGoFree()

        If m_Tools.Config.FileExists Then
            Dim hasHandle As Boolean = True
            Dim lh As Integer
            ' A nonzero LoaderHandle is treated as a window handle and gets a posted message. The
            ' value is then reset to 0, so a later start does not reuse the old handle.
            GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\OBLEVIO GmbH\TripCon", "LoaderHandle", lh)

            Me.HWND_Loader = New IntPtr(lh)
            If Me.HWND_Loader <> IntPtr.Zero Then
                TripCon.Classes.Native.PostMessage(Me.HWND_Loader, &H10, 0, 0)
            End If

            SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\OBLEVIO GmbH\TripCon", "LoaderHandle", 0)

            ' A database path stored in the registry takes precedence. Otherwise the current
            ' db.fn_Database is written back, so the registry holds a path after the first run.
            ' The path is set before TestDatabaseByProgrammstart runs.
            Dim strDatabase As String = String.Empty
            GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\OBLEVIO GmbH\TripCon", "database", strDatabase)
            If Not String.IsNullOrEmpty(strDatabase) Then
                db.fn_Database = strDatabase
            Else
                SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\OBLEVIO GmbH\TripCon", "database", db.fn_Database)
            End If
            m_Tools.LogInfo(String.Format("Database: '{0}'", db.fn_Database), m_Tools.eLogInfoType.info, 0)
            TabControl1.SizeMode = TabSizeMode.Fixed
            TabControl1.ItemSize = New Size(110, TabControl1.ItemSize.Height)

            ' Errors reading the player preferences are ignored so they cannot stop startup.
            Try
                'mediaplayer window dimensions
                m_Tools.GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Height", Me.wmplayer_H)
                m_Tools.GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Width", Me.wmplayer_W)
                m_Tools.GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "X", Me.wmplayer_X)
                m_Tools.GetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Y", Me.wmplayer_Y)
            Catch

            End Try

            ' Default search range runs from a fixed start date to the end of the current year.
            ' Index 0 is selected in both lists.
            dtp_From.Value = New Date(2008, 1, 1)
            dtp_To.Value = New Date(Now.Year, 12, 31)
            lst_ALIntervall.SelectedIndex = 0
            lst_TimeMittel.SelectedIndex = 0

            ' The Finally block restores the cursor even if the database check or InitForm throws;
            ' the exception itself still propagates.
            Cursor = Cursors.WaitCursor

            Try

                SetSingleProgress(-1, String.Empty)

                InitBackColor()

                m_Tools.InitPerformanceCounter()

                Randomize()

                ' Global progress moves from 2 to 5 of GlobalProgressSteps around the database
                ' check.
                SetGlobalProgress(2)
                TestDatabaseByProgrammstart()
                SetSingleProgress(100, m_Translation.TT.GetText(eLabelID.Status_DB_Check))
                SetGlobalProgress(5)

                InitForm(actFunction, False)

                CheckLastManualBackup()

                ' USB device notifications are registered only after InitForm has set up the form.
                USBDevice = New DeviceChangeNotify.DeviceNotify

                AddHandler USBDevice.DeviceConnect, AddressOf Handle_DeviceConnect
                AddHandler USBDevice.DeviceDisconnect, AddressOf Handle_DeviceDisconnect

                frmWaitingQueue = New frm_UploadQueue

            Finally
                Cursor = Cursors.Default
            End Try

            ' SetFullSize(True) sets FormIsInit and initialises the video devices, so it follows
            ' all database setup.
            StopDauerSubFunction(AblaufText)

            SetFullSize(True)
            ShowQuickInfoOnMissingShip()

            ' Focus moves to the control after the log event list, and a Tab keystroke is queued
            ' behind it.
            Me.SelectNextControl(clive.lst_Logevent, True, True, False, True)
            SendKeys.Send(vbTab)

            WeatherStuff.StartWIBThread()

            If hasHandle Then
                ' tmr_GetNMEA starts only after the full layout and the weather thread are
                ' running.
                tmr_GetNMEA.Start()
            End If

            ' Both helpers read only the first command-line argument: a .tcdb file is copied in,
            ' and a .tcl file is read for serial numbers.
            CopyPassedDatabaseFile()
            ReadSerialnumbersAndShowLicenceConfiguration()

        Else

            DialogBox.Show(m_Translation.TT.StringMissingConfigFile(), Me.DlgStyle_Close, 0, 0)

            GoExit = True
            Me._CloseByRestore = True
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Only the first argument after the executable path is checked, and only if it ends in .tcl,
    ''' in any letter case. The license dialog opens only if at least one serial was read. With no
    ''' arguments or another extension, the list stays empty and nothing is shown.
    ''' </summary>
    Private Sub ReadSerialnumbersAndShowLicenceConfiguration()
        Dim lst_Serials As New List(Of GD.TTclElement)
        Dim commandlineArguments() As String = Environment.GetCommandLineArgs
        If commandlineArguments.Length > 1 Then
            Dim filename As String = commandlineArguments(1)
            If filename.EndsWith(".tcl", StringComparison.InvariantCultureIgnoreCase) Then
                lst_Serials = TripConLizenzanforderung.ReadSerialnumbersFromXml(filename)
            End If
        End If

        If lst_Serials.Count > 0 Then
            ShowLizenzverwaltung(lst_Serials)
        End If

    End Sub

    ''' <summary>
    ''' An existing .tcdb argument is copied to TripCon.tcdb in the common application data folder,
    ''' overwriting any file already there. The copy's read-only attribute is then cleared so the
    ''' copy can be written.
    ''' </summary>
    Private Sub CopyPassedDatabaseFile()
        Dim lst_Serials As New List(Of GD.TTclElement)
        Dim commandlineArguments() As String = Environment.GetCommandLineArgs
        If commandlineArguments.Length > 1 Then
            Dim filename As String = commandlineArguments(1)
            If filename.EndsWith(".tcdb", StringComparison.InvariantCultureIgnoreCase) Then
                Dim destFileName As String = Path.Combine(m_Tools.CommonAppData(), "TripCon.tcdb")
                If File.Exists(filename) Then
                    File.Copy(filename, destFileName, True)
                    SetReadOnlyAttribute(destFileName, False)
                End If
            End If
        End If

        If lst_Serials.Count > 0 Then
            ShowLizenzverwaltung(lst_Serials)
        End If

    End Sub


#End Region

#End Region


End Class
