<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameter2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameter2))
        Me.lst_Parameter = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.OfficeButtonList1 = New OBLEVIO.OfficeButtonList
        Me.btn_First = New OBLEVIO.LockedOfficeButton
        Me.btn_Previous = New OBLEVIO.LockedOfficeButton
        Me.btn_Next = New OBLEVIO.LockedOfficeButton
        Me.btn_Last = New OBLEVIO.LockedOfficeButton
        Me.lst_PV = New OBLEVIO.fbListBox
        Me.lbl_Parameter = New System.Windows.Forms.Label
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.gbx_Equipment = New OBLEVIO.fbGroupBox
        Me.btn_NewEquip = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.OfficeButtonList2 = New OBLEVIO.OfficeButtonList
        Me.btn_EquipFirst = New OBLEVIO.LockedOfficeButton
        Me.btn_EquipPrevious = New OBLEVIO.LockedOfficeButton
        Me.btn_EquipNext = New OBLEVIO.LockedOfficeButton
        Me.btn_EquipLast = New OBLEVIO.LockedOfficeButton
        Me.lst_Equip = New OBLEVIO.fbListBox
        Me.gbx_Antrieb = New OBLEVIO.fbGroupBox
        Me.btn_NewAntrieb = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.OfficeButtonList3 = New OBLEVIO.OfficeButtonList
        Me.btn_AntriebFirst = New OBLEVIO.LockedOfficeButton
        Me.btn_AntriebPrevious = New OBLEVIO.LockedOfficeButton
        Me.btn_AntriebNext = New OBLEVIO.LockedOfficeButton
        Me.btn_AntriebLast = New OBLEVIO.LockedOfficeButton
        Me.lst_Antrieb = New OBLEVIO.fbListBox
        Me.btn_NewParam = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.OfficeButtonList1.SuspendLayout()
        Me.gbx_Equipment.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.OfficeButtonList2.SuspendLayout()
        Me.gbx_Antrieb.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.OfficeButtonList3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_Parameter
        '
        Me.lst_Parameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Parameter.FormattingEnabled = True
        Me.lst_Parameter.Location = New System.Drawing.Point(14, 37)
        Me.lst_Parameter.Name = "lst_Parameter"
        Me.lst_Parameter.Size = New System.Drawing.Size(233, 23)
        Me.lst_Parameter.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.OfficeButtonList1)
        Me.Panel1.Controls.Add(Me.lst_PV)
        Me.Panel1.Location = New System.Drawing.Point(14, 68)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 259)
        Me.Panel1.TabIndex = 2
        '
        'OfficeButtonList1
        '
        Me.OfficeButtonList1.Buttons.Add(Me.btn_First)
        Me.OfficeButtonList1.Buttons.Add(Me.btn_Previous)
        Me.OfficeButtonList1.Buttons.Add(Me.btn_Next)
        Me.OfficeButtonList1.Buttons.Add(Me.btn_Last)
        Me.OfficeButtonList1.Controls.Add(Me.btn_First)
        Me.OfficeButtonList1.Controls.Add(Me.btn_Previous)
        Me.OfficeButtonList1.Controls.Add(Me.btn_Next)
        Me.OfficeButtonList1.Controls.Add(Me.btn_Last)
        Me.OfficeButtonList1.Dock = System.Windows.Forms.DockStyle.Right
        Me.OfficeButtonList1.ListLayout = OBLEVIO.OfficeButtonList.eListLayout.Vertical
        Me.OfficeButtonList1.Location = New System.Drawing.Point(191, 0)
        Me.OfficeButtonList1.Name = "OfficeButtonList1"
        Me.OfficeButtonList1.Size = New System.Drawing.Size(42, 259)
        Me.OfficeButtonList1.TabIndex = 2
        '
        'btn_First
        '
        Me.btn_First.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_First.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_First.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_First.Image = Nothing
        Me.btn_First.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_First.Location = New System.Drawing.Point(0, 0)
        Me.btn_First.Name = "btn_First"
        Me.btn_First.Pressed = False
        Me.btn_First.Size = New System.Drawing.Size(42, 66)
        Me.btn_First.TabIndex = 0
        Me.btn_First.Text = "LockedOfficeButton1"
        Me.btn_First.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_First.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Erstes
        Me.btn_First.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_First.UseCustomBorderColor = False
        '
        'btn_Previous
        '
        Me.btn_Previous.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_Previous.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_Previous.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_Previous.Image = Nothing
        Me.btn_Previous.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Previous.Location = New System.Drawing.Point(0, 65)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Pressed = False
        Me.btn_Previous.Size = New System.Drawing.Size(42, 66)
        Me.btn_Previous.TabIndex = 1
        Me.btn_Previous.Text = "LockedOfficeButton2"
        Me.btn_Previous.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Previous.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Vorheriges
        Me.btn_Previous.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_Previous.UseCustomBorderColor = False
        '
        'btn_Next
        '
        Me.btn_Next.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_Next.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_Next.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_Next.Image = Nothing
        Me.btn_Next.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Next.Location = New System.Drawing.Point(0, 130)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Pressed = False
        Me.btn_Next.Size = New System.Drawing.Size(42, 65)
        Me.btn_Next.TabIndex = 2
        Me.btn_Next.Text = "LockedOfficeButton3"
        Me.btn_Next.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Next.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Nächstes
        Me.btn_Next.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_Next.UseCustomBorderColor = False
        '
        'btn_Last
        '
        Me.btn_Last.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_Last.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_Last.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_Last.Image = Nothing
        Me.btn_Last.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Last.Location = New System.Drawing.Point(0, 194)
        Me.btn_Last.Name = "btn_Last"
        Me.btn_Last.Pressed = False
        Me.btn_Last.Size = New System.Drawing.Size(42, 65)
        Me.btn_Last.TabIndex = 3
        Me.btn_Last.Text = "LockedOfficeButton4"
        Me.btn_Last.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Last.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Letztes
        Me.btn_Last.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_Last.UseCustomBorderColor = False
        '
        'lst_PV
        '
        Me.lst_PV.BackColor = System.Drawing.SystemColors.Window
        Me.lst_PV.Dock = System.Windows.Forms.DockStyle.Left
        Me.lst_PV.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_PV.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_PV.FormattingEnabled = True
        Me.lst_PV.IntegralHeight = False
        Me.lst_PV.ItemHeight = 18
        Me.lst_PV.Location = New System.Drawing.Point(0, 0)
        Me.lst_PV.Name = "lst_PV"
        Me.lst_PV.Size = New System.Drawing.Size(192, 259)
        Me.lst_PV.TabIndex = 3
        Me.lst_PV.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'lbl_Parameter
        '
        Me.lbl_Parameter.AutoSize = True
        Me.lbl_Parameter.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Parameter.Location = New System.Drawing.Point(10, 18)
        Me.lbl_Parameter.Name = "lbl_Parameter"
        Me.lbl_Parameter.Size = New System.Drawing.Size(65, 15)
        Me.lbl_Parameter.TabIndex = 3
        Me.lbl_Parameter.Text = "Parameter"
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "R.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "B.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "N.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "add.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "unlocked.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "locked_yellow.bmp")
        Me.ButtonPics.Images.SetKeyName(9, "locked_red.bmp")
        Me.ButtonPics.Images.SetKeyName(10, "Motor.bmp")
        '
        'gbx_Equipment
        '
        Me.gbx_Equipment.Alarm = False
        Me.gbx_Equipment.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Equipment.Controls.Add(Me.btn_NewEquip)
        Me.gbx_Equipment.Controls.Add(Me.Panel2)
        Me.gbx_Equipment.FocusBlink = False
        Me.gbx_Equipment.FocusBlinkCount = 3
        Me.gbx_Equipment.FocusBlinkIntervall = 400
        Me.gbx_Equipment.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Equipment.FocusFillColor = System.Drawing.SystemColors.Window
        Me.gbx_Equipment.FocusWidth = 0
        Me.gbx_Equipment.HeaderCurOnlyContext = False
        Me.gbx_Equipment.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Equipment.Location = New System.Drawing.Point(287, 5)
        Me.gbx_Equipment.Name = "gbx_Equipment"
        Me.gbx_Equipment.OpenContextMenuOnHeaderClick = True
        Me.gbx_Equipment.Progress = 0
        Me.gbx_Equipment.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Focus
        Me.gbx_Equipment.Size = New System.Drawing.Size(233, 261)
        Me.gbx_Equipment.TabIndex = 8
        Me.gbx_Equipment.Text = "Schiffsausstattung"
        Me.gbx_Equipment.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Normal
        '
        'btn_NewEquip
        '
        Me.btn_NewEquip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewEquip.ImageIndex = 6
        Me.btn_NewEquip.ImageList = Me.ButtonPics
        Me.btn_NewEquip.Location = New System.Drawing.Point(7, 225)
        Me.btn_NewEquip.Name = "btn_NewEquip"
        Me.btn_NewEquip.Size = New System.Drawing.Size(145, 27)
        Me.btn_NewEquip.TabIndex = 11
        Me.btn_NewEquip.Text = "Hinzufügen"
        Me.btn_NewEquip.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.OfficeButtonList2)
        Me.Panel2.Controls.Add(Me.lst_Equip)
        Me.Panel2.Location = New System.Drawing.Point(7, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(219, 194)
        Me.Panel2.TabIndex = 3
        '
        'OfficeButtonList2
        '
        Me.OfficeButtonList2.Buttons.Add(Me.btn_EquipFirst)
        Me.OfficeButtonList2.Buttons.Add(Me.btn_EquipPrevious)
        Me.OfficeButtonList2.Buttons.Add(Me.btn_EquipNext)
        Me.OfficeButtonList2.Buttons.Add(Me.btn_EquipLast)
        Me.OfficeButtonList2.Controls.Add(Me.btn_EquipFirst)
        Me.OfficeButtonList2.Controls.Add(Me.btn_EquipPrevious)
        Me.OfficeButtonList2.Controls.Add(Me.btn_EquipNext)
        Me.OfficeButtonList2.Controls.Add(Me.btn_EquipLast)
        Me.OfficeButtonList2.Dock = System.Windows.Forms.DockStyle.Right
        Me.OfficeButtonList2.ListLayout = OBLEVIO.OfficeButtonList.eListLayout.Vertical
        Me.OfficeButtonList2.Location = New System.Drawing.Point(186, 0)
        Me.OfficeButtonList2.Name = "OfficeButtonList2"
        Me.OfficeButtonList2.Size = New System.Drawing.Size(33, 194)
        Me.OfficeButtonList2.TabIndex = 2
        '
        'btn_EquipFirst
        '
        Me.btn_EquipFirst.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_EquipFirst.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipFirst.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_EquipFirst.Image = Nothing
        Me.btn_EquipFirst.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipFirst.Location = New System.Drawing.Point(0, 0)
        Me.btn_EquipFirst.Name = "btn_EquipFirst"
        Me.btn_EquipFirst.Pressed = False
        Me.btn_EquipFirst.Size = New System.Drawing.Size(33, 49)
        Me.btn_EquipFirst.TabIndex = 0
        Me.btn_EquipFirst.Text = "LockedOfficeButton5"
        Me.btn_EquipFirst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipFirst.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Erstes
        Me.btn_EquipFirst.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipFirst.UseCustomBorderColor = False
        '
        'btn_EquipPrevious
        '
        Me.btn_EquipPrevious.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_EquipPrevious.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipPrevious.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_EquipPrevious.Image = Nothing
        Me.btn_EquipPrevious.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipPrevious.Location = New System.Drawing.Point(0, 48)
        Me.btn_EquipPrevious.Name = "btn_EquipPrevious"
        Me.btn_EquipPrevious.Pressed = False
        Me.btn_EquipPrevious.Size = New System.Drawing.Size(33, 49)
        Me.btn_EquipPrevious.TabIndex = 1
        Me.btn_EquipPrevious.Text = "LockedOfficeButton6"
        Me.btn_EquipPrevious.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipPrevious.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Vorheriges
        Me.btn_EquipPrevious.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipPrevious.UseCustomBorderColor = False
        '
        'btn_EquipNext
        '
        Me.btn_EquipNext.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_EquipNext.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipNext.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_EquipNext.Image = Nothing
        Me.btn_EquipNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipNext.Location = New System.Drawing.Point(0, 96)
        Me.btn_EquipNext.Name = "btn_EquipNext"
        Me.btn_EquipNext.Pressed = False
        Me.btn_EquipNext.Size = New System.Drawing.Size(33, 49)
        Me.btn_EquipNext.TabIndex = 2
        Me.btn_EquipNext.Text = "LockedOfficeButton7"
        Me.btn_EquipNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipNext.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Nächstes
        Me.btn_EquipNext.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipNext.UseCustomBorderColor = False
        '
        'btn_EquipLast
        '
        Me.btn_EquipLast.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_EquipLast.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_EquipLast.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_EquipLast.Image = Nothing
        Me.btn_EquipLast.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EquipLast.Location = New System.Drawing.Point(0, 144)
        Me.btn_EquipLast.Name = "btn_EquipLast"
        Me.btn_EquipLast.Pressed = False
        Me.btn_EquipLast.Size = New System.Drawing.Size(33, 50)
        Me.btn_EquipLast.TabIndex = 3
        Me.btn_EquipLast.Text = "LockedOfficeButton8"
        Me.btn_EquipLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EquipLast.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Letztes
        Me.btn_EquipLast.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_EquipLast.UseCustomBorderColor = False
        '
        'lst_Equip
        '
        Me.lst_Equip.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Equip.Dock = System.Windows.Forms.DockStyle.Left
        Me.lst_Equip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Equip.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Equip.FormattingEnabled = True
        Me.lst_Equip.IntegralHeight = False
        Me.lst_Equip.ItemHeight = 18
        Me.lst_Equip.Location = New System.Drawing.Point(0, 0)
        Me.lst_Equip.Name = "lst_Equip"
        Me.lst_Equip.Size = New System.Drawing.Size(187, 194)
        Me.lst_Equip.TabIndex = 3
        Me.lst_Equip.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'gbx_Antrieb
        '
        Me.gbx_Antrieb.Alarm = False
        Me.gbx_Antrieb.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Antrieb.Controls.Add(Me.btn_NewAntrieb)
        Me.gbx_Antrieb.Controls.Add(Me.Panel3)
        Me.gbx_Antrieb.FocusBlink = False
        Me.gbx_Antrieb.FocusBlinkCount = 3
        Me.gbx_Antrieb.FocusBlinkIntervall = 400
        Me.gbx_Antrieb.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Antrieb.FocusFillColor = System.Drawing.SystemColors.Window
        Me.gbx_Antrieb.FocusWidth = 0
        Me.gbx_Antrieb.HeaderCurOnlyContext = False
        Me.gbx_Antrieb.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Antrieb.Location = New System.Drawing.Point(277, 48)
        Me.gbx_Antrieb.Name = "gbx_Antrieb"
        Me.gbx_Antrieb.OpenContextMenuOnHeaderClick = True
        Me.gbx_Antrieb.Progress = 0
        Me.gbx_Antrieb.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Focus
        Me.gbx_Antrieb.Size = New System.Drawing.Size(233, 260)
        Me.gbx_Antrieb.TabIndex = 7
        Me.gbx_Antrieb.Text = "Segel hinzufügen"
        Me.gbx_Antrieb.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Normal
        '
        'btn_NewAntrieb
        '
        Me.btn_NewAntrieb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewAntrieb.ImageIndex = 6
        Me.btn_NewAntrieb.ImageList = Me.ButtonPics
        Me.btn_NewAntrieb.Location = New System.Drawing.Point(7, 224)
        Me.btn_NewAntrieb.Name = "btn_NewAntrieb"
        Me.btn_NewAntrieb.Size = New System.Drawing.Size(145, 27)
        Me.btn_NewAntrieb.TabIndex = 11
        Me.btn_NewAntrieb.Text = "Hinzufügen"
        Me.btn_NewAntrieb.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.OfficeButtonList3)
        Me.Panel3.Controls.Add(Me.lst_Antrieb)
        Me.Panel3.Location = New System.Drawing.Point(7, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(219, 194)
        Me.Panel3.TabIndex = 7
        '
        'OfficeButtonList3
        '
        Me.OfficeButtonList3.Buttons.Add(Me.btn_AntriebFirst)
        Me.OfficeButtonList3.Buttons.Add(Me.btn_AntriebPrevious)
        Me.OfficeButtonList3.Buttons.Add(Me.btn_AntriebNext)
        Me.OfficeButtonList3.Buttons.Add(Me.btn_AntriebLast)
        Me.OfficeButtonList3.Controls.Add(Me.btn_AntriebFirst)
        Me.OfficeButtonList3.Controls.Add(Me.btn_AntriebPrevious)
        Me.OfficeButtonList3.Controls.Add(Me.btn_AntriebNext)
        Me.OfficeButtonList3.Controls.Add(Me.btn_AntriebLast)
        Me.OfficeButtonList3.Dock = System.Windows.Forms.DockStyle.Right
        Me.OfficeButtonList3.ListLayout = OBLEVIO.OfficeButtonList.eListLayout.Vertical
        Me.OfficeButtonList3.Location = New System.Drawing.Point(186, 0)
        Me.OfficeButtonList3.Name = "OfficeButtonList3"
        Me.OfficeButtonList3.Size = New System.Drawing.Size(33, 194)
        Me.OfficeButtonList3.TabIndex = 2
        '
        'btn_AntriebFirst
        '
        Me.btn_AntriebFirst.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_AntriebFirst.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebFirst.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_AntriebFirst.Image = Nothing
        Me.btn_AntriebFirst.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebFirst.Location = New System.Drawing.Point(0, 0)
        Me.btn_AntriebFirst.Name = "btn_AntriebFirst"
        Me.btn_AntriebFirst.Pressed = False
        Me.btn_AntriebFirst.Size = New System.Drawing.Size(33, 49)
        Me.btn_AntriebFirst.TabIndex = 0
        Me.btn_AntriebFirst.Text = "LockedOfficeButton9"
        Me.btn_AntriebFirst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebFirst.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Erstes
        Me.btn_AntriebFirst.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebFirst.UseCustomBorderColor = False
        '
        'btn_AntriebPrevious
        '
        Me.btn_AntriebPrevious.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_AntriebPrevious.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebPrevious.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_AntriebPrevious.Image = Nothing
        Me.btn_AntriebPrevious.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebPrevious.Location = New System.Drawing.Point(0, 48)
        Me.btn_AntriebPrevious.Name = "btn_AntriebPrevious"
        Me.btn_AntriebPrevious.Pressed = False
        Me.btn_AntriebPrevious.Size = New System.Drawing.Size(33, 49)
        Me.btn_AntriebPrevious.TabIndex = 1
        Me.btn_AntriebPrevious.Text = "LockedOfficeButton10"
        Me.btn_AntriebPrevious.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebPrevious.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Vorheriges
        Me.btn_AntriebPrevious.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebPrevious.UseCustomBorderColor = False
        '
        'btn_AntriebNext
        '
        Me.btn_AntriebNext.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_AntriebNext.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebNext.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_AntriebNext.Image = Nothing
        Me.btn_AntriebNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebNext.Location = New System.Drawing.Point(0, 96)
        Me.btn_AntriebNext.Name = "btn_AntriebNext"
        Me.btn_AntriebNext.Pressed = False
        Me.btn_AntriebNext.Size = New System.Drawing.Size(33, 49)
        Me.btn_AntriebNext.TabIndex = 2
        Me.btn_AntriebNext.Text = "LockedOfficeButton11"
        Me.btn_AntriebNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebNext.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Nächstes
        Me.btn_AntriebNext.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebNext.UseCustomBorderColor = False
        '
        'btn_AntriebLast
        '
        Me.btn_AntriebLast.ButtonStyle = OBLEVIO.OfficeButton.eStyle.Rectangle
        Me.btn_AntriebLast.CustomBorderColor = System.Drawing.SystemColors.WindowFrame
        Me.btn_AntriebLast.ForeColorDisabled = System.Drawing.SystemColors.GrayText
        Me.btn_AntriebLast.Image = Nothing
        Me.btn_AntriebLast.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AntriebLast.Location = New System.Drawing.Point(0, 144)
        Me.btn_AntriebLast.Name = "btn_AntriebLast"
        Me.btn_AntriebLast.Pressed = False
        Me.btn_AntriebLast.Size = New System.Drawing.Size(33, 50)
        Me.btn_AntriebLast.TabIndex = 3
        Me.btn_AntriebLast.Text = "LockedOfficeButton12"
        Me.btn_AntriebLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AntriebLast.TextTemplate = OBLEVIO.OfficeButton.eTextTemplate.Letztes
        Me.btn_AntriebLast.TransparencyKey = System.Drawing.Color.Empty
        Me.btn_AntriebLast.UseCustomBorderColor = False
        '
        'lst_Antrieb
        '
        Me.lst_Antrieb.BackColor = System.Drawing.SystemColors.Window
        Me.lst_Antrieb.Dock = System.Windows.Forms.DockStyle.Left
        Me.lst_Antrieb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_Antrieb.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_Antrieb.FormattingEnabled = True
        Me.lst_Antrieb.IntegralHeight = False
        Me.lst_Antrieb.ItemHeight = 18
        Me.lst_Antrieb.Location = New System.Drawing.Point(0, 0)
        Me.lst_Antrieb.Name = "lst_Antrieb"
        Me.lst_Antrieb.Size = New System.Drawing.Size(187, 194)
        Me.lst_Antrieb.TabIndex = 3
        Me.TTip.SetToolTip(Me.lst_Antrieb, """R ""- Rollreff" & Chr(13) & Chr(10) & """B"" - Bindereff" & Chr(13) & Chr(10) & """-"" - kein Reff")
        Me.lst_Antrieb.TransparencyKey = System.Drawing.Color.Fuchsia
        '
        'btn_NewParam
        '
        Me.btn_NewParam.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewParam.ImageIndex = 6
        Me.btn_NewParam.ImageList = Me.ButtonPics
        Me.btn_NewParam.Location = New System.Drawing.Point(14, 340)
        Me.btn_NewParam.Name = "btn_NewParam"
        Me.btn_NewParam.Size = New System.Drawing.Size(145, 27)
        Me.btn_NewParam.TabIndex = 10
        Me.btn_NewParam.Text = "Hinzufügen"
        Me.btn_NewParam.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(340, 340)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(145, 27)
        Me.btn_Close.TabIndex = 6
        Me.btn_Close.Text = "OK"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'TTip
        '
        Me.TTip.AutoPopDelay = 32500
        Me.TTip.InitialDelay = 50
        Me.TTip.ReshowDelay = 50
        Me.TTip.ToolTipTitle = "Reffarten"
        '
        'frmParameter2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(529, 377)
        Me.Controls.Add(Me.gbx_Antrieb)
        Me.Controls.Add(Me.btn_NewParam)
        Me.Controls.Add(Me.gbx_Equipment)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lbl_Parameter)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lst_Parameter)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParameter2"
        Me.Text = "Parameter"
        Me.Panel1.ResumeLayout(False)
        Me.OfficeButtonList1.ResumeLayout(False)
        Me.gbx_Equipment.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.OfficeButtonList2.ResumeLayout(False)
        Me.gbx_Antrieb.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.OfficeButtonList3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_Parameter As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Parameter As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents gbx_Antrieb As OBLEVIO.fbGroupBox
    Friend WithEvents OfficeButtonList1 As OBLEVIO.OfficeButtonList
    Friend WithEvents btn_First As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_Previous As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_Next As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_Last As OBLEVIO.LockedOfficeButton
    Friend WithEvents gbx_Equipment As OBLEVIO.fbGroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OfficeButtonList2 As OBLEVIO.OfficeButtonList
    Friend WithEvents btn_EquipFirst As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_EquipPrevious As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_EquipNext As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_EquipLast As OBLEVIO.LockedOfficeButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents OfficeButtonList3 As OBLEVIO.OfficeButtonList
    Friend WithEvents btn_AntriebFirst As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_AntriebPrevious As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_AntriebNext As OBLEVIO.LockedOfficeButton
    Friend WithEvents btn_AntriebLast As OBLEVIO.LockedOfficeButton
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents lst_Antrieb As OBLEVIO.fbListBox
    Friend WithEvents btn_NewEquip As System.Windows.Forms.Button
    Friend WithEvents btn_NewAntrieb As System.Windows.Forms.Button
    Friend WithEvents btn_NewParam As System.Windows.Forms.Button
    Friend WithEvents lst_PV As OBLEVIO.fbListBox
    Friend WithEvents lst_Equip As OBLEVIO.fbListBox
    Friend WithEvents TTip As System.Windows.Forms.ToolTip
End Class
