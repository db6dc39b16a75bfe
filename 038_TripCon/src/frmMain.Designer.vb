Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ofd_DBRestore = New System.Windows.Forms.OpenFileDialog()
        Me.tmr_GetNMEA = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.HilfePic = New System.Windows.Forms.ImageList(Me.components)
        Me.tmr_CaptureMultimedia = New System.Windows.Forms.Timer(Me.components)
        Me.ctx_TripMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.it_AddTrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_ExportPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_ExportMultimedia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.it_DeleteTrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_ImportNMEA = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_DefaultNMEA = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_EasyLogbook = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_Magicplex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.it_ViewEditTrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_LogMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.it_AddLogAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_AddLogPrev = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_ViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.it_DeleteLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lst_WEWeather = New OBLEVIO.fbListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tab_Configuration = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbx_ConfigData = New OBLEVIO.fbGroupBox()
        Me.btn_DBImport = New System.Windows.Forms.Button()
        Me.btn_DBCreateStamm = New System.Windows.Forms.Button()
        Me.btn_DBCreateInitial = New System.Windows.Forms.Button()
        Me.btn_ClearDatabase = New System.Windows.Forms.Button()
        Me.btn_RestoreFromBackup = New System.Windows.Forms.Button()
        Me.btn_DBBackup = New System.Windows.Forms.Button()
        Me.FbGroupBox3 = New OBLEVIO.fbGroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.expnl_TCMFDC = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCMFDC = New GrowLabel.GrowLabel()
        Me.expnl_TCNMEA = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCNMEA = New GrowLabel.GrowLabel()
        Me.expnl_TCGPS = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCGPS = New GrowLabel.GrowLabel()
        Me.expnl_TCBasic = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCBasic = New GrowLabel.GrowLabel()
        Me.expnl_TCMM = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCMM = New GrowLabel.GrowLabel()
        Me.expnl_TCWE = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCWE = New GrowLabel.GrowLabel()
        Me.expnl_TCOL = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCOL = New GrowLabel.GrowLabel()
        Me.expnl_TCLIV = New OVT.CustomControls.CollapsiblePanel()
        Me.lbl_DescTCLIV = New GrowLabel.GrowLabel()
        Me.pnl_ModulOverview = New System.Windows.Forms.Panel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gbx_Configuration = New OBLEVIO.fbGroupBox()
        Me.btn_ConfigUnits = New System.Windows.Forms.Button()
        Me.btn_ConfigLivereport = New System.Windows.Forms.Button()
        Me.btn_ConfigAllgemein = New System.Windows.Forms.Button()
        Me.btn_ConfigFolders = New System.Windows.Forms.Button()
        Me.btn_ConfigCameras = New System.Windows.Forms.Button()
        Me.btn_ConfigNMEA = New System.Windows.Forms.Button()
        Me.btn_EdtPersons = New System.Windows.Forms.Button()
        Me.btn_EdtParamValue = New System.Windows.Forms.Button()
        Me.btn_EdtSchiffsdaten = New System.Windows.Forms.Button()
        Me.gbx_Information = New OBLEVIO.fbGroupBox()
        Me.it_Info = New System.Windows.Forms.Button()
        Me.it_SearchForUpdates = New System.Windows.Forms.Button()
        Me.it_Lizenzverwaltung = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.it_Handbuch = New System.Windows.Forms.Button()
        Me.it_QuickstartInfo = New System.Windows.Forms.Button()
        Me.tab_Console = New System.Windows.Forms.TabPage()
        Me.clive = New TripconConsole.uc_Console()
        Me.tab_Eintragungen = New System.Windows.Forms.TabPage()
        Me.ViewConsole = New TripconConsole.uc_Console()
        Me.tab_Auswertung = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gbx_FoundTrips = New OBLEVIO.fbGroupBox()
        Me.lv_FoundTrips = New System.Windows.Forms.ListView()
        Me.col_Datum = New System.Windows.Forms.ColumnHeader()
        Me.col_Ship = New System.Windows.Forms.ColumnHeader()
        Me.col_Revier = New System.Windows.Forms.ColumnHeader()
        Me.col_FromLocation = New System.Windows.Forms.ColumnHeader()
        Me.col_ToLocation = New System.Windows.Forms.ColumnHeader()
        Me.col_TripLength = New System.Windows.Forms.ColumnHeader()
        Me.gbx_Logentries = New OBLEVIO.fbGroupBox()
        Me.lv_Logentries = New System.Windows.Forms.ListView()
        Me.col_LogDate = New System.Windows.Forms.ColumnHeader()
        Me.col_LogTripLog = New System.Windows.Forms.ColumnHeader()
        Me.col_LogEvent = New System.Windows.Forms.ColumnHeader()
        Me.col_LogMotor = New System.Windows.Forms.ColumnHeader()
        Me.col_LogSpeed = New System.Windows.Forms.ColumnHeader()
        Me.col_LogCourse = New System.Windows.Forms.ColumnHeader()
        Me.col_LogImage = New System.Windows.Forms.ColumnHeader()
        Me.col_LogMultimedia = New System.Windows.Forms.ColumnHeader()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.gbx_SearchTrips = New OBLEVIO.fbGroupBox()
        Me.btn_SearchTrips = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtp_To = New System.Windows.Forms.DateTimePicker()
        Me.dtp_From = New System.Windows.Forms.DateTimePicker()
        Me.gbx_Reports = New OBLEVIO.fbGroupBox()
        Me.btn_GoogleEarth = New System.Windows.Forms.Button()
        Me.btn_Diashow = New System.Windows.Forms.Button()
        Me.btn_WebReport = New System.Windows.Forms.Button()
        Me.btn_CreateReport = New System.Windows.Forms.Button()
        Me.lst_Reports = New System.Windows.Forms.ListBox()
        Me.gbx_TCWebUploadResult = New OBLEVIO.fbGroupBox()
        Me.btn_TCWebWaitingQueue = New System.Windows.Forms.Button()
        Me.lbl_TCWebUploadQueue = New System.Windows.Forms.Label()
        Me.chk_TCWebHighlightUploads = New System.Windows.Forms.CheckBox()
        Me.tab_Autolog = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbl_AutologInfo1 = New System.Windows.Forms.Label()
        Me.FbGroupBox2 = New OBLEVIO.fbGroupBox()
        Me.edt_ALDistanz = New OBLEVIO.UnitEdit()
        Me.chk_ALDistanz = New System.Windows.Forms.CheckBox()
        Me.chk_ALRemoteFoto = New System.Windows.Forms.CheckBox()
        Me.edt_ALWassertiefe = New OBLEVIO.UnitEdit()
        Me.chk_ALInterval = New System.Windows.Forms.CheckBox()
        Me.lst_ALSpeedDelay = New System.Windows.Forms.ComboBox()
        Me.lst_TimeMittel = New System.Windows.Forms.ComboBox()
        Me.lst_ALIntervall = New System.Windows.Forms.ComboBox()
        Me.edt_ALChangeCourse = New OBLEVIO.UnitEdit()
        Me.chk_ALWassertiefe = New System.Windows.Forms.CheckBox()
        Me.chk_KursMitteln = New System.Windows.Forms.CheckBox()
        Me.chk_ALChangeCourse = New System.Windows.Forms.CheckBox()
        Me.chk_ALSpeedDelay = New System.Windows.Forms.CheckBox()
        Me.edt_ALWaterSpeed = New OBLEVIO.UnitEdit()
        Me.chk_ALWaterSpeed = New System.Windows.Forms.CheckBox()
        Me.edt_ALGroundSpeed = New OBLEVIO.UnitEdit()
        Me.chk_ALGroundSpeed = New System.Windows.Forms.CheckBox()
        Me.chk_AutoLog = New System.Windows.Forms.CheckBox()
        Me.tab_Weather = New System.Windows.Forms.TabPage()
        Me.gbx_opgInfo = New OBLEVIO.fbGroupBox()
        Me.lnk_opgInfo = New System.Windows.Forms.LinkLabel()
        Me.FbGroupBox4 = New OBLEVIO.fbGroupBox()
        Me.pnl_WEWeatherInfo = New System.Windows.Forms.Panel()
        Me.btn_WESave = New System.Windows.Forms.Button()
        Me.chk_WEDeleteSource = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.edt_WEComment = New System.Windows.Forms.TextBox()
        Me.dtp_WETime = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtp_WEDate = New System.Windows.Forms.DateTimePicker()
        Me.btn_WERefresh = New System.Windows.Forms.Button()
        Me.FbGroupBox5 = New OBLEVIO.fbGroupBox()
        Me.pnl_Preview = New System.Windows.Forms.Panel()
        Me.web_WEPreview = New System.Windows.Forms.WebBrowser()
        Me.edt_WEPreview = New System.Windows.Forms.RichTextBox()
        Me.pic_WEPreview = New System.Windows.Forms.PictureBox()
        Me.FbGroupBox1 = New OBLEVIO.fbGroupBox()
        Me.rbtn_WESonstQuellen = New System.Windows.Forms.RadioButton()
        Me.rbtn_WEDWDSeewetter = New System.Windows.Forms.RadioButton()
        Me.rbtn_WENAVTEX = New System.Windows.Forms.RadioButton()
        Me.gbx_DWDInfoTyp = New OBLEVIO.fbGroupBox()
        Me.rbtn_DWDStatMeldungen = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDHints = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDWarnings = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDReports = New System.Windows.Forms.RadioButton()
        Me.gbx_DWDSeerevier = New OBLEVIO.fbGroupBox()
        Me.rbtn_DWDNordatlantik = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDWestEurSeas = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDMittelmeer = New System.Windows.Forms.RadioButton()
        Me.rbtn_DWDNordOstsee = New System.Windows.Forms.RadioButton()
        Me.gbx_NAVTEXInfoTyp = New OBLEVIO.fbGroupBox()
        Me.rbtn_NAVTEXSonstige = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXLotsendienst = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXWeatherInfo = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXSAR = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXIceReports = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXStormwarnings = New System.Windows.Forms.RadioButton()
        Me.rbtn_NAVTEXNavWarnings = New System.Windows.Forms.RadioButton()
        Me.lbl_TCWebAutoUploadWarning = New System.Windows.Forms.Label()
        Me.tmrGoFreeReconnect = New System.Windows.Forms.Timer(Me.components)
        Me.mnu_WaitBeforeCreateSnapshot = New AnimatedContextMenuStrip(Me.components)
        Me.it_WaitThirtySecondsBeforeCreateSnapshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_WaitSixtySecondsBeforeCreateSnapshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_TripMenu.SuspendLayout()
        Me.ctx_LogMenu.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tab_Configuration.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbx_ConfigData.SuspendLayout()
        Me.FbGroupBox3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.expnl_TCMFDC.SuspendLayout()
        Me.expnl_TCNMEA.SuspendLayout()
        Me.expnl_TCGPS.SuspendLayout()
        Me.expnl_TCBasic.SuspendLayout()
        Me.expnl_TCMM.SuspendLayout()
        Me.expnl_TCWE.SuspendLayout()
        Me.expnl_TCOL.SuspendLayout()
        Me.expnl_TCLIV.SuspendLayout()
        Me.pnl_ModulOverview.SuspendLayout()
        Me.gbx_Configuration.SuspendLayout()
        Me.gbx_Information.SuspendLayout()
        Me.tab_Console.SuspendLayout()
        Me.tab_Eintragungen.SuspendLayout()
        Me.tab_Auswertung.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbx_FoundTrips.SuspendLayout()
        Me.gbx_Logentries.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.gbx_SearchTrips.SuspendLayout()
        Me.gbx_Reports.SuspendLayout()
        Me.gbx_TCWebUploadResult.SuspendLayout()
        Me.tab_Autolog.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.FbGroupBox2.SuspendLayout()
        Me.tab_Weather.SuspendLayout()
        Me.gbx_opgInfo.SuspendLayout()
        Me.FbGroupBox4.SuspendLayout()
        Me.pnl_WEWeatherInfo.SuspendLayout()
        Me.FbGroupBox5.SuspendLayout()
        Me.pnl_Preview.SuspendLayout()
        CType(Me.pic_WEPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FbGroupBox1.SuspendLayout()
        Me.gbx_DWDInfoTyp.SuspendLayout()
        Me.gbx_DWDSeerevier.SuspendLayout()
        Me.gbx_NAVTEXInfoTyp.SuspendLayout()
        Me.mnu_WaitBeforeCreateSnapshot.SuspendLayout()
        Me.SuspendLayout()
        '
        'ofd_DBRestore
        '
        Me.ofd_DBRestore.DefaultExt = "tcdb"
        Me.ofd_DBRestore.FileName = "*.tcdb"
        Me.ofd_DBRestore.Filter = "Backup Files (*.tcdb)|*.tcdb"
        Me.ofd_DBRestore.Title = "TripCon Restore"
        '
        'tmr_GetNMEA
        '
        Me.tmr_GetNMEA.Interval = 1000
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save")
        Me.ButtonPics.Images.SetKeyName(1, "delete")
        Me.ButtonPics.Images.SetKeyName(2, "image")
        Me.ButtonPics.Images.SetKeyName(3, "search")
        Me.ButtonPics.Images.SetKeyName(4, "starttrip")
        Me.ButtonPics.Images.SetKeyName(5, "endtrip")
        Me.ButtonPics.Images.SetKeyName(6, "trip")
        Me.ButtonPics.Images.SetKeyName(7, "report")
        Me.ButtonPics.Images.SetKeyName(8, "editlog")
        Me.ButtonPics.Images.SetKeyName(9, "crewinfo")
        Me.ButtonPics.Images.SetKeyName(10, "bluetooth")
        Me.ButtonPics.Images.SetKeyName(11, "weather")
        Me.ButtonPics.Images.SetKeyName(12, "autolog")
        Me.ButtonPics.Images.SetKeyName(13, "entries")
        Me.ButtonPics.Images.SetKeyName(14, "console")
        Me.ButtonPics.Images.SetKeyName(15, "refresh")
        Me.ButtonPics.Images.SetKeyName(16, "diashow")
        Me.ButtonPics.Images.SetKeyName(17, "playaudio")
        Me.ButtonPics.Images.SetKeyName(18, "recordaudio")
        Me.ButtonPics.Images.SetKeyName(19, "stopaudio")
        Me.ButtonPics.Images.SetKeyName(20, "sound")
        Me.ButtonPics.Images.SetKeyName(21, "yellow")
        Me.ButtonPics.Images.SetKeyName(22, "green")
        Me.ButtonPics.Images.SetKeyName(23, "red")
        Me.ButtonPics.Images.SetKeyName(24, "textfile")
        Me.ButtonPics.Images.SetKeyName(25, "MOB")
        Me.ButtonPics.Images.SetKeyName(26, "mail")
        Me.ButtonPics.Images.SetKeyName(27, "web")
        Me.ButtonPics.Images.SetKeyName(28, "Database_Clear")
        Me.ButtonPics.Images.SetKeyName(29, "Database_New")
        Me.ButtonPics.Images.SetKeyName(30, "Database_Restore")
        Me.ButtonPics.Images.SetKeyName(31, "Database_Save")
        Me.ButtonPics.Images.SetKeyName(32, "parameter")
        Me.ButtonPics.Images.SetKeyName(33, "persons")
        Me.ButtonPics.Images.SetKeyName(34, "segelboot")
        Me.ButtonPics.Images.SetKeyName(35, "MainConfig")
        Me.ButtonPics.Images.SetKeyName(36, "About")
        Me.ButtonPics.Images.SetKeyName(37, "Anwenderhandbuch")
        Me.ButtonPics.Images.SetKeyName(38, "Lizenzverwaltung")
        Me.ButtonPics.Images.SetKeyName(39, "TCSysInfo")
        Me.ButtonPics.Images.SetKeyName(40, "TripConUpdater")
        Me.ButtonPics.Images.SetKeyName(41, "camera")
        Me.ButtonPics.Images.SetKeyName(42, "CopyFolder")
        Me.ButtonPics.Images.SetKeyName(43, "NMEA-Webcontrol_Navpath")
        Me.ButtonPics.Images.SetKeyName(44, "video")
        Me.ButtonPics.Images.SetKeyName(45, "System")
        Me.ButtonPics.Images.SetKeyName(46, "accept")
        Me.ButtonPics.Images.SetKeyName(47, "share.png")
        '
        'HilfePic
        '
        Me.HilfePic.ImageStream = CType(resources.GetObject("HilfePic.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HilfePic.TransparentColor = System.Drawing.Color.Fuchsia
        Me.HilfePic.Images.SetKeyName(0, "hilfe.bmp")
        '
        'tmr_CaptureMultimedia
        '
        Me.tmr_CaptureMultimedia.Interval = 1000
        '
        'ctx_TripMenu
        '
        Me.ctx_TripMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctx_TripMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_AddTrip, Me.it_ExportPictures, Me.it_ExportMultimedia, Me.ToolStripMenuItem4, Me.it_DeleteTrip, Me.it_ImportNMEA, Me.ToolStripMenuItem1, Me.it_ViewEditTrip})
        Me.ctx_TripMenu.Name = "ctx_TripMenu"
        Me.ctx_TripMenu.Size = New System.Drawing.Size(174, 172)
        '
        'it_AddTrip
        '
        Me.it_AddTrip.Image = My.Resources.Resources.AddLog
        Me.it_AddTrip.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_AddTrip.Name = "it_AddTrip"
        Me.it_AddTrip.Size = New System.Drawing.Size(173, 26)
        Me.it_AddTrip.Text = "Neu"
        '
        'it_ExportPictures
        '
        Me.it_ExportPictures.Image = My.Resources.Resources.ExportImage
        Me.it_ExportPictures.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_ExportPictures.Name = "it_ExportPictures"
        Me.it_ExportPictures.Size = New System.Drawing.Size(173, 26)
        Me.it_ExportPictures.Text = "Bilder exportieren"
        '
        'it_ExportMultimedia
        '
        Me.it_ExportMultimedia.Image = My.Resources.Resources.ExportAudio
        Me.it_ExportMultimedia.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_ExportMultimedia.Name = "it_ExportMultimedia"
        Me.it_ExportMultimedia.Size = New System.Drawing.Size(173, 26)
        Me.it_ExportMultimedia.Text = "Audio exportieren"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(170, 6)
        '
        'it_DeleteTrip
        '
        Me.it_DeleteTrip.Image = My.Resources.Resources.delete
        Me.it_DeleteTrip.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_DeleteTrip.Name = "it_DeleteTrip"
        Me.it_DeleteTrip.Size = New System.Drawing.Size(173, 26)
        Me.it_DeleteTrip.Text = "Löschen"
        '
        'it_ImportNMEA
        '
        Me.it_ImportNMEA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_DefaultNMEA, Me.it_EasyLogbook, Me.it_Magicplex})
        Me.it_ImportNMEA.Name = "it_ImportNMEA"
        Me.it_ImportNMEA.Size = New System.Drawing.Size(173, 26)
        Me.it_ImportNMEA.Text = "NMEA Imort"
        '
        'it_DefaultNMEA
        '
        Me.it_DefaultNMEA.Image = My.Resources.Resources.NMEAImport
        Me.it_DefaultNMEA.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_DefaultNMEA.Name = "it_DefaultNMEA"
        Me.it_DefaultNMEA.Size = New System.Drawing.Size(144, 22)
        Me.it_DefaultNMEA.Text = "standard"
        '
        'it_EasyLogbook
        '
        Me.it_EasyLogbook.Image = My.Resources.Resources.easylogbook
        Me.it_EasyLogbook.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_EasyLogbook.Name = "it_EasyLogbook"
        Me.it_EasyLogbook.Size = New System.Drawing.Size(144, 22)
        Me.it_EasyLogbook.Text = "easy logbook"
        '
        'it_Magicplex
        '
        Me.it_Magicplex.Name = "it_Magicplex"
        Me.it_Magicplex.Size = New System.Drawing.Size(144, 22)
        Me.it_Magicplex.Text = "Magicplex"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(170, 6)
        '
        'it_ViewEditTrip
        '
        Me.it_ViewEditTrip.Name = "it_ViewEditTrip"
        Me.it_ViewEditTrip.Size = New System.Drawing.Size(173, 26)
        Me.it_ViewEditTrip.Text = "view /edit"
        '
        'ctx_LogMenu
        '
        Me.ctx_LogMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctx_LogMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_AddLogAfter, Me.it_AddLogPrev, Me.it_ViewLog, Me.ToolStripMenuItem2, Me.it_DeleteLog})
        Me.ctx_LogMenu.Name = "ctx_LogMenu"
        Me.ctx_LogMenu.Size = New System.Drawing.Size(193, 114)
        '
        'it_AddLogAfter
        '
        Me.it_AddLogAfter.Image = My.Resources.Resources.AddLogAfter
        Me.it_AddLogAfter.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_AddLogAfter.Name = "it_AddLogAfter"
        Me.it_AddLogAfter.Size = New System.Drawing.Size(192, 26)
        Me.it_AddLogAfter.Text = "Neu - danach"
        '
        'it_AddLogPrev
        '
        Me.it_AddLogPrev.Image = My.Resources.Resources.AddLogBefore
        Me.it_AddLogPrev.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_AddLogPrev.Name = "it_AddLogPrev"
        Me.it_AddLogPrev.Size = New System.Drawing.Size(192, 26)
        Me.it_AddLogPrev.Text = "Neu - davor"
        '
        'it_ViewLog
        '
        Me.it_ViewLog.Image = My.Resources.Resources.brille
        Me.it_ViewLog.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_ViewLog.Name = "it_ViewLog"
        Me.it_ViewLog.Size = New System.Drawing.Size(192, 26)
        Me.it_ViewLog.Text = "Einsehen / Bearbeiten"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(189, 6)
        '
        'it_DeleteLog
        '
        Me.it_DeleteLog.Image = My.Resources.Resources.delete
        Me.it_DeleteLog.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_DeleteLog.Name = "it_DeleteLog"
        Me.it_DeleteLog.Size = New System.Drawing.Size(192, 26)
        Me.it_DeleteLog.Text = "Löschen"
        '
        'TTip
        '
        Me.TTip.AutoPopDelay = 32500
        Me.TTip.InitialDelay = 50
        Me.TTip.ReshowDelay = 50
        Me.TTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TTip.ToolTipTitle = "Snapshot Zeitmessung"
        '
        'lst_WEWeather
        '
        Me.lst_WEWeather.BackColor = System.Drawing.SystemColors.Window
        Me.lst_WEWeather.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_WEWeather.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_WEWeather.FormattingEnabled = True
        Me.lst_WEWeather.IntegralHeight = False
        Me.lst_WEWeather.ItemHeight = 18
        Me.lst_WEWeather.Location = New System.Drawing.Point(6, 5)
        Me.lst_WEWeather.Name = "lst_WEWeather"
        Me.lst_WEWeather.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_WEWeather.Size = New System.Drawing.Size(244, 219)
        Me.lst_WEWeather.TabIndex = 2
        Me.lst_WEWeather.TransparencyKey = System.Drawing.Color.Empty
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tab_Configuration)
        Me.TabControl1.Controls.Add(Me.tab_Console)
        Me.TabControl1.Controls.Add(Me.tab_Eintragungen)
        Me.TabControl1.Controls.Add(Me.tab_Auswertung)
        Me.TabControl1.Controls.Add(Me.tab_Autolog)
        Me.TabControl1.Controls.Add(Me.tab_Weather)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ButtonPics
        Me.TabControl1.ItemSize = New System.Drawing.Size(150, 35)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1445, 783)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'tab_Configuration
        '
        Me.tab_Configuration.Controls.Add(Me.TableLayoutPanel1)
        Me.tab_Configuration.ImageKey = "System"
        Me.tab_Configuration.Location = New System.Drawing.Point(4, 39)
        Me.tab_Configuration.Name = "tab_Configuration"
        Me.tab_Configuration.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Configuration.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Configuration.TabIndex = 7
        Me.tab_Configuration.Text = "TabPage1"
        Me.tab_Configuration.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbx_ConfigData, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FbGroupBox3, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbx_Configuration, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gbx_Information, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1431, 734)
        Me.TableLayoutPanel1.TabIndex = 36
        '
        'gbx_ConfigData
        '
        Me.gbx_ConfigData.Alarm = False
        Me.gbx_ConfigData.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ConfigData.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ConfigData.Controls.Add(Me.btn_DBImport)
        Me.gbx_ConfigData.Controls.Add(Me.btn_DBCreateStamm)
        Me.gbx_ConfigData.Controls.Add(Me.btn_DBCreateInitial)
        Me.gbx_ConfigData.Controls.Add(Me.btn_ClearDatabase)
        Me.gbx_ConfigData.Controls.Add(Me.btn_RestoreFromBackup)
        Me.gbx_ConfigData.Controls.Add(Me.btn_DBBackup)
        Me.gbx_ConfigData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbx_ConfigData.FocusBlink = False
        Me.gbx_ConfigData.FocusBlinkCount = 3
        Me.gbx_ConfigData.FocusBlinkIntervall = 400
        Me.gbx_ConfigData.FocusColor = System.Drawing.Color.Red
        Me.gbx_ConfigData.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_ConfigData.FocusWidth = 2
        Me.gbx_ConfigData.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_ConfigData.HeaderCurOnlyContext = False
        Me.gbx_ConfigData.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ConfigData.Location = New System.Drawing.Point(10, 10)
        Me.gbx_ConfigData.Margin = New System.Windows.Forms.Padding(10)
        Me.gbx_ConfigData.Name = "gbx_ConfigData"
        Me.gbx_ConfigData.OpenContextMenuOnHeaderClick = True
        Me.gbx_ConfigData.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_ConfigData.Progress = 0
        Me.gbx_ConfigData.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_ConfigData.Size = New System.Drawing.Size(337, 714)
        Me.gbx_ConfigData.TabIndex = 10
        Me.gbx_ConfigData.Text = "Daten"
        Me.gbx_ConfigData.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'btn_DBImport
        '
        Me.btn_DBImport.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_DBImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DBImport.ImageKey = "Database_New"
        Me.btn_DBImport.Location = New System.Drawing.Point(6, 465)
        Me.btn_DBImport.Name = "btn_DBImport"
        Me.btn_DBImport.Size = New System.Drawing.Size(324, 50)
        Me.btn_DBImport.TabIndex = 0
        Me.btn_DBImport.Text = "import (frmMain_1171)"
        Me.btn_DBImport.UseVisualStyleBackColor = True
        '
        'btn_DBCreateStamm
        '
        Me.btn_DBCreateStamm.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_DBCreateStamm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DBCreateStamm.ImageKey = "Database_New"
        Me.btn_DBCreateStamm.ImageList = Me.ButtonPics
        Me.btn_DBCreateStamm.Location = New System.Drawing.Point(6, 355)
        Me.btn_DBCreateStamm.Name = "btn_DBCreateStamm"
        Me.btn_DBCreateStamm.Size = New System.Drawing.Size(324, 50)
        Me.btn_DBCreateStamm.TabIndex = 0
        Me.btn_DBCreateStamm.Text = "Neu mit Stammdaten"
        Me.btn_DBCreateStamm.UseVisualStyleBackColor = True
        '
        'btn_DBCreateInitial
        '
        Me.btn_DBCreateInitial.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_DBCreateInitial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DBCreateInitial.ImageKey = "Database_New"
        Me.btn_DBCreateInitial.ImageList = Me.ButtonPics
        Me.btn_DBCreateInitial.Location = New System.Drawing.Point(6, 300)
        Me.btn_DBCreateInitial.Name = "btn_DBCreateInitial"
        Me.btn_DBCreateInitial.Size = New System.Drawing.Size(324, 50)
        Me.btn_DBCreateInitial.TabIndex = 0
        Me.btn_DBCreateInitial.Text = "Neu mit Initialdaten"
        Me.btn_DBCreateInitial.UseVisualStyleBackColor = True
        '
        'btn_ClearDatabase
        '
        Me.btn_ClearDatabase.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ClearDatabase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ClearDatabase.ImageKey = "Database_Clear"
        Me.btn_ClearDatabase.ImageList = Me.ButtonPics
        Me.btn_ClearDatabase.Location = New System.Drawing.Point(6, 190)
        Me.btn_ClearDatabase.Name = "btn_ClearDatabase"
        Me.btn_ClearDatabase.Size = New System.Drawing.Size(324, 50)
        Me.btn_ClearDatabase.TabIndex = 0
        Me.btn_ClearDatabase.Text = "Bereinigen"
        Me.btn_ClearDatabase.UseVisualStyleBackColor = True
        '
        'btn_RestoreFromBackup
        '
        Me.btn_RestoreFromBackup.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_RestoreFromBackup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_RestoreFromBackup.ImageKey = "Database_Restore"
        Me.btn_RestoreFromBackup.ImageList = Me.ButtonPics
        Me.btn_RestoreFromBackup.Location = New System.Drawing.Point(6, 135)
        Me.btn_RestoreFromBackup.Name = "btn_RestoreFromBackup"
        Me.btn_RestoreFromBackup.Size = New System.Drawing.Size(324, 50)
        Me.btn_RestoreFromBackup.TabIndex = 0
        Me.btn_RestoreFromBackup.Text = "Wiederherstellen"
        Me.btn_RestoreFromBackup.UseVisualStyleBackColor = True
        '
        'btn_DBBackup
        '
        Me.btn_DBBackup.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_DBBackup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DBBackup.ImageKey = "Database_Save"
        Me.btn_DBBackup.ImageList = Me.ButtonPics
        Me.btn_DBBackup.Location = New System.Drawing.Point(6, 25)
        Me.btn_DBBackup.Name = "btn_DBBackup"
        Me.btn_DBBackup.Size = New System.Drawing.Size(324, 50)
        Me.btn_DBBackup.TabIndex = 0
        Me.btn_DBBackup.Text = "Sichern"
        Me.btn_DBBackup.UseVisualStyleBackColor = True
        '
        'FbGroupBox3
        '
        Me.FbGroupBox3.Alarm = False
        Me.FbGroupBox3.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox3.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox3.Controls.Add(Me.TableLayoutPanel2)
        Me.FbGroupBox3.Controls.Add(Me.pnl_ModulOverview)
        Me.FbGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FbGroupBox3.FocusBlink = True
        Me.FbGroupBox3.FocusBlinkCount = 3
        Me.FbGroupBox3.FocusBlinkIntervall = 400
        Me.FbGroupBox3.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.FbGroupBox3.FocusFillColor = System.Drawing.SystemColors.Control
        Me.FbGroupBox3.FocusWidth = 2
        Me.FbGroupBox3.HeaderCurOnlyContext = False
        Me.FbGroupBox3.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox3.Location = New System.Drawing.Point(1081, 10)
        Me.FbGroupBox3.Margin = New System.Windows.Forms.Padding(10)
        Me.FbGroupBox3.Name = "FbGroupBox3"
        Me.FbGroupBox3.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox3.Progress = 0
        Me.FbGroupBox3.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.FbGroupBox3.Size = New System.Drawing.Size(340, 714)
        Me.FbGroupBox3.TabIndex = 35
        Me.FbGroupBox3.Text = " "
        Me.FbGroupBox3.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCMFDC, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCNMEA, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCGPS, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCBasic, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCMM, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCWE, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCOL, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.expnl_TCLIV, 0, 6)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 8
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(328, 623)
        Me.TableLayoutPanel2.TabIndex = 36
        Me.TableLayoutPanel2.Visible = False
        '
        'expnl_TCMFDC
        '
        Me.expnl_TCMFDC.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCMFDC.Collapsed = True
        Me.expnl_TCMFDC.Controls.Add(Me.lbl_DescTCMFDC)
        Me.expnl_TCMFDC.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCMFDC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCMFDC.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCMFDC.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCMFDC.HeaderText = "TC-MFD/C"
        Me.expnl_TCMFDC.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCMFDC.Location = New System.Drawing.Point(3, 393)
        Me.expnl_TCMFDC.Name = "expnl_TCMFDC"
        Me.expnl_TCMFDC.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCMFDC.TabIndex = 49
        '
        'lbl_DescTCMFDC
        '
        Me.lbl_DescTCMFDC.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCMFDC.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCMFDC.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCMFDC.Name = "lbl_DescTCMFDC"
        Me.lbl_DescTCMFDC.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCMFDC.TabIndex = 1
        Me.lbl_DescTCMFDC.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'expnl_TCNMEA
        '
        Me.expnl_TCNMEA.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCNMEA.Collapsed = True
        Me.expnl_TCNMEA.Controls.Add(Me.lbl_DescTCNMEA)
        Me.expnl_TCNMEA.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCNMEA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCNMEA.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCNMEA.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCNMEA.HeaderText = "TC-NMEA"
        Me.expnl_TCNMEA.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCNMEA.Location = New System.Drawing.Point(3, 198)
        Me.expnl_TCNMEA.Name = "expnl_TCNMEA"
        Me.expnl_TCNMEA.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCNMEA.TabIndex = 44
        '
        'lbl_DescTCNMEA
        '
        Me.lbl_DescTCNMEA.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCNMEA.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCNMEA.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCNMEA.Name = "lbl_DescTCNMEA"
        Me.lbl_DescTCNMEA.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCNMEA.TabIndex = 1
        Me.lbl_DescTCNMEA.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'expnl_TCGPS
        '
        Me.expnl_TCGPS.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCGPS.Collapsed = True
        Me.expnl_TCGPS.Controls.Add(Me.lbl_DescTCGPS)
        Me.expnl_TCGPS.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCGPS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCGPS.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCGPS.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCGPS.HeaderText = "TC-GPS"
        Me.expnl_TCGPS.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCGPS.Location = New System.Drawing.Point(3, 159)
        Me.expnl_TCGPS.Name = "expnl_TCGPS"
        Me.expnl_TCGPS.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCGPS.TabIndex = 43
        '
        'lbl_DescTCGPS
        '
        Me.lbl_DescTCGPS.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCGPS.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCGPS.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCGPS.Name = "lbl_DescTCGPS"
        Me.lbl_DescTCGPS.Size = New System.Drawing.Size(312, 140)
        Me.lbl_DescTCGPS.TabIndex = 1
        Me.lbl_DescTCGPS.Text = resources.GetString("lbl_DescTCGPS.Text")
        '
        'expnl_TCBasic
        '
        Me.expnl_TCBasic.AutoSize = True
        Me.expnl_TCBasic.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCBasic.Controls.Add(Me.lbl_DescTCBasic)
        Me.expnl_TCBasic.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCBasic.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCBasic.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCBasic.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCBasic.HeaderText = "TripCon Basic"
        Me.expnl_TCBasic.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCBasic.Location = New System.Drawing.Point(3, 3)
        Me.expnl_TCBasic.Name = "expnl_TCBasic"
        Me.expnl_TCBasic.Size = New System.Drawing.Size(322, 150)
        Me.expnl_TCBasic.TabIndex = 42
        '
        'lbl_DescTCBasic
        '
        Me.lbl_DescTCBasic.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCBasic.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCBasic.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCBasic.Name = "lbl_DescTCBasic"
        Me.lbl_DescTCBasic.Size = New System.Drawing.Size(312, 112)
        Me.lbl_DescTCBasic.TabIndex = 1
        Me.lbl_DescTCBasic.Text = resources.GetString("lbl_DescTCBasic.Text")
        '
        'expnl_TCMM
        '
        Me.expnl_TCMM.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCMM.Collapsed = True
        Me.expnl_TCMM.Controls.Add(Me.lbl_DescTCMM)
        Me.expnl_TCMM.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCMM.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCMM.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCMM.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCMM.HeaderText = "TC-MM"
        Me.expnl_TCMM.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCMM.Location = New System.Drawing.Point(3, 237)
        Me.expnl_TCMM.Name = "expnl_TCMM"
        Me.expnl_TCMM.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCMM.TabIndex = 45
        '
        'lbl_DescTCMM
        '
        Me.lbl_DescTCMM.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCMM.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCMM.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCMM.Name = "lbl_DescTCMM"
        Me.lbl_DescTCMM.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCMM.TabIndex = 1
        Me.lbl_DescTCMM.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'expnl_TCWE
        '
        Me.expnl_TCWE.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCWE.Collapsed = True
        Me.expnl_TCWE.Controls.Add(Me.lbl_DescTCWE)
        Me.expnl_TCWE.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCWE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCWE.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCWE.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCWE.HeaderText = "TC-WE"
        Me.expnl_TCWE.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCWE.Location = New System.Drawing.Point(3, 276)
        Me.expnl_TCWE.Name = "expnl_TCWE"
        Me.expnl_TCWE.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCWE.TabIndex = 46
        '
        'lbl_DescTCWE
        '
        Me.lbl_DescTCWE.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCWE.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCWE.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCWE.Name = "lbl_DescTCWE"
        Me.lbl_DescTCWE.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCWE.TabIndex = 1
        Me.lbl_DescTCWE.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'expnl_TCOL
        '
        Me.expnl_TCOL.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCOL.Collapsed = True
        Me.expnl_TCOL.Controls.Add(Me.lbl_DescTCOL)
        Me.expnl_TCOL.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCOL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCOL.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCOL.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCOL.HeaderText = "TC-OL"
        Me.expnl_TCOL.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCOL.Location = New System.Drawing.Point(3, 315)
        Me.expnl_TCOL.Name = "expnl_TCOL"
        Me.expnl_TCOL.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCOL.TabIndex = 47
        '
        'lbl_DescTCOL
        '
        Me.lbl_DescTCOL.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCOL.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCOL.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCOL.Name = "lbl_DescTCOL"
        Me.lbl_DescTCOL.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCOL.TabIndex = 1
        Me.lbl_DescTCOL.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'expnl_TCLIV
        '
        Me.expnl_TCLIV.BackColor = System.Drawing.Color.Transparent
        Me.expnl_TCLIV.Collapsed = True
        Me.expnl_TCLIV.Controls.Add(Me.lbl_DescTCLIV)
        Me.expnl_TCLIV.Dock = System.Windows.Forms.DockStyle.Top
        Me.expnl_TCLIV.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expnl_TCLIV.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.expnl_TCLIV.HeaderImage = My.Resources.Resources.delete
        Me.expnl_TCLIV.HeaderText = "TC-LIV"
        Me.expnl_TCLIV.HeaderTextColor = System.Drawing.Color.Black
        Me.expnl_TCLIV.Location = New System.Drawing.Point(3, 354)
        Me.expnl_TCLIV.Name = "expnl_TCLIV"
        Me.expnl_TCLIV.Size = New System.Drawing.Size(322, 33)
        Me.expnl_TCLIV.TabIndex = 48
        '
        'lbl_DescTCLIV
        '
        Me.lbl_DescTCLIV.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl_DescTCLIV.Location = New System.Drawing.Point(5, 33)
        Me.lbl_DescTCLIV.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lbl_DescTCLIV.Name = "lbl_DescTCLIV"
        Me.lbl_DescTCLIV.Size = New System.Drawing.Size(312, 28)
        Me.lbl_DescTCLIV.TabIndex = 1
        Me.lbl_DescTCLIV.Text = "Erfassung, Verarbeitung und Speicherung weiterer NMEA-Parameter wie Luftdruck, Temperatur und Wassertiefe"
        '
        'pnl_ModulOverview
        '
        Me.pnl_ModulOverview.Controls.Add(Me.btn_Close)
        Me.pnl_ModulOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ModulOverview.Location = New System.Drawing.Point(3, 19)
        Me.pnl_ModulOverview.Name = "pnl_ModulOverview"
        Me.pnl_ModulOverview.Size = New System.Drawing.Size(334, 692)
        Me.pnl_ModulOverview.TabIndex = 34
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_Close.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "delete"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(0, 639)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(334, 50)
        Me.btn_Close.TabIndex = 29
        Me.btn_Close.Text = "TripCon beenden"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'gbx_Configuration
        '
        Me.gbx_Configuration.Alarm = False
        Me.gbx_Configuration.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Configuration.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigUnits)
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigLivereport)
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigAllgemein)
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigFolders)
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigCameras)
        Me.gbx_Configuration.Controls.Add(Me.btn_ConfigNMEA)
        Me.gbx_Configuration.Controls.Add(Me.btn_EdtPersons)
        Me.gbx_Configuration.Controls.Add(Me.btn_EdtParamValue)
        Me.gbx_Configuration.Controls.Add(Me.btn_EdtSchiffsdaten)
        Me.gbx_Configuration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbx_Configuration.FocusBlink = False
        Me.gbx_Configuration.FocusBlinkCount = 3
        Me.gbx_Configuration.FocusBlinkIntervall = 400
        Me.gbx_Configuration.FocusColor = System.Drawing.Color.Red
        Me.gbx_Configuration.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Configuration.FocusWidth = 2
        Me.gbx_Configuration.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Configuration.HeaderCurOnlyContext = True
        Me.gbx_Configuration.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_Configuration.Location = New System.Drawing.Point(367, 10)
        Me.gbx_Configuration.Margin = New System.Windows.Forms.Padding(10)
        Me.gbx_Configuration.Name = "gbx_Configuration"
        Me.gbx_Configuration.OpenContextMenuOnHeaderClick = True
        Me.gbx_Configuration.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_Configuration.Progress = 0
        Me.gbx_Configuration.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_Configuration.Size = New System.Drawing.Size(337, 714)
        Me.gbx_Configuration.TabIndex = 26
        Me.gbx_Configuration.Text = "Konfiguration"
        Me.gbx_Configuration.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'btn_ConfigUnits
        '
        Me.btn_ConfigUnits.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigUnits.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigUnits.ImageKey = "MainConfig"
        Me.btn_ConfigUnits.Location = New System.Drawing.Point(6, 465)
        Me.btn_ConfigUnits.Name = "btn_ConfigUnits"
        Me.btn_ConfigUnits.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigUnits.TabIndex = 0
        Me.btn_ConfigUnits.Text = "btn_ConfigUnits"
        Me.btn_ConfigUnits.UseVisualStyleBackColor = True
        '
        'btn_ConfigLivereport
        '
        Me.btn_ConfigLivereport.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigLivereport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigLivereport.ImageKey = "MainConfig"
        Me.btn_ConfigLivereport.Location = New System.Drawing.Point(6, 410)
        Me.btn_ConfigLivereport.Name = "btn_ConfigLivereport"
        Me.btn_ConfigLivereport.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigLivereport.TabIndex = 0
        Me.btn_ConfigLivereport.Text = "btn_ConfigLivereport"
        Me.btn_ConfigLivereport.UseVisualStyleBackColor = True
        '
        'btn_ConfigAllgemein
        '
        Me.btn_ConfigAllgemein.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigAllgemein.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigAllgemein.ImageKey = "MainConfig"
        Me.btn_ConfigAllgemein.ImageList = Me.ButtonPics
        Me.btn_ConfigAllgemein.Location = New System.Drawing.Point(6, 355)
        Me.btn_ConfigAllgemein.Name = "btn_ConfigAllgemein"
        Me.btn_ConfigAllgemein.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigAllgemein.TabIndex = 0
        Me.btn_ConfigAllgemein.Text = "btn_ConfigAllgemein"
        Me.btn_ConfigAllgemein.UseVisualStyleBackColor = True
        '
        'btn_ConfigFolders
        '
        Me.btn_ConfigFolders.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigFolders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigFolders.ImageKey = "CopyFolder"
        Me.btn_ConfigFolders.ImageList = Me.ButtonPics
        Me.btn_ConfigFolders.Location = New System.Drawing.Point(6, 300)
        Me.btn_ConfigFolders.Name = "btn_ConfigFolders"
        Me.btn_ConfigFolders.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigFolders.TabIndex = 0
        Me.btn_ConfigFolders.Text = "btn_ConfigFolders"
        Me.btn_ConfigFolders.UseVisualStyleBackColor = True
        '
        'btn_ConfigCameras
        '
        Me.btn_ConfigCameras.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigCameras.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigCameras.ImageKey = "camera"
        Me.btn_ConfigCameras.ImageList = Me.ButtonPics
        Me.btn_ConfigCameras.Location = New System.Drawing.Point(6, 245)
        Me.btn_ConfigCameras.Name = "btn_ConfigCameras"
        Me.btn_ConfigCameras.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigCameras.TabIndex = 0
        Me.btn_ConfigCameras.Text = "btn_ConfigCameras"
        Me.btn_ConfigCameras.UseVisualStyleBackColor = True
        '
        'btn_ConfigNMEA
        '
        Me.btn_ConfigNMEA.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_ConfigNMEA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ConfigNMEA.ImageKey = "NMEA-Webcontrol_Navpath"
        Me.btn_ConfigNMEA.ImageList = Me.ButtonPics
        Me.btn_ConfigNMEA.Location = New System.Drawing.Point(6, 190)
        Me.btn_ConfigNMEA.Name = "btn_ConfigNMEA"
        Me.btn_ConfigNMEA.Size = New System.Drawing.Size(324, 50)
        Me.btn_ConfigNMEA.TabIndex = 0
        Me.btn_ConfigNMEA.Text = "nmea-daten"
        Me.btn_ConfigNMEA.UseVisualStyleBackColor = True
        '
        'btn_EdtPersons
        '
        Me.btn_EdtPersons.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_EdtPersons.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EdtPersons.ImageKey = "persons"
        Me.btn_EdtPersons.ImageList = Me.ButtonPics
        Me.btn_EdtPersons.Location = New System.Drawing.Point(6, 135)
        Me.btn_EdtPersons.Name = "btn_EdtPersons"
        Me.btn_EdtPersons.Size = New System.Drawing.Size(324, 50)
        Me.btn_EdtPersons.TabIndex = 0
        Me.btn_EdtPersons.Text = "Personen"
        Me.btn_EdtPersons.UseVisualStyleBackColor = True
        '
        'btn_EdtParamValue
        '
        Me.btn_EdtParamValue.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_EdtParamValue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EdtParamValue.ImageKey = "parameter"
        Me.btn_EdtParamValue.ImageList = Me.ButtonPics
        Me.btn_EdtParamValue.Location = New System.Drawing.Point(6, 80)
        Me.btn_EdtParamValue.Name = "btn_EdtParamValue"
        Me.btn_EdtParamValue.Size = New System.Drawing.Size(324, 50)
        Me.btn_EdtParamValue.TabIndex = 0
        Me.btn_EdtParamValue.Text = "Parameter"
        Me.btn_EdtParamValue.UseVisualStyleBackColor = True
        '
        'btn_EdtSchiffsdaten
        '
        Me.btn_EdtSchiffsdaten.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_EdtSchiffsdaten.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EdtSchiffsdaten.ImageKey = "segelboot"
        Me.btn_EdtSchiffsdaten.ImageList = Me.ButtonPics
        Me.btn_EdtSchiffsdaten.Location = New System.Drawing.Point(6, 25)
        Me.btn_EdtSchiffsdaten.Name = "btn_EdtSchiffsdaten"
        Me.btn_EdtSchiffsdaten.Size = New System.Drawing.Size(324, 50)
        Me.btn_EdtSchiffsdaten.TabIndex = 0
        Me.btn_EdtSchiffsdaten.Text = "Schiffe"
        Me.btn_EdtSchiffsdaten.UseVisualStyleBackColor = True
        '
        'gbx_Information
        '
        Me.gbx_Information.Alarm = False
        Me.gbx_Information.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Information.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Information.Controls.Add(Me.it_Info)
        Me.gbx_Information.Controls.Add(Me.it_SearchForUpdates)
        Me.gbx_Information.Controls.Add(Me.it_Lizenzverwaltung)
        Me.gbx_Information.Controls.Add(Me.Button1)
        Me.gbx_Information.Controls.Add(Me.it_Handbuch)
        Me.gbx_Information.Controls.Add(Me.it_QuickstartInfo)
        Me.gbx_Information.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbx_Information.FocusBlink = False
        Me.gbx_Information.FocusBlinkCount = 3
        Me.gbx_Information.FocusBlinkIntervall = 400
        Me.gbx_Information.FocusColor = System.Drawing.Color.Red
        Me.gbx_Information.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Information.FocusWidth = 2
        Me.gbx_Information.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Information.HeaderCurOnlyContext = True
        Me.gbx_Information.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_Information.Location = New System.Drawing.Point(724, 10)
        Me.gbx_Information.Margin = New System.Windows.Forms.Padding(10)
        Me.gbx_Information.Name = "gbx_Information"
        Me.gbx_Information.OpenContextMenuOnHeaderClick = True
        Me.gbx_Information.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_Information.Progress = 0
        Me.gbx_Information.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_Information.Size = New System.Drawing.Size(337, 714)
        Me.gbx_Information.TabIndex = 27
        Me.gbx_Information.Text = "?"
        Me.gbx_Information.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'it_Info
        '
        Me.it_Info.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.it_Info.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.it_Info.ImageKey = "About"
        Me.it_Info.ImageList = Me.ButtonPics
        Me.it_Info.Location = New System.Drawing.Point(6, 355)
        Me.it_Info.Name = "it_Info"
        Me.it_Info.Size = New System.Drawing.Size(324, 50)
        Me.it_Info.TabIndex = 0
        Me.it_Info.Text = "Info"
        Me.it_Info.UseVisualStyleBackColor = True
        '
        'it_SearchForUpdates
        '
        Me.it_SearchForUpdates.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.it_SearchForUpdates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.it_SearchForUpdates.ImageKey = "TripConUpdater"
        Me.it_SearchForUpdates.ImageList = Me.ButtonPics
        Me.it_SearchForUpdates.Location = New System.Drawing.Point(6, 300)
        Me.it_SearchForUpdates.Name = "it_SearchForUpdates"
        Me.it_SearchForUpdates.Size = New System.Drawing.Size(324, 50)
        Me.it_SearchForUpdates.TabIndex = 0
        Me.it_SearchForUpdates.Text = "Nach Updates suchen"
        Me.it_SearchForUpdates.UseVisualStyleBackColor = True
        '
        'it_Lizenzverwaltung
        '
        Me.it_Lizenzverwaltung.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.it_Lizenzverwaltung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.it_Lizenzverwaltung.ImageKey = "Lizenzverwaltung"
        Me.it_Lizenzverwaltung.ImageList = Me.ButtonPics
        Me.it_Lizenzverwaltung.Location = New System.Drawing.Point(6, 190)
        Me.it_Lizenzverwaltung.Name = "it_Lizenzverwaltung"
        Me.it_Lizenzverwaltung.Size = New System.Drawing.Size(324, 50)
        Me.it_Lizenzverwaltung.TabIndex = 0
        Me.it_Lizenzverwaltung.Text = "Lizenzverwaltung"
        Me.it_Lizenzverwaltung.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Button1.Location = New System.Drawing.Point(98, 635)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'it_Handbuch
        '
        Me.it_Handbuch.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.it_Handbuch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.it_Handbuch.ImageKey = "Anwenderhandbuch"
        Me.it_Handbuch.ImageList = Me.ButtonPics
        Me.it_Handbuch.Location = New System.Drawing.Point(6, 80)
        Me.it_Handbuch.Name = "it_Handbuch"
        Me.it_Handbuch.Size = New System.Drawing.Size(324, 50)
        Me.it_Handbuch.TabIndex = 0
        Me.it_Handbuch.Text = "Handbuch   F1"
        Me.it_Handbuch.UseVisualStyleBackColor = True
        '
        'it_QuickstartInfo
        '
        Me.it_QuickstartInfo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.it_QuickstartInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.it_QuickstartInfo.ImageKey = "TCSysInfo"
        Me.it_QuickstartInfo.ImageList = Me.ButtonPics
        Me.it_QuickstartInfo.Location = New System.Drawing.Point(6, 25)
        Me.it_QuickstartInfo.Name = "it_QuickstartInfo"
        Me.it_QuickstartInfo.Size = New System.Drawing.Size(324, 50)
        Me.it_QuickstartInfo.TabIndex = 0
        Me.it_QuickstartInfo.Text = "Quickstart - Info"
        Me.it_QuickstartInfo.UseVisualStyleBackColor = True
        '
        'tab_Console
        '
        Me.tab_Console.BackColor = System.Drawing.SystemColors.Window
        Me.tab_Console.Controls.Add(Me.clive)
        Me.tab_Console.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tab_Console.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tab_Console.ImageKey = "console"
        Me.tab_Console.Location = New System.Drawing.Point(4, 39)
        Me.tab_Console.Name = "tab_Console"
        Me.tab_Console.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Console.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Console.TabIndex = 1
        Me.tab_Console.Text = "   Console   "
        '
        'clive
        '
        Me.clive.AddedLogentryImages = CType(resources.GetObject("clive.AddedLogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.clive.AudioDevice = Nothing
        Me.clive.AutoSize = True
        Me.clive.BackColor = System.Drawing.SystemColors.Window
        Me.clive.Clouds = Nothing
        Me.clive.ColorEdit = System.Drawing.Color.FromArgb(255, 255, 222)
        Me.clive.ColorLive = System.Drawing.Color.White
        Me.clive.ColorView = System.Drawing.Color.FromArgb(150, 179, 225)
        Me.clive.Comment = "Ist der Winter erst vorbei" & vbCrLf & "und liegt kein Schneematsch mehr," & vbCrLf & "dann putz' ich meine ISOLA" & vbCrLf & "und segle raus aufs Meer." & vbCrLf
        Me.clive.ConsoleStyle = TripconConsole.uc_Console.eConsoleStyle.Live
        Me.clive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clive.HeaderForeColor = System.Drawing.Color.Empty
        Me.clive.Location = New System.Drawing.Point(3, 3)
        Me.clive.Logentries = CType(resources.GetObject("clive.Logentries"), System.Collections.IList)
        Me.clive.LogentryImageIndex = 0
        Me.clive.LogentryImages = CType(resources.GetObject("clive.LogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.clive.LogentryIndex = -1
        Me.clive.Logevent = "Routineeintrag"
        Me.clive.LogWriter = "Max Mustermann"
        Me.clive.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.clive.MinimumSize = New System.Drawing.Size(1000, 555)
        Me.clive.MultimediaItem = Nothing
        Me.clive.Name = "clive"
        Me.clive.NoValue = ""
        Me.clive.Precipitation = Nothing
        Me.clive.Sight = Nothing
        Me.clive.Size = New System.Drawing.Size(1431, 734)
        Me.clive.TabIndex = 0
        Me.clive.TripDZ = New Date(2017, 2, 7, 0, 27, 17, 665)
        Me.clive.TripInfo = "Rostock - Hamburg"
        '
        'tab_Eintragungen
        '
        Me.tab_Eintragungen.BackColor = System.Drawing.Color.FromArgb(150, 179, 225)
        Me.tab_Eintragungen.Controls.Add(Me.ViewConsole)
        Me.tab_Eintragungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Eintragungen.ImageKey = "entries"
        Me.tab_Eintragungen.Location = New System.Drawing.Point(4, 39)
        Me.tab_Eintragungen.Name = "tab_Eintragungen"
        Me.tab_Eintragungen.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Eintragungen.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Eintragungen.TabIndex = 5
        Me.tab_Eintragungen.Text = "   Eintragungen   "
        Me.tab_Eintragungen.UseVisualStyleBackColor = True
        '
        'ViewConsole
        '
        Me.ViewConsole.AddedLogentryImages = CType(resources.GetObject("ViewConsole.AddedLogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.ViewConsole.AudioDevice = Nothing
        Me.ViewConsole.AutoSize = True
        Me.ViewConsole.BackColor = System.Drawing.SystemColors.Window
        Me.ViewConsole.Clouds = Nothing
        Me.ViewConsole.ColorEdit = System.Drawing.Color.FromArgb(255, 255, 222)
        Me.ViewConsole.ColorLive = System.Drawing.Color.White
        Me.ViewConsole.ColorView = System.Drawing.Color.FromArgb(150, 179, 225)
        Me.ViewConsole.Comment = "Ist der Winter erst vorbei" & vbCrLf & "und liegt kein Schneematsch mehr," & vbCrLf & "dann putz' ich meine ISOLA" & vbCrLf & "und segle raus aufs Meer." & vbCrLf
        Me.ViewConsole.ConsoleStyle = TripconConsole.uc_Console.eConsoleStyle.View
        Me.ViewConsole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewConsole.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewConsole.HeaderForeColor = System.Drawing.Color.Empty
        Me.ViewConsole.Location = New System.Drawing.Point(3, 3)
        Me.ViewConsole.Logentries = CType(resources.GetObject("ViewConsole.Logentries"), System.Collections.IList)
        Me.ViewConsole.LogentryImageIndex = 0
        Me.ViewConsole.LogentryImages = CType(resources.GetObject("ViewConsole.LogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.ViewConsole.LogentryIndex = -1
        Me.ViewConsole.Logevent = "Routineeintrag"
        Me.ViewConsole.LogWriter = Nothing
        Me.ViewConsole.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.ViewConsole.MinimumSize = New System.Drawing.Size(1000, 555)
        Me.ViewConsole.MultimediaItem = Nothing
        Me.ViewConsole.Name = "ViewConsole"
        Me.ViewConsole.NoValue = "---"
        Me.ViewConsole.Precipitation = Nothing
        Me.ViewConsole.Sight = Nothing
        Me.ViewConsole.Size = New System.Drawing.Size(1431, 734)
        Me.ViewConsole.TabIndex = 1
        Me.ViewConsole.TripDZ = New Date(2017, 2, 7, 0, 27, 18, 470)
        Me.ViewConsole.TripInfo = "Rostock - Hamburg"
        '
        'tab_Auswertung
        '
        Me.tab_Auswertung.BackColor = System.Drawing.Color.FromArgb(206, 220, 167)
        Me.tab_Auswertung.Controls.Add(Me.SplitContainer1)
        Me.tab_Auswertung.Controls.Add(Me.FlowLayoutPanel1)
        Me.tab_Auswertung.ImageKey = "trip"
        Me.tab_Auswertung.Location = New System.Drawing.Point(4, 39)
        Me.tab_Auswertung.Name = "tab_Auswertung"
        Me.tab_Auswertung.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Auswertung.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Auswertung.TabIndex = 3
        Me.tab_Auswertung.Text = "   Auswertung   "
        Me.tab_Auswertung.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbx_FoundTrips)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbx_Logentries)
        Me.SplitContainer1.Size = New System.Drawing.Size(1171, 734)
        Me.SplitContainer1.SplitterDistance = 183
        Me.SplitContainer1.TabIndex = 19
        '
        'gbx_FoundTrips
        '
        Me.gbx_FoundTrips.Alarm = False
        Me.gbx_FoundTrips.AutoSize = True
        Me.gbx_FoundTrips.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_FoundTrips.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_FoundTrips.ContextMenuStrip = Me.ctx_TripMenu
        Me.gbx_FoundTrips.Controls.Add(Me.lv_FoundTrips)
        Me.gbx_FoundTrips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbx_FoundTrips.FocusBlink = False
        Me.gbx_FoundTrips.FocusBlinkCount = 3
        Me.gbx_FoundTrips.FocusBlinkIntervall = 400
        Me.gbx_FoundTrips.FocusColor = System.Drawing.Color.Red
        Me.gbx_FoundTrips.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_FoundTrips.FocusWidth = 2
        Me.gbx_FoundTrips.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_FoundTrips.HeaderCurOnlyContext = True
        Me.gbx_FoundTrips.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_FoundTrips.Location = New System.Drawing.Point(0, 0)
        Me.gbx_FoundTrips.Name = "gbx_FoundTrips"
        Me.gbx_FoundTrips.OpenContextMenuOnHeaderClick = True
        Me.gbx_FoundTrips.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_FoundTrips.Progress = 0
        Me.gbx_FoundTrips.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_FoundTrips.Size = New System.Drawing.Size(1171, 183)
        Me.gbx_FoundTrips.TabIndex = 10
        Me.gbx_FoundTrips.Text = "Etappen"
        Me.gbx_FoundTrips.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'lv_FoundTrips
        '
        Me.lv_FoundTrips.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lv_FoundTrips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Datum, Me.col_Ship, Me.col_Revier, Me.col_FromLocation, Me.col_ToLocation, Me.col_TripLength})
        Me.lv_FoundTrips.FullRowSelect = True
        Me.lv_FoundTrips.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_FoundTrips.HideSelection = False
        Me.lv_FoundTrips.Location = New System.Drawing.Point(6, 20)
        Me.lv_FoundTrips.Name = "lv_FoundTrips"
        Me.lv_FoundTrips.Size = New System.Drawing.Size(1159, 155)
        Me.lv_FoundTrips.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lv_FoundTrips.TabIndex = 0
        Me.lv_FoundTrips.UseCompatibleStateImageBehavior = False
        Me.lv_FoundTrips.View = System.Windows.Forms.View.Details
        '
        'col_Datum
        '
        Me.col_Datum.Text = "Datum"
        Me.col_Datum.Width = 100
        '
        'col_Ship
        '
        Me.col_Ship.Text = "Schiff"
        Me.col_Ship.Width = 125
        '
        'col_Revier
        '
        Me.col_Revier.Text = "Revier"
        Me.col_Revier.Width = 100
        '
        'col_FromLocation
        '
        Me.col_FromLocation.Text = "von"
        Me.col_FromLocation.Width = 130
        '
        'col_ToLocation
        '
        Me.col_ToLocation.Text = "nach"
        Me.col_ToLocation.Width = 130
        '
        'col_TripLength
        '
        Me.col_TripLength.Text = "Länge"
        Me.col_TripLength.Width = 70
        '
        'gbx_Logentries
        '
        Me.gbx_Logentries.Alarm = False
        Me.gbx_Logentries.AutoSize = True
        Me.gbx_Logentries.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Logentries.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Logentries.ContextMenuStrip = Me.ctx_LogMenu
        Me.gbx_Logentries.Controls.Add(Me.lv_Logentries)
        Me.gbx_Logentries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbx_Logentries.FocusBlink = False
        Me.gbx_Logentries.FocusBlinkCount = 3
        Me.gbx_Logentries.FocusBlinkIntervall = 400
        Me.gbx_Logentries.FocusColor = System.Drawing.Color.Red
        Me.gbx_Logentries.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Logentries.FocusWidth = 2
        Me.gbx_Logentries.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Logentries.HeaderCurOnlyContext = True
        Me.gbx_Logentries.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_Logentries.Location = New System.Drawing.Point(0, 0)
        Me.gbx_Logentries.Name = "gbx_Logentries"
        Me.gbx_Logentries.OpenContextMenuOnHeaderClick = True
        Me.gbx_Logentries.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_Logentries.Progress = 0
        Me.gbx_Logentries.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_Logentries.Size = New System.Drawing.Size(1171, 547)
        Me.gbx_Logentries.TabIndex = 11
        Me.gbx_Logentries.Text = "Log-Einträge"
        Me.gbx_Logentries.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'lv_Logentries
        '
        Me.lv_Logentries.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lv_Logentries.CausesValidation = False
        Me.lv_Logentries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_LogDate, Me.col_LogTripLog, Me.col_LogEvent, Me.col_LogMotor, Me.col_LogSpeed, Me.col_LogCourse, Me.col_LogImage, Me.col_LogMultimedia})
        Me.lv_Logentries.FullRowSelect = True
        Me.lv_Logentries.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_Logentries.HideSelection = False
        Me.lv_Logentries.LargeImageList = Me.ButtonPics
        Me.lv_Logentries.Location = New System.Drawing.Point(6, 24)
        Me.lv_Logentries.Name = "lv_Logentries"
        Me.lv_Logentries.Size = New System.Drawing.Size(1159, 517)
        Me.lv_Logentries.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.lv_Logentries.TabIndex = 0
        Me.lv_Logentries.UseCompatibleStateImageBehavior = False
        Me.lv_Logentries.View = System.Windows.Forms.View.Details
        '
        'col_LogDate
        '
        Me.col_LogDate.Text = "Datum"
        Me.col_LogDate.Width = 175
        '
        'col_LogTripLog
        '
        Me.col_LogTripLog.Text = "TripLog"
        Me.col_LogTripLog.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogTripLog.Width = 75
        '
        'col_LogEvent
        '
        Me.col_LogEvent.Text = "LogEvent"
        Me.col_LogEvent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogEvent.Width = 159
        '
        'col_LogMotor
        '
        Me.col_LogMotor.Text = "Motor"
        Me.col_LogMotor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogMotor.Width = 75
        '
        'col_LogSpeed
        '
        Me.col_LogSpeed.Text = "FüG"
        Me.col_LogSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogSpeed.Width = 89
        '
        'col_LogCourse
        '
        Me.col_LogCourse.Text = "KüG"
        Me.col_LogCourse.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogCourse.Width = 67
        '
        'col_LogImage
        '
        Me.col_LogImage.Text = "Bild"
        Me.col_LogImage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogImage.Width = 50
        '
        'col_LogMultimedia
        '
        Me.col_LogMultimedia.Text = "Audio"
        Me.col_LogMultimedia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_LogMultimedia.Width = 50
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.gbx_SearchTrips)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbx_Reports)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbx_TCWebUploadResult)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(1174, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(260, 734)
        Me.FlowLayoutPanel1.TabIndex = 20
        '
        'gbx_SearchTrips
        '
        Me.gbx_SearchTrips.Alarm = False
        Me.gbx_SearchTrips.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_SearchTrips.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_SearchTrips.Controls.Add(Me.btn_SearchTrips)
        Me.gbx_SearchTrips.Controls.Add(Me.Label3)
        Me.gbx_SearchTrips.Controls.Add(Me.Label2)
        Me.gbx_SearchTrips.Controls.Add(Me.dtp_To)
        Me.gbx_SearchTrips.Controls.Add(Me.dtp_From)
        Me.gbx_SearchTrips.FocusBlink = False
        Me.gbx_SearchTrips.FocusBlinkCount = 3
        Me.gbx_SearchTrips.FocusBlinkIntervall = 400
        Me.gbx_SearchTrips.FocusColor = System.Drawing.Color.Red
        Me.gbx_SearchTrips.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_SearchTrips.FocusWidth = 2
        Me.gbx_SearchTrips.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_SearchTrips.HeaderCurOnlyContext = False
        Me.gbx_SearchTrips.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_SearchTrips.Location = New System.Drawing.Point(3, 0)
        Me.gbx_SearchTrips.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.gbx_SearchTrips.Name = "gbx_SearchTrips"
        Me.gbx_SearchTrips.OpenContextMenuOnHeaderClick = True
        Me.gbx_SearchTrips.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_SearchTrips.Progress = 0
        Me.gbx_SearchTrips.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_SearchTrips.Size = New System.Drawing.Size(252, 121)
        Me.gbx_SearchTrips.TabIndex = 9
        Me.gbx_SearchTrips.Text = "Etappen suchen"
        Me.gbx_SearchTrips.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'btn_SearchTrips
        '
        Me.btn_SearchTrips.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SearchTrips.ImageKey = "search"
        Me.btn_SearchTrips.ImageList = Me.ButtonPics
        Me.btn_SearchTrips.Location = New System.Drawing.Point(7, 80)
        Me.btn_SearchTrips.Name = "btn_SearchTrips"
        Me.btn_SearchTrips.Size = New System.Drawing.Size(237, 35)
        Me.btn_SearchTrips.TabIndex = 13
        Me.btn_SearchTrips.Text = "Suchen"
        Me.btn_SearchTrips.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(125, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "bis"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "von"
        '
        'dtp_To
        '
        Me.dtp_To.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtp_To.Location = New System.Drawing.Point(128, 53)
        Me.dtp_To.Name = "dtp_To"
        Me.dtp_To.Size = New System.Drawing.Size(115, 22)
        Me.dtp_To.TabIndex = 10
        '
        'dtp_From
        '
        Me.dtp_From.CustomFormat = "dd.MM.yyyy"
        Me.dtp_From.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtp_From.Location = New System.Drawing.Point(7, 53)
        Me.dtp_From.Name = "dtp_From"
        Me.dtp_From.Size = New System.Drawing.Size(115, 22)
        Me.dtp_From.TabIndex = 9
        '
        'gbx_Reports
        '
        Me.gbx_Reports.Alarm = False
        Me.gbx_Reports.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Reports.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Reports.Controls.Add(Me.btn_GoogleEarth)
        Me.gbx_Reports.Controls.Add(Me.btn_Diashow)
        Me.gbx_Reports.Controls.Add(Me.btn_WebReport)
        Me.gbx_Reports.Controls.Add(Me.btn_CreateReport)
        Me.gbx_Reports.Controls.Add(Me.lst_Reports)
        Me.gbx_Reports.FocusBlink = False
        Me.gbx_Reports.FocusBlinkCount = 3
        Me.gbx_Reports.FocusBlinkIntervall = 400
        Me.gbx_Reports.FocusColor = System.Drawing.Color.Red
        Me.gbx_Reports.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Reports.FocusWidth = 2
        Me.gbx_Reports.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Reports.HeaderCurOnlyContext = False
        Me.gbx_Reports.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Reports.Location = New System.Drawing.Point(3, 127)
        Me.gbx_Reports.Name = "gbx_Reports"
        Me.gbx_Reports.OpenContextMenuOnHeaderClick = True
        Me.gbx_Reports.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_Reports.Progress = 0
        Me.gbx_Reports.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_Reports.Size = New System.Drawing.Size(253, 353)
        Me.gbx_Reports.TabIndex = 16
        Me.gbx_Reports.Text = "Reports"
        Me.gbx_Reports.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'btn_GoogleEarth
        '
        Me.btn_GoogleEarth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_GoogleEarth.Location = New System.Drawing.Point(11, 266)
        Me.btn_GoogleEarth.Name = "btn_GoogleEarth"
        Me.btn_GoogleEarth.Size = New System.Drawing.Size(235, 35)
        Me.btn_GoogleEarth.TabIndex = 2
        Me.btn_GoogleEarth.Text = "Darstellen mit Google Earth"
        Me.btn_GoogleEarth.UseVisualStyleBackColor = True
        '
        'btn_Diashow
        '
        Me.btn_Diashow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Diashow.ImageKey = "diashow"
        Me.btn_Diashow.ImageList = Me.ButtonPics
        Me.btn_Diashow.Location = New System.Drawing.Point(11, 225)
        Me.btn_Diashow.Name = "btn_Diashow"
        Me.btn_Diashow.Size = New System.Drawing.Size(235, 35)
        Me.btn_Diashow.TabIndex = 1
        Me.btn_Diashow.Text = "Diashow erstellen"
        Me.btn_Diashow.UseVisualStyleBackColor = True
        '
        'btn_WebReport
        '
        Me.btn_WebReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WebReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_WebReport.ImageKey = "share.png"
        Me.btn_WebReport.ImageList = Me.ButtonPics
        Me.btn_WebReport.Location = New System.Drawing.Point(11, 307)
        Me.btn_WebReport.Name = "btn_WebReport"
        Me.btn_WebReport.Size = New System.Drawing.Size(235, 35)
        Me.btn_WebReport.TabIndex = 20
        Me.btn_WebReport.Text = "WebReport erstellen"
        Me.btn_WebReport.UseVisualStyleBackColor = True
        '
        'btn_CreateReport
        '
        Me.btn_CreateReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateReport.ImageKey = "report"
        Me.btn_CreateReport.ImageList = Me.ButtonPics
        Me.btn_CreateReport.Location = New System.Drawing.Point(11, 184)
        Me.btn_CreateReport.Name = "btn_CreateReport"
        Me.btn_CreateReport.Size = New System.Drawing.Size(235, 35)
        Me.btn_CreateReport.TabIndex = 1
        Me.btn_CreateReport.Text = "Druckreport erstellen"
        Me.btn_CreateReport.UseVisualStyleBackColor = True
        '
        'lst_Reports
        '
        Me.lst_Reports.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_Reports.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst_Reports.FormattingEnabled = True
        Me.lst_Reports.ItemHeight = 18
        Me.lst_Reports.Items.AddRange(New Object() {"Etappenbericht", "Fahrtenbuch", "Fahrtenwettbewerb", "Törnübersicht", "Törnbericht", "Einzelbericht"})
        Me.lst_Reports.Location = New System.Drawing.Point(11, 30)
        Me.lst_Reports.Name = "lst_Reports"
        Me.lst_Reports.Size = New System.Drawing.Size(235, 130)
        Me.lst_Reports.TabIndex = 0
        '
        'gbx_TCWebUploadResult
        '
        Me.gbx_TCWebUploadResult.Alarm = False
        Me.gbx_TCWebUploadResult.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_TCWebUploadResult.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_TCWebUploadResult.Controls.Add(Me.btn_TCWebWaitingQueue)
        Me.gbx_TCWebUploadResult.Controls.Add(Me.lbl_TCWebUploadQueue)
        Me.gbx_TCWebUploadResult.Controls.Add(Me.chk_TCWebHighlightUploads)
        Me.gbx_TCWebUploadResult.FocusBlink = False
        Me.gbx_TCWebUploadResult.FocusBlinkCount = 3
        Me.gbx_TCWebUploadResult.FocusBlinkIntervall = 400
        Me.gbx_TCWebUploadResult.FocusColor = System.Drawing.Color.Red
        Me.gbx_TCWebUploadResult.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_TCWebUploadResult.FocusWidth = 2
        Me.gbx_TCWebUploadResult.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_TCWebUploadResult.HeaderCurOnlyContext = False
        Me.gbx_TCWebUploadResult.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_TCWebUploadResult.Location = New System.Drawing.Point(3, 486)
        Me.gbx_TCWebUploadResult.Name = "gbx_TCWebUploadResult"
        Me.gbx_TCWebUploadResult.OpenContextMenuOnHeaderClick = True
        Me.gbx_TCWebUploadResult.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_TCWebUploadResult.Progress = 0
        Me.gbx_TCWebUploadResult.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_TCWebUploadResult.Size = New System.Drawing.Size(253, 116)
        Me.gbx_TCWebUploadResult.TabIndex = 9
        Me.gbx_TCWebUploadResult.Text = "Sendeergebnis"
        Me.gbx_TCWebUploadResult.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'btn_TCWebWaitingQueue
        '
        Me.btn_TCWebWaitingQueue.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.btn_TCWebWaitingQueue.Location = New System.Drawing.Point(11, 75)
        Me.btn_TCWebWaitingQueue.Name = "btn_TCWebWaitingQueue"
        Me.btn_TCWebWaitingQueue.Size = New System.Drawing.Size(231, 35)
        Me.btn_TCWebWaitingQueue.TabIndex = 20
        Me.btn_TCWebWaitingQueue.Text = "waiting queue"
        Me.btn_TCWebWaitingQueue.UseVisualStyleBackColor = True
        '
        'lbl_TCWebUploadQueue
        '
        Me.lbl_TCWebUploadQueue.AutoSize = True
        Me.lbl_TCWebUploadQueue.Location = New System.Drawing.Point(3, 53)
        Me.lbl_TCWebUploadQueue.Name = "lbl_TCWebUploadQueue"
        Me.lbl_TCWebUploadQueue.Size = New System.Drawing.Size(155, 16)
        Me.lbl_TCWebUploadQueue.TabIndex = 20
        Me.lbl_TCWebUploadQueue.Text = "0 entries in waiting queue"
        '
        'chk_TCWebHighlightUploads
        '
        Me.chk_TCWebHighlightUploads.AutoSize = True
        Me.chk_TCWebHighlightUploads.Location = New System.Drawing.Point(6, 26)
        Me.chk_TCWebHighlightUploads.Name = "chk_TCWebHighlightUploads"
        Me.chk_TCWebHighlightUploads.Size = New System.Drawing.Size(168, 20)
        Me.chk_TCWebHighlightUploads.TabIndex = 20
        Me.chk_TCWebHighlightUploads.Text = "hochgeladene markieren"
        Me.chk_TCWebHighlightUploads.UseVisualStyleBackColor = True
        '
        'tab_Autolog
        '
        Me.tab_Autolog.AutoScroll = True
        Me.tab_Autolog.BackColor = System.Drawing.Color.FromArgb(206, 220, 167)
        Me.tab_Autolog.Controls.Add(Me.Panel4)
        Me.tab_Autolog.Controls.Add(Me.FbGroupBox2)
        Me.tab_Autolog.Controls.Add(Me.chk_AutoLog)
        Me.tab_Autolog.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Autolog.ImageKey = "autolog"
        Me.tab_Autolog.Location = New System.Drawing.Point(4, 39)
        Me.tab_Autolog.Name = "tab_Autolog"
        Me.tab_Autolog.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Autolog.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Autolog.TabIndex = 2
        Me.tab_Autolog.Text = "   AutoLog"
        Me.tab_Autolog.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Panel4.Controls.Add(Me.lbl_AutologInfo1)
        Me.Panel4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.Location = New System.Drawing.Point(43, 387)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1353, 344)
        Me.Panel4.TabIndex = 10
        '
        'lbl_AutologInfo1
        '
        Me.lbl_AutologInfo1.AutoSize = True
        Me.lbl_AutologInfo1.Location = New System.Drawing.Point(3, 29)
        Me.lbl_AutologInfo1.Name = "lbl_AutologInfo1"
        Me.lbl_AutologInfo1.Size = New System.Drawing.Size(861, 32)
        Me.lbl_AutologInfo1.TabIndex = 0
        Me.lbl_AutologInfo1.Text = resources.GetString("lbl_AutologInfo1.Text")
        '
        'FbGroupBox2
        '
        Me.FbGroupBox2.Alarm = False
        Me.FbGroupBox2.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox2.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox2.Controls.Add(Me.edt_ALDistanz)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALDistanz)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALRemoteFoto)
        Me.FbGroupBox2.Controls.Add(Me.edt_ALWassertiefe)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALInterval)
        Me.FbGroupBox2.Controls.Add(Me.lst_ALSpeedDelay)
        Me.FbGroupBox2.Controls.Add(Me.lst_TimeMittel)
        Me.FbGroupBox2.Controls.Add(Me.lst_ALIntervall)
        Me.FbGroupBox2.Controls.Add(Me.edt_ALChangeCourse)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALWassertiefe)
        Me.FbGroupBox2.Controls.Add(Me.chk_KursMitteln)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALChangeCourse)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALSpeedDelay)
        Me.FbGroupBox2.Controls.Add(Me.edt_ALWaterSpeed)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALWaterSpeed)
        Me.FbGroupBox2.Controls.Add(Me.edt_ALGroundSpeed)
        Me.FbGroupBox2.Controls.Add(Me.chk_ALGroundSpeed)
        Me.FbGroupBox2.FocusBlink = False
        Me.FbGroupBox2.FocusBlinkCount = 3
        Me.FbGroupBox2.FocusBlinkIntervall = 400
        Me.FbGroupBox2.FocusColor = System.Drawing.Color.Red
        Me.FbGroupBox2.FocusFillColor = System.Drawing.Color.Transparent
        Me.FbGroupBox2.FocusWidth = 2
        Me.FbGroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FbGroupBox2.HeaderCurOnlyContext = False
        Me.FbGroupBox2.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox2.Location = New System.Drawing.Point(43, 50)
        Me.FbGroupBox2.Name = "FbGroupBox2"
        Me.FbGroupBox2.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox2.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.FbGroupBox2.Progress = 0
        Me.FbGroupBox2.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.FbGroupBox2.Size = New System.Drawing.Size(481, 331)
        Me.FbGroupBox2.TabIndex = 9
        Me.FbGroupBox2.Text = "Logbucheintrag auslösen:"
        Me.FbGroupBox2.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'edt_ALDistanz
        '
        Me.edt_ALDistanz.DecimalCount = 1
        Me.edt_ALDistanz.Enabled = False
        Me.edt_ALDistanz.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edt_ALDistanz.Location = New System.Drawing.Point(277, 278)
        Me.edt_ALDistanz.MaxValue = 2.0R
        Me.edt_ALDistanz.MinValue = 0.1R
        Me.edt_ALDistanz.Name = "edt_ALDistanz"
        Me.edt_ALDistanz.Readonly = False
        Me.edt_ALDistanz.Size = New System.Drawing.Size(115, 26)
        Me.edt_ALDistanz.TabIndex = 14
        Me.edt_ALDistanz.Text = "2,0 nm"
        Me.edt_ALDistanz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.edt_ALDistanz.UnitText = "nm"
        Me.edt_ALDistanz.Value = 2.0R
        '
        'chk_ALDistanz
        '
        Me.chk_ALDistanz.Location = New System.Drawing.Point(6, 266)
        Me.chk_ALDistanz.Name = "chk_ALDistanz"
        Me.chk_ALDistanz.Size = New System.Drawing.Size(265, 59)
        Me.chk_ALDistanz.TabIndex = 13
        Me.chk_ALDistanz.Text = "If distance to the position of the last entry >= (0,1 - 2)"
        Me.chk_ALDistanz.UseVisualStyleBackColor = True
        '
        'chk_ALRemoteFoto
        '
        Me.chk_ALRemoteFoto.AutoSize = True
        Me.chk_ALRemoteFoto.Location = New System.Drawing.Point(6, 237)
        Me.chk_ALRemoteFoto.Name = "chk_ALRemoteFoto"
        Me.chk_ALRemoteFoto.Size = New System.Drawing.Size(123, 20)
        Me.chk_ALRemoteFoto.TabIndex = 12
        Me.chk_ALRemoteFoto.Text = "bei Remote Foto"
        Me.chk_ALRemoteFoto.UseVisualStyleBackColor = True
        '
        'edt_ALWassertiefe
        '
        Me.edt_ALWassertiefe.DecimalCount = 2
        Me.edt_ALWassertiefe.Enabled = False
        Me.edt_ALWassertiefe.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edt_ALWassertiefe.Location = New System.Drawing.Point(277, 176)
        Me.edt_ALWassertiefe.MaxValue = 25.0R
        Me.edt_ALWassertiefe.MinValue = 0.5R
        Me.edt_ALWassertiefe.Name = "edt_ALWassertiefe"
        Me.edt_ALWassertiefe.Readonly = False
        Me.edt_ALWassertiefe.Size = New System.Drawing.Size(115, 26)
        Me.edt_ALWassertiefe.TabIndex = 9
        Me.edt_ALWassertiefe.Text = "0,50 m"
        Me.edt_ALWassertiefe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.edt_ALWassertiefe.UnitText = "m"
        Me.edt_ALWassertiefe.Value = 0.5R
        '
        'chk_ALInterval
        '
        Me.chk_ALInterval.AutoSize = True
        Me.chk_ALInterval.Location = New System.Drawing.Point(6, 34)
        Me.chk_ALInterval.Name = "chk_ALInterval"
        Me.chk_ALInterval.Size = New System.Drawing.Size(73, 20)
        Me.chk_ALInterval.TabIndex = 7
        Me.chk_ALInterval.Text = "zu jeder"
        Me.chk_ALInterval.UseVisualStyleBackColor = True
        '
        'lst_ALSpeedDelay
        '
        Me.lst_ALSpeedDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_ALSpeedDelay.Enabled = False
        Me.lst_ALSpeedDelay.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_ALSpeedDelay.FormattingEnabled = True
        Me.lst_ALSpeedDelay.Items.AddRange(New Object() {"1 kn/s", "2 kn/s", "3 kn/s", "4 kn/s", "5 kn/s", "6 kn/s", "7 kn/s", "8 kn/s", "9 kn/s"})
        Me.lst_ALSpeedDelay.Location = New System.Drawing.Point(277, 205)
        Me.lst_ALSpeedDelay.Name = "lst_ALSpeedDelay"
        Me.lst_ALSpeedDelay.Size = New System.Drawing.Size(115, 26)
        Me.lst_ALSpeedDelay.TabIndex = 7
        '
        'lst_TimeMittel
        '
        Me.lst_TimeMittel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_TimeMittel.Enabled = False
        Me.lst_TimeMittel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_TimeMittel.FormattingEnabled = True
        Me.lst_TimeMittel.Items.AddRange(New Object() {"10 s", "20 s", "30 s", "40 s", "50 s", "60 s"})
        Me.lst_TimeMittel.Location = New System.Drawing.Point(277, 143)
        Me.lst_TimeMittel.Name = "lst_TimeMittel"
        Me.lst_TimeMittel.Size = New System.Drawing.Size(115, 26)
        Me.lst_TimeMittel.TabIndex = 7
        '
        'lst_ALIntervall
        '
        Me.lst_ALIntervall.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_ALIntervall.Enabled = False
        Me.lst_ALIntervall.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_ALIntervall.FormattingEnabled = True
        Me.lst_ALIntervall.Items.AddRange(New Object() {"vollen Stunde", "halben Stunde", "viertel Stunde"})
        Me.lst_ALIntervall.Location = New System.Drawing.Point(277, 30)
        Me.lst_ALIntervall.Name = "lst_ALIntervall"
        Me.lst_ALIntervall.Size = New System.Drawing.Size(115, 26)
        Me.lst_ALIntervall.TabIndex = 8
        '
        'edt_ALChangeCourse
        '
        Me.edt_ALChangeCourse.DecimalCount = 0
        Me.edt_ALChangeCourse.Enabled = False
        Me.edt_ALChangeCourse.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edt_ALChangeCourse.Location = New System.Drawing.Point(277, 114)
        Me.edt_ALChangeCourse.MaxValue = 170.0R
        Me.edt_ALChangeCourse.MinValue = 20.0R
        Me.edt_ALChangeCourse.Name = "edt_ALChangeCourse"
        Me.edt_ALChangeCourse.Readonly = False
        Me.edt_ALChangeCourse.Size = New System.Drawing.Size(115, 26)
        Me.edt_ALChangeCourse.TabIndex = 5
        Me.edt_ALChangeCourse.Text = "90 °"
        Me.edt_ALChangeCourse.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.edt_ALChangeCourse.UnitText = "°"
        Me.edt_ALChangeCourse.Value = 90.0R
        '
        'chk_ALWassertiefe
        '
        Me.chk_ALWassertiefe.AutoSize = True
        Me.chk_ALWassertiefe.Location = New System.Drawing.Point(6, 179)
        Me.chk_ALWassertiefe.Name = "chk_ALWassertiefe"
        Me.chk_ALWassertiefe.Size = New System.Drawing.Size(150, 20)
        Me.chk_ALWassertiefe.TabIndex = 8
        Me.chk_ALWassertiefe.Text = "wenn Wassertiefe <="
        Me.chk_ALWassertiefe.UseVisualStyleBackColor = True
        '
        'chk_KursMitteln
        '
        Me.chk_KursMitteln.AutoSize = True
        Me.chk_KursMitteln.Location = New System.Drawing.Point(32, 145)
        Me.chk_KursMitteln.Name = "chk_KursMitteln"
        Me.chk_KursMitteln.Size = New System.Drawing.Size(153, 20)
        Me.chk_KursMitteln.TabIndex = 6
        Me.chk_KursMitteln.Text = "Mittelwertbildung über"
        Me.chk_KursMitteln.UseVisualStyleBackColor = True
        '
        'chk_ALChangeCourse
        '
        Me.chk_ALChangeCourse.AutoSize = True
        Me.chk_ALChangeCourse.Location = New System.Drawing.Point(6, 118)
        Me.chk_ALChangeCourse.Name = "chk_ALChangeCourse"
        Me.chk_ALChangeCourse.Size = New System.Drawing.Size(159, 20)
        Me.chk_ALChangeCourse.TabIndex = 4
        Me.chk_ALChangeCourse.Text = "wenn Kurswechsel  >="
        Me.chk_ALChangeCourse.UseVisualStyleBackColor = True
        '
        'chk_ALSpeedDelay
        '
        Me.chk_ALSpeedDelay.AutoSize = True
        Me.chk_ALSpeedDelay.Location = New System.Drawing.Point(6, 209)
        Me.chk_ALSpeedDelay.Name = "chk_ALSpeedDelay"
        Me.chk_ALSpeedDelay.Size = New System.Drawing.Size(196, 20)
        Me.chk_ALSpeedDelay.TabIndex = 10
        Me.chk_ALSpeedDelay.Text = "bei abrupter Fahrtreduzierung"
        Me.chk_ALSpeedDelay.UseVisualStyleBackColor = True
        '
        'edt_ALWaterSpeed
        '
        Me.edt_ALWaterSpeed.DecimalCount = 0
        Me.edt_ALWaterSpeed.Enabled = False
        Me.edt_ALWaterSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edt_ALWaterSpeed.Location = New System.Drawing.Point(277, 86)
        Me.edt_ALWaterSpeed.MaxValue = 100.0R
        Me.edt_ALWaterSpeed.MinValue = 1.0R
        Me.edt_ALWaterSpeed.Name = "edt_ALWaterSpeed"
        Me.edt_ALWaterSpeed.Readonly = False
        Me.edt_ALWaterSpeed.Size = New System.Drawing.Size(115, 26)
        Me.edt_ALWaterSpeed.TabIndex = 3
        Me.edt_ALWaterSpeed.Text = "5 kn"
        Me.edt_ALWaterSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.edt_ALWaterSpeed.UnitText = "kn"
        Me.edt_ALWaterSpeed.Value = 5.0R
        '
        'chk_ALWaterSpeed
        '
        Me.chk_ALWaterSpeed.AutoSize = True
        Me.chk_ALWaterSpeed.Location = New System.Drawing.Point(6, 90)
        Me.chk_ALWaterSpeed.Name = "chk_ALWaterSpeed"
        Me.chk_ALWaterSpeed.Size = New System.Drawing.Size(207, 20)
        Me.chk_ALWaterSpeed.TabIndex = 2
        Me.chk_ALWaterSpeed.Text = "wenn Fahrt durchs Wasser  >="
        Me.chk_ALWaterSpeed.UseVisualStyleBackColor = True
        '
        'edt_ALGroundSpeed
        '
        Me.edt_ALGroundSpeed.DecimalCount = 0
        Me.edt_ALGroundSpeed.Enabled = False
        Me.edt_ALGroundSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edt_ALGroundSpeed.Location = New System.Drawing.Point(277, 58)
        Me.edt_ALGroundSpeed.MaxValue = 100.0R
        Me.edt_ALGroundSpeed.MinValue = 1.0R
        Me.edt_ALGroundSpeed.Name = "edt_ALGroundSpeed"
        Me.edt_ALGroundSpeed.Readonly = False
        Me.edt_ALGroundSpeed.Size = New System.Drawing.Size(115, 26)
        Me.edt_ALGroundSpeed.TabIndex = 1
        Me.edt_ALGroundSpeed.Text = "5 kn"
        Me.edt_ALGroundSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.edt_ALGroundSpeed.UnitText = "kn"
        Me.edt_ALGroundSpeed.Value = 5.0R
        '
        'chk_ALGroundSpeed
        '
        Me.chk_ALGroundSpeed.AutoSize = True
        Me.chk_ALGroundSpeed.Location = New System.Drawing.Point(6, 63)
        Me.chk_ALGroundSpeed.Name = "chk_ALGroundSpeed"
        Me.chk_ALGroundSpeed.Size = New System.Drawing.Size(179, 20)
        Me.chk_ALGroundSpeed.TabIndex = 0
        Me.chk_ALGroundSpeed.Text = "wenn Fahrt über Grund >="
        Me.chk_ALGroundSpeed.UseVisualStyleBackColor = True
        '
        'chk_AutoLog
        '
        Me.chk_AutoLog.AutoSize = True
        Me.chk_AutoLog.Location = New System.Drawing.Point(43, 22)
        Me.chk_AutoLog.Name = "chk_AutoLog"
        Me.chk_AutoLog.Size = New System.Drawing.Size(133, 20)
        Me.chk_AutoLog.TabIndex = 2
        Me.chk_AutoLog.Text = "AutoLog aktivieren"
        Me.chk_AutoLog.UseVisualStyleBackColor = True
        '
        'tab_Weather
        '
        Me.tab_Weather.AutoScroll = True
        Me.tab_Weather.Controls.Add(Me.gbx_opgInfo)
        Me.tab_Weather.Controls.Add(Me.FbGroupBox4)
        Me.tab_Weather.Controls.Add(Me.btn_WERefresh)
        Me.tab_Weather.Controls.Add(Me.FbGroupBox5)
        Me.tab_Weather.Controls.Add(Me.FbGroupBox1)
        Me.tab_Weather.Controls.Add(Me.gbx_DWDInfoTyp)
        Me.tab_Weather.Controls.Add(Me.gbx_DWDSeerevier)
        Me.tab_Weather.Controls.Add(Me.gbx_NAVTEXInfoTyp)
        Me.tab_Weather.ImageKey = "weather"
        Me.tab_Weather.Location = New System.Drawing.Point(4, 39)
        Me.tab_Weather.Name = "tab_Weather"
        Me.tab_Weather.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Weather.Size = New System.Drawing.Size(1437, 740)
        Me.tab_Weather.TabIndex = 6
        Me.tab_Weather.Text = "Wetter"
        Me.tab_Weather.UseVisualStyleBackColor = True
        '
        'gbx_opgInfo
        '
        Me.gbx_opgInfo.Alarm = False
        Me.gbx_opgInfo.BackColor = System.Drawing.Color.White
        Me.gbx_opgInfo.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_opgInfo.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.gbx_opgInfo.Controls.Add(Me.lnk_opgInfo)
        Me.gbx_opgInfo.FocusBlink = False
        Me.gbx_opgInfo.FocusBlinkCount = 3
        Me.gbx_opgInfo.FocusBlinkIntervall = 400
        Me.gbx_opgInfo.FocusColor = System.Drawing.Color.Transparent
        Me.gbx_opgInfo.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_opgInfo.FocusWidth = 0
        Me.gbx_opgInfo.HeaderCurOnlyContext = True
        Me.gbx_opgInfo.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_opgInfo.Location = New System.Drawing.Point(19, 465)
        Me.gbx_opgInfo.Name = "gbx_opgInfo"
        Me.gbx_opgInfo.OpenContextMenuOnHeaderClick = True
        Me.gbx_opgInfo.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_opgInfo.Progress = 0
        Me.gbx_opgInfo.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_opgInfo.Size = New System.Drawing.Size(176, 62)
        Me.gbx_opgInfo.TabIndex = 28
        Me.gbx_opgInfo.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        Me.gbx_opgInfo.Visible = False
        '
        'lnk_opgInfo
        '
        Me.lnk_opgInfo.BackColor = System.Drawing.Color.White
        Me.lnk_opgInfo.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.lnk_opgInfo.LinkColor = System.Drawing.Color.Blue
        Me.lnk_opgInfo.Location = New System.Drawing.Point(4, 4)
        Me.lnk_opgInfo.Name = "lnk_opgInfo"
        Me.lnk_opgInfo.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lnk_opgInfo.Size = New System.Drawing.Size(168, 54)
        Me.lnk_opgInfo.TabIndex = 0
        Me.lnk_opgInfo.TabStop = True
        Me.lnk_opgInfo.Text = "gettext(frmMain_1042)"
        Me.lnk_opgInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnk_opgInfo.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'FbGroupBox4
        '
        Me.FbGroupBox4.Alarm = False
        Me.FbGroupBox4.BackColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox4.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox4.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox4.Controls.Add(Me.lst_WEWeather)
        Me.FbGroupBox4.Controls.Add(Me.pnl_WEWeatherInfo)
        Me.FbGroupBox4.FocusBlink = False
        Me.FbGroupBox4.FocusBlinkCount = 3
        Me.FbGroupBox4.FocusBlinkIntervall = 400
        Me.FbGroupBox4.FocusColor = System.Drawing.Color.Red
        Me.FbGroupBox4.FocusFillColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox4.FocusWidth = 2
        Me.FbGroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FbGroupBox4.HeaderCurOnlyContext = True
        Me.FbGroupBox4.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.FbGroupBox4.Location = New System.Drawing.Point(229, 9)
        Me.FbGroupBox4.Name = "FbGroupBox4"
        Me.FbGroupBox4.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox4.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.FbGroupBox4.Progress = 0
        Me.FbGroupBox4.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.FbGroupBox4.Size = New System.Drawing.Size(256, 538)
        Me.FbGroupBox4.TabIndex = 27
        Me.FbGroupBox4.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'pnl_WEWeatherInfo
        '
        Me.pnl_WEWeatherInfo.Controls.Add(Me.btn_WESave)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.chk_WEDeleteSource)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.Label15)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.edt_WEComment)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.dtp_WETime)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.Label11)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.dtp_WEDate)
        Me.pnl_WEWeatherInfo.Location = New System.Drawing.Point(6, 230)
        Me.pnl_WEWeatherInfo.Name = "pnl_WEWeatherInfo"
        Me.pnl_WEWeatherInfo.Size = New System.Drawing.Size(245, 302)
        Me.pnl_WEWeatherInfo.TabIndex = 8
        '
        'btn_WESave
        '
        Me.btn_WESave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_WESave.ImageKey = "save"
        Me.btn_WESave.ImageList = Me.ButtonPics
        Me.btn_WESave.Location = New System.Drawing.Point(0, 257)
        Me.btn_WESave.Name = "btn_WESave"
        Me.btn_WESave.Size = New System.Drawing.Size(114, 35)
        Me.btn_WESave.TabIndex = 12
        Me.btn_WESave.Text = "Speichern"
        Me.btn_WESave.UseVisualStyleBackColor = True
        '
        'chk_WEDeleteSource
        '
        Me.chk_WEDeleteSource.AutoSize = True
        Me.chk_WEDeleteSource.Location = New System.Drawing.Point(1, 226)
        Me.chk_WEDeleteSource.Name = "chk_WEDeleteSource"
        Me.chk_WEDeleteSource.Size = New System.Drawing.Size(159, 20)
        Me.chk_WEDeleteSource.TabIndex = 11
        Me.chk_WEDeleteSource.Text = "Originalbericht löschen"
        Me.chk_WEDeleteSource.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(-3, 60)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 16)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Kommentar"
        '
        'edt_WEComment
        '
        Me.edt_WEComment.Location = New System.Drawing.Point(0, 78)
        Me.edt_WEComment.Multiline = True
        Me.edt_WEComment.Name = "edt_WEComment"
        Me.edt_WEComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.edt_WEComment.Size = New System.Drawing.Size(245, 141)
        Me.edt_WEComment.TabIndex = 9
        '
        'dtp_WETime
        '
        Me.dtp_WETime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_WETime.Location = New System.Drawing.Point(112, 29)
        Me.dtp_WETime.Name = "dtp_WETime"
        Me.dtp_WETime.ShowUpDown = True
        Me.dtp_WETime.Size = New System.Drawing.Size(100, 22)
        Me.dtp_WETime.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(-3, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 16)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Erfassungszeit"
        '
        'dtp_WEDate
        '
        Me.dtp_WEDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtp_WEDate.Location = New System.Drawing.Point(0, 29)
        Me.dtp_WEDate.Name = "dtp_WEDate"
        Me.dtp_WEDate.Size = New System.Drawing.Size(102, 22)
        Me.dtp_WEDate.TabIndex = 6
        '
        'btn_WERefresh
        '
        Me.btn_WERefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_WERefresh.ImageKey = "refresh"
        Me.btn_WERefresh.ImageList = Me.ButtonPics
        Me.btn_WERefresh.Location = New System.Drawing.Point(18, 9)
        Me.btn_WERefresh.Name = "btn_WERefresh"
        Me.btn_WERefresh.Size = New System.Drawing.Size(177, 35)
        Me.btn_WERefresh.TabIndex = 21
        Me.btn_WERefresh.Text = "Aktualisieren"
        Me.btn_WERefresh.UseVisualStyleBackColor = True
        '
        'FbGroupBox5
        '
        Me.FbGroupBox5.Alarm = False
        Me.FbGroupBox5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.FbGroupBox5.BackColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox5.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox5.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox5.Controls.Add(Me.pnl_Preview)
        Me.FbGroupBox5.FocusBlink = False
        Me.FbGroupBox5.FocusBlinkCount = 3
        Me.FbGroupBox5.FocusBlinkIntervall = 400
        Me.FbGroupBox5.FocusColor = System.Drawing.Color.Red
        Me.FbGroupBox5.FocusFillColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox5.FocusWidth = 2
        Me.FbGroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FbGroupBox5.HeaderCurOnlyContext = True
        Me.FbGroupBox5.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.FbGroupBox5.Location = New System.Drawing.Point(526, 9)
        Me.FbGroupBox5.Name = "FbGroupBox5"
        Me.FbGroupBox5.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox5.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.FbGroupBox5.Progress = 0
        Me.FbGroupBox5.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.FbGroupBox5.Size = New System.Drawing.Size(801, 862)
        Me.FbGroupBox5.TabIndex = 27
        Me.FbGroupBox5.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'pnl_Preview
        '
        Me.pnl_Preview.Controls.Add(Me.web_WEPreview)
        Me.pnl_Preview.Controls.Add(Me.edt_WEPreview)
        Me.pnl_Preview.Controls.Add(Me.pic_WEPreview)
        Me.pnl_Preview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Preview.Location = New System.Drawing.Point(3, 27)
        Me.pnl_Preview.Name = "pnl_Preview"
        Me.pnl_Preview.Size = New System.Drawing.Size(795, 832)
        Me.pnl_Preview.TabIndex = 4
        '
        'web_WEPreview
        '
        Me.web_WEPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.web_WEPreview.Location = New System.Drawing.Point(0, 0)
        Me.web_WEPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web_WEPreview.Name = "web_WEPreview"
        Me.web_WEPreview.ScriptErrorsSuppressed = True
        Me.web_WEPreview.Size = New System.Drawing.Size(795, 832)
        Me.web_WEPreview.TabIndex = 2
        '
        'edt_WEPreview
        '
        Me.edt_WEPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.edt_WEPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edt_WEPreview.Location = New System.Drawing.Point(0, 0)
        Me.edt_WEPreview.Name = "edt_WEPreview"
        Me.edt_WEPreview.ReadOnly = True
        Me.edt_WEPreview.Size = New System.Drawing.Size(795, 832)
        Me.edt_WEPreview.TabIndex = 1
        Me.edt_WEPreview.Text = ""
        Me.edt_WEPreview.WordWrap = False
        '
        'pic_WEPreview
        '
        Me.pic_WEPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_WEPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_WEPreview.Location = New System.Drawing.Point(0, 0)
        Me.pic_WEPreview.Name = "pic_WEPreview"
        Me.pic_WEPreview.Size = New System.Drawing.Size(795, 832)
        Me.pic_WEPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_WEPreview.TabIndex = 0
        Me.pic_WEPreview.TabStop = False
        '
        'FbGroupBox1
        '
        Me.FbGroupBox1.Alarm = False
        Me.FbGroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox1.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox1.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox1.Controls.Add(Me.rbtn_WESonstQuellen)
        Me.FbGroupBox1.Controls.Add(Me.rbtn_WEDWDSeewetter)
        Me.FbGroupBox1.Controls.Add(Me.rbtn_WENAVTEX)
        Me.FbGroupBox1.FocusBlink = False
        Me.FbGroupBox1.FocusBlinkCount = 3
        Me.FbGroupBox1.FocusBlinkIntervall = 400
        Me.FbGroupBox1.FocusColor = System.Drawing.Color.Red
        Me.FbGroupBox1.FocusFillColor = System.Drawing.SystemColors.Window
        Me.FbGroupBox1.FocusWidth = 2
        Me.FbGroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FbGroupBox1.HeaderCurOnlyContext = True
        Me.FbGroupBox1.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.FbGroupBox1.Location = New System.Drawing.Point(19, 48)
        Me.FbGroupBox1.Name = "FbGroupBox1"
        Me.FbGroupBox1.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox1.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.FbGroupBox1.Progress = 0
        Me.FbGroupBox1.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.FbGroupBox1.Size = New System.Drawing.Size(175, 85)
        Me.FbGroupBox1.TabIndex = 27
        Me.FbGroupBox1.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        '
        'rbtn_WESonstQuellen
        '
        Me.rbtn_WESonstQuellen.AutoSize = True
        Me.rbtn_WESonstQuellen.Location = New System.Drawing.Point(7, 50)
        Me.rbtn_WESonstQuellen.Name = "rbtn_WESonstQuellen"
        Me.rbtn_WESonstQuellen.Size = New System.Drawing.Size(149, 20)
        Me.rbtn_WESonstQuellen.TabIndex = 23
        Me.rbtn_WESonstQuellen.Text = "Sonstige Info-Quellen"
        Me.rbtn_WESonstQuellen.UseVisualStyleBackColor = True
        '
        'rbtn_WEDWDSeewetter
        '
        Me.rbtn_WEDWDSeewetter.AutoSize = True
        Me.rbtn_WEDWDSeewetter.Location = New System.Drawing.Point(7, 8)
        Me.rbtn_WEDWDSeewetter.Name = "rbtn_WEDWDSeewetter"
        Me.rbtn_WEDWDSeewetter.Size = New System.Drawing.Size(119, 20)
        Me.rbtn_WEDWDSeewetter.TabIndex = 23
        Me.rbtn_WEDWDSeewetter.Text = "DWD-Seewetter"
        Me.rbtn_WEDWDSeewetter.UseVisualStyleBackColor = True
        '
        'rbtn_WENAVTEX
        '
        Me.rbtn_WENAVTEX.AutoSize = True
        Me.rbtn_WENAVTEX.Location = New System.Drawing.Point(7, 29)
        Me.rbtn_WENAVTEX.Name = "rbtn_WENAVTEX"
        Me.rbtn_WENAVTEX.Size = New System.Drawing.Size(75, 20)
        Me.rbtn_WENAVTEX.TabIndex = 23
        Me.rbtn_WENAVTEX.Text = "NAVTEX"
        Me.rbtn_WENAVTEX.UseVisualStyleBackColor = True
        '
        'gbx_DWDInfoTyp
        '
        Me.gbx_DWDInfoTyp.Alarm = False
        Me.gbx_DWDInfoTyp.BackColor = System.Drawing.SystemColors.Window
        Me.gbx_DWDInfoTyp.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_DWDInfoTyp.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_DWDInfoTyp.Controls.Add(Me.rbtn_DWDStatMeldungen)
        Me.gbx_DWDInfoTyp.Controls.Add(Me.rbtn_DWDHints)
        Me.gbx_DWDInfoTyp.Controls.Add(Me.rbtn_DWDWarnings)
        Me.gbx_DWDInfoTyp.Controls.Add(Me.rbtn_DWDReports)
        Me.gbx_DWDInfoTyp.FocusBlink = False
        Me.gbx_DWDInfoTyp.FocusBlinkCount = 3
        Me.gbx_DWDInfoTyp.FocusBlinkIntervall = 400
        Me.gbx_DWDInfoTyp.FocusColor = System.Drawing.Color.Red
        Me.gbx_DWDInfoTyp.FocusFillColor = System.Drawing.SystemColors.Window
        Me.gbx_DWDInfoTyp.FocusWidth = 2
        Me.gbx_DWDInfoTyp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_DWDInfoTyp.HeaderCurOnlyContext = True
        Me.gbx_DWDInfoTyp.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_DWDInfoTyp.Location = New System.Drawing.Point(19, 139)
        Me.gbx_DWDInfoTyp.Name = "gbx_DWDInfoTyp"
        Me.gbx_DWDInfoTyp.OpenContextMenuOnHeaderClick = True
        Me.gbx_DWDInfoTyp.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_DWDInfoTyp.Progress = 0
        Me.gbx_DWDInfoTyp.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_DWDInfoTyp.Size = New System.Drawing.Size(175, 121)
        Me.gbx_DWDInfoTyp.TabIndex = 25
        Me.gbx_DWDInfoTyp.Text = "Info-Typ"
        Me.gbx_DWDInfoTyp.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        Me.gbx_DWDInfoTyp.Visible = False
        '
        'rbtn_DWDStatMeldungen
        '
        Me.rbtn_DWDStatMeldungen.AutoSize = True
        Me.rbtn_DWDStatMeldungen.Location = New System.Drawing.Point(7, 90)
        Me.rbtn_DWDStatMeldungen.Name = "rbtn_DWDStatMeldungen"
        Me.rbtn_DWDStatMeldungen.Size = New System.Drawing.Size(137, 20)
        Me.rbtn_DWDStatMeldungen.TabIndex = 23
        Me.rbtn_DWDStatMeldungen.Text = "Stationsmeldungen"
        Me.rbtn_DWDStatMeldungen.UseVisualStyleBackColor = True
        '
        'rbtn_DWDHints
        '
        Me.rbtn_DWDHints.AutoSize = True
        Me.rbtn_DWDHints.Location = New System.Drawing.Point(7, 69)
        Me.rbtn_DWDHints.Name = "rbtn_DWDHints"
        Me.rbtn_DWDHints.Size = New System.Drawing.Size(78, 20)
        Me.rbtn_DWDHints.TabIndex = 23
        Me.rbtn_DWDHints.Text = "Hinweise"
        Me.rbtn_DWDHints.UseVisualStyleBackColor = True
        '
        'rbtn_DWDWarnings
        '
        Me.rbtn_DWDWarnings.AutoSize = True
        Me.rbtn_DWDWarnings.Location = New System.Drawing.Point(7, 48)
        Me.rbtn_DWDWarnings.Name = "rbtn_DWDWarnings"
        Me.rbtn_DWDWarnings.Size = New System.Drawing.Size(92, 20)
        Me.rbtn_DWDWarnings.TabIndex = 23
        Me.rbtn_DWDWarnings.Text = "Warnungen"
        Me.rbtn_DWDWarnings.UseVisualStyleBackColor = True
        '
        'rbtn_DWDReports
        '
        Me.rbtn_DWDReports.AutoSize = True
        Me.rbtn_DWDReports.Location = New System.Drawing.Point(7, 26)
        Me.rbtn_DWDReports.Name = "rbtn_DWDReports"
        Me.rbtn_DWDReports.Size = New System.Drawing.Size(74, 20)
        Me.rbtn_DWDReports.TabIndex = 23
        Me.rbtn_DWDReports.Text = "Berichte"
        Me.rbtn_DWDReports.UseVisualStyleBackColor = True
        '
        'gbx_DWDSeerevier
        '
        Me.gbx_DWDSeerevier.Alarm = False
        Me.gbx_DWDSeerevier.BackColor = System.Drawing.SystemColors.Window
        Me.gbx_DWDSeerevier.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_DWDSeerevier.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_DWDSeerevier.Controls.Add(Me.rbtn_DWDNordatlantik)
        Me.gbx_DWDSeerevier.Controls.Add(Me.rbtn_DWDWestEurSeas)
        Me.gbx_DWDSeerevier.Controls.Add(Me.rbtn_DWDMittelmeer)
        Me.gbx_DWDSeerevier.Controls.Add(Me.rbtn_DWDNordOstsee)
        Me.gbx_DWDSeerevier.FocusBlink = False
        Me.gbx_DWDSeerevier.FocusBlinkCount = 3
        Me.gbx_DWDSeerevier.FocusBlinkIntervall = 400
        Me.gbx_DWDSeerevier.FocusColor = System.Drawing.Color.Red
        Me.gbx_DWDSeerevier.FocusFillColor = System.Drawing.SystemColors.Window
        Me.gbx_DWDSeerevier.FocusWidth = 2
        Me.gbx_DWDSeerevier.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_DWDSeerevier.HeaderCurOnlyContext = True
        Me.gbx_DWDSeerevier.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_DWDSeerevier.Location = New System.Drawing.Point(19, 267)
        Me.gbx_DWDSeerevier.Name = "gbx_DWDSeerevier"
        Me.gbx_DWDSeerevier.OpenContextMenuOnHeaderClick = True
        Me.gbx_DWDSeerevier.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_DWDSeerevier.Progress = 0
        Me.gbx_DWDSeerevier.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_DWDSeerevier.Size = New System.Drawing.Size(175, 146)
        Me.gbx_DWDSeerevier.TabIndex = 26
        Me.gbx_DWDSeerevier.Text = "Seerevier"
        Me.gbx_DWDSeerevier.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        Me.gbx_DWDSeerevier.Visible = False
        '
        'rbtn_DWDNordatlantik
        '
        Me.rbtn_DWDNordatlantik.AutoSize = True
        Me.rbtn_DWDNordatlantik.Location = New System.Drawing.Point(7, 117)
        Me.rbtn_DWDNordatlantik.Name = "rbtn_DWDNordatlantik"
        Me.rbtn_DWDNordatlantik.Size = New System.Drawing.Size(95, 20)
        Me.rbtn_DWDNordatlantik.TabIndex = 23
        Me.rbtn_DWDNordatlantik.Text = "Nordatlantik"
        Me.rbtn_DWDNordatlantik.UseVisualStyleBackColor = True
        '
        'rbtn_DWDWestEurSeas
        '
        Me.rbtn_DWDWestEurSeas.Location = New System.Drawing.Point(7, 69)
        Me.rbtn_DWDWestEurSeas.Name = "rbtn_DWDWestEurSeas"
        Me.rbtn_DWDWestEurSeas.Size = New System.Drawing.Size(162, 49)
        Me.rbtn_DWDWestEurSeas.TabIndex = 23
        Me.rbtn_DWDWestEurSeas.Text = "westeuropäische Gewässer"
        Me.rbtn_DWDWestEurSeas.UseVisualStyleBackColor = True
        '
        'rbtn_DWDMittelmeer
        '
        Me.rbtn_DWDMittelmeer.AutoSize = True
        Me.rbtn_DWDMittelmeer.Location = New System.Drawing.Point(7, 48)
        Me.rbtn_DWDMittelmeer.Name = "rbtn_DWDMittelmeer"
        Me.rbtn_DWDMittelmeer.Size = New System.Drawing.Size(87, 20)
        Me.rbtn_DWDMittelmeer.TabIndex = 23
        Me.rbtn_DWDMittelmeer.Text = "Mittelmeer"
        Me.rbtn_DWDMittelmeer.UseVisualStyleBackColor = True
        '
        'rbtn_DWDNordOstsee
        '
        Me.rbtn_DWDNordOstsee.AutoSize = True
        Me.rbtn_DWDNordOstsee.Location = New System.Drawing.Point(7, 26)
        Me.rbtn_DWDNordOstsee.Name = "rbtn_DWDNordOstsee"
        Me.rbtn_DWDNordOstsee.Size = New System.Drawing.Size(128, 20)
        Me.rbtn_DWDNordOstsee.TabIndex = 23
        Me.rbtn_DWDNordOstsee.Text = "Nord- und Ostsee"
        Me.rbtn_DWDNordOstsee.UseVisualStyleBackColor = True
        '
        'gbx_NAVTEXInfoTyp
        '
        Me.gbx_NAVTEXInfoTyp.Alarm = False
        Me.gbx_NAVTEXInfoTyp.BackColor = System.Drawing.SystemColors.Window
        Me.gbx_NAVTEXInfoTyp.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_NAVTEXInfoTyp.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXSonstige)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXLotsendienst)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXWeatherInfo)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXSAR)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXIceReports)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXStormwarnings)
        Me.gbx_NAVTEXInfoTyp.Controls.Add(Me.rbtn_NAVTEXNavWarnings)
        Me.gbx_NAVTEXInfoTyp.FocusBlink = False
        Me.gbx_NAVTEXInfoTyp.FocusBlinkCount = 3
        Me.gbx_NAVTEXInfoTyp.FocusBlinkIntervall = 400
        Me.gbx_NAVTEXInfoTyp.FocusColor = System.Drawing.Color.Red
        Me.gbx_NAVTEXInfoTyp.FocusFillColor = System.Drawing.SystemColors.Window
        Me.gbx_NAVTEXInfoTyp.FocusWidth = 2
        Me.gbx_NAVTEXInfoTyp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_NAVTEXInfoTyp.HeaderCurOnlyContext = True
        Me.gbx_NAVTEXInfoTyp.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_NAVTEXInfoTyp.Location = New System.Drawing.Point(19, 139)
        Me.gbx_NAVTEXInfoTyp.Name = "gbx_NAVTEXInfoTyp"
        Me.gbx_NAVTEXInfoTyp.OpenContextMenuOnHeaderClick = True
        Me.gbx_NAVTEXInfoTyp.Padding = New System.Windows.Forms.Padding(3, 27, 3, 3)
        Me.gbx_NAVTEXInfoTyp.Progress = 0
        Me.gbx_NAVTEXInfoTyp.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_NAVTEXInfoTyp.Size = New System.Drawing.Size(175, 203)
        Me.gbx_NAVTEXInfoTyp.TabIndex = 27
        Me.gbx_NAVTEXInfoTyp.Text = "Info-Typ"
        Me.gbx_NAVTEXInfoTyp.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Flat
        Me.gbx_NAVTEXInfoTyp.Visible = False
        '
        'rbtn_NAVTEXSonstige
        '
        Me.rbtn_NAVTEXSonstige.Location = New System.Drawing.Point(7, 154)
        Me.rbtn_NAVTEXSonstige.Name = "rbtn_NAVTEXSonstige"
        Me.rbtn_NAVTEXSonstige.Size = New System.Drawing.Size(162, 43)
        Me.rbtn_NAVTEXSonstige.TabIndex = 23
        Me.rbtn_NAVTEXSonstige.Text = "Sonstige NAVTEX-Meldungen"
        Me.rbtn_NAVTEXSonstige.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXLotsendienst
        '
        Me.rbtn_NAVTEXLotsendienst.AutoSize = True
        Me.rbtn_NAVTEXLotsendienst.Location = New System.Drawing.Point(7, 133)
        Me.rbtn_NAVTEXLotsendienst.Name = "rbtn_NAVTEXLotsendienst"
        Me.rbtn_NAVTEXLotsendienst.Size = New System.Drawing.Size(100, 20)
        Me.rbtn_NAVTEXLotsendienst.TabIndex = 23
        Me.rbtn_NAVTEXLotsendienst.Text = "Lotsendienst"
        Me.rbtn_NAVTEXLotsendienst.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXWeatherInfo
        '
        Me.rbtn_NAVTEXWeatherInfo.AutoSize = True
        Me.rbtn_NAVTEXWeatherInfo.Location = New System.Drawing.Point(7, 111)
        Me.rbtn_NAVTEXWeatherInfo.Name = "rbtn_NAVTEXWeatherInfo"
        Me.rbtn_NAVTEXWeatherInfo.Size = New System.Drawing.Size(142, 20)
        Me.rbtn_NAVTEXWeatherInfo.TabIndex = 23
        Me.rbtn_NAVTEXWeatherInfo.Text = "Wetterinformationen"
        Me.rbtn_NAVTEXWeatherInfo.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXSAR
        '
        Me.rbtn_NAVTEXSAR.AutoSize = True
        Me.rbtn_NAVTEXSAR.Location = New System.Drawing.Point(7, 90)
        Me.rbtn_NAVTEXSAR.Name = "rbtn_NAVTEXSAR"
        Me.rbtn_NAVTEXSAR.Size = New System.Drawing.Size(53, 20)
        Me.rbtn_NAVTEXSAR.TabIndex = 23
        Me.rbtn_NAVTEXSAR.Text = "SAR"
        Me.rbtn_NAVTEXSAR.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXIceReports
        '
        Me.rbtn_NAVTEXIceReports.AutoSize = True
        Me.rbtn_NAVTEXIceReports.Location = New System.Drawing.Point(7, 69)
        Me.rbtn_NAVTEXIceReports.Name = "rbtn_NAVTEXIceReports"
        Me.rbtn_NAVTEXIceReports.Size = New System.Drawing.Size(91, 20)
        Me.rbtn_NAVTEXIceReports.TabIndex = 23
        Me.rbtn_NAVTEXIceReports.Text = "Eisberichte"
        Me.rbtn_NAVTEXIceReports.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXStormwarnings
        '
        Me.rbtn_NAVTEXStormwarnings.AutoSize = True
        Me.rbtn_NAVTEXStormwarnings.Location = New System.Drawing.Point(7, 48)
        Me.rbtn_NAVTEXStormwarnings.Name = "rbtn_NAVTEXStormwarnings"
        Me.rbtn_NAVTEXStormwarnings.Size = New System.Drawing.Size(123, 20)
        Me.rbtn_NAVTEXStormwarnings.TabIndex = 23
        Me.rbtn_NAVTEXStormwarnings.Text = "Sturmwarnungen"
        Me.rbtn_NAVTEXStormwarnings.UseVisualStyleBackColor = True
        '
        'rbtn_NAVTEXNavWarnings
        '
        Me.rbtn_NAVTEXNavWarnings.AutoSize = True
        Me.rbtn_NAVTEXNavWarnings.Location = New System.Drawing.Point(7, 26)
        Me.rbtn_NAVTEXNavWarnings.Name = "rbtn_NAVTEXNavWarnings"
        Me.rbtn_NAVTEXNavWarnings.Size = New System.Drawing.Size(154, 20)
        Me.rbtn_NAVTEXNavWarnings.TabIndex = 23
        Me.rbtn_NAVTEXNavWarnings.Text = "Navigationswarnungen"
        Me.rbtn_NAVTEXNavWarnings.UseVisualStyleBackColor = True
        '
        'lbl_TCWebAutoUploadWarning
        '
        Me.lbl_TCWebAutoUploadWarning.Location = New System.Drawing.Point(0, 0)
        Me.lbl_TCWebAutoUploadWarning.Name = "lbl_TCWebAutoUploadWarning"
        Me.lbl_TCWebAutoUploadWarning.Size = New System.Drawing.Size(100, 23)
        Me.lbl_TCWebAutoUploadWarning.TabIndex = 3
        '
        'tmrGoFreeReconnect
        '
        Me.tmrGoFreeReconnect.Interval = 5000
        '
        'mnu_WaitBeforeCreateSnapshot
        '
        Me.mnu_WaitBeforeCreateSnapshot.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnu_WaitBeforeCreateSnapshot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_WaitThirtySecondsBeforeCreateSnapshot, Me.it_WaitSixtySecondsBeforeCreateSnapshot})
        Me.mnu_WaitBeforeCreateSnapshot.Name = "mnu_WaitBeforeCreateSnapshot"
        Me.mnu_WaitBeforeCreateSnapshot.Size = New System.Drawing.Size(149, 48)
        '
        'it_WaitThirtySecondsBeforeCreateSnapshot
        '
        Me.it_WaitThirtySecondsBeforeCreateSnapshot.Name = "it_WaitThirtySecondsBeforeCreateSnapshot"
        Me.it_WaitThirtySecondsBeforeCreateSnapshot.Size = New System.Drawing.Size(148, 22)
        Me.it_WaitThirtySecondsBeforeCreateSnapshot.Text = "thirty seconds"
        '
        'it_WaitSixtySecondsBeforeCreateSnapshot
        '
        Me.it_WaitSixtySecondsBeforeCreateSnapshot.Name = "it_WaitSixtySecondsBeforeCreateSnapshot"
        Me.it_WaitSixtySecondsBeforeCreateSnapshot.Size = New System.Drawing.Size(148, 22)
        Me.it_WaitSixtySecondsBeforeCreateSnapshot.Text = "sixty seconds"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1445, 783)
        Me.Controls.Add(Me.lbl_TCWebAutoUploadWarning)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TripCon"
        Me.ctx_TripMenu.ResumeLayout(False)
        Me.ctx_LogMenu.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tab_Configuration.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbx_ConfigData.ResumeLayout(False)
        Me.FbGroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.expnl_TCMFDC.ResumeLayout(False)
        Me.expnl_TCNMEA.ResumeLayout(False)
        Me.expnl_TCGPS.ResumeLayout(False)
        Me.expnl_TCBasic.ResumeLayout(False)
        Me.expnl_TCMM.ResumeLayout(False)
        Me.expnl_TCWE.ResumeLayout(False)
        Me.expnl_TCOL.ResumeLayout(False)
        Me.expnl_TCLIV.ResumeLayout(False)
        Me.pnl_ModulOverview.ResumeLayout(False)
        Me.gbx_Configuration.ResumeLayout(False)
        Me.gbx_Information.ResumeLayout(False)
        Me.tab_Console.ResumeLayout(False)
        Me.tab_Console.PerformLayout()
        Me.tab_Eintragungen.ResumeLayout(False)
        Me.tab_Eintragungen.PerformLayout()
        Me.tab_Auswertung.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbx_FoundTrips.ResumeLayout(False)
        Me.gbx_Logentries.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.gbx_SearchTrips.ResumeLayout(False)
        Me.gbx_SearchTrips.PerformLayout()
        Me.gbx_Reports.ResumeLayout(False)
        Me.gbx_TCWebUploadResult.ResumeLayout(False)
        Me.gbx_TCWebUploadResult.PerformLayout()
        Me.tab_Autolog.ResumeLayout(False)
        Me.tab_Autolog.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.FbGroupBox2.ResumeLayout(False)
        Me.FbGroupBox2.PerformLayout()
        Me.tab_Weather.ResumeLayout(False)
        Me.gbx_opgInfo.ResumeLayout(False)
        Me.FbGroupBox4.ResumeLayout(False)
        Me.pnl_WEWeatherInfo.ResumeLayout(False)
        Me.pnl_WEWeatherInfo.PerformLayout()
        Me.FbGroupBox5.ResumeLayout(False)
        Me.pnl_Preview.ResumeLayout(False)
        CType(Me.pic_WEPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FbGroupBox1.ResumeLayout(False)
        Me.FbGroupBox1.PerformLayout()
        Me.gbx_DWDInfoTyp.ResumeLayout(False)
        Me.gbx_DWDInfoTyp.PerformLayout()
        Me.gbx_DWDSeerevier.ResumeLayout(False)
        Me.gbx_DWDSeerevier.PerformLayout()
        Me.gbx_NAVTEXInfoTyp.ResumeLayout(False)
        Me.gbx_NAVTEXInfoTyp.PerformLayout()
        Me.mnu_WaitBeforeCreateSnapshot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lst_WEWeather As OBLEVIO.fbListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents it_AddTrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab_Configuration As System.Windows.Forms.TabPage
    Friend WithEvents tab_Console As System.Windows.Forms.TabPage
    Friend WithEvents clive As TripconConsole.uc_Console
    Friend WithEvents tab_Autolog As System.Windows.Forms.TabPage
    Friend WithEvents tab_Eintragungen As System.Windows.Forms.TabPage
    Friend WithEvents ViewConsole As TripconConsole.uc_Console
    Friend WithEvents tab_Weather As System.Windows.Forms.TabPage
    Friend WithEvents FbGroupBox5 As OBLEVIO.fbGroupBox
    Friend WithEvents pic_WEPreview As System.Windows.Forms.PictureBox
    Friend WithEvents edt_WEComment As System.Windows.Forms.TextBox
    Friend WithEvents dtp_WETime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_WEDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnl_Preview As System.Windows.Forms.Panel
    Friend WithEvents web_WEPreview As System.Windows.Forms.WebBrowser
    Friend WithEvents edt_WEPreview As System.Windows.Forms.RichTextBox
    Friend WithEvents FbGroupBox1 As OBLEVIO.fbGroupBox
    Friend WithEvents rbtn_WESonstQuellen As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_WEDWDSeewetter As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_WENAVTEX As System.Windows.Forms.RadioButton
    Friend WithEvents gbx_DWDInfoTyp As OBLEVIO.fbGroupBox
    Friend WithEvents tmr_GetNMEA As System.Windows.Forms.Timer
    Friend WithEvents gbx_DWDSeerevier As OBLEVIO.fbGroupBox
    Friend WithEvents rbtn_DWDMittelmeer As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDNordOstsee As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDStatMeldungen As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDHints As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDWarnings As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDReports As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDNordatlantik As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_DWDWestEurSeas As System.Windows.Forms.RadioButton
    Friend WithEvents gbx_NAVTEXInfoTyp As OBLEVIO.fbGroupBox
    Friend WithEvents rbtn_NAVTEXNavWarnings As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXLotsendienst As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXWeatherInfo As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXSAR As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXIceReports As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXStormwarnings As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NAVTEXSonstige As System.Windows.Forms.RadioButton
    Friend WithEvents FbGroupBox2 As OBLEVIO.fbGroupBox
    Friend WithEvents edt_ALDistanz As OBLEVIO.UnitEdit
    Friend WithEvents chk_ALDistanz As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ALRemoteFoto As System.Windows.Forms.CheckBox
    Friend WithEvents edt_ALWassertiefe As OBLEVIO.UnitEdit
    Friend WithEvents chk_ALInterval As System.Windows.Forms.CheckBox
    Friend WithEvents lst_ALSpeedDelay As System.Windows.Forms.ComboBox
    Friend WithEvents lst_TimeMittel As System.Windows.Forms.ComboBox
    Friend WithEvents lst_ALIntervall As System.Windows.Forms.ComboBox
    Friend WithEvents edt_ALChangeCourse As OBLEVIO.UnitEdit
    Friend WithEvents chk_ALWassertiefe As System.Windows.Forms.CheckBox
    Friend WithEvents chk_KursMitteln As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ALChangeCourse As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ALSpeedDelay As System.Windows.Forms.CheckBox
    Friend WithEvents edt_ALWaterSpeed As OBLEVIO.UnitEdit
    Friend WithEvents chk_ALWaterSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents edt_ALGroundSpeed As OBLEVIO.UnitEdit
    Friend WithEvents chk_ALGroundSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AutoLog As System.Windows.Forms.CheckBox
    Friend WithEvents ofd_DBRestore As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl_AutologInfo1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btn_DBCreateInitial As System.Windows.Forms.Button
    Friend WithEvents btn_ClearDatabase As System.Windows.Forms.Button
    Friend WithEvents btn_RestoreFromBackup As System.Windows.Forms.Button
    Friend WithEvents btn_DBBackup As System.Windows.Forms.Button
    Friend WithEvents it_DeleteTrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_ViewEditTrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_DBCreateStamm As System.Windows.Forms.Button
    Friend WithEvents btn_DBImport As System.Windows.Forms.Button
    Friend WithEvents it_ExportMultimedia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_ExportPictures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmr_CaptureMultimedia As System.Windows.Forms.Timer
    Friend WithEvents btn_CreateReport As System.Windows.Forms.Button
    Friend WithEvents lst_Reports As System.Windows.Forms.ListBox
    Friend WithEvents btn_GoogleEarth As System.Windows.Forms.Button
    Friend WithEvents btn_Diashow As System.Windows.Forms.Button
    Friend WithEvents TTip As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_TCWebUploadQueue As System.Windows.Forms.Label
    Friend WithEvents chk_TCWebHighlightUploads As System.Windows.Forms.CheckBox
    Friend WithEvents btn_TCWebWaitingQueue As System.Windows.Forms.Button
    Friend WithEvents gbx_FoundTrips As OBLEVIO.fbGroupBox
    Friend WithEvents lv_FoundTrips As System.Windows.Forms.ListView
    Friend WithEvents gbx_Logentries As OBLEVIO.fbGroupBox
    Friend WithEvents lv_Logentries As System.Windows.Forms.ListView
    Friend WithEvents col_Datum As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Ship As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Revier As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_FromLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_ToLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_TripLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogTripLog As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogEvent As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogMotor As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogSpeed As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogCourse As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogImage As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_LogMultimedia As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnk_opgInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents gbx_opgInfo As OBLEVIO.fbGroupBox
    Friend WithEvents tab_Auswertung As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents gbx_Reports As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_SearchTrips As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_TCWebUploadResult As OBLEVIO.fbGroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dtp_To As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_From As System.Windows.Forms.DateTimePicker
    Friend WithEvents btn_SearchTrips As System.Windows.Forms.Button
    Friend WithEvents btn_WERefresh As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_ModulOverview As System.Windows.Forms.Panel
    Friend WithEvents gbx_ConfigData As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_Configuration As OBLEVIO.fbGroupBox
    Friend WithEvents btn_EdtSchiffsdaten As System.Windows.Forms.Button
    Friend WithEvents FbGroupBox3 As OBLEVIO.fbGroupBox
    Friend WithEvents it_WaitThirtySecondsBeforeCreateSnapshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfePic As System.Windows.Forms.ImageList
    Friend WithEvents gbx_Information As OBLEVIO.fbGroupBox
    Friend WithEvents btn_EdtPersons As System.Windows.Forms.Button
    Friend WithEvents btn_EdtParamValue As System.Windows.Forms.Button
    Friend WithEvents mnu_WaitBeforeCreateSnapshot As AnimatedContextMenuStrip
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents tmrGoFreeReconnect As System.Windows.Forms.Timer
    Friend WithEvents lbl_TCWebAutoUploadWarning As System.Windows.Forms.Label
    Friend WithEvents it_SearchForUpdates As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigLivereport As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigAllgemein As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigFolders As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigCameras As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigNMEA As System.Windows.Forms.Button
    Friend WithEvents it_Lizenzverwaltung As System.Windows.Forms.Button
    Friend WithEvents it_Handbuch As System.Windows.Forms.Button
    Friend WithEvents btn_WebReport As Button
    Friend WithEvents it_Info As Button
    Friend WithEvents btn_ConfigUnits As Button
    Friend WithEvents btn_WESave As System.Windows.Forms.Button
    Friend WithEvents chk_WEDeleteSource As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents ctx_TripMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents it_ImportNMEA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_DefaultNMEA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_EasyLogbook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_Magicplex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_LogMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents it_AddLogAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_AddLogPrev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents it_ViewLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents it_DeleteLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents expnl_TCMFDC As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCMFDC As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCNMEA As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCNMEA As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCGPS As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCGPS As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCBasic As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCBasic As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCMM As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCMM As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCWE As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCWE As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCOL As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCOL As GrowLabel.GrowLabel
    Friend WithEvents expnl_TCLIV As OVT.CustomControls.CollapsiblePanel
    Friend WithEvents lbl_DescTCLIV As GrowLabel.GrowLabel
    Friend WithEvents it_QuickstartInfo As System.Windows.Forms.Button
    Friend WithEvents FbGroupBox4 As OBLEVIO.fbGroupBox
    Friend WithEvents pnl_WEWeatherInfo As System.Windows.Forms.Panel
    Friend WithEvents it_WaitSixtySecondsBeforeCreateSnapshot As System.Windows.Forms.ToolStripMenuItem

End Class
