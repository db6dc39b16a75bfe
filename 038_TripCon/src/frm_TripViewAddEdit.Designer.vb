<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TripViewAddEdit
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TripViewAddEdit))
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnl_Tanks = New System.Windows.Forms.Panel()
        Me.lst_Revier = New System.Windows.Forms.ComboBox()
        Me.pnl_Crew = New System.Windows.Forms.Panel()
        Me.lbl_Ships = New System.Windows.Forms.Label()
        Me.lst_Schiffe = New System.Windows.Forms.ComboBox()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_ZielOrt = New System.Windows.Forms.Label()
        Me.edt_Startort = New System.Windows.Forms.TextBox()
        Me.lbl_StartOrt = New System.Windows.Forms.Label()
        Me.edt_Zielort = New System.Windows.Forms.TextBox()
        Me.dtp_StartDate = New System.Windows.Forms.DateTimePicker()
        Me.dtp_ZielDate = New System.Windows.Forms.DateTimePicker()
        Me.dtp_StartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtp_ZielTime = New System.Windows.Forms.DateTimePicker()
        Me.obtnlst_StartZiel = New OBLEVIO.OfficeButtonList()
        Me.btn_StartTank = New OBLEVIO.LockedOfficeButton()
        Me.btn_ZielTank = New OBLEVIO.LockedOfficeButton()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_SaveTrip = New System.Windows.Forms.Button()
        Me.btn_EtappenFoto = New System.Windows.Forms.Button()
        Me.pnl_MaxSpeed = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbx_ViewKurs = New OBLEVIO.fbGroupBox()
        Me.fb_ViewKurs = New OBLEVIO.fbKompass()
        Me.gbx_ViewSpeed = New OBLEVIO.fbGroupBox()
        Me.lbl_ViewSpeed = New System.Windows.Forms.Label()
        Me.gbx_ViewPosition = New OBLEVIO.fbGroupBox()
        Me.lbl_ViewBreite = New System.Windows.Forms.Label()
        Me.lbl_ViewLaenge = New System.Windows.Forms.Label()
        Me.lbl_ViewLongitude = New System.Windows.Forms.Label()
        Me.lbl_ViewLatitude = New System.Windows.Forms.Label()
        Me.gbx_ViewTime = New OBLEVIO.fbGroupBox()
        Me.lbl_ViewSystime = New System.Windows.Forms.Label()
        Me.lbl_Crew = New System.Windows.Forms.Label()
        Me.btn_ViewWetter = New System.Windows.Forms.Button()
        Me.rb_Seerevier = New System.Windows.Forms.RadioButton()
        Me.rb_Binnenrevier = New System.Windows.Forms.RadioButton()
        Me.btn_EditTrip = New System.Windows.Forms.Button()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.obtnlst_StartZiel.SuspendLayout()
        Me.pnl_MaxSpeed.SuspendLayout()
        Me.gbx_ViewKurs.SuspendLayout()
        Me.gbx_ViewSpeed.SuspendLayout()
        Me.gbx_ViewPosition.SuspendLayout()
        Me.gbx_ViewTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'pnl_Tanks
        '
        Me.pnl_Tanks.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Tanks.Location = New System.Drawing.Point(15, 300)
        Me.pnl_Tanks.Name = "pnl_Tanks"
        Me.pnl_Tanks.Size = New System.Drawing.Size(385, 220)
        Me.pnl_Tanks.TabIndex = 12
        '
        'lst_Revier
        '
        Me.lst_Revier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Revier.FormattingEnabled = True
        Me.lst_Revier.Location = New System.Drawing.Point(15, 202)
        Me.lst_Revier.Name = "lst_Revier"
        Me.lst_Revier.Size = New System.Drawing.Size(138, 22)
        Me.lst_Revier.TabIndex = 9
        '
        'pnl_Crew
        '
        Me.pnl_Crew.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Crew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Crew.Location = New System.Drawing.Point(417, 110)
        Me.pnl_Crew.Name = "pnl_Crew"
        Me.pnl_Crew.Size = New System.Drawing.Size(421, 441)
        Me.pnl_Crew.TabIndex = 31
        '
        'lbl_Ships
        '
        Me.lbl_Ships.AutoSize = True
        Me.lbl_Ships.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Ships.Location = New System.Drawing.Point(12, 20)
        Me.lbl_Ships.Name = "lbl_Ships"
        Me.lbl_Ships.Size = New System.Drawing.Size(36, 14)
        Me.lbl_Ships.TabIndex = 30
        Me.lbl_Ships.Text = "Schiff"
        '
        'lst_Schiffe
        '
        Me.lst_Schiffe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Schiffe.FormattingEnabled = True
        Me.lst_Schiffe.Location = New System.Drawing.Point(15, 38)
        Me.lst_Schiffe.Name = "lst_Schiffe"
        Me.lst_Schiffe.Size = New System.Drawing.Size(138, 22)
        Me.lst_Schiffe.TabIndex = 0
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "persons.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "water.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "fuel.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "feces.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "Motor.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "Wetter")
        Me.ButtonPics.Images.SetKeyName(9, "bearbeiten.bmp")
        '
        'lbl_ZielOrt
        '
        Me.lbl_ZielOrt.AutoSize = True
        Me.lbl_ZielOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZielOrt.Location = New System.Drawing.Point(159, 65)
        Me.lbl_ZielOrt.Name = "lbl_ZielOrt"
        Me.lbl_ZielOrt.Size = New System.Drawing.Size(37, 14)
        Me.lbl_ZielOrt.TabIndex = 25
        Me.lbl_ZielOrt.Text = "Zielort"
        '
        'edt_Startort
        '
        Me.edt_Startort.Location = New System.Drawing.Point(15, 81)
        Me.edt_Startort.Name = "edt_Startort"
        Me.edt_Startort.Size = New System.Drawing.Size(138, 20)
        Me.edt_Startort.TabIndex = 1
        Me.edt_Startort.Text = "Warnemünde"
        '
        'lbl_StartOrt
        '
        Me.lbl_StartOrt.AutoSize = True
        Me.lbl_StartOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StartOrt.Location = New System.Drawing.Point(12, 64)
        Me.lbl_StartOrt.Name = "lbl_StartOrt"
        Me.lbl_StartOrt.Size = New System.Drawing.Size(43, 14)
        Me.lbl_StartOrt.TabIndex = 23
        Me.lbl_StartOrt.Text = "Startort"
        '
        'edt_Zielort
        '
        Me.edt_Zielort.Location = New System.Drawing.Point(162, 81)
        Me.edt_Zielort.Name = "edt_Zielort"
        Me.edt_Zielort.Size = New System.Drawing.Size(138, 20)
        Me.edt_Zielort.TabIndex = 4
        Me.edt_Zielort.Text = "mal sehen"
        '
        'dtp_StartDate
        '
        Me.dtp_StartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_StartDate.Location = New System.Drawing.Point(15, 107)
        Me.dtp_StartDate.Name = "dtp_StartDate"
        Me.dtp_StartDate.Size = New System.Drawing.Size(138, 20)
        Me.dtp_StartDate.TabIndex = 2
        '
        'dtp_ZielDate
        '
        Me.dtp_ZielDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_ZielDate.Location = New System.Drawing.Point(162, 107)
        Me.dtp_ZielDate.Name = "dtp_ZielDate"
        Me.dtp_ZielDate.Size = New System.Drawing.Size(138, 20)
        Me.dtp_ZielDate.TabIndex = 5
        '
        'dtp_StartTime
        '
        Me.dtp_StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_StartTime.Location = New System.Drawing.Point(15, 132)
        Me.dtp_StartTime.Name = "dtp_StartTime"
        Me.dtp_StartTime.ShowUpDown = True
        Me.dtp_StartTime.Size = New System.Drawing.Size(138, 20)
        Me.dtp_StartTime.TabIndex = 3
        '
        'dtp_ZielTime
        '
        Me.dtp_ZielTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_ZielTime.Location = New System.Drawing.Point(162, 132)
        Me.dtp_ZielTime.Name = "dtp_ZielTime"
        Me.dtp_ZielTime.ShowUpDown = True
        Me.dtp_ZielTime.Size = New System.Drawing.Size(138, 20)
        Me.dtp_ZielTime.TabIndex = 6
        '
        'obtnlst_StartZiel
        '
        Me.obtnlst_StartZiel.Buttons.Add(Me.btn_StartTank)
        Me.obtnlst_StartZiel.Buttons.Add(Me.btn_ZielTank)
        Me.obtnlst_StartZiel.Controls.Add(Me.btn_StartTank)
        Me.obtnlst_StartZiel.Controls.Add(Me.btn_ZielTank)
        Me.obtnlst_StartZiel.ListLayout = OBLEVIO.OfficeButtonList.eListLayout.horz_scroll
        Me.obtnlst_StartZiel.Location = New System.Drawing.Point(15, 270)
        Me.obtnlst_StartZiel.Name = "obtnlst_StartZiel"
        Me.obtnlst_StartZiel.Size = New System.Drawing.Size(385, 23)
        Me.obtnlst_StartZiel.TabIndex = 41
        '
        'btn_StartTank
        '
        Me.btn_StartTank.ButtonStyle = OBLEVIO.OfficeButton.eStyle.MultiStateButton
        Me.btn_StartTank.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_StartTank.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_StartTank.Image = CType(resources.GetObject("btn_StartTank.Image"), System.Drawing.Bitmap)
        Me.btn_StartTank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_StartTank.Location = New System.Drawing.Point(0, 0)
        Me.btn_StartTank.Name = "btn_StartTank"
        Me.btn_StartTank.Pressed = True
        Me.btn_StartTank.Size = New System.Drawing.Size(193, 23)
        Me.btn_StartTank.TabIndex = 0
        Me.btn_StartTank.Text = "am Start"
        Me.btn_StartTank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_StartTank.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.standard
        Me.btn_StartTank.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.btn_StartTank.UseCustomBorderColor = False
        '
        'btn_ZielTank
        '
        Me.btn_ZielTank.ButtonStyle = OBLEVIO.OfficeButton.eStyle.MultiStateButton
        Me.btn_ZielTank.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_ZielTank.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_ZielTank.Image = My.Resources.Resources.flag_To
        Me.btn_ZielTank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ZielTank.Location = New System.Drawing.Point(192, 0)
        Me.btn_ZielTank.Name = "btn_ZielTank"
        Me.btn_ZielTank.Pressed = False
        Me.btn_ZielTank.Size = New System.Drawing.Size(193, 23)
        Me.btn_ZielTank.TabIndex = 1
        Me.btn_ZielTank.Text = "am Ziel"
        Me.btn_ZielTank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ZielTank.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.standard
        Me.btn_ZielTank.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.btn_ZielTank.UseCustomBorderColor = False
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(253, 526)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(147, 25)
        Me.btn_Close.TabIndex = 14
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_SaveTrip
        '
        Me.btn_SaveTrip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SaveTrip.ImageIndex = 0
        Me.btn_SaveTrip.ImageList = Me.ButtonPics
        Me.btn_SaveTrip.Location = New System.Drawing.Point(15, 526)
        Me.btn_SaveTrip.Name = "btn_SaveTrip"
        Me.btn_SaveTrip.Size = New System.Drawing.Size(147, 25)
        Me.btn_SaveTrip.TabIndex = 13
        Me.btn_SaveTrip.Text = "Etappe speichern"
        Me.btn_SaveTrip.UseVisualStyleBackColor = True
        '
        'btn_EtappenFoto
        '
        Me.btn_EtappenFoto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EtappenFoto.ImageIndex = 6
        Me.btn_EtappenFoto.ImageList = Me.ButtonPics
        Me.btn_EtappenFoto.Location = New System.Drawing.Point(15, 237)
        Me.btn_EtappenFoto.Name = "btn_EtappenFoto"
        Me.btn_EtappenFoto.Size = New System.Drawing.Size(138, 25)
        Me.btn_EtappenFoto.TabIndex = 10
        Me.btn_EtappenFoto.Text = "Etappenfoto"
        Me.btn_EtappenFoto.UseVisualStyleBackColor = True
        '
        'pnl_MaxSpeed
        '
        Me.pnl_MaxSpeed.BackColor = System.Drawing.Color.Transparent
        Me.pnl_MaxSpeed.Controls.Add(Me.Label1)
        Me.pnl_MaxSpeed.Controls.Add(Me.gbx_ViewKurs)
        Me.pnl_MaxSpeed.Controls.Add(Me.gbx_ViewSpeed)
        Me.pnl_MaxSpeed.Controls.Add(Me.gbx_ViewPosition)
        Me.pnl_MaxSpeed.Controls.Add(Me.gbx_ViewTime)
        Me.pnl_MaxSpeed.Location = New System.Drawing.Point(417, 20)
        Me.pnl_MaxSpeed.Name = "pnl_MaxSpeed"
        Me.pnl_MaxSpeed.Size = New System.Drawing.Size(175, 501)
        Me.pnl_MaxSpeed.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(-3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 32)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Maximale Geschwindigkeit während der Etappe:"
        '
        'gbx_ViewKurs
        '
        Me.gbx_ViewKurs.Alarm = False
        Me.gbx_ViewKurs.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.gbx_ViewKurs.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ViewKurs.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ViewKurs.Controls.Add(Me.fb_ViewKurs)
        Me.gbx_ViewKurs.FocusBlink = False
        Me.gbx_ViewKurs.FocusBlinkCount = 3
        Me.gbx_ViewKurs.FocusBlinkIntervall = 400
        Me.gbx_ViewKurs.FocusColor = System.Drawing.Color.Red
        Me.gbx_ViewKurs.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_ViewKurs.FocusWidth = 2
        Me.gbx_ViewKurs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_ViewKurs.HeaderCurOnlyContext = True
        Me.gbx_ViewKurs.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_ViewKurs.Location = New System.Drawing.Point(0, 297)
        Me.gbx_ViewKurs.Name = "gbx_ViewKurs"
        Me.gbx_ViewKurs.OpenContextMenuOnHeaderClick = True
        Me.gbx_ViewKurs.Padding = New System.Windows.Forms.Padding(3, 23, 3, 3)
        Me.gbx_ViewKurs.Progress = 0
        Me.gbx_ViewKurs.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.marine_style
        Me.gbx_ViewKurs.Size = New System.Drawing.Size(175, 204)
        Me.gbx_ViewKurs.TabIndex = 32
        Me.gbx_ViewKurs.Text = "Kurs über Grund"
        Me.gbx_ViewKurs.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.home_style_new
        '
        'fb_ViewKurs
        '
        Me.fb_ViewKurs.AllowNoValue = True
        Me.fb_ViewKurs.Angle = 0
        Me.fb_ViewKurs.AutoUpdateSubText = True
        Me.fb_ViewKurs.BackgroundImage = CType(resources.GetObject("fb_ViewKurs.BackgroundImage"), System.Drawing.Image)
        Me.fb_ViewKurs.Border = OBLEVIO.fbKompass.eBorder.airealBevelBorder
        Me.fb_ViewKurs.BorderColor = System.Drawing.SystemColors.WindowFrame
        Me.fb_ViewKurs.BorderFillColor = System.Drawing.SystemColors.Control
        Me.fb_ViewKurs.BorderShowNails = True
        Me.fb_ViewKurs.BorderWidth = 1
        Me.fb_ViewKurs.Enabled = False
        Me.fb_ViewKurs.FocusBlink = False
        Me.fb_ViewKurs.FocusBlinkCount = 3
        Me.fb_ViewKurs.FocusBlinkIntervall = 400
        Me.fb_ViewKurs.FocusColor = System.Drawing.Color.Red
        Me.fb_ViewKurs.FocusWidth = 0
        Me.fb_ViewKurs.Location = New System.Drawing.Point(9, 24)
        Me.fb_ViewKurs.MainText = "Kurs"
        Me.fb_ViewKurs.MainTextFont = New System.Drawing.Font("Arial", 14.0!)
        Me.fb_ViewKurs.MainTextFontColor = System.Drawing.Color.Red
        Me.fb_ViewKurs.MainTextPos = -33
        Me.fb_ViewKurs.Name = "fb_ViewKurs"
        Me.fb_ViewKurs.Needle = OBLEVIO.fbKompass.eNeedle.outerBlack
        Me.fb_ViewKurs.NeedleCenterColor = System.Drawing.SystemColors.ControlDarkDark
        Me.fb_ViewKurs.NeedleColor = System.Drawing.SystemColors.WindowFrame
        Me.fb_ViewKurs.NoValue = "---"
        Me.fb_ViewKurs.ShowNeedle = True
        Me.fb_ViewKurs.Size = New System.Drawing.Size(156, 174)
        Me.fb_ViewKurs.SkalMainColor = System.Drawing.SystemColors.WindowText
        Me.fb_ViewKurs.SkalMainFont = New System.Drawing.Font("Arial", 14.0!)
        Me.fb_ViewKurs.SkalMainFontColor = System.Drawing.SystemColors.ActiveCaption
        Me.fb_ViewKurs.SkalMainLen = 10
        Me.fb_ViewKurs.SkalMainWidth = 2
        Me.fb_ViewKurs.SkalSubColor = System.Drawing.SystemColors.WindowText
        Me.fb_ViewKurs.SkalSubFont = New System.Drawing.Font("Arial", 9.0!)
        Me.fb_ViewKurs.SkalSubFontColor = System.Drawing.Color.Red
        Me.fb_ViewKurs.SkalSubLen = 4
        Me.fb_ViewKurs.SkalSubWidth = 1
        Me.fb_ViewKurs.SubText = "0°"
        Me.fb_ViewKurs.SubTextFont = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fb_ViewKurs.SubTextFontColor = System.Drawing.SystemColors.WindowText
        Me.fb_ViewKurs.SubTextPos = 25
        Me.fb_ViewKurs.TabIndex = 1
        '
        'gbx_ViewSpeed
        '
        Me.gbx_ViewSpeed.Alarm = False
        Me.gbx_ViewSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.gbx_ViewSpeed.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ViewSpeed.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ViewSpeed.Controls.Add(Me.lbl_ViewSpeed)
        Me.gbx_ViewSpeed.FocusBlink = False
        Me.gbx_ViewSpeed.FocusBlinkCount = 3
        Me.gbx_ViewSpeed.FocusBlinkIntervall = 400
        Me.gbx_ViewSpeed.FocusColor = System.Drawing.Color.Red
        Me.gbx_ViewSpeed.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_ViewSpeed.FocusWidth = 2
        Me.gbx_ViewSpeed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_ViewSpeed.HeaderCurOnlyContext = True
        Me.gbx_ViewSpeed.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_ViewSpeed.Location = New System.Drawing.Point(0, 100)
        Me.gbx_ViewSpeed.Name = "gbx_ViewSpeed"
        Me.gbx_ViewSpeed.OpenContextMenuOnHeaderClick = True
        Me.gbx_ViewSpeed.Padding = New System.Windows.Forms.Padding(3, 23, 3, 3)
        Me.gbx_ViewSpeed.Progress = 0
        Me.gbx_ViewSpeed.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.marine_style
        Me.gbx_ViewSpeed.Size = New System.Drawing.Size(175, 60)
        Me.gbx_ViewSpeed.TabIndex = 30
        Me.gbx_ViewSpeed.Text = "Fahrt über Grund"
        Me.gbx_ViewSpeed.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.home_style_new
        '
        'lbl_ViewSpeed
        '
        Me.lbl_ViewSpeed.AutoSize = True
        Me.lbl_ViewSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ViewSpeed.ForeColor = System.Drawing.Color.Red
        Me.lbl_ViewSpeed.Location = New System.Drawing.Point(6, 30)
        Me.lbl_ViewSpeed.Name = "lbl_ViewSpeed"
        Me.lbl_ViewSpeed.Size = New System.Drawing.Size(46, 18)
        Me.lbl_ViewSpeed.TabIndex = 0
        Me.lbl_ViewSpeed.Text = "12 kn"
        '
        'gbx_ViewPosition
        '
        Me.gbx_ViewPosition.Alarm = False
        Me.gbx_ViewPosition.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.gbx_ViewPosition.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ViewPosition.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ViewPosition.Controls.Add(Me.lbl_ViewBreite)
        Me.gbx_ViewPosition.Controls.Add(Me.lbl_ViewLaenge)
        Me.gbx_ViewPosition.Controls.Add(Me.lbl_ViewLongitude)
        Me.gbx_ViewPosition.Controls.Add(Me.lbl_ViewLatitude)
        Me.gbx_ViewPosition.FocusBlink = False
        Me.gbx_ViewPosition.FocusBlinkCount = 3
        Me.gbx_ViewPosition.FocusBlinkIntervall = 400
        Me.gbx_ViewPosition.FocusColor = System.Drawing.Color.Red
        Me.gbx_ViewPosition.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_ViewPosition.FocusWidth = 2
        Me.gbx_ViewPosition.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_ViewPosition.HeaderCurOnlyContext = True
        Me.gbx_ViewPosition.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_ViewPosition.Location = New System.Drawing.Point(0, 167)
        Me.gbx_ViewPosition.Name = "gbx_ViewPosition"
        Me.gbx_ViewPosition.OpenContextMenuOnHeaderClick = True
        Me.gbx_ViewPosition.Padding = New System.Windows.Forms.Padding(3, 23, 3, 3)
        Me.gbx_ViewPosition.Progress = 0
        Me.gbx_ViewPosition.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.marine_style
        Me.gbx_ViewPosition.Size = New System.Drawing.Size(175, 124)
        Me.gbx_ViewPosition.TabIndex = 31
        Me.gbx_ViewPosition.Text = "Position"
        Me.gbx_ViewPosition.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.home_style_new
        '
        'lbl_ViewBreite
        '
        Me.lbl_ViewBreite.AutoSize = True
        Me.lbl_ViewBreite.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ViewBreite.Location = New System.Drawing.Point(6, 23)
        Me.lbl_ViewBreite.Name = "lbl_ViewBreite"
        Me.lbl_ViewBreite.Size = New System.Drawing.Size(42, 16)
        Me.lbl_ViewBreite.TabIndex = 4
        Me.lbl_ViewBreite.Text = "Breite"
        '
        'lbl_ViewLaenge
        '
        Me.lbl_ViewLaenge.AutoSize = True
        Me.lbl_ViewLaenge.Location = New System.Drawing.Point(6, 70)
        Me.lbl_ViewLaenge.Name = "lbl_ViewLaenge"
        Me.lbl_ViewLaenge.Size = New System.Drawing.Size(43, 16)
        Me.lbl_ViewLaenge.TabIndex = 5
        Me.lbl_ViewLaenge.Text = "Länge"
        '
        'lbl_ViewLongitude
        '
        Me.lbl_ViewLongitude.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ViewLongitude.Location = New System.Drawing.Point(16, 83)
        Me.lbl_ViewLongitude.Name = "lbl_ViewLongitude"
        Me.lbl_ViewLongitude.Size = New System.Drawing.Size(125, 28)
        Me.lbl_ViewLongitude.TabIndex = 3
        Me.lbl_ViewLongitude.Text = "000° 00,000' E"
        Me.lbl_ViewLongitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ViewLatitude
        '
        Me.lbl_ViewLatitude.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ViewLatitude.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ViewLatitude.Location = New System.Drawing.Point(16, 37)
        Me.lbl_ViewLatitude.Name = "lbl_ViewLatitude"
        Me.lbl_ViewLatitude.Size = New System.Drawing.Size(125, 24)
        Me.lbl_ViewLatitude.TabIndex = 2
        Me.lbl_ViewLatitude.Text = "00° 00,000' N"
        Me.lbl_ViewLatitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbx_ViewTime
        '
        Me.gbx_ViewTime.Alarm = False
        Me.gbx_ViewTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.gbx_ViewTime.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ViewTime.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ViewTime.Controls.Add(Me.lbl_ViewSystime)
        Me.gbx_ViewTime.FocusBlink = False
        Me.gbx_ViewTime.FocusBlinkCount = 3
        Me.gbx_ViewTime.FocusBlinkIntervall = 400
        Me.gbx_ViewTime.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_ViewTime.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_ViewTime.FocusWidth = 2
        Me.gbx_ViewTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_ViewTime.HeaderCurOnlyContext = True
        Me.gbx_ViewTime.HeaderCursor = System.Windows.Forms.Cursors.Hand
        Me.gbx_ViewTime.Location = New System.Drawing.Point(0, 36)
        Me.gbx_ViewTime.Name = "gbx_ViewTime"
        Me.gbx_ViewTime.OpenContextMenuOnHeaderClick = True
        Me.gbx_ViewTime.Padding = New System.Windows.Forms.Padding(3, 23, 3, 3)
        Me.gbx_ViewTime.Progress = 0
        Me.gbx_ViewTime.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.marine_style
        Me.gbx_ViewTime.Size = New System.Drawing.Size(175, 58)
        Me.gbx_ViewTime.TabIndex = 29
        Me.gbx_ViewTime.Text = "lokale Zeit"
        Me.gbx_ViewTime.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.home_style_new
        '
        'lbl_ViewSystime
        '
        Me.lbl_ViewSystime.AutoSize = True
        Me.lbl_ViewSystime.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ViewSystime.Location = New System.Drawing.Point(6, 30)
        Me.lbl_ViewSystime.Name = "lbl_ViewSystime"
        Me.lbl_ViewSystime.Size = New System.Drawing.Size(153, 18)
        Me.lbl_ViewSystime.TabIndex = 4
        Me.lbl_ViewSystime.Text = "04.04.2006 09:07:11"
        '
        'lbl_Crew
        '
        Me.lbl_Crew.AutoSize = True
        Me.lbl_Crew.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Crew.Location = New System.Drawing.Point(414, 90)
        Me.lbl_Crew.Name = "lbl_Crew"
        Me.lbl_Crew.Size = New System.Drawing.Size(64, 14)
        Me.lbl_Crew.TabIndex = 45
        Me.lbl_Crew.Text = "Mannschaft"
        '
        'btn_ViewWetter
        '
        Me.btn_ViewWetter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ViewWetter.ImageKey = "Wetter"
        Me.btn_ViewWetter.ImageList = Me.ButtonPics
        Me.btn_ViewWetter.Location = New System.Drawing.Point(162, 237)
        Me.btn_ViewWetter.Name = "btn_ViewWetter"
        Me.btn_ViewWetter.Size = New System.Drawing.Size(138, 25)
        Me.btn_ViewWetter.TabIndex = 11
        Me.btn_ViewWetter.Text = "Wetter"
        Me.btn_ViewWetter.UseVisualStyleBackColor = True
        '
        'rb_Seerevier
        '
        Me.rb_Seerevier.AutoSize = True
        Me.rb_Seerevier.BackColor = System.Drawing.Color.Transparent
        Me.rb_Seerevier.Location = New System.Drawing.Point(15, 181)
        Me.rb_Seerevier.Name = "rb_Seerevier"
        Me.rb_Seerevier.Size = New System.Drawing.Size(72, 18)
        Me.rb_Seerevier.TabIndex = 8
        Me.rb_Seerevier.TabStop = True
        Me.rb_Seerevier.Text = "Seerevier"
        Me.rb_Seerevier.UseVisualStyleBackColor = False
        '
        'rb_Binnenrevier
        '
        Me.rb_Binnenrevier.AutoSize = True
        Me.rb_Binnenrevier.BackColor = System.Drawing.Color.Transparent
        Me.rb_Binnenrevier.Location = New System.Drawing.Point(15, 162)
        Me.rb_Binnenrevier.Name = "rb_Binnenrevier"
        Me.rb_Binnenrevier.Size = New System.Drawing.Size(86, 18)
        Me.rb_Binnenrevier.TabIndex = 7
        Me.rb_Binnenrevier.TabStop = True
        Me.rb_Binnenrevier.Text = "Binnenrevier"
        Me.rb_Binnenrevier.UseVisualStyleBackColor = False
        '
        'btn_EditTrip
        '
        Me.btn_EditTrip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EditTrip.ImageIndex = 9
        Me.btn_EditTrip.ImageList = Me.ButtonPics
        Me.btn_EditTrip.Location = New System.Drawing.Point(15, 526)
        Me.btn_EditTrip.Name = "btn_EditTrip"
        Me.btn_EditTrip.Size = New System.Drawing.Size(147, 25)
        Me.btn_EditTrip.TabIndex = 46
        Me.btn_EditTrip.Text = "edit"
        Me.btn_EditTrip.UseVisualStyleBackColor = True
        Me.btn_EditTrip.Visible = False
        '
        'frm_TripViewAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(853, 558)
        Me.Controls.Add(Me.btn_EditTrip)
        Me.Controls.Add(Me.pnl_Crew)
        Me.Controls.Add(Me.rb_Seerevier)
        Me.Controls.Add(Me.rb_Binnenrevier)
        Me.Controls.Add(Me.lbl_Crew)
        Me.Controls.Add(Me.btn_ViewWetter)
        Me.Controls.Add(Me.btn_EtappenFoto)
        Me.Controls.Add(Me.obtnlst_StartZiel)
        Me.Controls.Add(Me.dtp_ZielTime)
        Me.Controls.Add(Me.dtp_StartTime)
        Me.Controls.Add(Me.dtp_ZielDate)
        Me.Controls.Add(Me.dtp_StartDate)
        Me.Controls.Add(Me.pnl_Tanks)
        Me.Controls.Add(Me.lst_Revier)
        Me.Controls.Add(Me.lbl_Ships)
        Me.Controls.Add(Me.lst_Schiffe)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lbl_ZielOrt)
        Me.Controls.Add(Me.edt_Startort)
        Me.Controls.Add(Me.lbl_StartOrt)
        Me.Controls.Add(Me.btn_SaveTrip)
        Me.Controls.Add(Me.edt_Zielort)
        Me.Controls.Add(Me.pnl_MaxSpeed)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_TripViewAddEdit"
        Me.Text = "Etappe nachtragen"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.obtnlst_StartZiel.ResumeLayout(False)
        Me.pnl_MaxSpeed.ResumeLayout(False)
        Me.gbx_ViewKurs.ResumeLayout(False)
        Me.gbx_ViewSpeed.ResumeLayout(False)
        Me.gbx_ViewSpeed.PerformLayout()
        Me.gbx_ViewPosition.ResumeLayout(False)
        Me.gbx_ViewPosition.PerformLayout()
        Me.gbx_ViewTime.ResumeLayout(False)
        Me.gbx_ViewTime.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents pnl_Tanks As System.Windows.Forms.Panel
    Friend WithEvents lst_Revier As System.Windows.Forms.ComboBox
    Friend WithEvents pnl_Crew As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ships As System.Windows.Forms.Label
    Friend WithEvents lst_Schiffe As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents lbl_ZielOrt As System.Windows.Forms.Label
    Friend WithEvents edt_Startort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_StartOrt As System.Windows.Forms.Label
    Friend WithEvents btn_SaveTrip As System.Windows.Forms.Button
    Friend WithEvents edt_Zielort As System.Windows.Forms.TextBox
    Friend WithEvents dtp_ZielTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_StartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_ZielDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents obtnlst_StartZiel As OBLEVIO.OfficeButtonList
    Friend WithEvents btn_StartTank As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_ZielTank As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_EtappenFoto As System.Windows.Forms.Button
    Friend WithEvents pnl_MaxSpeed As System.Windows.Forms.Panel
    Friend WithEvents gbx_ViewKurs As OBLEVIO.fbGroupBox
    Friend WithEvents fb_ViewKurs As OBLEVIO.fbKompass
    Friend WithEvents gbx_ViewSpeed As OBLEVIO.fbGroupBox
    Friend WithEvents lbl_ViewSpeed As System.Windows.Forms.Label
    Friend WithEvents gbx_ViewPosition As OBLEVIO.fbGroupBox
    Friend WithEvents lbl_ViewBreite As System.Windows.Forms.Label
    Friend WithEvents lbl_ViewLaenge As System.Windows.Forms.Label
    Friend WithEvents lbl_ViewLongitude As System.Windows.Forms.Label
    Friend WithEvents lbl_ViewLatitude As System.Windows.Forms.Label
    Friend WithEvents gbx_ViewTime As OBLEVIO.fbGroupBox
    Friend WithEvents lbl_ViewSystime As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Crew As System.Windows.Forms.Label
    Friend WithEvents btn_ViewWetter As System.Windows.Forms.Button
    Friend WithEvents rb_Seerevier As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Binnenrevier As System.Windows.Forms.RadioButton
    Friend WithEvents btn_EditTrip As System.Windows.Forms.Button
End Class
