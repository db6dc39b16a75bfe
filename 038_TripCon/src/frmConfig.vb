' Shows one settings page (general options, folders, cameras or units), chosen by the enum passed
' to the constructor. Current values come from the database configuration records and shared
' settings, and most changes are written back at once by each control's change or leave handler.
' The flag pInnerChange is held True while Load and Init fill the controls, so those handlers do
' not store values that are only being displayed. Unit choices work differently: FillUnits fills
' them only for the units page, and SaveUnits stores them only when the OK button closes that
' page. Closing the form reinitialises the NMEA reader.
Option Strict On
Imports System.Windows.Forms


Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes
Imports m_Tools = TripCon.m_Tools
Imports m_Translation = TripCon.m_Translation
Imports m_main1 = TripCon.m_main1

Imports System.IO
Imports System.Reflection

Public Class frmConfig

	''' <summary>
	''' Selects which panel, size and title the ConfigStyle setter applies. Livereport matches no
	''' case body, so all four panels stay hidden and the size and title keep their designed values.
	''' </summary>
	Enum eConfigStyle
		Allgemein = 0
		Folders = 1
		Cameras = 2
		Livereport = 3
		Units = 4
	End Enum

	''' <summary>
	''' Set True only in the Shown handler, so it stays False for the whole of Load.
	''' </summary>
	Private InitialisationCompleted As Boolean = False

	''' <summary>
	''' ConfigStyle must be assigned after InitializeComponent because its setter uses the panels
	''' and group box that the designer creates.
	''' </summary>
	Public Sub New(ByVal cfgStyle As eConfigStyle)

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		ConfigStyle = cfgStyle
		' Mono lays out no child of an AutoSize form whose size already holds its content: the panels docked in
		' the form keep the designed size and the OK button lies outside the page's window. Lay them out for it.
		Me.LayoutEngine.Layout(Me, New LayoutEventArgs(Me, "Bounds"))

	End Sub

	Private _ConfigStyle As eConfigStyle
	''' <summary>
	''' The setter hides all four panels first, then shows only the panel for the chosen page and
	''' sets the form's size and translated title. For the four handled pages exactly one panel is
	''' visible afterwards; Units, for example, gives a 292 x 273 form.
	''' </summary>
	Private Property ConfigStyle() As eConfigStyle
		Get
			Return _ConfigStyle
		End Get
		Set(ByVal Value As eConfigStyle)
			_ConfigStyle = Value
			pnl_Allgemein.Visible = False
			pnl_Cameras.Visible = False
			pnl_Folders.Visible = False
			pnl_Units.Visible = False
			Select Case ConfigStyle
				Case eConfigStyle.Units
					pnl_Units.Visible = True
					Me.Size = New System.Drawing.Size(292, 273)
					Me.Text = TT.GetText(eLabelID.Config) & " - " & TT.GetText(eLabelID.Units)
				Case eConfigStyle.Allgemein
					pnl_Allgemein.Visible = True
					Me.Size = New System.Drawing.Size(450, 550)
					Me.Text = TT.GetText(eLabelID.Config) & " - " & TT.GetText(eLabelID.AllgemeinConfig)
				Case eConfigStyle.Cameras
					pnl_Cameras.Visible = True
					Me.Size = New System.Drawing.Size(634, 333)
					Me.Text = TT.GetText(eLabelID.Config) & " - " & TT.GetText(eLabelID.CameraSettings)
					gbx_Camera.Text = TT.GetText(eLabelID.CameraSettings)
				Case eConfigStyle.Folders
					pnl_Folders.Visible = True
					Me.Size = New System.Drawing.Size(688, 330)
					Me.Text = TT.GetText(eLabelID.Config) & " - " & TT.GetText(eLabelID.DirSettings)
				Case eConfigStyle.Livereport
			End Select
		End Set
	End Property

	''' <summary>
	''' Obtained from the main form in Load; the DialogBox calls in the handlers pass them, which
	''' works once Load has run.
	''' </summary>
	Private DlgStyle_Close As DialogStyle
	Private DlgStyle_Error As DialogStyle

	''' <summary>
	''' Lists every system time zone and preselects the stored default. DefaultTimeZoneIndex starts
	''' at 0, so the first entry is selected when no zone equals the default. Load calls this while
	''' pInnerChange is True, so the selection does not trigger the main form updates in
	''' SelectedIndexChanged.
	''' </summary>
	Private Sub InitTimeZoneList()
		lst_TimeZoneInfo.Items.Clear()
		Dim DefaultTimeZoneIndex As Integer = 0
		For Each mTimeZoneInfo As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
			Dim mIndex As Integer = lst_TimeZoneInfo.Items.Add(mTimeZoneInfo)
			If mTimeZoneInfo.Equals(m_Tools.DefaultTimeZone) Then
				DefaultTimeZoneIndex = mIndex
			End If
		Next

		' Index 0 passes this test whenever the list has any item, so the Else branch runs only
		' for an empty list, where it selects nothing either.
		If DefaultTimeZoneIndex >= 0 AndAlso DefaultTimeZoneIndex < lst_TimeZoneInfo.Items.Count Then
			lst_TimeZoneInfo.SelectedIndex = DefaultTimeZoneIndex
		Else
			If lst_TimeZoneInfo.Items.Count > 0 Then
				lst_TimeZoneInfo.SelectedIndex = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Runs however the form is closed and whichever page was shown.
	''' </summary>
	Private Sub frmConfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' ... reinit NMEA Reader
		NMEA_Stuff.InitNMEA()
	End Sub

	Private Sub frmConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.F1 Then
			OpenHelpFile(eHelpContext.FirstPage)
		End If
	End Sub

	''' <summary>
	''' Fills the controls of every page, apart from the unit lists. Init runs before the guarded
	''' block and sets and clears pInnerChange itself, so the flag is raised again here to keep the
	''' handlers from storing any of the assignments below.
	''' </summary>
	Private Sub frmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		TranslateGUI()

		Init()

		DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
		DlgStyle_Error = MainForm.Get_DlgStyle_Error(Me)

		pInnerChange = True
		Try
			InitBackColor()

			' The record keeps the on/off state in I, where any value above 0 counts as on, and
			' the height in F.
			Dim DV_Config As DV_Config = db.DK_Config.GetConfig(TConfig.BarometerHeightNN)
			chk_BarometerHeightNN.Checked = DV_Config.I > 0
			edt_BarometerHeightNN.Value = DV_Config.F

			' check if a WIB-device is connected
			Select Case WIBReaderDll.WIB.OpenWibDevice()
				' Only these four device kinds show the height correction panel; any other result
				' hides it.
				Case WIBReaderDll.WIB.eDevice.WIB, WIBReaderDll.WIB.eDevice.WIBMinus, WIBReaderDll.WIB.eDevice.WIBPlus1, WIBReaderDll.WIB.eDevice.WIBPlus2
					pnl_BarometerHeightNN.Visible = True
				Case Else
					pnl_BarometerHeightNN.Visible = False

			End Select
			' The device was opened only to learn its kind, so it is closed again at once.
			WIBReaderDll.WIB.CloseWIBDevice()

			DV_Config = db.DK_Config.GetConfig(TConfig.LastManualBackup)
			Dim mChecked As Boolean = False
			Boolean.TryParse(DV_Config.S, mChecked)
			chk_BackupReminder.Checked = mChecked
			edt_BackupReminder.Value = DV_Config.I

			' Unit lists are filled only for the units page, and the OK button guards SaveUnits
			' with the same test.
			If ConfigStyle = eConfigStyle.Units Then FillUnits()
			InitOnScreenKeyboard()
			InitDirs()
			InitTimeZoneList()
		Finally
			pInnerChange = False
		End Try
	End Sub

	''' <summary>
	''' Detaches the handler while the checkbox is set from m_Tools, so the value is not written
	''' back, then reattaches it. The pInnerChange guard would also block the write.
	''' </summary>
	Private Sub InitOnScreenKeyboard()
		RemoveHandler chk_OnScreenKeybord.CheckedChanged, AddressOf chk_OnScreenKeybord_CheckedChanged
		chk_OnScreenKeybord.Checked = m_Tools.EnableOnScreenKeyboard
		AddHandler chk_OnScreenKeybord.CheckedChanged, AddressOf chk_OnScreenKeybord_CheckedChanged
	End Sub

	Private Sub TranslateGUI()
		rbtn_Wetterquelle.Text = TT.GetText(eLabelID.DirImportWetterberichte)
		rbtn_ImportRemoteFoto.Text = TT.GetText(eLabelID.DirImportRemoteFoto)
		' The placeholder {0} in the translated text receives the trademark sign.
		rbtn_ExportGoogleEarth.Text = String.Format(TT.GetText(eLabelID.DirExportGoogleEarth), "™")
		rbtn_ExportAudio.Text = TT.GetText(eLabelID.DirExportAudio)
		rbtn_ExportPictures.Text = TT.GetText(eLabelID.DirExportPictures)
		rbtn_Logfiles.Text = TT.GetText(eLabelID.DirLogfiles)
		rbtn_Backups.Text = TT.GetText(eLabelID.DirBackups)
		btn_ChangeDir.Text = TT.GetText(eLabelID.ChangeDir)
		chk_AddPicToEachEntry.Text = TT.GetText(eLabelID.AddPicToEachEntry)
		chk_DBAutoBackup.Text = TT.GetText(eLabelID.DBAutoBackup)
		btn_Close.Text = TT.GetText(eLabelID.OK)
		Label7.Text = TT.GetText(eLabelID.AnalyzeNMEADS)
		rbtn_ExportDiashow.Text = TT.GetText(eLabelID.DirExportDiashow)
		it_CameraAdd.Text = TT.GetText(eLabelID.Add)
		it_CameraRemove.Text = TT.GetText(eLabelID.Remove)
		lv_Camera.Columns(0).Text = TT.GetText(eLabelID.CameraName)
		lv_Camera.Columns(1).Text = TT.GetText(eLabelID.CameraComment)
		chk_OnScreenKeybord.Text = TT.GetText(eLabelID.ActivateOnscreenKeyboard)
		chk_BarometerHeightNN.Text = TT.GetText(eLabelID.WIBheightCorrection)
		edt_BarometerHeightNN.UnitText = TT.GetText(eLabelID.WithOutUnits)
		lbl_DefaultTimeZone.Text = TT.GetText(eLabelID.TimeZone)
		chk_BackupReminder.Text = TT.GetText(eLabelID.RemindForBackup)

		lbl_UnitDistance.Text = TT.GetText(eLabelID.UD_Distance)
		lbl_UnitSpeed.Text = TT.GetText(eLabelID.UD_speed)
		lbl_UnitBaroPressure.Text = TT.GetText(eLabelID.UD_BaroPressure)
		lbl_UnitTemperature.Text = TT.GetText(eLabelID.UD_Temperature)
		lbl_UnitWaterDepth.Text = TT.GetText(eLabelID.UD_WaterDepth)
		lbl_UnitWindSpeed.Text = TT.GetText(eLabelID.UD_WindSpeed)

		gbx_TankVolumeInputType.Text = TT.GetText(eLabelID.TankVolumeInputTypeConfigTitle)
		rb_TVITypeSteps.Text = TT.GetText(eLabelID.TankVolumeInputTypeSteps)
		rb_TVITypePercent.Text = TT.GetText(eLabelID.TankVolumeInputTypePercent)
	End Sub

	''' <summary>
	''' Holds a port's display name, an optional comment, a text colour and whether the port is
	''' virtual. Sorting uses the number that follows the first three characters of Name.
	''' </summary>
	Friend Structure TComport
		Implements IComparable(Of TComport)

		Friend Name As String
		Friend Comment As String
		Friend Color As Color
		Friend IsVPort As Boolean

		''' <summary>
		''' Name "COM3" with Comment "USB" gives "COM3 (USB)"; an empty or Nothing comment gives
		''' just "COM3".
		''' </summary>
		Public Overrides Function ToString() As String
			If Comment = String.Empty Then
				Return Name
			Else
				Return String.Format("{0} ({1})", Name, Comment)
			End If
		End Function

		Public Sub New(ByVal _Name As String, Optional ByVal _IsVPort As Boolean = False)
			' Me.New() zero-initialises every field before the given ones are set, so Comment
			' stays Nothing in this overload.
			Me.New()
			Name = _Name
			Color = SystemColors.WindowText
			IsVPort = _IsVPort
		End Sub

		Public Sub New(ByVal _Name As String, ByVal _Comment As String, Optional ByVal _IsVPort As Boolean = False)
			Me.New()
			Name = _Name
			Comment = _Comment
			Color = SystemColors.WindowText
			IsVPort = _IsVPort
		End Sub

		Public Sub New(ByVal _Name As String, ByVal _Comment As String, ByVal _Color As Color, Optional ByVal _IsVPort As Boolean = False)
			Me.New()
			Name = _Name
			Comment = _Comment
			Color = _Color
			IsVPort = _IsVPort
		End Sub

		''' <summary>
		''' Compares ports by the number parsed from the fourth character onward, so "COM3" (3)
		''' sorts before "COM12" (12), unlike plain text order. A tail that does not parse counts as
		''' 0, and equal numbers return 0.
		''' </summary>
		Public Function CompareTo(other As TComport) As Integer Implements IComparable(Of TComport).CompareTo
			Dim mComNumber As Integer
			Integer.TryParse(Mid(Name, 4), mComNumber)

			Dim mOtherComNumber As Integer
			Integer.TryParse(Mid(other.Name, 4), mOtherComNumber)

			If mComNumber = mOtherComNumber Then
				Return (0)
			ElseIf mComNumber > mOtherComNumber Then
				Return (1)
			Else
				Return (-1)
			End If
		End Function
	End Structure

	''' <summary>
	''' Loads the auto-backup, picture-per-entry, tank input type and camera settings. It raises
	''' pInnerChange itself and clears it in Finally, so when Load calls it the flag is False again
	''' until Load raises it.
	''' </summary>
	Private Sub Init()
		pInnerChange = True
		Try
			Dim DV_Config As DV_Config

			'BackupOnClose
			DV_Config = db.DK_Config.GetConfig(TConfig.BackupOnClose)
			' Only a stored 1 counts as enabled; the checkbox handler writes 1 or 0.
			chk_DBAutoBackup.Checked = DV_Config.I = 1

			'AddPicToEachEntry
			chk_AddPicToEachEntry.Checked = AddPicToEachEntry

			' The tank input radio handlers do not check pInnerChange, so these assignments write
			' TankVolumeInputType back, with the same value of 1 or 2 that was just read. Any
			' other stored value leaves both buttons unchecked and writes nothing.
			rb_TVITypeSteps.Checked = (TankVolumeInputType = 1)
			rb_TVITypePercent.Checked = (TankVolumeInputType = 2)

			FillKameras()
		Finally
			pInnerChange = False
		End Try
	End Sub

	''' <summary>
	''' Pairs a display name with a property's reflection info; ToString returns the name so list
	''' controls show it.
	''' </summary>
	Private Structure TKnownDS
		Friend Name As String
		Friend PropInfo As PropertyInfo

		Public Overrides Function ToString() As String
			Return Name
		End Function
	End Structure

