Partial Class frmSchiffe2
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchiffe2))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_ShipType = New System.Windows.Forms.Label()
        Me.edt_ShipType = New System.Windows.Forms.TextBox()
        Me.lbl_Equipment = New System.Windows.Forms.Label()
        Me.lbl_Antrieb = New System.Windows.Forms.Label()
        Me.edt_ShipNumber = New System.Windows.Forms.TextBox()
        Me.lbl_DraftMax = New System.Windows.Forms.Label()
        Me.lbl_Displace = New System.Windows.Forms.Label()
        Me.lbl_KeelType = New System.Windows.Forms.Label()
        Me.lst_Schiffe = New System.Windows.Forms.ComboBox()
        Me.lbl_PassHeight = New System.Windows.Forms.Label()
        Me.lbl_ShipNumber = New System.Windows.Forms.Label()
        Me.lbl_LoA = New System.Windows.Forms.Label()
        Me.lbl_WoA = New System.Windows.Forms.Label()
        Me.lst_AntriebType = New System.Windows.Forms.ComboBox()
        Me.lst_EquipType = New System.Windows.Forms.ComboBox()
        Me.lbl_Tanks = New System.Windows.Forms.Label()
        Me.lbl_Akkus = New System.Windows.Forms.Label()
        Me.lst_TankType = New OBLEVIO.fbComboBox()
        Me.lst_AddAntrieb = New OBLEVIO.fbListBox()
        Me.lst_AddEquip = New OBLEVIO.fbListBox()
        Me.lst_Antrieb = New OBLEVIO.fbListBox()
        Me.lst_Equipment = New OBLEVIO.fbListBox()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lst_Tanks = New OBLEVIO.fbListBox()
        Me.lbl_TransInstDepth = New System.Windows.Forms.Label()
        Me.gbx_StatDat = New OBLEVIO.fbGroupBox()
        Me.btn_Schiffsfoto = New System.Windows.Forms.Button()
        Me.edt_MMSI = New System.Windows.Forms.TextBox()
        Me.edt_PortOfRegistry = New System.Windows.Forms.TextBox()
        Me.edt_CallSign = New System.Windows.Forms.TextBox()
        Me.edt_FlagOf = New System.Windows.Forms.TextBox()
        Me.lbl_MMSI = New System.Windows.Forms.Label()
        Me.lbl_PortOfRegistry = New System.Windows.Forms.Label()
        Me.lbl_CallSign = New System.Windows.Forms.Label()
        Me.lbl_FlagOf = New System.Windows.Forms.Label()
        Me.edt_CorrFactLog = New OBLEVIO.UnitEdit()
        Me.lbl_CorrFactLog = New System.Windows.Forms.Label()
        Me.edt_TransInstDepth = New OBLEVIO.UnitEdit()
        Me.edt_LoA = New OBLEVIO.UnitEdit()
        Me.edt_DraftMax = New OBLEVIO.UnitEdit()
        Me.edt_WoA = New OBLEVIO.UnitEdit()
        Me.edt_Displace = New OBLEVIO.UnitEdit()
        Me.edt_PassHeight = New OBLEVIO.UnitEdit()
        Me.gbx_dynDat = New OBLEVIO.fbGroupBox()
        Me.lst_AkkuType = New OBLEVIO.fbComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gbx_Pool = New OBLEVIO.fbGroupBox()
        Me.btn_AntriebRemove = New OBLEVIO.OfficeButton()
        Me.edt_TankVol = New OBLEVIO.UnitEdit()
        Me.edt_AkkuVol = New OBLEVIO.UnitEdit()
        Me.btn_AntriebAdd = New OBLEVIO.OfficeButton()
        Me.btn_AkkuRemove = New OBLEVIO.OfficeButton()
        Me.btn_EquipAdd = New OBLEVIO.OfficeButton()
        Me.btn_EquipRemove = New OBLEVIO.OfficeButton()
        Me.btn_TankAdd = New OBLEVIO.OfficeButton()
        Me.btn_AkkuAdd = New OBLEVIO.OfficeButton()
        Me.btn_TankRemove = New OBLEVIO.OfficeButton()
        Me.lbl_Volumen = New System.Windows.Forms.Label()
        Me.lbl_Capacity = New System.Windows.Forms.Label()
        Me.btn_AddNewAkku = New System.Windows.Forms.Button()
        Me.btn_AddNewTank = New System.Windows.Forms.Button()
        Me.btn_AddNewEquipment = New System.Windows.Forms.Button()
        Me.btn_AddNewAntrieb = New System.Windows.Forms.Button()
        Me.lst_Akkus = New OBLEVIO.fbListBox()
        Me.gbx_ShipName = New OBLEVIO.fbGroupBox()
        Me.gbx_Schiff = New OBLEVIO.fbGroupBox()
        Me.pnl_ShipOptions = New System.Windows.Forms.Panel()
        Me.btn_Refueling = New System.Windows.Forms.Button()
        Me.btn_NewShip = New System.Windows.Forms.Button()
        Me.btn_Change = New System.Windows.Forms.Button()
        Me.btn_Delete = New System.Windows.Forms.Button()
        Me.pnl_Shipname = New System.Windows.Forms.Panel()
        Me.lbl_Shipname = New System.Windows.Forms.Label()
        Me.edt_Shipname = New System.Windows.Forms.TextBox()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_Abort = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.edt_Keeltype = New System.Windows.Forms.TextBox()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbx_StatDat.SuspendLayout()
        Me.gbx_dynDat.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbx_Schiff.SuspendLayout()
        Me.pnl_ShipOptions.SuspendLayout()
        Me.pnl_Shipname.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "")
        Me.ButtonPics.Images.SetKeyName(1, "")
        Me.ButtonPics.Images.SetKeyName(2, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "")
        Me.ButtonPics.Images.SetKeyName(4, "")
        Me.ButtonPics.Images.SetKeyName(5, "")
        Me.ButtonPics.Images.SetKeyName(6, "")
        Me.ButtonPics.Images.SetKeyName(7, "")
        Me.ButtonPics.Images.SetKeyName(8, "")
        Me.ButtonPics.Images.SetKeyName(9, "n.bmp")
        Me.ButtonPics.Images.SetKeyName(10, "")
        Me.ButtonPics.Images.SetKeyName(11, "")
        Me.ButtonPics.Images.SetKeyName(12, "")
        Me.ButtonPics.Images.SetKeyName(13, "")
        Me.ButtonPics.Images.SetKeyName(14, "")
        Me.ButtonPics.Images.SetKeyName(15, "")
        Me.ButtonPics.Images.SetKeyName(16, "")
        Me.ButtonPics.Images.SetKeyName(17, "Image")
        '
        'lbl_ShipType
        '
        Me.lbl_ShipType.AutoSize = True
        Me.lbl_ShipType.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ShipType.Location = New System.Drawing.Point(6, 29)
        Me.lbl_ShipType.Name = "lbl_ShipType"
        Me.lbl_ShipType.Size = New System.Drawing.Size(65, 16)
        Me.lbl_ShipType.TabIndex = 0
        Me.lbl_ShipType.Text = "Schiffstyp"
        '
        'edt_ShipType
        '
        Me.edt_ShipType.Location = New System.Drawing.Point(9, 45)
        Me.edt_ShipType.MaxLength = 50
        Me.edt_ShipType.Name = "edt_ShipType"
        Me.edt_ShipType.Size = New System.Drawing.Size(151, 22)
        Me.edt_ShipType.TabIndex = 1
        '
        'lbl_Equipment
        '
        Me.lbl_Equipment.AutoSize = True
        Me.lbl_Equipment.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Equipment.Location = New System.Drawing.Point(3, 153)
        Me.lbl_Equipment.Name = "lbl_Equipment"
        Me.lbl_Equipment.Size = New System.Drawing.Size(78, 16)
        Me.lbl_Equipment.TabIndex = 4
        Me.lbl_Equipment.Text = "Ausstattung"
        '
        'lbl_Antrieb
        '
        Me.lbl_Antrieb.AutoSize = True
        Me.lbl_Antrieb.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Antrieb.Location = New System.Drawing.Point(6, 59)
        Me.lbl_Antrieb.Name = "lbl_Antrieb"
        Me.lbl_Antrieb.Size = New System.Drawing.Size(49, 16)
        Me.lbl_Antrieb.TabIndex = 0
        Me.lbl_Antrieb.Text = "Antrieb"
        '
        'edt_ShipNumber
        '
        Me.edt_ShipNumber.Location = New System.Drawing.Point(9, 90)
        Me.edt_ShipNumber.MaxLength = 20
        Me.edt_ShipNumber.Name = "edt_ShipNumber"
        Me.edt_ShipNumber.Size = New System.Drawing.Size(151, 22)
        Me.edt_ShipNumber.TabIndex = 3
        '
        'lbl_DraftMax
        '
        Me.lbl_DraftMax.AutoSize = True
        Me.lbl_DraftMax.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DraftMax.Location = New System.Drawing.Point(174, 164)
        Me.lbl_DraftMax.Name = "lbl_DraftMax"
        Me.lbl_DraftMax.Size = New System.Drawing.Size(120, 16)
        Me.lbl_DraftMax.TabIndex = 20
        Me.lbl_DraftMax.Text = "maximaler Tiefgang"
        '
        'lbl_Displace
        '
        Me.lbl_Displace.AutoSize = True
        Me.lbl_Displace.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Displace.Location = New System.Drawing.Point(174, 119)
        Me.lbl_Displace.Name = "lbl_Displace"
        Me.lbl_Displace.Size = New System.Drawing.Size(80, 16)
        Me.lbl_Displace.TabIndex = 18
        Me.lbl_Displace.Text = "Verdrängung"
        '
        'lbl_KeelType
        '
        Me.lbl_KeelType.AutoSize = True
        Me.lbl_KeelType.BackColor = System.Drawing.Color.Transparent
        Me.lbl_KeelType.Location = New System.Drawing.Point(174, 29)
        Me.lbl_KeelType.Name = "lbl_KeelType"
        Me.lbl_KeelType.Size = New System.Drawing.Size(45, 16)
        Me.lbl_KeelType.TabIndex = 14
        Me.lbl_KeelType.Text = "Kielart"
        '
        'lst_Schiffe
        '
        Me.lst_Schiffe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Schiffe.FormattingEnabled = True
        Me.lst_Schiffe.Location = New System.Drawing.Point(0, 0)
        Me.lst_Schiffe.Name = "lst_Schiffe"
        Me.lst_Schiffe.Size = New System.Drawing.Size(211, 24)
        Me.lst_Schiffe.TabIndex = 0
        '
        'lbl_PassHeight
        '
        Me.lbl_PassHeight.AutoSize = True
        Me.lbl_PassHeight.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PassHeight.Location = New System.Drawing.Point(174, 74)
        Me.lbl_PassHeight.Name = "lbl_PassHeight"
        Me.lbl_PassHeight.Size = New System.Drawing.Size(95, 16)
        Me.lbl_PassHeight.TabIndex = 16
        Me.lbl_PassHeight.Text = "Durchfahrthöhe"
        '
        'lbl_ShipNumber
        '
        Me.lbl_ShipNumber.AutoSize = True
        Me.lbl_ShipNumber.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ShipNumber.Location = New System.Drawing.Point(6, 74)
        Me.lbl_ShipNumber.Name = "lbl_ShipNumber"
        Me.lbl_ShipNumber.Size = New System.Drawing.Size(94, 16)
        Me.lbl_ShipNumber.TabIndex = 2
        Me.lbl_ShipNumber.Text = "Schiffsnummer"
        '
        'lbl_LoA
        '
        Me.lbl_LoA.AutoSize = True
        Me.lbl_LoA.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LoA.Location = New System.Drawing.Point(6, 119)
        Me.lbl_LoA.Name = "lbl_LoA"
        Me.lbl_LoA.Size = New System.Drawing.Size(43, 16)
        Me.lbl_LoA.TabIndex = 4
        Me.lbl_LoA.Text = "Länge"
        '
        'lbl_WoA
        '
        Me.lbl_WoA.AutoSize = True
        Me.lbl_WoA.BackColor = System.Drawing.Color.Transparent
        Me.lbl_WoA.Location = New System.Drawing.Point(6, 164)
        Me.lbl_WoA.Name = "lbl_WoA"
        Me.lbl_WoA.Size = New System.Drawing.Size(42, 16)
        Me.lbl_WoA.TabIndex = 6
        Me.lbl_WoA.Text = "Breite"
        '
        'lst_AntriebType
        '
        Me.lst_AntriebType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_AntriebType.FormattingEnabled = True
        Me.lst_AntriebType.Location = New System.Drawing.Point(6, 80)
        Me.lst_AntriebType.Name = "lst_AntriebType"
        Me.lst_AntriebType.Size = New System.Drawing.Size(143, 24)
        Me.lst_AntriebType.TabIndex = 1
        '
        'lst_EquipType
        '
        Me.lst_EquipType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_EquipType.FormattingEnabled = True
        Me.lst_EquipType.Location = New System.Drawing.Point(6, 174)
        Me.lst_EquipType.Name = "lst_EquipType"
        Me.lst_EquipType.Size = New System.Drawing.Size(140, 24)
        Me.lst_EquipType.TabIndex = 5
        '
        'lbl_Tanks
        '
        Me.lbl_Tanks.AutoSize = True
        Me.lbl_Tanks.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Tanks.Location = New System.Drawing.Point(6, 242)
        Me.lbl_Tanks.Name = "lbl_Tanks"
        Me.lbl_Tanks.Size = New System.Drawing.Size(42, 16)
        Me.lbl_Tanks.TabIndex = 8
        Me.lbl_Tanks.Text = "Tanks"
        '
        'lbl_Akkus
        '
        Me.lbl_Akkus.AutoSize = True
        Me.lbl_Akkus.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Akkus.Location = New System.Drawing.Point(6, 341)
        Me.lbl_Akkus.Name = "lbl_Akkus"
        Me.lbl_Akkus.Size = New System.Drawing.Size(105, 16)
        Me.lbl_Akkus.TabIndex = 12
        Me.lbl_Akkus.Text = "Stromversorgung"
        '
        'lst_TankType
        '
        Me.lst_TankType.BackColor = System.Drawing.SystemColors.Window
        Me.lst_TankType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_TankType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_TankType.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_TankType.FormattingEnabled = True
        Me.lst_TankType.IntegralHeight = False
        Me.lst_TankType.ItemHeight = 18
        Me.lst_TankType.Location = New System.Drawing.Point(6, 263)
        Me.lst_TankType.Name = "lst_TankType"
        Me.lst_TankType.Size = New System.Drawing.Size(140, 24)
        Me.lst_TankType.TabIndex = 9
        Me.lst_TankType.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'lst_AddAntrieb
        '
        Me.lst_AddAntrieb.BackColor = System.Drawing.SystemColors.Window
        Me.lst_AddAntrieb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_AddAntrieb.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_AddAntrieb.FormattingEnabled = True
        Me.lst_AddAntrieb.IntegralHeight = False
        Me.lst_AddAntrieb.ItemHeight = 18
        Me.lst_AddAntrieb.Location = New System.Drawing.Point(6, 36)
        Me.lst_AddAntrieb.Name = "lst_AddAntrieb"
        Me.lst_AddAntrieb.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_AddAntrieb.Size = New System.Drawing.Size(151, 89)
        Me.lst_AddAntrieb.TabIndex = 0
        Me.TTip.SetToolTip(Me.lst_AddAntrieb, "" + Global.Microsoft.VisualBasic.ChrW(34) + "R " + Global.Microsoft.VisualBasic.ChrW(34) + "- Rollreff" & Global.Microsoft.VisualBasic.Constants.vbCrLf & "" + Global.Microsoft.VisualBasic.ChrW(34) + "B" + Global.Microsoft.VisualBasic.ChrW(34) + " - Bindereff" & Global.Microsoft.VisualBasic.Constants.vbCrLf & "" + Global.Microsoft.VisualBasic.ChrW(34) + "-" + Global.Microsoft.VisualBasic.ChrW(34) + " - kein Reff")
        Me.lst_AddAntrieb.TransparencyKey = System.Drawing.Color.Empty
        '
        'lst_AddEquip
        '
        Me.lst_AddEquip.BackColor = System.Drawing.SystemColors.Window
        Me.lst_AddEquip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_AddEquip.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_AddEquip.FormattingEnabled = True
        Me.lst_AddEquip.IntegralHeight = False
        Me.lst_AddEquip.ItemHeight = 18
        Me.lst_AddEquip.Location = New System.Drawing.Point(6, 131)
        Me.lst_AddEquip.Name = "lst_AddEquip"
        Me.lst_AddEquip.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_AddEquip.Size = New System.Drawing.Size(151, 89)
        Me.lst_AddEquip.TabIndex = 3
        Me.lst_AddEquip.TransparencyKey = System.Drawing.Color.Empty
        '
        'lst_Antrieb
        '
        Me.lst_Antrieb.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Antrieb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Antrieb.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Antrieb.FormattingEnabled = True
        Me.lst_Antrieb.IntegralHeight = False
        Me.lst_Antrieb.ItemHeight = 18
        Me.lst_Antrieb.Location = New System.Drawing.Point(370, 56)
        Me.lst_Antrieb.Name = "lst_Antrieb"
        Me.lst_Antrieb.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Antrieb.Size = New System.Drawing.Size(151, 89)
        Me.lst_Antrieb.TabIndex = 3
        Me.TTip.SetToolTip(Me.lst_Antrieb, "" + Global.Microsoft.VisualBasic.ChrW(34) + "R " + Global.Microsoft.VisualBasic.ChrW(34) + "- Rollreff" & Global.Microsoft.VisualBasic.Constants.vbCrLf & "" + Global.Microsoft.VisualBasic.ChrW(34) + "B" + Global.Microsoft.VisualBasic.ChrW(34) + " - Bindereff" & Global.Microsoft.VisualBasic.Constants.vbCrLf & "" + Global.Microsoft.VisualBasic.ChrW(34) + "-" + Global.Microsoft.VisualBasic.ChrW(34) + " - kein Reff")
        Me.lst_Antrieb.TransparencyKey = System.Drawing.Color.Empty
        '
        'lst_Equipment
        '
        Me.lst_Equipment.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Equipment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Equipment.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Equipment.FormattingEnabled = True
        Me.lst_Equipment.IntegralHeight = False
        Me.lst_Equipment.ItemHeight = 18
        Me.lst_Equipment.Location = New System.Drawing.Point(370, 151)
        Me.lst_Equipment.Name = "lst_Equipment"
        Me.lst_Equipment.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Equipment.Size = New System.Drawing.Size(151, 89)
        Me.lst_Equipment.TabIndex = 7
        Me.lst_Equipment.TransparencyKey = System.Drawing.Color.Empty
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'lst_Tanks
        '
        Me.lst_Tanks.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Tanks.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Tanks.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Tanks.FormattingEnabled = True
        Me.lst_Tanks.IntegralHeight = False
        Me.lst_Tanks.ItemHeight = 18
        Me.lst_Tanks.Location = New System.Drawing.Point(370, 246)
        Me.lst_Tanks.Name = "lst_Tanks"
        Me.lst_Tanks.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Tanks.Size = New System.Drawing.Size(151, 89)
        Me.lst_Tanks.TabIndex = 11
        Me.lst_Tanks.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'lbl_TransInstDepth
        '
        Me.lbl_TransInstDepth.AutoSize = True
        Me.lbl_TransInstDepth.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TransInstDepth.Location = New System.Drawing.Point(6, 300)
        Me.lbl_TransInstDepth.Name = "lbl_TransInstDepth"
        Me.lbl_TransInstDepth.Size = New System.Drawing.Size(120, 16)
        Me.lbl_TransInstDepth.TabIndex = 12
        Me.lbl_TransInstDepth.Text = "Einbautiefe Echolot"
        '
        'gbx_StatDat
        '
        Me.gbx_StatDat.Alarm = False
        Me.gbx_StatDat.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_StatDat.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_StatDat.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_StatDat.Controls.Add(Me.btn_Schiffsfoto)
        Me.gbx_StatDat.Controls.Add(Me.edt_MMSI)
        Me.gbx_StatDat.Controls.Add(Me.edt_PortOfRegistry)
        Me.gbx_StatDat.Controls.Add(Me.edt_CallSign)
        Me.gbx_StatDat.Controls.Add(Me.edt_FlagOf)
        Me.gbx_StatDat.Controls.Add(Me.lbl_MMSI)
        Me.gbx_StatDat.Controls.Add(Me.lbl_PortOfRegistry)
        Me.gbx_StatDat.Controls.Add(Me.lbl_CallSign)
        Me.gbx_StatDat.Controls.Add(Me.lbl_FlagOf)
        Me.gbx_StatDat.Controls.Add(Me.edt_CorrFactLog)
        Me.gbx_StatDat.Controls.Add(Me.lbl_CorrFactLog)
        Me.gbx_StatDat.Controls.Add(Me.edt_TransInstDepth)
        Me.gbx_StatDat.Controls.Add(Me.edt_LoA)
        Me.gbx_StatDat.Controls.Add(Me.edt_DraftMax)
        Me.gbx_StatDat.Controls.Add(Me.edt_WoA)
        Me.gbx_StatDat.Controls.Add(Me.edt_Displace)
        Me.gbx_StatDat.Controls.Add(Me.edt_PassHeight)
        Me.gbx_StatDat.Controls.Add(Me.edt_ShipNumber)
        Me.gbx_StatDat.Controls.Add(Me.edt_Keeltype)
        Me.gbx_StatDat.Controls.Add(Me.edt_ShipType)
        Me.gbx_StatDat.Controls.Add(Me.lbl_ShipType)
        Me.gbx_StatDat.Controls.Add(Me.lbl_WoA)
        Me.gbx_StatDat.Controls.Add(Me.lbl_TransInstDepth)
        Me.gbx_StatDat.Controls.Add(Me.lbl_LoA)
        Me.gbx_StatDat.Controls.Add(Me.lbl_ShipNumber)
        Me.gbx_StatDat.Controls.Add(Me.lbl_PassHeight)
        Me.gbx_StatDat.Controls.Add(Me.lbl_KeelType)
        Me.gbx_StatDat.Controls.Add(Me.lbl_Displace)
        Me.gbx_StatDat.Controls.Add(Me.lbl_DraftMax)
        Me.gbx_StatDat.FocusBlink = False
        Me.gbx_StatDat.FocusBlinkCount = 3
        Me.gbx_StatDat.FocusBlinkIntervall = 400
        Me.gbx_StatDat.FocusColor = System.Drawing.Color.Red
        Me.gbx_StatDat.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_StatDat.FocusWidth = 2
        Me.gbx_StatDat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_StatDat.HeaderCurOnlyContext = False
        Me.gbx_StatDat.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_StatDat.Location = New System.Drawing.Point(15, 111)
        Me.gbx_StatDat.Name = "gbx_StatDat"
        Me.gbx_StatDat.OpenContextMenuOnHeaderClick = True
        Me.gbx_StatDat.Progress = 0
        Me.gbx_StatDat.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
        Me.gbx_StatDat.Size = New System.Drawing.Size(336, 384)
        Me.gbx_StatDat.TabIndex = 2
        Me.gbx_StatDat.Text = "Kennwerte"
        Me.gbx_StatDat.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.AlternateColor
        '
        'btn_Schiffsfoto
        '
        Me.btn_Schiffsfoto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Schiffsfoto.ImageKey = "Image"
        Me.btn_Schiffsfoto.ImageList = Me.ButtonPics
        Me.btn_Schiffsfoto.Location = New System.Drawing.Point(9, 353)
        Me.btn_Schiffsfoto.Name = "btn_Schiffsfoto"
        Me.btn_Schiffsfoto.Size = New System.Drawing.Size(151, 25)
        Me.btn_Schiffsfoto.TabIndex = 28
        Me.btn_Schiffsfoto.Text = "Schiffsfoto"
        Me.btn_Schiffsfoto.UseVisualStyleBackColor = True
        '
        'edt_MMSI
        '
        Me.edt_MMSI.Location = New System.Drawing.Point(177, 270)
        Me.edt_MMSI.MaxLength = 50
        Me.edt_MMSI.Name = "edt_MMSI"
        Me.edt_MMSI.Size = New System.Drawing.Size(151, 22)
        Me.edt_MMSI.TabIndex = 25
        '
        'edt_PortOfRegistry
        '
        Me.edt_PortOfRegistry.Location = New System.Drawing.Point(177, 225)
        Me.edt_PortOfRegistry.MaxLength = 50
        Me.edt_PortOfRegistry.Name = "edt_PortOfRegistry"
        Me.edt_PortOfRegistry.Size = New System.Drawing.Size(151, 22)
        Me.edt_PortOfRegistry.TabIndex = 23
        '
        'edt_CallSign
        '
        Me.edt_CallSign.Location = New System.Drawing.Point(9, 270)
        Me.edt_CallSign.MaxLength = 50
        Me.edt_CallSign.Name = "edt_CallSign"
        Me.edt_CallSign.Size = New System.Drawing.Size(151, 22)
        Me.edt_CallSign.TabIndex = 11
        '
        'edt_FlagOf
        '
        Me.edt_FlagOf.Location = New System.Drawing.Point(9, 225)
        Me.edt_FlagOf.MaxLength = 50
        Me.edt_FlagOf.Name = "edt_FlagOf"
        Me.edt_FlagOf.Size = New System.Drawing.Size(151, 22)
        Me.edt_FlagOf.TabIndex = 9
        '
        'lbl_MMSI
        '
        Me.lbl_MMSI.AutoSize = True
        Me.lbl_MMSI.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MMSI.Location = New System.Drawing.Point(174, 254)
        Me.lbl_MMSI.Name = "lbl_MMSI"
        Me.lbl_MMSI.Size = New System.Drawing.Size(42, 16)
        Me.lbl_MMSI.TabIndex = 24
        Me.lbl_MMSI.Text = "MMSI"
        '
        'lbl_PortOfRegistry
        '
        Me.lbl_PortOfRegistry.AutoSize = True
        Me.lbl_PortOfRegistry.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PortOfRegistry.Location = New System.Drawing.Point(174, 209)
        Me.lbl_PortOfRegistry.Name = "lbl_PortOfRegistry"
        Me.lbl_PortOfRegistry.Size = New System.Drawing.Size(80, 16)
        Me.lbl_PortOfRegistry.TabIndex = 22
        Me.lbl_PortOfRegistry.Text = "Heimathafen"
        '
        'lbl_CallSign
        '
        Me.lbl_CallSign.AutoSize = True
        Me.lbl_CallSign.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CallSign.Location = New System.Drawing.Point(6, 254)
        Me.lbl_CallSign.Name = "lbl_CallSign"
        Me.lbl_CallSign.Size = New System.Drawing.Size(72, 16)
        Me.lbl_CallSign.TabIndex = 10
        Me.lbl_CallSign.Text = "Rufzeichen"
        '
        'lbl_FlagOf
        '
        Me.lbl_FlagOf.AutoSize = True
        Me.lbl_FlagOf.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FlagOf.Location = New System.Drawing.Point(6, 209)
        Me.lbl_FlagOf.Name = "lbl_FlagOf"
        Me.lbl_FlagOf.Size = New System.Drawing.Size(47, 16)
        Me.lbl_FlagOf.TabIndex = 8
        Me.lbl_FlagOf.Text = "Flagge"
        '
        'edt_CorrFactLog
        '
        Me.edt_CorrFactLog.DecimalCount = 2
        Me.edt_CorrFactLog.Location = New System.Drawing.Point(177, 319)
        Me.edt_CorrFactLog.MaxValue = 99.99R
        Me.edt_CorrFactLog.MinValue = 0R
        Me.edt_CorrFactLog.Name = "edt_CorrFactLog"
        Me.edt_CorrFactLog.Readonly = False
        Me.edt_CorrFactLog.Size = New System.Drawing.Size(151, 22)
        Me.edt_CorrFactLog.TabIndex = 27
        Me.edt_CorrFactLog.Text = "1.00 "
        Me.edt_CorrFactLog.UnitText = ""
        Me.edt_CorrFactLog.Value = 1.0R
        '
        'lbl_CorrFactLog
        '
        Me.lbl_CorrFactLog.AutoSize = True
        Me.lbl_CorrFactLog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CorrFactLog.Location = New System.Drawing.Point(174, 300)
        Me.lbl_CorrFactLog.Name = "lbl_CorrFactLog"
        Me.lbl_CorrFactLog.Size = New System.Drawing.Size(150, 16)
        Me.lbl_CorrFactLog.TabIndex = 26
        Me.lbl_CorrFactLog.Text = "Korrekturfaktor Loggeber"
        '
        'edt_TransInstDepth
        '
        Me.edt_TransInstDepth.DecimalCount = 2
        Me.edt_TransInstDepth.Location = New System.Drawing.Point(9, 319)
        Me.edt_TransInstDepth.MaxValue = 99.99R
        Me.edt_TransInstDepth.MinValue = 0R
        Me.edt_TransInstDepth.Name = "edt_TransInstDepth"
        Me.edt_TransInstDepth.Readonly = False
        Me.edt_TransInstDepth.Size = New System.Drawing.Size(151, 22)
        Me.edt_TransInstDepth.TabIndex = 13
        Me.edt_TransInstDepth.Text = "0.00 m"
        Me.edt_TransInstDepth.UnitText = "m"
        Me.edt_TransInstDepth.Value = 0R
        '
        'edt_LoA
        '
        Me.edt_LoA.DecimalCount = 2
        Me.edt_LoA.Location = New System.Drawing.Point(9, 135)
        Me.edt_LoA.MaxValue = 99.99R
        Me.edt_LoA.MinValue = 0R
        Me.edt_LoA.Name = "edt_LoA"
        Me.edt_LoA.Readonly = False
        Me.edt_LoA.Size = New System.Drawing.Size(151, 22)
        Me.edt_LoA.TabIndex = 5
        Me.edt_LoA.Text = "0.00 m"
        Me.edt_LoA.UnitText = "m"
        Me.edt_LoA.Value = 0R
        '
        'edt_DraftMax
        '
        Me.edt_DraftMax.DecimalCount = 2
        Me.edt_DraftMax.Location = New System.Drawing.Point(177, 180)
        Me.edt_DraftMax.MaxValue = 99.99R
        Me.edt_DraftMax.MinValue = 0R
        Me.edt_DraftMax.Name = "edt_DraftMax"
        Me.edt_DraftMax.Readonly = False
        Me.edt_DraftMax.Size = New System.Drawing.Size(151, 22)
        Me.edt_DraftMax.TabIndex = 21
        Me.edt_DraftMax.Text = "0.00 m"
        Me.edt_DraftMax.UnitText = "m"
        Me.edt_DraftMax.Value = 0R
        '
        'edt_WoA
        '
        Me.edt_WoA.DecimalCount = 2
        Me.edt_WoA.Location = New System.Drawing.Point(9, 180)
        Me.edt_WoA.MaxValue = 99.99R
        Me.edt_WoA.MinValue = 0R
        Me.edt_WoA.Name = "edt_WoA"
        Me.edt_WoA.Readonly = False
        Me.edt_WoA.Size = New System.Drawing.Size(151, 22)
        Me.edt_WoA.TabIndex = 7
        Me.edt_WoA.Text = "0.00 m"
        Me.edt_WoA.UnitText = "m"
        Me.edt_WoA.Value = 0R
        '
        'edt_Displace
        '
        Me.edt_Displace.DecimalCount = 2
        Me.edt_Displace.Location = New System.Drawing.Point(177, 135)
        Me.edt_Displace.MaxValue = 99.99R
        Me.edt_Displace.MinValue = 0R
        Me.edt_Displace.Name = "edt_Displace"
        Me.edt_Displace.Readonly = False
        Me.edt_Displace.Size = New System.Drawing.Size(151, 22)
        Me.edt_Displace.TabIndex = 19
        Me.edt_Displace.Text = "0.00 t"
        Me.edt_Displace.UnitText = "t"
        Me.edt_Displace.Value = 0R
        '
        'edt_PassHeight
        '
        Me.edt_PassHeight.DecimalCount = 2
        Me.edt_PassHeight.Location = New System.Drawing.Point(177, 90)
        Me.edt_PassHeight.MaxValue = 99.99R
        Me.edt_PassHeight.MinValue = 0R
        Me.edt_PassHeight.Name = "edt_PassHeight"
        Me.edt_PassHeight.Readonly = False
        Me.edt_PassHeight.Size = New System.Drawing.Size(151, 22)
        Me.edt_PassHeight.TabIndex = 17
        Me.edt_PassHeight.Text = "0.00 m"
        Me.edt_PassHeight.UnitText = "m"
        Me.edt_PassHeight.Value = 0R
        '
        'gbx_dynDat
        '
        Me.gbx_dynDat.Alarm = False
        Me.gbx_dynDat.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_dynDat.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_dynDat.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_dynDat.Controls.Add(Me.lst_AkkuType)
        Me.gbx_dynDat.Controls.Add(Me.Panel1)
        Me.gbx_dynDat.Controls.Add(Me.btn_AddNewAkku)
        Me.gbx_dynDat.Controls.Add(Me.btn_AddNewTank)
        Me.gbx_dynDat.Controls.Add(Me.btn_AddNewEquipment)
        Me.gbx_dynDat.Controls.Add(Me.btn_AddNewAntrieb)
        Me.gbx_dynDat.Controls.Add(Me.lst_Akkus)
        Me.gbx_dynDat.Controls.Add(Me.lbl_Antrieb)
        Me.gbx_dynDat.Controls.Add(Me.lst_AntriebType)
        Me.gbx_dynDat.Controls.Add(Me.lst_Antrieb)
        Me.gbx_dynDat.Controls.Add(Me.gbx_ShipName)
        Me.gbx_dynDat.Controls.Add(Me.lst_EquipType)
        Me.gbx_dynDat.Controls.Add(Me.lbl_Equipment)
        Me.gbx_dynDat.Controls.Add(Me.lst_Tanks)
        Me.gbx_dynDat.Controls.Add(Me.lst_Equipment)
        Me.gbx_dynDat.Controls.Add(Me.lst_TankType)
        Me.gbx_dynDat.Controls.Add(Me.lbl_Tanks)
        Me.gbx_dynDat.Controls.Add(Me.lbl_Akkus)
        Me.gbx_dynDat.FocusBlink = False
        Me.gbx_dynDat.FocusBlinkCount = 3
        Me.gbx_dynDat.FocusBlinkIntervall = 400
        Me.gbx_dynDat.FocusColor = System.Drawing.Color.Red
        Me.gbx_dynDat.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_dynDat.FocusWidth = 2
        Me.gbx_dynDat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_dynDat.HeaderCurOnlyContext = False
        Me.gbx_dynDat.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_dynDat.Location = New System.Drawing.Point(357, 12)
        Me.gbx_dynDat.Name = "gbx_dynDat"
        Me.gbx_dynDat.OpenContextMenuOnHeaderClick = True
        Me.gbx_dynDat.Progress = 0
        Me.gbx_dynDat.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
        Me.gbx_dynDat.Size = New System.Drawing.Size(532, 483)
        Me.gbx_dynDat.TabIndex = 3
        Me.gbx_dynDat.Text = "Ausrüstung"
        Me.gbx_dynDat.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.AlternateColor
        '
        'lst_AkkuType
        '
        Me.lst_AkkuType.BackColor = System.Drawing.SystemColors.Window
        Me.lst_AkkuType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_AkkuType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_AkkuType.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_AkkuType.FormattingEnabled = True
        Me.lst_AkkuType.IntegralHeight = False
        Me.lst_AkkuType.ItemHeight = 18
        Me.lst_AkkuType.Location = New System.Drawing.Point(6, 362)
        Me.lst_AkkuType.Name = "lst_AkkuType"
        Me.lst_AkkuType.Size = New System.Drawing.Size(140, 24)
        Me.lst_AkkuType.TabIndex = 13
        Me.lst_AkkuType.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.gbx_Pool)
        Me.Panel1.Controls.Add(Me.btn_AntriebRemove)
        Me.Panel1.Controls.Add(Me.edt_TankVol)
        Me.Panel1.Controls.Add(Me.edt_AkkuVol)
        Me.Panel1.Controls.Add(Me.btn_AntriebAdd)
        Me.Panel1.Controls.Add(Me.lst_AddEquip)
        Me.Panel1.Controls.Add(Me.btn_AkkuRemove)
        Me.Panel1.Controls.Add(Me.btn_EquipAdd)
        Me.Panel1.Controls.Add(Me.btn_EquipRemove)
        Me.Panel1.Controls.Add(Me.btn_TankAdd)
        Me.Panel1.Controls.Add(Me.btn_AkkuAdd)
        Me.Panel1.Controls.Add(Me.btn_TankRemove)
        Me.Panel1.Controls.Add(Me.lbl_Volumen)
        Me.Panel1.Controls.Add(Me.lbl_Capacity)
        Me.Panel1.Controls.Add(Me.lst_AddAntrieb)
        Me.Panel1.Location = New System.Drawing.Point(152, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(216, 433)
        Me.Panel1.TabIndex = 107
        '
        'gbx_Pool
        '
        Me.gbx_Pool.Alarm = False
        Me.gbx_Pool.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Pool.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Pool.FocusBlink = True
        Me.gbx_Pool.FocusBlinkCount = 3
        Me.gbx_Pool.FocusBlinkIntervall = 400
        Me.gbx_Pool.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Pool.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_Pool.FocusWidth = 2
        Me.gbx_Pool.HeaderCurOnlyContext = False
        Me.gbx_Pool.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Pool.Location = New System.Drawing.Point(6, 12)
        Me.gbx_Pool.Name = "gbx_Pool"
        Me.gbx_Pool.OpenContextMenuOnHeaderClick = True
        Me.gbx_Pool.Progress = 0
        Me.gbx_Pool.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
        Me.gbx_Pool.Size = New System.Drawing.Size(151, 19)
        Me.gbx_Pool.TabIndex = 76
        Me.gbx_Pool.Text = "Parameter-Datenbank"
        Me.gbx_Pool.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.AlternateColor
        '
        'btn_AntriebRemove
        '
        Me.btn_AntriebRemove.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_AntriebRemove.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebRemove.Enabled = False
        Me.btn_AntriebRemove.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_AntriebRemove.Image = Nothing
        Me.btn_AntriebRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebRemove.Location = New System.Drawing.Point(163, 90)
        Me.btn_AntriebRemove.Name = "btn_AntriebRemove"
        Me.btn_AntriebRemove.Pressed = False
        Me.btn_AntriebRemove.Size = New System.Drawing.Size(48, 23)
        Me.btn_AntriebRemove.TabIndex = 2
        Me.btn_AntriebRemove.Text = "OfficeButton2"
        Me.btn_AntriebRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebRemove.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Minus
        Me.btn_AntriebRemove.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebRemove.UseCustomBorderColor = False
        '
        'edt_TankVol
        '
        Me.edt_TankVol.DecimalCount = 0
        Me.edt_TankVol.Location = New System.Drawing.Point(6, 244)
        Me.edt_TankVol.MaxValue = Double.MaxValue
        Me.edt_TankVol.MinValue = Double.MinValue
        Me.edt_TankVol.Name = "edt_TankVol"
        Me.edt_TankVol.Readonly = False
        Me.edt_TankVol.Size = New System.Drawing.Size(151, 22)
        Me.edt_TankVol.TabIndex = 7
        Me.edt_TankVol.Text = "0 ltr"
        Me.edt_TankVol.UnitText = "ltr"
        Me.edt_TankVol.Value = 0R
        '
        'edt_AkkuVol
        '
        Me.edt_AkkuVol.DecimalCount = 0
        Me.edt_AkkuVol.Location = New System.Drawing.Point(6, 344)
        Me.edt_AkkuVol.MaxValue = Double.MaxValue
        Me.edt_AkkuVol.MinValue = Double.MinValue
        Me.edt_AkkuVol.Name = "edt_AkkuVol"
        Me.edt_AkkuVol.Readonly = False
        Me.edt_AkkuVol.Size = New System.Drawing.Size(151, 22)
        Me.edt_AkkuVol.TabIndex = 11
        Me.edt_AkkuVol.Text = "0 "
        Me.edt_AkkuVol.UnitText = ""
        Me.edt_AkkuVol.Value = 0R
        '
        'btn_AntriebAdd
        '
        Me.btn_AntriebAdd.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_AntriebAdd.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebAdd.Enabled = False
        Me.btn_AntriebAdd.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_AntriebAdd.Image = Nothing
        Me.btn_AntriebAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebAdd.Location = New System.Drawing.Point(163, 48)
        Me.btn_AntriebAdd.Name = "btn_AntriebAdd"
        Me.btn_AntriebAdd.Pressed = False
        Me.btn_AntriebAdd.Size = New System.Drawing.Size(48, 23)
        Me.btn_AntriebAdd.TabIndex = 1
        Me.btn_AntriebAdd.Text = "OfficeButton1"
        Me.btn_AntriebAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebAdd.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Come
        Me.btn_AntriebAdd.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebAdd.UseCustomBorderColor = False
        '
        'btn_AkkuRemove
        '
        Me.btn_AkkuRemove.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_AkkuRemove.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AkkuRemove.Enabled = False
        Me.btn_AkkuRemove.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_AkkuRemove.Image = Nothing
        Me.btn_AkkuRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AkkuRemove.Location = New System.Drawing.Point(164, 386)
        Me.btn_AkkuRemove.Name = "btn_AkkuRemove"
        Me.btn_AkkuRemove.Pressed = False
        Me.btn_AkkuRemove.Size = New System.Drawing.Size(48, 23)
        Me.btn_AkkuRemove.TabIndex = 13
        Me.btn_AkkuRemove.Text = "OfficeButton2"
        Me.btn_AkkuRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AkkuRemove.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Minus
        Me.btn_AkkuRemove.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AkkuRemove.UseCustomBorderColor = False
        '
        'btn_EquipAdd
        '
        Me.btn_EquipAdd.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_EquipAdd.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipAdd.Enabled = False
        Me.btn_EquipAdd.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_EquipAdd.Image = Nothing
        Me.btn_EquipAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipAdd.Location = New System.Drawing.Point(163, 143)
        Me.btn_EquipAdd.Name = "btn_EquipAdd"
        Me.btn_EquipAdd.Pressed = False
        Me.btn_EquipAdd.Size = New System.Drawing.Size(48, 23)
        Me.btn_EquipAdd.TabIndex = 4
        Me.btn_EquipAdd.Text = "OfficeButton1"
        Me.btn_EquipAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipAdd.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Come
        Me.btn_EquipAdd.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipAdd.UseCustomBorderColor = False
        '
        'btn_EquipRemove
        '
        Me.btn_EquipRemove.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_EquipRemove.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipRemove.Enabled = False
        Me.btn_EquipRemove.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_EquipRemove.Image = Nothing
        Me.btn_EquipRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipRemove.Location = New System.Drawing.Point(163, 185)
        Me.btn_EquipRemove.Name = "btn_EquipRemove"
        Me.btn_EquipRemove.Pressed = False
        Me.btn_EquipRemove.Size = New System.Drawing.Size(48, 23)
        Me.btn_EquipRemove.TabIndex = 5
        Me.btn_EquipRemove.Text = "OfficeButton2"
        Me.btn_EquipRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipRemove.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Minus
        Me.btn_EquipRemove.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipRemove.UseCustomBorderColor = False
        '
        'btn_TankAdd
        '
        Me.btn_TankAdd.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_TankAdd.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_TankAdd.Enabled = False
        Me.btn_TankAdd.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_TankAdd.Image = Nothing
        Me.btn_TankAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_TankAdd.Location = New System.Drawing.Point(163, 244)
        Me.btn_TankAdd.Name = "btn_TankAdd"
        Me.btn_TankAdd.Pressed = False
        Me.btn_TankAdd.Size = New System.Drawing.Size(48, 23)
        Me.btn_TankAdd.TabIndex = 8
        Me.btn_TankAdd.Text = "OfficeButton1"
        Me.btn_TankAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_TankAdd.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Come
        Me.btn_TankAdd.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_TankAdd.UseCustomBorderColor = False
        '
        'btn_AkkuAdd
        '
        Me.btn_AkkuAdd.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_AkkuAdd.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AkkuAdd.Enabled = False
        Me.btn_AkkuAdd.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_AkkuAdd.Image = Nothing
        Me.btn_AkkuAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AkkuAdd.Location = New System.Drawing.Point(164, 344)
        Me.btn_AkkuAdd.Name = "btn_AkkuAdd"
        Me.btn_AkkuAdd.Pressed = False
        Me.btn_AkkuAdd.Size = New System.Drawing.Size(48, 23)
        Me.btn_AkkuAdd.TabIndex = 12
        Me.btn_AkkuAdd.Text = "OfficeButton1"
        Me.btn_AkkuAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AkkuAdd.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Come
        Me.btn_AkkuAdd.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AkkuAdd.UseCustomBorderColor = False
        '
        'btn_TankRemove
        '
        Me.btn_TankRemove.ButtonStyle = OBLEVIO.OfficeButton.eStyle.OfficeXP
        Me.btn_TankRemove.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_TankRemove.Enabled = False
        Me.btn_TankRemove.ForeColorDisabled = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_TankRemove.Image = Nothing
        Me.btn_TankRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_TankRemove.Location = New System.Drawing.Point(163, 286)
        Me.btn_TankRemove.Name = "btn_TankRemove"
        Me.btn_TankRemove.Pressed = False
        Me.btn_TankRemove.Size = New System.Drawing.Size(48, 23)
        Me.btn_TankRemove.TabIndex = 9
        Me.btn_TankRemove.Text = "OfficeButton2"
        Me.btn_TankRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_TankRemove.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Minus
        Me.btn_TankRemove.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_TankRemove.UseCustomBorderColor = False
        '
        'lbl_Volumen
        '
        Me.lbl_Volumen.AutoSize = True
        Me.lbl_Volumen.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Volumen.Location = New System.Drawing.Point(3, 228)
        Me.lbl_Volumen.Name = "lbl_Volumen"
        Me.lbl_Volumen.Size = New System.Drawing.Size(58, 16)
        Me.lbl_Volumen.TabIndex = 6
        Me.lbl_Volumen.Text = "Volumen"
        '
        'lbl_Capacity
        '
        Me.lbl_Capacity.AutoSize = True
        Me.lbl_Capacity.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Capacity.Location = New System.Drawing.Point(3, 321)
        Me.lbl_Capacity.Name = "lbl_Capacity"
        Me.lbl_Capacity.Size = New System.Drawing.Size(63, 16)
        Me.lbl_Capacity.TabIndex = 10
        Me.lbl_Capacity.Text = "Kapazität"
        '
        'btn_AddNewAkku
        '
        Me.btn_AddNewAkku.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddNewAkku.ImageIndex = 12
        Me.btn_AddNewAkku.ImageList = Me.ButtonPics
        Me.btn_AddNewAkku.Location = New System.Drawing.Point(124, 338)
        Me.btn_AddNewAkku.Name = "btn_AddNewAkku"
        Me.btn_AddNewAkku.Size = New System.Drawing.Size(23, 23)
        Me.btn_AddNewAkku.TabIndex = 14
        Me.btn_AddNewAkku.UseVisualStyleBackColor = True
        '
        'btn_AddNewTank
        '
        Me.btn_AddNewTank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddNewTank.ImageIndex = 12
        Me.btn_AddNewTank.ImageList = Me.ButtonPics
        Me.btn_AddNewTank.Location = New System.Drawing.Point(124, 239)
        Me.btn_AddNewTank.Name = "btn_AddNewTank"
        Me.btn_AddNewTank.Size = New System.Drawing.Size(23, 23)
        Me.btn_AddNewTank.TabIndex = 10
        Me.btn_AddNewTank.UseVisualStyleBackColor = True
        '
        'btn_AddNewEquipment
        '
        Me.btn_AddNewEquipment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddNewEquipment.ImageIndex = 12
        Me.btn_AddNewEquipment.ImageList = Me.ButtonPics
        Me.btn_AddNewEquipment.Location = New System.Drawing.Point(124, 150)
        Me.btn_AddNewEquipment.Name = "btn_AddNewEquipment"
        Me.btn_AddNewEquipment.Size = New System.Drawing.Size(23, 23)
        Me.btn_AddNewEquipment.TabIndex = 6
        Me.btn_AddNewEquipment.UseVisualStyleBackColor = True
        '
        'btn_AddNewAntrieb
        '
        Me.btn_AddNewAntrieb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddNewAntrieb.ImageIndex = 12
        Me.btn_AddNewAntrieb.ImageList = Me.ButtonPics
        Me.btn_AddNewAntrieb.Location = New System.Drawing.Point(127, 56)
        Me.btn_AddNewAntrieb.Name = "btn_AddNewAntrieb"
        Me.btn_AddNewAntrieb.Size = New System.Drawing.Size(23, 23)
        Me.btn_AddNewAntrieb.TabIndex = 2
        Me.btn_AddNewAntrieb.UseVisualStyleBackColor = True
        '
        'lst_Akkus
        '
        Me.lst_Akkus.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Akkus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Akkus.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Akkus.FormattingEnabled = True
        Me.lst_Akkus.IntegralHeight = False
        Me.lst_Akkus.ItemHeight = 18
        Me.lst_Akkus.Location = New System.Drawing.Point(370, 341)
        Me.lst_Akkus.Name = "lst_Akkus"
        Me.lst_Akkus.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Akkus.Size = New System.Drawing.Size(151, 89)
        Me.lst_Akkus.TabIndex = 15
        Me.lst_Akkus.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'gbx_ShipName
        '
        Me.gbx_ShipName.Alarm = False
        Me.gbx_ShipName.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ShipName.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_ShipName.FocusBlink = True
        Me.gbx_ShipName.FocusBlinkCount = 3
        Me.gbx_ShipName.FocusBlinkIntervall = 400
        Me.gbx_ShipName.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_ShipName.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_ShipName.FocusWidth = 2
        Me.gbx_ShipName.HeaderCurOnlyContext = False
        Me.gbx_ShipName.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_ShipName.Location = New System.Drawing.Point(370, 32)
        Me.gbx_ShipName.Name = "gbx_ShipName"
        Me.gbx_ShipName.OpenContextMenuOnHeaderClick = True
        Me.gbx_ShipName.Progress = 0
        Me.gbx_ShipName.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
        Me.gbx_ShipName.Size = New System.Drawing.Size(151, 19)
        Me.gbx_ShipName.TabIndex = 77
        Me.gbx_ShipName.Text = "ISOLA"
        Me.gbx_ShipName.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.AlternateColor
        '
        'gbx_Schiff
        '
        Me.gbx_Schiff.Alarm = False
        Me.gbx_Schiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Schiff.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Schiff.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Schiff.Controls.Add(Me.pnl_ShipOptions)
        Me.gbx_Schiff.Controls.Add(Me.pnl_Shipname)
        Me.gbx_Schiff.FocusBlink = False
        Me.gbx_Schiff.FocusBlinkCount = 3
        Me.gbx_Schiff.FocusBlinkIntervall = 400
        Me.gbx_Schiff.FocusColor = System.Drawing.Color.Red
        Me.gbx_Schiff.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Schiff.FocusWidth = 2
        Me.gbx_Schiff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_Schiff.HeaderCurOnlyContext = False
        Me.gbx_Schiff.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Schiff.Location = New System.Drawing.Point(15, 12)
        Me.gbx_Schiff.Name = "gbx_Schiff"
        Me.gbx_Schiff.OpenContextMenuOnHeaderClick = True
        Me.gbx_Schiff.Progress = 0
        Me.gbx_Schiff.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
        Me.gbx_Schiff.Size = New System.Drawing.Size(336, 93)
        Me.gbx_Schiff.TabIndex = 1
        Me.gbx_Schiff.Text = "Auswahl"
        Me.gbx_Schiff.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.AlternateColor
        '
        'pnl_ShipOptions
        '
        Me.pnl_ShipOptions.Controls.Add(Me.btn_Refueling)
        Me.pnl_ShipOptions.Controls.Add(Me.btn_NewShip)
        Me.pnl_ShipOptions.Controls.Add(Me.lst_Schiffe)
        Me.pnl_ShipOptions.Controls.Add(Me.btn_Change)
        Me.pnl_ShipOptions.Controls.Add(Me.btn_Delete)
        Me.pnl_ShipOptions.Location = New System.Drawing.Point(9, 32)
        Me.pnl_ShipOptions.Name = "pnl_ShipOptions"
        Me.pnl_ShipOptions.Size = New System.Drawing.Size(319, 56)
        Me.pnl_ShipOptions.TabIndex = 29
        '
        'btn_Refueling
        '
        Me.btn_Refueling.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Refueling.ImageIndex = 5
        Me.btn_Refueling.ImageList = Me.ButtonPics
        Me.btn_Refueling.Location = New System.Drawing.Point(217, 0)
        Me.btn_Refueling.Name = "btn_Refueling"
        Me.btn_Refueling.Size = New System.Drawing.Size(102, 25)
        Me.btn_Refueling.TabIndex = 1
        Me.btn_Refueling.Text = "tanken"
        Me.btn_Refueling.UseVisualStyleBackColor = True
        '
        'btn_NewShip
        '
        Me.btn_NewShip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewShip.ImageIndex = 13
        Me.btn_NewShip.ImageList = Me.ButtonPics
        Me.btn_NewShip.Location = New System.Drawing.Point(0, 29)
        Me.btn_NewShip.Name = "btn_NewShip"
        Me.btn_NewShip.Size = New System.Drawing.Size(102, 25)
        Me.btn_NewShip.TabIndex = 1
        Me.btn_NewShip.Text = "Neu"
        Me.btn_NewShip.UseVisualStyleBackColor = True
        '
        'btn_Change
        '
        Me.btn_Change.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Change.ImageIndex = 15
        Me.btn_Change.ImageList = Me.ButtonPics
        Me.btn_Change.Location = New System.Drawing.Point(109, 29)
        Me.btn_Change.Name = "btn_Change"
        Me.btn_Change.Size = New System.Drawing.Size(102, 25)
        Me.btn_Change.TabIndex = 2
        Me.btn_Change.Text = "Ändern"
        Me.btn_Change.UseVisualStyleBackColor = True
        '
        'btn_Delete
        '
        Me.btn_Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Delete.ImageIndex = 3
        Me.btn_Delete.ImageList = Me.ButtonPics
        Me.btn_Delete.Location = New System.Drawing.Point(217, 29)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(102, 25)
        Me.btn_Delete.TabIndex = 3
        Me.btn_Delete.Text = "Löschen"
        Me.btn_Delete.UseVisualStyleBackColor = True
        '
        'pnl_Shipname
        '
        Me.pnl_Shipname.Controls.Add(Me.lbl_Shipname)
        Me.pnl_Shipname.Controls.Add(Me.edt_Shipname)
        Me.pnl_Shipname.Location = New System.Drawing.Point(9, 32)
        Me.pnl_Shipname.Name = "pnl_Shipname"
        Me.pnl_Shipname.Size = New System.Drawing.Size(319, 56)
        Me.pnl_Shipname.TabIndex = 29
        '
        'lbl_Shipname
        '
        Me.lbl_Shipname.AutoSize = True
        Me.lbl_Shipname.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Shipname.Location = New System.Drawing.Point(-3, 6)
        Me.lbl_Shipname.Name = "lbl_Shipname"
        Me.lbl_Shipname.Size = New System.Drawing.Size(42, 16)
        Me.lbl_Shipname.TabIndex = 7
        Me.lbl_Shipname.Text = "Breite"
        '
        'edt_Shipname
        '
        Me.edt_Shipname.Location = New System.Drawing.Point(0, 25)
        Me.edt_Shipname.MaxLength = 20
        Me.edt_Shipname.Name = "edt_Shipname"
        Me.edt_Shipname.Size = New System.Drawing.Size(319, 22)
        Me.edt_Shipname.TabIndex = 4
        '
        'TTip
        '
        Me.TTip.AutoPopDelay = 32500
        Me.TTip.InitialDelay = 50
        Me.TTip.ReshowDelay = 50
        Me.TTip.ToolTipTitle = "Reffarten"
        '
        'btn_Abort
        '
        Me.btn_Abort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Abort.ImageIndex = 2
        Me.btn_Abort.ImageList = Me.ButtonPics
        Me.btn_Abort.Location = New System.Drawing.Point(760, 504)
        Me.btn_Abort.Name = "btn_Abort"
        Me.btn_Abort.Size = New System.Drawing.Size(129, 25)
        Me.btn_Abort.TabIndex = 5
        Me.btn_Abort.Text = "Abbrechen"
        Me.btn_Abort.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 14
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(760, 504)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(129, 25)
        Me.btn_Close.TabIndex = 35
        Me.btn_Close.Text = "OK"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageIndex = 0
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(625, 504)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(129, 25)
        Me.btn_Save.TabIndex = 4
        Me.btn_Save.Text = "Speichern"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'edt_Keeltype
        '
        Me.edt_Keeltype.Location = New System.Drawing.Point(177, 45)
        Me.edt_Keeltype.MaxLength = 50
        Me.edt_Keeltype.Name = "edt_Keeltype"
        Me.edt_Keeltype.Size = New System.Drawing.Size(151, 22)
        Me.edt_Keeltype.TabIndex = 1
        '
        'frmSchiffe2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(902, 538)
        Me.Controls.Add(Me.gbx_dynDat)
        Me.Controls.Add(Me.btn_Abort)
        Me.Controls.Add(Me.gbx_Schiff)
        Me.Controls.Add(Me.gbx_StatDat)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchiffe2"
        Me.Text = "Schiffe verwalten"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbx_StatDat.ResumeLayout(False)
        Me.gbx_StatDat.PerformLayout()
        Me.gbx_dynDat.ResumeLayout(False)
        Me.gbx_dynDat.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbx_Schiff.ResumeLayout(False)
        Me.pnl_ShipOptions.ResumeLayout(False)
        Me.pnl_Shipname.ResumeLayout(False)
        Me.pnl_Shipname.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
