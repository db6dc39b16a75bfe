<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.rbtn_Wetterquelle = New System.Windows.Forms.RadioButton()
        Me.lbl_DirImportWeather = New System.Windows.Forms.Label()
        Me.lbl_DirImportRemoteFoto = New System.Windows.Forms.Label()
        Me.rbtn_ImportRemoteFoto = New System.Windows.Forms.RadioButton()
        Me.lbl_DirExportGoogleEarth = New System.Windows.Forms.Label()
        Me.rbtn_ExportGoogleEarth = New System.Windows.Forms.RadioButton()
        Me.lbl_DirExportDiashow = New System.Windows.Forms.Label()
        Me.lbl_DirExportAudio = New System.Windows.Forms.Label()
        Me.lbl_DirLogfiles = New System.Windows.Forms.Label()
        Me.rbtn_ExportDiashow = New System.Windows.Forms.RadioButton()
        Me.lbl_DirExportPictures = New System.Windows.Forms.Label()
        Me.rbtn_ExportAudio = New System.Windows.Forms.RadioButton()
        Me.rbtn_ExportPictures = New System.Windows.Forms.RadioButton()
        Me.rbtn_Logfiles = New System.Windows.Forms.RadioButton()
        Me.rbtn_Backups = New System.Windows.Forms.RadioButton()
        Me.lbl_DirBackups = New System.Windows.Forms.Label()
        Me.btn_ChangeDir = New System.Windows.Forms.Button()
        Me.chk_AddPicToEachEntry = New System.Windows.Forms.CheckBox()
        Me.chk_DBAutoBackup = New System.Windows.Forms.CheckBox()
        Me.pnl_WaitForNMEA = New System.Windows.Forms.Panel()
        Me.prg = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnl_Statusbar = New System.Windows.Forms.Panel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_Allgemein = New System.Windows.Forms.Panel()
        Me.pnl_RemindForBackup = New System.Windows.Forms.Panel()
        Me.edt_BackupReminder = New OBLEVIO.UnitEdit()
        Me.chk_BackupReminder = New System.Windows.Forms.CheckBox()
        Me.lbl_DefaultTimeZone = New System.Windows.Forms.Label()
        Me.lst_TimeZoneInfo = New System.Windows.Forms.ComboBox()
        Me.gbx_TankVolumeInputType = New System.Windows.Forms.GroupBox()
        Me.rb_TVITypePercent = New System.Windows.Forms.RadioButton()
        Me.rb_TVITypeSteps = New System.Windows.Forms.RadioButton()
        Me.pnl_BarometerHeightNN = New System.Windows.Forms.Panel()
        Me.edt_BarometerHeightNN = New OBLEVIO.UnitEdit()
        Me.chk_BarometerHeightNN = New System.Windows.Forms.CheckBox()
        Me.chk_OnScreenKeybord = New System.Windows.Forms.CheckBox()
        Me.pnl_Cameras = New System.Windows.Forms.Panel()
        Me.gbx_Camera = New OBLEVIO.fbGroupBox()
        Me.mnu_Camera = New AnimatedContextMenuStrip(Me.components)
        Me.it_CameraAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.it_CameraRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.lv_Camera = New System.Windows.Forms.ListView()
        Me.col_CameraName = New System.Windows.Forms.ColumnHeader()
        Me.col_CameraComment = New System.Windows.Forms.ColumnHeader()
        Me.pnl_Folders = New System.Windows.Forms.Panel()
        Me.pnl_Units = New System.Windows.Forms.Panel()
        Me.lst_WindSpeed = New System.Windows.Forms.ComboBox()
        Me.lst_BaroPressure = New System.Windows.Forms.ComboBox()
        Me.lbl_UnitWindSpeed = New System.Windows.Forms.Label()
        Me.lbl_UnitBaroPressure = New System.Windows.Forms.Label()
        Me.lst_WaterDepth = New System.Windows.Forms.ComboBox()
        Me.lst_Speed = New System.Windows.Forms.ComboBox()
        Me.lbl_UnitWaterDepth = New System.Windows.Forms.Label()
        Me.lbl_UnitSpeed = New System.Windows.Forms.Label()
        Me.lst_Temperature = New System.Windows.Forms.ComboBox()
        Me.lbl_UnitTemperature = New System.Windows.Forms.Label()
        Me.lst_Distance = New System.Windows.Forms.ComboBox()
        Me.lbl_UnitDistance = New System.Windows.Forms.Label()
        Me.pnl_WaitForNMEA.SuspendLayout()
        Me.pnl_Statusbar.SuspendLayout()
        Me.pnl_Allgemein.SuspendLayout()
        Me.pnl_RemindForBackup.SuspendLayout()
        Me.gbx_TankVolumeInputType.SuspendLayout()
        Me.pnl_BarometerHeightNN.SuspendLayout()
        Me.pnl_Cameras.SuspendLayout()
        Me.gbx_Camera.SuspendLayout()
        Me.mnu_Camera.SuspendLayout()
        Me.pnl_Folders.SuspendLayout()
        Me.pnl_Units.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "connect.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "disconnect.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "open.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "Folder.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "FolderAdd.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "add.bmp")
        '
        'rbtn_Wetterquelle
        '
        Me.rbtn_Wetterquelle.AutoSize = True
        Me.rbtn_Wetterquelle.Location = New System.Drawing.Point(12, 194)
        Me.rbtn_Wetterquelle.Name = "rbtn_Wetterquelle"
        Me.rbtn_Wetterquelle.Size = New System.Drawing.Size(170, 21)
        Me.rbtn_Wetterquelle.TabIndex = 14
        Me.rbtn_Wetterquelle.TabStop = True
        Me.rbtn_Wetterquelle.Text = "Import Wetterberichte"
        Me.rbtn_Wetterquelle.UseVisualStyleBackColor = True
        '
        'lbl_DirImportWeather
        '
        Me.lbl_DirImportWeather.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirImportWeather.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirImportWeather.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirImportWeather.Location = New System.Drawing.Point(187, 196)
        Me.lbl_DirImportWeather.Name = "lbl_DirImportWeather"
        Me.lbl_DirImportWeather.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirImportWeather.TabIndex = 13
        Me.lbl_DirImportWeather.Text = "c:\programme\oblevio\TripCon\Import\Weather"
        '
        'lbl_DirImportRemoteFoto
        '
        Me.lbl_DirImportRemoteFoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirImportRemoteFoto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirImportRemoteFoto.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirImportRemoteFoto.Location = New System.Drawing.Point(187, 170)
        Me.lbl_DirImportRemoteFoto.Name = "lbl_DirImportRemoteFoto"
        Me.lbl_DirImportRemoteFoto.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirImportRemoteFoto.TabIndex = 13
        Me.lbl_DirImportRemoteFoto.Text = "c:\programme\oblevio\TripCon\Import\RemoteFoto"
        '
        'rbtn_ImportRemoteFoto
        '
        Me.rbtn_ImportRemoteFoto.AutoSize = True
        Me.rbtn_ImportRemoteFoto.Location = New System.Drawing.Point(12, 168)
        Me.rbtn_ImportRemoteFoto.Name = "rbtn_ImportRemoteFoto"
        Me.rbtn_ImportRemoteFoto.Size = New System.Drawing.Size(159, 21)
        Me.rbtn_ImportRemoteFoto.TabIndex = 12
        Me.rbtn_ImportRemoteFoto.TabStop = True
        Me.rbtn_ImportRemoteFoto.Text = "Import Remote Foto"
        Me.rbtn_ImportRemoteFoto.UseVisualStyleBackColor = True
        '
        'lbl_DirExportGoogleEarth
        '
        Me.lbl_DirExportGoogleEarth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirExportGoogleEarth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirExportGoogleEarth.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirExportGoogleEarth.Location = New System.Drawing.Point(187, 144)
        Me.lbl_DirExportGoogleEarth.Name = "lbl_DirExportGoogleEarth"
        Me.lbl_DirExportGoogleEarth.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirExportGoogleEarth.TabIndex = 11
        Me.lbl_DirExportGoogleEarth.Text = "c:\programme\oblevio\TripCon\Export\GoogleEarth"
        '
        'rbtn_ExportGoogleEarth
        '
        Me.rbtn_ExportGoogleEarth.AutoSize = True
        Me.rbtn_ExportGoogleEarth.Location = New System.Drawing.Point(12, 142)
        Me.rbtn_ExportGoogleEarth.Name = "rbtn_ExportGoogleEarth"
        Me.rbtn_ExportGoogleEarth.Size = New System.Drawing.Size(160, 21)
        Me.rbtn_ExportGoogleEarth.TabIndex = 10
        Me.rbtn_ExportGoogleEarth.TabStop = True
        Me.rbtn_ExportGoogleEarth.Text = "Export Google Earth"
        Me.rbtn_ExportGoogleEarth.UseVisualStyleBackColor = True
        '
        'lbl_DirExportDiashow
        '
        Me.lbl_DirExportDiashow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirExportDiashow.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirExportDiashow.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirExportDiashow.Location = New System.Drawing.Point(187, 118)
        Me.lbl_DirExportDiashow.Name = "lbl_DirExportDiashow"
        Me.lbl_DirExportDiashow.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirExportDiashow.TabIndex = 9
        Me.lbl_DirExportDiashow.Text = "c:\programme\oblevio\TripCon\Export\Diashow"
        '
        'lbl_DirExportAudio
        '
        Me.lbl_DirExportAudio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirExportAudio.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirExportAudio.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirExportAudio.Location = New System.Drawing.Point(187, 92)
        Me.lbl_DirExportAudio.Name = "lbl_DirExportAudio"
        Me.lbl_DirExportAudio.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirExportAudio.TabIndex = 7
        Me.lbl_DirExportAudio.Text = "c:\programme\oblevio\TripCon\Export\Audio"
        '
        'lbl_DirLogfiles
        '
        Me.lbl_DirLogfiles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirLogfiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirLogfiles.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirLogfiles.Location = New System.Drawing.Point(187, 40)
        Me.lbl_DirLogfiles.Name = "lbl_DirLogfiles"
        Me.lbl_DirLogfiles.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirLogfiles.TabIndex = 3
        Me.lbl_DirLogfiles.Text = "c:\programme\oblevio\TripCon\Logfiles"
        '
        'rbtn_ExportDiashow
        '
        Me.rbtn_ExportDiashow.AutoSize = True
        Me.rbtn_ExportDiashow.Location = New System.Drawing.Point(12, 116)
        Me.rbtn_ExportDiashow.Name = "rbtn_ExportDiashow"
        Me.rbtn_ExportDiashow.Size = New System.Drawing.Size(132, 21)
        Me.rbtn_ExportDiashow.TabIndex = 8
        Me.rbtn_ExportDiashow.TabStop = True
        Me.rbtn_ExportDiashow.Text = "Export Diashow"
        Me.rbtn_ExportDiashow.UseVisualStyleBackColor = True
        '
        'lbl_DirExportPictures
        '
        Me.lbl_DirExportPictures.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirExportPictures.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirExportPictures.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirExportPictures.Location = New System.Drawing.Point(187, 66)
        Me.lbl_DirExportPictures.Name = "lbl_DirExportPictures"
        Me.lbl_DirExportPictures.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirExportPictures.TabIndex = 5
        Me.lbl_DirExportPictures.Text = "c:\programme\oblevio\TripCon\Export\Bilder"
        '
        'rbtn_ExportAudio
        '
        Me.rbtn_ExportAudio.AutoSize = True
        Me.rbtn_ExportAudio.Location = New System.Drawing.Point(12, 90)
        Me.rbtn_ExportAudio.Name = "rbtn_ExportAudio"
        Me.rbtn_ExportAudio.Size = New System.Drawing.Size(110, 21)
        Me.rbtn_ExportAudio.TabIndex = 6
        Me.rbtn_ExportAudio.TabStop = True
        Me.rbtn_ExportAudio.Text = "Export Audio"
        Me.rbtn_ExportAudio.UseVisualStyleBackColor = True
        '
        'rbtn_ExportPictures
        '
        Me.rbtn_ExportPictures.AutoSize = True
        Me.rbtn_ExportPictures.Location = New System.Drawing.Point(12, 64)
        Me.rbtn_ExportPictures.Name = "rbtn_ExportPictures"
        Me.rbtn_ExportPictures.Size = New System.Drawing.Size(112, 21)
        Me.rbtn_ExportPictures.TabIndex = 4
        Me.rbtn_ExportPictures.TabStop = True
        Me.rbtn_ExportPictures.Text = "Export Bilder"
        Me.rbtn_ExportPictures.UseVisualStyleBackColor = True
        '
        'rbtn_Logfiles
        '
        Me.rbtn_Logfiles.AutoSize = True
        Me.rbtn_Logfiles.Location = New System.Drawing.Point(12, 38)
        Me.rbtn_Logfiles.Name = "rbtn_Logfiles"
        Me.rbtn_Logfiles.Size = New System.Drawing.Size(100, 21)
        Me.rbtn_Logfiles.TabIndex = 2
        Me.rbtn_Logfiles.TabStop = True
        Me.rbtn_Logfiles.Text = "Logdateien"
        Me.rbtn_Logfiles.UseVisualStyleBackColor = True
        '
        'rbtn_Backups
        '
        Me.rbtn_Backups.AutoSize = True
        Me.rbtn_Backups.Checked = True
        Me.rbtn_Backups.Location = New System.Drawing.Point(12, 12)
        Me.rbtn_Backups.Name = "rbtn_Backups"
        Me.rbtn_Backups.Size = New System.Drawing.Size(179, 21)
        Me.rbtn_Backups.TabIndex = 0
        Me.rbtn_Backups.TabStop = True
        Me.rbtn_Backups.Text = "Datenbanksicherungen"
        Me.rbtn_Backups.UseVisualStyleBackColor = True
        '
        'lbl_DirBackups
        '
        Me.lbl_DirBackups.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_DirBackups.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DirBackups.ForeColor = System.Drawing.Color.Blue
        Me.lbl_DirBackups.Location = New System.Drawing.Point(187, 14)
        Me.lbl_DirBackups.Name = "lbl_DirBackups"
        Me.lbl_DirBackups.Size = New System.Drawing.Size(484, 16)
        Me.lbl_DirBackups.TabIndex = 1
        Me.lbl_DirBackups.Text = "c:\programme\oblevio\TripCon\Backup"
        '
        'btn_ChangeDir
        '
        Me.btn_ChangeDir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ChangeDir.ImageIndex = 3
        Me.btn_ChangeDir.ImageList = Me.ButtonPics
        Me.btn_ChangeDir.Location = New System.Drawing.Point(12, 227)
        Me.btn_ChangeDir.Name = "btn_ChangeDir"
        Me.btn_ChangeDir.Size = New System.Drawing.Size(131, 25)
        Me.btn_ChangeDir.TabIndex = 17
        Me.btn_ChangeDir.Text = "Pfad ändern"
        Me.btn_ChangeDir.UseVisualStyleBackColor = True
        '
        'chk_AddPicToEachEntry
        '
        Me.chk_AddPicToEachEntry.AutoSize = True
        Me.chk_AddPicToEachEntry.BackColor = System.Drawing.Color.Transparent
        Me.chk_AddPicToEachEntry.Location = New System.Drawing.Point(12, 52)
        Me.chk_AddPicToEachEntry.Name = "chk_AddPicToEachEntry"
        Me.chk_AddPicToEachEntry.Size = New System.Drawing.Size(250, 21)
        Me.chk_AddPicToEachEntry.TabIndex = 4
        Me.chk_AddPicToEachEntry.Text = "Jedem Eintrag ein Bild hinzufügen"
        Me.chk_AddPicToEachEntry.UseVisualStyleBackColor = False
        '
        'chk_DBAutoBackup
        '
        Me.chk_DBAutoBackup.AutoSize = True
        Me.chk_DBAutoBackup.BackColor = System.Drawing.Color.Transparent
        Me.chk_DBAutoBackup.Location = New System.Drawing.Point(12, 12)
        Me.chk_DBAutoBackup.Name = "chk_DBAutoBackup"
        Me.chk_DBAutoBackup.Size = New System.Drawing.Size(281, 21)
        Me.chk_DBAutoBackup.TabIndex = 0
        Me.chk_DBAutoBackup.Text = "Datenbank bei Programmende sichern"
        Me.chk_DBAutoBackup.UseVisualStyleBackColor = False
        '
        'pnl_WaitForNMEA
        '
        Me.pnl_WaitForNMEA.Controls.Add(Me.prg)
        Me.pnl_WaitForNMEA.Controls.Add(Me.Label7)
        Me.pnl_WaitForNMEA.Location = New System.Drawing.Point(12, 0)
        Me.pnl_WaitForNMEA.Name = "pnl_WaitForNMEA"
        Me.pnl_WaitForNMEA.Size = New System.Drawing.Size(984, 25)
        Me.pnl_WaitForNMEA.TabIndex = 31
        Me.pnl_WaitForNMEA.Visible = False
        '
        'prg
        '
        Me.prg.Location = New System.Drawing.Point(245, 4)
        Me.prg.Maximum = 20
        Me.prg.Name = "prg"
        Me.prg.Size = New System.Drawing.Size(737, 23)
        Me.prg.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(204, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "NMEA Datensätze analysieren"
        '
        'pnl_Statusbar
        '
        Me.pnl_Statusbar.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Statusbar.Controls.Add(Me.btn_Close)
        Me.pnl_Statusbar.Controls.Add(Me.pnl_WaitForNMEA)
        Me.pnl_Statusbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Statusbar.Location = New System.Drawing.Point(0, 567)
        Me.pnl_Statusbar.Name = "pnl_Statusbar"
        Me.pnl_Statusbar.Size = New System.Drawing.Size(1037, 37)
        Me.pnl_Statusbar.TabIndex = 32
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "accept.bmp"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(897, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(130, 25)
        Me.btn_Close.TabIndex = 30
        Me.btn_Close.Text = "OK"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pnl_Allgemein
        '
        Me.pnl_Allgemein.Controls.Add(Me.pnl_RemindForBackup)
        Me.pnl_Allgemein.Controls.Add(Me.lbl_DefaultTimeZone)
        Me.pnl_Allgemein.Controls.Add(Me.lst_TimeZoneInfo)
        Me.pnl_Allgemein.Controls.Add(Me.gbx_TankVolumeInputType)
        Me.pnl_Allgemein.Controls.Add(Me.pnl_BarometerHeightNN)
        Me.pnl_Allgemein.Controls.Add(Me.chk_OnScreenKeybord)
        Me.pnl_Allgemein.Controls.Add(Me.chk_DBAutoBackup)
        Me.pnl_Allgemein.Controls.Add(Me.chk_AddPicToEachEntry)
        Me.pnl_Allgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Allgemein.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Allgemein.Name = "pnl_Allgemein"
        Me.pnl_Allgemein.Size = New System.Drawing.Size(1037, 567)
        Me.pnl_Allgemein.TabIndex = 34
        '
        'pnl_RemindForBackup
        '
        Me.pnl_RemindForBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_RemindForBackup.Controls.Add(Me.edt_BackupReminder)
        Me.pnl_RemindForBackup.Controls.Add(Me.chk_BackupReminder)
        Me.pnl_RemindForBackup.Location = New System.Drawing.Point(12, 370)
        Me.pnl_RemindForBackup.Name = "pnl_RemindForBackup"
        Me.pnl_RemindForBackup.Size = New System.Drawing.Size(1013, 48)
        Me.pnl_RemindForBackup.TabIndex = 18
        '
        'edt_BackupReminder
        '
        Me.edt_BackupReminder.DecimalCount = 0
        Me.edt_BackupReminder.Location = New System.Drawing.Point(27, 21)
        Me.edt_BackupReminder.MaxValue = 360.0R
        Me.edt_BackupReminder.MinValue = 1.0R
        Me.edt_BackupReminder.Name = "edt_BackupReminder"
        Me.edt_BackupReminder.Readonly = False
        Me.edt_BackupReminder.Size = New System.Drawing.Size(151, 25)
        Me.edt_BackupReminder.TabIndex = 22
        Me.edt_BackupReminder.Text = "1 dayz"
        Me.edt_BackupReminder.UnitText = "dayz"
        Me.edt_BackupReminder.Value = 1.0R
        '
        'chk_BackupReminder
        '
        Me.chk_BackupReminder.AutoSize = True
        Me.chk_BackupReminder.BackColor = System.Drawing.Color.Transparent
        Me.chk_BackupReminder.Location = New System.Drawing.Point(0, 0)
        Me.chk_BackupReminder.Name = "chk_BackupReminder"
        Me.chk_BackupReminder.Size = New System.Drawing.Size(183, 21)
        Me.chk_BackupReminder.TabIndex = 14
        Me.chk_BackupReminder.Text = "chk_RemindForBackup"
        Me.chk_BackupReminder.UseVisualStyleBackColor = False
        '
        'lbl_DefaultTimeZone
        '
        Me.lbl_DefaultTimeZone.AutoSize = True
        Me.lbl_DefaultTimeZone.Location = New System.Drawing.Point(11, 305)
        Me.lbl_DefaultTimeZone.Name = "lbl_DefaultTimeZone"
        Me.lbl_DefaultTimeZone.Size = New System.Drawing.Size(143, 17)
        Me.lbl_DefaultTimeZone.TabIndex = 17
        Me.lbl_DefaultTimeZone.Text = "Stan__dard-Zeitzone"
        '
        'lst_TimeZoneInfo
        '
        Me.lst_TimeZoneInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_TimeZoneInfo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_TimeZoneInfo.FormattingEnabled = True
        Me.lst_TimeZoneInfo.Location = New System.Drawing.Point(12, 330)
        Me.lst_TimeZoneInfo.Name = "lst_TimeZoneInfo"
        Me.lst_TimeZoneInfo.Size = New System.Drawing.Size(1013, 25)
        Me.lst_TimeZoneInfo.TabIndex = 16
        '
        'gbx_TankVolumeInputType
        '
        Me.gbx_TankVolumeInputType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbx_TankVolumeInputType.Controls.Add(Me.rb_TVITypePercent)
        Me.gbx_TankVolumeInputType.Controls.Add(Me.rb_TVITypeSteps)
        Me.gbx_TankVolumeInputType.Location = New System.Drawing.Point(12, 132)
        Me.gbx_TankVolumeInputType.Name = "gbx_TankVolumeInputType"
        Me.gbx_TankVolumeInputType.Size = New System.Drawing.Size(1013, 80)
        Me.gbx_TankVolumeInputType.TabIndex = 15
        Me.gbx_TankVolumeInputType.TabStop = False
        Me.gbx_TankVolumeInputType.Text = "gbx_TankVolumeInputType"
        '
        'rb_TVITypePercent
        '
        Me.rb_TVITypePercent.AutoSize = True
        Me.rb_TVITypePercent.Location = New System.Drawing.Point(27, 51)
        Me.rb_TVITypePercent.Name = "rb_TVITypePercent"
        Me.rb_TVITypePercent.Size = New System.Drawing.Size(153, 21)
        Me.rb_TVITypePercent.TabIndex = 1
        Me.rb_TVITypePercent.TabStop = True
        Me.rb_TVITypePercent.Text = "rb_TVITypePercent"
        Me.rb_TVITypePercent.UseVisualStyleBackColor = True
        '
        'rb_TVITypeSteps
        '
        Me.rb_TVITypeSteps.AutoSize = True
        Me.rb_TVITypeSteps.Location = New System.Drawing.Point(27, 26)
        Me.rb_TVITypeSteps.Name = "rb_TVITypeSteps"
        Me.rb_TVITypeSteps.Size = New System.Drawing.Size(140, 21)
        Me.rb_TVITypeSteps.TabIndex = 0
        Me.rb_TVITypeSteps.TabStop = True
        Me.rb_TVITypeSteps.Text = "rb_TVITypeSteps"
        Me.rb_TVITypeSteps.UseVisualStyleBackColor = True
        '
        'pnl_BarometerHeightNN
        '
        Me.pnl_BarometerHeightNN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_BarometerHeightNN.Controls.Add(Me.edt_BarometerHeightNN)
        Me.pnl_BarometerHeightNN.Controls.Add(Me.chk_BarometerHeightNN)
        Me.pnl_BarometerHeightNN.Location = New System.Drawing.Point(12, 232)
        Me.pnl_BarometerHeightNN.Name = "pnl_BarometerHeightNN"
        Me.pnl_BarometerHeightNN.Size = New System.Drawing.Size(1013, 48)
        Me.pnl_BarometerHeightNN.TabIndex = 14
        '
        'edt_BarometerHeightNN
        '
        Me.edt_BarometerHeightNN.DecimalCount = 0
        Me.edt_BarometerHeightNN.Location = New System.Drawing.Point(27, 21)
        Me.edt_BarometerHeightNN.MaxValue = 10000.0R
        Me.edt_BarometerHeightNN.MinValue = 0.0R
        Me.edt_BarometerHeightNN.Name = "edt_BarometerHeightNN"
        Me.edt_BarometerHeightNN.Readonly = False
        Me.edt_BarometerHeightNN.Size = New System.Drawing.Size(151, 25)
        Me.edt_BarometerHeightNN.TabIndex = 22
        Me.edt_BarometerHeightNN.Text = "0 "
        Me.edt_BarometerHeightNN.UnitText = ""
        Me.edt_BarometerHeightNN.Value = 0.0R
        '
        'chk_BarometerHeightNN
        '
        Me.chk_BarometerHeightNN.AutoSize = True
        Me.chk_BarometerHeightNN.BackColor = System.Drawing.Color.Transparent
        Me.chk_BarometerHeightNN.Location = New System.Drawing.Point(0, 0)
        Me.chk_BarometerHeightNN.Name = "chk_BarometerHeightNN"
        Me.chk_BarometerHeightNN.Size = New System.Drawing.Size(165, 21)
        Me.chk_BarometerHeightNN.TabIndex = 14
        Me.chk_BarometerHeightNN.Text = "WIBheightCorrection"
        Me.chk_BarometerHeightNN.UseVisualStyleBackColor = False
        '
        'chk_OnScreenKeybord
        '
        Me.chk_OnScreenKeybord.AutoSize = True
        Me.chk_OnScreenKeybord.BackColor = System.Drawing.Color.Transparent
        Me.chk_OnScreenKeybord.Location = New System.Drawing.Point(12, 92)
        Me.chk_OnScreenKeybord.Name = "chk_OnScreenKeybord"
        Me.chk_OnScreenKeybord.Size = New System.Drawing.Size(216, 21)
        Me.chk_OnScreenKeybord.TabIndex = 13
        Me.chk_OnScreenKeybord.Text = "activate on-screen Keyboard"
        Me.chk_OnScreenKeybord.UseVisualStyleBackColor = False
        '
        'pnl_Cameras
        '
        Me.pnl_Cameras.Controls.Add(Me.gbx_Camera)
        Me.pnl_Cameras.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Cameras.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cameras.Name = "pnl_Cameras"
        Me.pnl_Cameras.Size = New System.Drawing.Size(1037, 567)
        Me.pnl_Cameras.TabIndex = 35
        '
        'gbx_Camera
        '
        Me.gbx_Camera.Alarm = False
        Me.gbx_Camera.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbx_Camera.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Camera.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Camera.ContextMenuStrip = Me.mnu_Camera
        Me.gbx_Camera.Controls.Add(Me.lv_Camera)
        Me.gbx_Camera.FocusBlink = False
        Me.gbx_Camera.FocusBlinkCount = 3
        Me.gbx_Camera.FocusBlinkIntervall = 400
        Me.gbx_Camera.FocusColor = System.Drawing.Color.Red
        Me.gbx_Camera.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Camera.FocusWidth = 2
        Me.gbx_Camera.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Camera.HeaderCurOnlyContext = True
        Me.gbx_Camera.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_Camera.Location = New System.Drawing.Point(12, 12)
        Me.gbx_Camera.Name = "gbx_Camera"
        Me.gbx_Camera.OpenContextMenuOnHeaderClick = True
        Me.gbx_Camera.Progress = 0
        Me.gbx_Camera.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Progress
        Me.gbx_Camera.Size = New System.Drawing.Size(1013, 513)
        Me.gbx_Camera.TabIndex = 1
        Me.gbx_Camera.Text = "FbGroupBox1"
        Me.gbx_Camera.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.UnProgress
        '
        'mnu_Camera
        '
        Me.mnu_Camera.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnu_Camera.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_CameraAdd, Me.it_CameraRemove})
        Me.mnu_Camera.Name = "mnu_Camera"
        Me.mnu_Camera.Size = New System.Drawing.Size(133, 56)
        '
        'it_CameraAdd
        '
        Me.it_CameraAdd.Image = CType(resources.GetObject("it_CameraAdd.Image"), System.Drawing.Image)
        Me.it_CameraAdd.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_CameraAdd.Name = "it_CameraAdd"
        Me.it_CameraAdd.Size = New System.Drawing.Size(132, 26)
        Me.it_CameraAdd.Text = "add"
        '
        'it_CameraRemove
        '
        Me.it_CameraRemove.Image = CType(resources.GetObject("it_CameraRemove.Image"), System.Drawing.Image)
        Me.it_CameraRemove.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_CameraRemove.Name = "it_CameraRemove"
        Me.it_CameraRemove.Size = New System.Drawing.Size(132, 26)
        Me.it_CameraRemove.Text = "remove"
        '
        'lv_Camera
        '
        Me.lv_Camera.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv_Camera.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_CameraName, Me.col_CameraComment})
        Me.lv_Camera.FullRowSelect = True
        Me.lv_Camera.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_Camera.Location = New System.Drawing.Point(3, 20)
        Me.lv_Camera.MultiSelect = False
        Me.lv_Camera.Name = "lv_Camera"
        Me.lv_Camera.Size = New System.Drawing.Size(1007, 490)
        Me.lv_Camera.TabIndex = 0
        Me.lv_Camera.UseCompatibleStateImageBehavior = False
        Me.lv_Camera.View = System.Windows.Forms.View.Details
        '
        'col_CameraName
        '
        Me.col_CameraName.Text = "emaN"
        Me.col_CameraName.Width = 278
        '
        'col_CameraComment
        '
        Me.col_CameraComment.Text = "gnunhciezeB"
        Me.col_CameraComment.Width = 300
        '
        'pnl_Folders
        '
        Me.pnl_Folders.Controls.Add(Me.rbtn_Wetterquelle)
        Me.pnl_Folders.Controls.Add(Me.rbtn_Backups)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirImportWeather)
        Me.pnl_Folders.Controls.Add(Me.btn_ChangeDir)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirImportRemoteFoto)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirBackups)
        Me.pnl_Folders.Controls.Add(Me.rbtn_ImportRemoteFoto)
        Me.pnl_Folders.Controls.Add(Me.rbtn_Logfiles)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirExportGoogleEarth)
        Me.pnl_Folders.Controls.Add(Me.rbtn_ExportPictures)
        Me.pnl_Folders.Controls.Add(Me.rbtn_ExportGoogleEarth)
        Me.pnl_Folders.Controls.Add(Me.rbtn_ExportAudio)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirExportDiashow)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirExportPictures)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirExportAudio)
        Me.pnl_Folders.Controls.Add(Me.rbtn_ExportDiashow)
        Me.pnl_Folders.Controls.Add(Me.lbl_DirLogfiles)
        Me.pnl_Folders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Folders.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Folders.Name = "pnl_Folders"
        Me.pnl_Folders.Size = New System.Drawing.Size(1037, 604)
        Me.pnl_Folders.TabIndex = 36
        '
        'pnl_Units
        '
        Me.pnl_Units.Controls.Add(Me.lst_WindSpeed)
        Me.pnl_Units.Controls.Add(Me.lst_BaroPressure)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitWindSpeed)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitBaroPressure)
        Me.pnl_Units.Controls.Add(Me.lst_WaterDepth)
        Me.pnl_Units.Controls.Add(Me.lst_Speed)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitWaterDepth)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitSpeed)
        Me.pnl_Units.Controls.Add(Me.lst_Temperature)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitTemperature)
        Me.pnl_Units.Controls.Add(Me.lst_Distance)
        Me.pnl_Units.Controls.Add(Me.lbl_UnitDistance)
        Me.pnl_Units.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Units.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Units.Name = "pnl_Units"
        Me.pnl_Units.Size = New System.Drawing.Size(1037, 567)
        Me.pnl_Units.TabIndex = 2
        '
        'lst_WindSpeed
        '
        Me.lst_WindSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_WindSpeed.FormattingEnabled = True
        Me.lst_WindSpeed.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_WindSpeed.Location = New System.Drawing.Point(147, 170)
        Me.lst_WindSpeed.Name = "lst_WindSpeed"
        Me.lst_WindSpeed.Size = New System.Drawing.Size(128, 25)
        Me.lst_WindSpeed.TabIndex = 1
        '
        'lst_BaroPressure
        '
        Me.lst_BaroPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_BaroPressure.FormattingEnabled = True
        Me.lst_BaroPressure.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_BaroPressure.Location = New System.Drawing.Point(147, 80)
        Me.lst_BaroPressure.Name = "lst_BaroPressure"
        Me.lst_BaroPressure.Size = New System.Drawing.Size(128, 25)
        Me.lst_BaroPressure.TabIndex = 1
        '
        'lbl_UnitWindSpeed
        '
        Me.lbl_UnitWindSpeed.AutoSize = True
        Me.lbl_UnitWindSpeed.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitWindSpeed.Location = New System.Drawing.Point(14, 175)
        Me.lbl_UnitWindSpeed.Name = "lbl_UnitWindSpeed"
        Me.lbl_UnitWindSpeed.Size = New System.Drawing.Size(82, 17)
        Me.lbl_UnitWindSpeed.TabIndex = 0
        Me.lbl_UnitWindSpeed.Text = "wind speed"
        '
        'lbl_UnitBaroPressure
        '
        Me.lbl_UnitBaroPressure.AutoSize = True
        Me.lbl_UnitBaroPressure.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitBaroPressure.Location = New System.Drawing.Point(14, 85)
        Me.lbl_UnitBaroPressure.Name = "lbl_UnitBaroPressure"
        Me.lbl_UnitBaroPressure.Size = New System.Drawing.Size(144, 17)
        Me.lbl_UnitBaroPressure.TabIndex = 0
        Me.lbl_UnitBaroPressure.Text = "Barometric Pressure"
        '
        'lst_WaterDepth
        '
        Me.lst_WaterDepth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_WaterDepth.FormattingEnabled = True
        Me.lst_WaterDepth.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_WaterDepth.Location = New System.Drawing.Point(147, 140)
        Me.lst_WaterDepth.Name = "lst_WaterDepth"
        Me.lst_WaterDepth.Size = New System.Drawing.Size(128, 25)
        Me.lst_WaterDepth.TabIndex = 1
        '
        'lst_Speed
        '
        Me.lst_Speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Speed.FormattingEnabled = True
        Me.lst_Speed.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_Speed.Location = New System.Drawing.Point(147, 50)
        Me.lst_Speed.Name = "lst_Speed"
        Me.lst_Speed.Size = New System.Drawing.Size(128, 25)
        Me.lst_Speed.TabIndex = 1
        '
        'lbl_UnitWaterDepth
        '
        Me.lbl_UnitWaterDepth.AutoSize = True
        Me.lbl_UnitWaterDepth.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitWaterDepth.Location = New System.Drawing.Point(14, 145)
        Me.lbl_UnitWaterDepth.Name = "lbl_UnitWaterDepth"
        Me.lbl_UnitWaterDepth.Size = New System.Drawing.Size(84, 17)
        Me.lbl_UnitWaterDepth.TabIndex = 0
        Me.lbl_UnitWaterDepth.Text = "water depth"
        '
        'lbl_UnitSpeed
        '
        Me.lbl_UnitSpeed.AutoSize = True
        Me.lbl_UnitSpeed.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitSpeed.Location = New System.Drawing.Point(14, 55)
        Me.lbl_UnitSpeed.Name = "lbl_UnitSpeed"
        Me.lbl_UnitSpeed.Size = New System.Drawing.Size(48, 17)
        Me.lbl_UnitSpeed.TabIndex = 0
        Me.lbl_UnitSpeed.Text = "speed"
        '
        'lst_Temperature
        '
        Me.lst_Temperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Temperature.FormattingEnabled = True
        Me.lst_Temperature.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_Temperature.Location = New System.Drawing.Point(147, 110)
        Me.lst_Temperature.Name = "lst_Temperature"
        Me.lst_Temperature.Size = New System.Drawing.Size(128, 25)
        Me.lst_Temperature.TabIndex = 1
        '
        'lbl_UnitTemperature
        '
        Me.lbl_UnitTemperature.AutoSize = True
        Me.lbl_UnitTemperature.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitTemperature.Location = New System.Drawing.Point(14, 115)
        Me.lbl_UnitTemperature.Name = "lbl_UnitTemperature"
        Me.lbl_UnitTemperature.Size = New System.Drawing.Size(87, 17)
        Me.lbl_UnitTemperature.TabIndex = 0
        Me.lbl_UnitTemperature.Text = "temperature"
        '
        'lst_Distance
        '
        Me.lst_Distance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Distance.FormattingEnabled = True
        Me.lst_Distance.Items.AddRange(New Object() {"nm", "km"})
        Me.lst_Distance.Location = New System.Drawing.Point(147, 20)
        Me.lst_Distance.Name = "lst_Distance"
        Me.lst_Distance.Size = New System.Drawing.Size(128, 25)
        Me.lst_Distance.TabIndex = 1
        '
        'lbl_UnitDistance
        '
        Me.lbl_UnitDistance.AutoSize = True
        Me.lbl_UnitDistance.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UnitDistance.Location = New System.Drawing.Point(14, 25)
        Me.lbl_UnitDistance.Name = "lbl_UnitDistance"
        Me.lbl_UnitDistance.Size = New System.Drawing.Size(63, 17)
        Me.lbl_UnitDistance.TabIndex = 0
        Me.lbl_UnitDistance.Text = "distance"
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1037, 604)
        Me.Controls.Add(Me.pnl_Cameras)
        Me.Controls.Add(Me.pnl_Allgemein)
        Me.Controls.Add(Me.pnl_Units)
        Me.Controls.Add(Me.pnl_Statusbar)
        Me.Controls.Add(Me.pnl_Folders)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.Text = "Einstellungen"
        Me.pnl_WaitForNMEA.ResumeLayout(False)
        Me.pnl_WaitForNMEA.PerformLayout()
        Me.pnl_Statusbar.ResumeLayout(False)
        Me.pnl_Allgemein.ResumeLayout(False)
        Me.pnl_Allgemein.PerformLayout()
        Me.pnl_RemindForBackup.ResumeLayout(False)
        Me.pnl_RemindForBackup.PerformLayout()
        Me.gbx_TankVolumeInputType.ResumeLayout(False)
        Me.gbx_TankVolumeInputType.PerformLayout()
        Me.pnl_BarometerHeightNN.ResumeLayout(False)
        Me.pnl_BarometerHeightNN.PerformLayout()
        Me.pnl_Cameras.ResumeLayout(False)
        Me.gbx_Camera.ResumeLayout(False)
        Me.mnu_Camera.ResumeLayout(False)
        Me.pnl_Folders.ResumeLayout(False)
        Me.pnl_Folders.PerformLayout()
        Me.pnl_Units.ResumeLayout(False)
        Me.pnl_Units.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents btn_Close As System.Windows.Forms.Button
	Friend WithEvents chk_DBAutoBackup As System.Windows.Forms.CheckBox
		Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
		Friend WithEvents lbl_DirExportAudio As Label
		Friend WithEvents lbl_DirLogfiles As Label
		Friend WithEvents lbl_DirExportPictures As Label
		Friend WithEvents rbtn_ExportAudio As RadioButton
		Friend WithEvents rbtn_ExportPictures As RadioButton
		Friend WithEvents rbtn_Logfiles As RadioButton
		Friend WithEvents rbtn_Backups As RadioButton
		Friend WithEvents lbl_DirBackups As Label
		Friend WithEvents btn_ChangeDir As Button
		Friend WithEvents lbl_DirExportGoogleEarth As Label
		Friend WithEvents rbtn_ExportGoogleEarth As RadioButton
		Friend WithEvents lbl_DirImportRemoteFoto As Label
		Friend WithEvents rbtn_ImportRemoteFoto As RadioButton
		Friend WithEvents chk_AddPicToEachEntry As CheckBox
		Friend WithEvents rbtn_Wetterquelle As RadioButton
		Friend WithEvents pnl_WaitForNMEA As Panel
		Friend WithEvents prg As ProgressBar
		Friend WithEvents Label7 As Label
		Friend WithEvents lbl_DirExportDiashow As Label
		Friend WithEvents rbtn_ExportDiashow As RadioButton
		Friend WithEvents pnl_Statusbar As Panel
		Friend WithEvents lv_Camera As ListView
		Friend WithEvents col_CameraName As ColumnHeader
		Friend WithEvents col_CameraComment As ColumnHeader
		Friend WithEvents mnu_Camera As AnimatedContextMenuStrip
		Friend WithEvents it_CameraAdd As ToolStripMenuItem
		Friend WithEvents it_CameraRemove As ToolStripMenuItem
    Friend WithEvents lbl_DirImportWeather As System.Windows.Forms.Label
    Friend WithEvents pnl_Allgemein As System.Windows.Forms.Panel
    Friend WithEvents pnl_Cameras As System.Windows.Forms.Panel
    Friend WithEvents pnl_Folders As System.Windows.Forms.Panel
    Friend WithEvents gbx_Camera As OBLEVIO.fbGroupBox
    Friend WithEvents chk_OnScreenKeybord As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_BarometerHeightNN As System.Windows.Forms.Panel
    Friend WithEvents chk_BarometerHeightNN As System.Windows.Forms.CheckBox
	Friend WithEvents edt_BarometerHeightNN As OBLEVIO.UnitEdit
	Friend WithEvents pnl_Units As Panel
	Friend WithEvents lst_WindSpeed As System.Windows.Forms.ComboBox
	Friend WithEvents lst_BaroPressure As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_UnitWindSpeed As System.Windows.Forms.Label
	Friend WithEvents lbl_UnitBaroPressure As System.Windows.Forms.Label
	Friend WithEvents lst_WaterDepth As System.Windows.Forms.ComboBox
	Friend WithEvents lst_Speed As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_UnitWaterDepth As System.Windows.Forms.Label
	Friend WithEvents lbl_UnitSpeed As System.Windows.Forms.Label
	Friend WithEvents lst_Temperature As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_UnitTemperature As System.Windows.Forms.Label
	Friend WithEvents lst_Distance As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_UnitDistance As System.Windows.Forms.Label
	Friend WithEvents gbx_TankVolumeInputType As System.Windows.Forms.GroupBox
	Friend WithEvents rb_TVITypePercent As System.Windows.Forms.RadioButton
	Friend WithEvents rb_TVITypeSteps As System.Windows.Forms.RadioButton
	Friend WithEvents lbl_DefaultTimeZone As System.Windows.Forms.Label
	Friend WithEvents lst_TimeZoneInfo As ComboBox
	Friend WithEvents pnl_RemindForBackup As Panel
	Friend WithEvents edt_BackupReminder As OBLEVIO.UnitEdit
	Friend WithEvents chk_BackupReminder As CheckBox
End Class