#Region "PortDetection"

		''' <summary>
		''' Starts True, so change events raised while the designer builds the controls are not
		''' stored. Most storing handlers check it; the tank input radio handlers do not.
		''' </summary>
		Private pInnerChange As Boolean = True
		Private lst_KnownDS As New List(Of TKnownDS)

#End Region

	Private _ShowMessage As Boolean = False

	''' <summary>
	''' Rebuilds the camera list from the database. Groups are cleared as well as items, so groups
	''' for types no longer present disappear. BeginUpdate and EndUpdate in Try/Finally suppress
	''' repainting while rows are added and restore it even if an insert throws. The first row is
	''' focused afterwards.
	''' </summary>
	Private Sub FillKameras()
		Dim mListCameras As List(Of def.DC_Camera) = db.DK_Camera.GetListeCamera

		'Kameras auffüllen
		lv_Camera.Items.Clear()
		lv_Camera.Groups.Clear()

		Try
			lv_Camera.BeginUpdate()
			For Each Camera As def.DC_Camera In mListCameras
				InsertCamera(Camera)
			Next

			' Audio devices are reinitialised on every rebuild, including after a camera is added
			' or removed.
			MainForm.InitAudioDevices()
		Finally
			lv_Camera.EndUpdate()
		End Try

		If lv_Camera.Items.Count > 0 Then lv_Camera.FocusedItem = lv_Camera.Items(0)
	End Sub

	''' <summary>
	''' Adds one camera as a row whose Tag keeps the database record, which removal later reads for
	''' the ID. The group key is the camera type's enum name: the group is created with the first
	''' camera of that type and reused afterwards. Types outside the three cases get no group.
	''' </summary>
	Private Sub InsertCamera(ByVal Camera As def.DC_Camera)
		Dim mCameraItem As ListViewItem = New ListViewItem(Camera.Name)
		mCameraItem.Tag = Camera

		Select Case Camera.Type
			Case def.eCameraType.picture
				If lv_Camera.Groups.Item(Camera.Type.ToString) Is Nothing Then
					mCameraItem.Group = lv_Camera.Groups.Add(Camera.Type.ToString, TT.GetText(eLabelID.type_Picture))
				Else
					mCameraItem.Group = lv_Camera.Groups.Item(Camera.Type.ToString)
				End If
			Case def.eCameraType.video
				If lv_Camera.Groups.Item(Camera.Type.ToString) Is Nothing Then
					mCameraItem.Group = lv_Camera.Groups.Add(Camera.Type.ToString, TT.GetText(eLabelID.type_Video))
				Else
					mCameraItem.Group = lv_Camera.Groups.Item(Camera.Type.ToString)
				End If
			Case def.eCameraType.background
				If lv_Camera.Groups.Item(Camera.Type.ToString) Is Nothing Then
					mCameraItem.Group = lv_Camera.Groups.Add(Camera.Type.ToString, TT.GetText(eLabelID.type_Picture))
				Else
					mCameraItem.Group = lv_Camera.Groups.Item(Camera.Type.ToString)
				End If

			Case Else
		End Select

		' The comment fills the second column, whose header TranslateGUI sets.
		mCameraItem.SubItems.AddRange(New String() {Camera.Comment})
		lv_Camera.Items.Add(mCameraItem)
	End Sub

	''' <summary>
	''' Each label shows its folder path as shortened by m_Tools.GetShortPathName, which receives
	''' the label itself. This runs again after a folder change to refresh the text.
	''' </summary>
	Private Sub InitDirs()
		lbl_DirBackups.Text = m_Tools.GetShortPathName(DirBackup, lbl_DirBackups)
		lbl_DirLogfiles.Text = m_Tools.GetShortPathName(DirLogfiles, lbl_DirLogfiles)
		lbl_DirExportPictures.Text = m_Tools.GetShortPathName(DirExportPicture, lbl_DirExportPictures)
		lbl_DirExportAudio.Text = m_Tools.GetShortPathName(DirExportMultimedia, lbl_DirExportAudio)
		lbl_DirExportDiashow.Text = m_Tools.GetShortPathName(DirExportDiashow, lbl_DirExportDiashow)
		lbl_DirExportGoogleEarth.Text = m_Tools.GetShortPathName(DirExportGoogleEarth, lbl_DirExportGoogleEarth)
		lbl_DirImportRemoteFoto.Text = m_Tools.GetShortPathName(DirImportRemoteFoto, lbl_DirImportRemoteFoto)
		lbl_DirImportWeather.Text = m_Tools.GetShortPathName(DirImportWeather, lbl_DirImportWeather)
	End Sub

	Private Sub btn_Close1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
		' Units are stored only through this button and only on the units page, whose lists
		' FillUnits filled. On other pages the lists are empty, and SaveUnits would turn their
		' index of -1 into the first-entry defaults. Closing the window any other way leaves the
		' units unchanged.
		If ConfigStyle = eConfigStyle.Units Then SaveUnits()
		Me.Close()
	End Sub

	''' <summary>
	''' Convert.ToInt32 turns True into 1, not -1 as CInt would, which matches Init's test for I =
	''' 1.
	''' </summary>
	Private Sub chk_DBAutoBackup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_DBAutoBackup.CheckedChanged
		If pInnerChange = False Then
			Dim DV_Config As DV_Config = db.DK_Config.GetConfig(TConfig.BackupOnClose)
			DV_Config.I = Convert.ToInt32(chk_DBAutoBackup.CheckState = CheckState.Checked)
			db.DK_Config.Update(DV_Config)
		End If
	End Sub

	''' <summary>
	''' The clicked label's Name selects its folder. A missing folder is created before the shell
	''' opens it, and a failure to open shows the invalid-path message with the path.
	''' </summary>
	Private Sub Directories_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_DirExportAudio.Click, lbl_DirBackups.Click, lbl_DirLogfiles.Click, lbl_DirExportPictures.Click, lbl_DirExportDiashow.Click, lbl_DirExportGoogleEarth.Click, lbl_DirImportRemoteFoto.Click, lbl_DirImportWeather.Click
		Dim mDirectory As String = String.Empty
		Select Case CType(sender, Label).Name
			Case lbl_DirBackups.Name
				mDirectory = DirBackup
			Case lbl_DirLogfiles.Name
				mDirectory = DirLogfiles
			Case lbl_DirExportPictures.Name
				mDirectory = DirExportPicture
			Case lbl_DirExportAudio.Name
				mDirectory = DirExportMultimedia
			Case lbl_DirExportDiashow.Name
				mDirectory = DirExportDiashow
			Case lbl_DirExportGoogleEarth.Name
				mDirectory = DirExportGoogleEarth
			Case lbl_DirImportRemoteFoto.Name
				mDirectory = DirImportRemoteFoto
			Case lbl_DirImportWeather.Name
				mDirectory = DirImportWeather
		End Select
		If mDirectory <> String.Empty Then
			If Directory.Exists(mDirectory) = False Then Directory.CreateDirectory(mDirectory)
			Try
				Process.Start(mDirectory)
			Catch ex As Exception
				DialogBox.Show(String.Format(TT.GetText(eLabelID.TXT_ErrorInvalidPath1Path2IsInvalid75019), vbCrLf, mDirectory), DlgStyle_Close, 0, 0)
			End Try
		End If
	End Sub

	''' <summary>
	''' Remembers the last result of GetNewDirectory and seeds the folder dialog when the current
	''' folder is empty or missing.
	''' </summary>
	Private _LastPath As String
	''' <summary>
	''' Changes the folder for whichever radio button is checked. The new path is assigned only if
	''' the current identity has write access to it; otherwise a message appears and nothing is
	''' saved. A cancelled dialog returns the old path, so that path is checked and saved again.
	''' With no radio button checked nothing is saved and the labels are only refreshed.
	''' </summary>
	Private Sub btn_ChangeDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeDir.Click
		Dim mNewDirectory As String = String.Empty
		Dim mParamID As eSettingsParameter
		Dim mChanged As Boolean = False
		Dim mAccessGranted As Boolean = True

		If rbtn_Backups.Checked Then
			mNewDirectory = GetNewDirectory(DirBackup, "")
			mParamID = eSettingsParameter.DirBackup

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirBackup = mNewDirectory
			End If
		ElseIf rbtn_Logfiles.Checked Then
			mNewDirectory = GetNewDirectory(DirLogfiles, "")
			mParamID = eSettingsParameter.DirLogfiles

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				' Only the log folder sets mChanged, so only a change of log folder reopens the
				' log files below.
				DirLogfiles = mNewDirectory : mChanged = True

			End If
		ElseIf rbtn_ExportPictures.Checked Then
			mNewDirectory = GetNewDirectory(DirExportPicture, "")
			mParamID = eSettingsParameter.DirExportPicture

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirExportPicture = mNewDirectory
			End If
		ElseIf rbtn_ExportAudio.Checked Then
			mNewDirectory = GetNewDirectory(DirExportMultimedia, "")
			mParamID = eSettingsParameter.DirExportAudio

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirExportMultimedia = mNewDirectory
			End If
		ElseIf rbtn_ExportDiashow.Checked Then
			mNewDirectory = GetNewDirectory(DirExportDiashow, "")
			mParamID = eSettingsParameter.DirDiashow

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirExportDiashow = mNewDirectory
			End If
		ElseIf rbtn_ExportGoogleEarth.Checked Then
			mNewDirectory = GetNewDirectory(DirExportGoogleEarth, "")
			mParamID = eSettingsParameter.DirExportGoogleEarth

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirExportGoogleEarth = mNewDirectory
			End If
		ElseIf rbtn_ImportRemoteFoto.Checked Then
			mNewDirectory = GetNewDirectory(DirImportRemoteFoto, "")
			mParamID = eSettingsParameter.DirImportRemoteFoto

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirImportRemoteFoto = mNewDirectory
			End If
		ElseIf rbtn_Wetterquelle.Checked Then
			mNewDirectory = GetNewDirectory(DirImportWeather, "")
			mParamID = eSettingsParameter.DirWetterQuelle

			If Not (m_UserFileAccessRights.UserFileAccessRights.IdentityHasWriteAccess(mNewDirectory)) Then
				mAccessGranted = False
			Else
				DirImportWeather = mNewDirectory
			End If
		End If
		If mAccessGranted Then		 ' new path was granted
			' This guard keeps an empty value out of the Pathnames section.
			If mNewDirectory <> String.Empty Then
				Config.SetConfig(eSettingsSections.Pathnames, mParamID, mNewDirectory)
			End If
			InitDirs()
			If mChanged Then
				MainForm.OpenLogFiles(True)
			End If
		Else			 ' new path was denied
			MessageBox.Show(TT.GetText(eLabelID.IdentityHasNoWriteAccessToThisDirectory))
		End If
	End Sub

	''' <summary>
	''' Returns InitialDir unless the dialog is confirmed with an existing folder. A chosen folder
	''' always ends in a backslash, so C:\Logs becomes C:\Logs\. The dialog starts at InitialDir
	''' when it exists, otherwise at _LastPath, and the result becomes _LastPath whether or not the
	''' dialog was cancelled.
	''' </summary>
	Private Function GetNewDirectory(ByVal InitialDir As String, Optional ByVal Description As String = "") As String
		GetNewDirectory = InitialDir
		Dim mDialog As New FolderBrowserDialog
		mDialog.Description = Description
		mDialog.ShowNewFolderButton = True
		If InitialDir = String.Empty OrElse Directory.Exists(InitialDir) = False Then
			mDialog.SelectedPath = _LastPath
		Else
			mDialog.SelectedPath = InitialDir
		End If
		If mDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
			If Directory.Exists(mDialog.SelectedPath) Then
				GetNewDirectory = mDialog.SelectedPath
				If GetNewDirectory.EndsWith("\") = False Then GetNewDirectory = GetNewDirectory & "\"
			End If
		End If
		_LastPath = GetNewDirectory
	End Function

	''' <summary>
	''' Sets the form background to a colour from the professional colour table; the
	''' SystemColorsChanged handler applies it again when system colours change.
	''' </summary>
	Private Sub InitBackColor()
		Dim c As Color
		c = System.Windows.Forms.ProfessionalColors.ImageMarginGradientMiddle
		BackColor = c
	End Sub

	''' <summary>
	''' Handles SystemColorsChanged. 
	''' </summary>
	''' <param name="sender">Event sender.</param>
	''' <param name="e">Event arguments.</param>
	Private Sub frmConfig_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
		InitBackColor()
	End Sub

	''' <summary>
	''' Stores the flag in the shared setting and as 1 or 0 in the database. It warns when the flag
	''' is turned on while no camera is listed.
	''' </summary>
	Private Sub chk_AddPicToEachEntry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AddPicToEachEntry.CheckedChanged
		If pInnerChange = False Then
			Dim DV_Config As DV_Config = db.DK_Config.GetConfig(TConfig.AddPicToEachEntry)
			AddPicToEachEntry = chk_AddPicToEachEntry.Checked
			DV_Config.I = Convert.ToInt32(AddPicToEachEntry)
			db.DK_Config.Update(DV_Config)
			If AddPicToEachEntry And lv_Camera.Items.Count = 0 Then
				DialogBox.Show(TT.GetText(eLabelID.TXT_DialogBox_AddPicToEachEntry), DlgStyle_Close, 0, 0)
			End If
		End If


	End Sub

	''' <summary>
	''' The list is rebuilt from the database whether or not the dialog was confirmed; video devices
	''' are reinitialised only on OK.
	''' </summary>
	Private Sub it_CameraAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_CameraAdd.Click
		'CameraAdd
		Dim fAddCamera As New frm_AddCamera
		If fAddCamera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			MainForm.InitVideoDevices()
		End If
		DisposeObject(fAddCamera)
		FillKameras()
	End Sub

	''' <summary>
	''' Deletes every selected camera and commits once after the loop. It then rebuilds the list and
	''' reinitialises the video devices to match the cameras that remain.
	''' </summary>
	Private Sub it_CameraRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_CameraRemove.Click
		'CameraRemove
		For Each mCamItem As ListViewItem In lv_Camera.SelectedItems
			db.DK_Camera.Delete(DirectCast(mCamItem.Tag, def.DC_Camera).ID, False)
		Next
		db.Commit()
		FillKameras()
		MainForm.InitVideoDevices()
	End Sub

	''' <summary>
	''' Connects with a 5000 ms timeout and collects the units found. The current unit is
	''' disconnected and cleared first. If none is found the connection error is shown; a single
	''' unit is taken as it is; several open a selection dialog. A selected unit's MAC address
	''' becomes the preferred address before connecting. The result is True only when that unit has
	''' a non-empty IP.
	''' </summary>
	Private Function ConnectGoFree() As Boolean
		Dim MFDs As List(Of OBLEVIO.GoFreeLibrary.MFD) = Nothing
		Dim asyncResult As Boolean = False

		Dim connectTimeout As Integer = 5000

		LogInfo(String.Format("calling GoFree.connect() with Timeout of {0} ms", connectTimeout), eLogInfoType.info, 0)
		'Init Gofree and get mfd
		Dim error_Renamed As String = String.Empty


		goFree.connect(connectTimeout, String.Empty, error_Renamed, MFDs)

		'VDOmeter muss noch getrennt werden !!!
		DisconnectMFD()
		SelectedMFD = Nothing

		If MFDs.Count = 0 Then
			MessageBox.Show(TT.GetText(eLabelID.NoConnectionTo_MFD_) + vbCrLf + _
							goFree.getConnectionError())

		ElseIf MFDs.Count = 1 Then
			SelectedMFD = MFDs(0)
		ElseIf MFDs.Count > 1 Then
			Dim fSelection As New frm_MFDSelection(MFDs)
			fSelection.StartPosition = FormStartPosition.CenterParent

			If fSelection.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				SelectedMFD = fSelection.getSelectedMFD()
			End If

			DisposeObject(fSelection)
		End If

		If SelectedMFD IsNot Nothing Then
			GoFreePreferredMacAddress = NetworkHelper.getMacAddressDataAsString(SelectedMFD.MacAddressData)
			ConnectMFD(False)

			asyncResult = Not (String.IsNullOrEmpty(SelectedMFD.IP))
		End If
		Return asyncResult
	End Function

	''' <summary>
	''' Writes the checkbox state straight into the shared on-screen keyboard setting.
	''' </summary>
	Private Sub chk_OnScreenKeybord_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OnScreenKeybord.CheckedChanged
		If pInnerChange = False Then
			EnableOnScreenKeyboard = chk_OnScreenKeybord.Checked
		End If
	End Sub

	Private Sub frmConfig_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
		InitialisationCompleted = True
	End Sub

	''' <summary>
	''' The checkbox and the value edit both save the pair through SetBarometerHeightNN. The value
	''' is saved when the edit loses focus, not on each change.
	''' </summary>
	Private Sub chk_BarometerHeightNN_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_BarometerHeightNN.CheckedChanged
		If pInnerChange = False Then
			SetBarometerHeightNN(chk_BarometerHeightNN.Checked, edt_BarometerHeightNN.Value)
		End If
	End Sub

	Private Sub edt_BarometerHeightNN_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles edt_BarometerHeightNN.Leave
		If pInnerChange = False Then
			SetBarometerHeightNN(chk_BarometerHeightNN.Checked, edt_BarometerHeightNN.Value)
		End If
	End Sub

	Private Sub chk_BackupReminder_CheckedChanged(sender As Object, e As EventArgs) Handles chk_BackupReminder.CheckedChanged
		SaveBackupReminder()
	End Sub

	Private Sub edt_BackupReminder_Leave(sender As Object, e As EventArgs) Handles edt_BackupReminder.Leave
		SaveBackupReminder()
	End Sub

	''' <summary>
	''' Both the reminder checkbox and the interval edit call this. It writes the interval and the
	''' on/off state into the LastManualBackup record, and CType rounds the edit value to the
	''' nearest integer, with ties going to the even one.
	''' </summary>
	Private Sub SaveBackupReminder()
		If pInnerChange = True Then Exit Sub

		Dim DV_Config As DV_Config = db.DK_Config.GetConfig(TConfig.LastManualBackup)
		DV_Config.I = CType(edt_BackupReminder.Value, Integer)
		DV_Config.S = chk_BackupReminder.Checked.ToString
		db.DK_Config.Update(DV_Config)
	End Sub

	''' <summary>
	''' Fills each unit list in a fixed order and selects the stored unit's position; a stored unit
	''' it does not recognise selects index 0. SaveUnits maps the indexes back in the same order, so
	''' adding or reordering an entry must change both methods.
	''' </summary>
	Private Sub FillUnits()
		lst_Distance.Items.Clear()
		lst_Distance.Items.Add(TT.GetText(eLabelID.UD_Distance_nm))
		lst_Distance.Items.Add(TT.GetText(eLabelID.UD_Distance_km))
		If UnitDistance = eLabelID.UD_Distance_km Then
			lst_Distance.SelectedIndex = 1
		Else
			lst_Distance.SelectedIndex = 0
		End If

		lst_Speed.Items.Clear()
		lst_Speed.Items.Add(TT.GetText(eLabelID.UD_Speed_kn))
		lst_Speed.Items.Add(TT.GetText(eLabelID.UD_Speed_kmh))
		If UnitSpeed = eLabelID.UD_Speed_kmh Then
			lst_Speed.SelectedIndex = 1
		Else
			lst_Speed.SelectedIndex = 0
		End If

		lst_BaroPressure.Items.Clear()
		lst_BaroPressure.Items.Add(TT.GetText(eLabelID.NN_mBar))
		lst_BaroPressure.Items.Add(TT.GetText(eLabelID.NN_KPa))
		lst_BaroPressure.Items.Add(TT.GetText(eLabelID.NN_inHG))
		If UnitBaroPressure = eLabelID.NN_KPa Then
			lst_BaroPressure.SelectedIndex = 1
		ElseIf UnitBaroPressure = eLabelID.NN_inHG Then
			lst_BaroPressure.SelectedIndex = 2
		Else
			lst_BaroPressure.SelectedIndex = 0
		End If

		lst_Temperature.Items.Clear()
		lst_Temperature.Items.Add(TT.GetText(eLabelID.CELL_Temperature))
		lst_Temperature.Items.Add(TT.GetText(eLabelID.FAHRENHEIT_Temperature))
		If UnitTemperatur = eLabelID.FAHRENHEIT_Temperature Then
			lst_Temperature.SelectedIndex = 1
		Else
			lst_Temperature.SelectedIndex = 0
		End If

		lst_WaterDepth.Items.Clear()
		lst_WaterDepth.Items.Add(TT.GetText(eLabelID.UnitDepth_m))
		lst_WaterDepth.Items.Add(TT.GetText(eLabelID.UnitDepth_ft))
		lst_WaterDepth.Items.Add(TT.GetText(eLabelID.UnitDepth_fathom))
		If UnitWaterDepth = eLabelID.UnitDepth_ft Then
			lst_WaterDepth.SelectedIndex = 1
		ElseIf UnitWaterDepth = eLabelID.UnitDepth_fathom Then
			lst_WaterDepth.SelectedIndex = 2
		Else
			lst_WaterDepth.SelectedIndex = 0
		End If

		lst_WindSpeed.Items.Clear()
		lst_WindSpeed.Items.Add(TT.GetText(eLabelID.NeueWindGeschwindigkeitsEinheit_0))
		lst_WindSpeed.Items.Add(TT.GetText(eLabelID.NeueWindGeschwindigkeitsEinheit_kmh))
		lst_WindSpeed.Items.Add(TT.GetText(eLabelID.NeueWindGeschwindigkeitsEinheit_ms))
		lst_WindSpeed.Items.Add(TT.GetText(eLabelID.NeueWindGeschwindigkeitsEinheit_kn))

		If UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_kmh Then
			lst_WindSpeed.SelectedIndex = 1
		ElseIf UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_ms Then
			lst_WindSpeed.SelectedIndex = 2
		ElseIf UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_kn Then
			lst_WindSpeed.SelectedIndex = 3
		Else
			lst_WindSpeed.SelectedIndex = 0
		End If
	End Sub

	''' <summary>
	''' Maps each list's selected index back to a unit ID and falls back to the first entry for any
	''' other index, including -1.
	''' </summary>
	Private Sub SaveUnits()
		If lst_Distance.SelectedIndex = 1 Then UnitDistance = eLabelID.UD_Distance_km Else UnitDistance = eLabelID.UD_Distance_nm
		If lst_Speed.SelectedIndex = 1 Then UnitSpeed = eLabelID.UD_Speed_kmh Else UnitSpeed = eLabelID.UD_Speed_kn
		If lst_Temperature.SelectedIndex = 1 Then UnitTemperatur = eLabelID.FAHRENHEIT_Temperature Else UnitTemperatur = eLabelID.CELL_Temperature
		If lst_BaroPressure.SelectedIndex = 1 Then
			UnitBaroPressure = eLabelID.NN_KPa
		ElseIf lst_BaroPressure.SelectedIndex = 2 Then
			UnitBaroPressure = eLabelID.NN_inHG
		Else
			UnitBaroPressure = eLabelID.NN_mBar
		End If
		If lst_WaterDepth.SelectedIndex = 1 Then
			UnitWaterDepth = eLabelID.UnitDepth_ft
		ElseIf lst_WaterDepth.SelectedIndex = 2 Then
			UnitWaterDepth = eLabelID.UnitDepth_fathom
		Else
			UnitWaterDepth = eLabelID.UnitDepth_m
		End If
		If lst_WindSpeed.SelectedIndex = 1 Then
			UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_kmh
		ElseIf lst_WindSpeed.SelectedIndex = 2 Then
			UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_ms
		ElseIf lst_WindSpeed.SelectedIndex = 3 Then
			UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_kn
		Else
			UnitWindspeed = eLabelID.NeueWindGeschwindigkeitsEinheit_0
		End If
	End Sub

	''' <summary>
	''' Only the button that becomes checked writes, so the uncheck event of the other button does
	''' not overwrite the value.
	''' </summary>
	Private Sub rb_TVITypeSteps_CheckedChanged(sender As Object, e As EventArgs) Handles rb_TVITypeSteps.CheckedChanged
		If rb_TVITypeSteps.Checked Then
			TankVolumeInputType = 1
		End If
	End Sub

	Private Sub rb_TVITypePercent_CheckedChanged(sender As Object, e As EventArgs) Handles rb_TVITypePercent.CheckedChanged
		If rb_TVITypePercent.Checked Then
			TankVolumeInputType = 2
		End If
	End Sub

	''' <summary>
	''' A new selection becomes the default zone; its Id is shown in the main form's trip header,
	''' trip times are redrawn, and found trips and the search are reset.
	''' </summary>
	Private Sub lst_TimeZoneInfo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_TimeZoneInfo.SelectedIndexChanged
		If pInnerChange = False Then
			DefaultTimeZone = DirectCast(lst_TimeZoneInfo.SelectedItem, TimeZoneInfo)
			MainForm.clive.LabelHeaderTripDZ = DefaultTimeZone.Id
			MainForm.ViewTripTime()
			MainForm.ClearFoundTrips()
			MainForm.ResetSearch()
		End If
	End Sub

	''' <summary>
	''' Uses the singular unit text only for exactly 1 and the plural for anything else, such as 0,
	''' 2 or 1.5.
	''' </summary>
	Private Sub edt_BackupReminder_ValueChanged(sender As Object, e As EventArgs) Handles edt_BackupReminder.ValueChanged
		If edt_BackupReminder.Value.Equals(1.0) Then
			edt_BackupReminder.UnitText = TT.GetText(eLabelID.Day)
		Else
			edt_BackupReminder.UnitText = TT.GetText(eLabelID.Days)
		End If
	End Sub
End Class
