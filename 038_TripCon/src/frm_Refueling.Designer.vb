<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Refueling
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Refueling))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"03.10.2012", "09:17", "5,8 ltr", "x", "5,1 ltr/h", "335,2"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"02.10.2012", "09:11", "17,1 ltr", "", "", "333,2"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"01.10.2012", "09:00", "25,2 ltr", "x", "", "330,7"}, -1)
        Me.chk_FullUp = New System.Windows.Forms.CheckBox()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.gbx_Refueling = New OBLEVIO.fbGroupBox()
        Me.dtp_Time = New System.Windows.Forms.DateTimePicker()
        Me.dtp_Date = New System.Windows.Forms.DateTimePicker()
        Me.il_HoursOfMotoring = New OBLEVIO.InputLabel()
        Me.il_Quantity = New OBLEVIO.InputLabel()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.lbl_HoursOfMotoring = New System.Windows.Forms.Label()
        Me.lbl_Quantity = New System.Windows.Forms.Label()
        Me.gbx_RefuelOverview = New OBLEVIO.fbGroupBox()
        Me.lv_RefuelOverview = New System.Windows.Forms.ListView()
        Me.col_Date = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Time = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Quantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_FullUp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Average = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_HoursOfMotoring = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_Delete = New System.Windows.Forms.Button()
        Me.btn_CreateReport = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gbx_Refueling.SuspendLayout()
        Me.gbx_RefuelOverview.SuspendLayout()
        Me.SuspendLayout()
        '
        'chk_FullUp
        '
        Me.chk_FullUp.AutoSize = True
        Me.chk_FullUp.Location = New System.Drawing.Point(125, 138)
        Me.chk_FullUp.Name = "chk_FullUp"
        Me.chk_FullUp.Size = New System.Drawing.Size(78, 17)
        Me.chk_FullUp.TabIndex = 6
        Me.chk_FullUp.Text = "vollgetankt"
        Me.chk_FullUp.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "delete")
        Me.ButtonPics.Images.SetKeyName(1, "report")
        Me.ButtonPics.Images.SetKeyName(2, "save")
        Me.ButtonPics.Images.SetKeyName(3, "accept")
        '
        'gbx_Refueling
        '
        Me.gbx_Refueling.Alarm = False
        Me.gbx_Refueling.BackColor = System.Drawing.SystemColors.Control
        Me.gbx_Refueling.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Refueling.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Refueling.Controls.Add(Me.dtp_Time)
        Me.gbx_Refueling.Controls.Add(Me.dtp_Date)
        Me.gbx_Refueling.Controls.Add(Me.il_HoursOfMotoring)
        Me.gbx_Refueling.Controls.Add(Me.il_Quantity)
        Me.gbx_Refueling.Controls.Add(Me.chk_FullUp)
        Me.gbx_Refueling.Controls.Add(Me.btn_Save)
        Me.gbx_Refueling.Controls.Add(Me.lbl_HoursOfMotoring)
        Me.gbx_Refueling.Controls.Add(Me.lbl_Quantity)
        Me.gbx_Refueling.FocusBlink = False
        Me.gbx_Refueling.FocusBlinkCount = 3
        Me.gbx_Refueling.FocusBlinkIntervall = 400
        Me.gbx_Refueling.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Refueling.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_Refueling.FocusWidth = 0
        Me.gbx_Refueling.HeaderCurOnlyContext = False
        Me.gbx_Refueling.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Refueling.Location = New System.Drawing.Point(12, 169)
        Me.gbx_Refueling.Name = "gbx_Refueling"
        Me.gbx_Refueling.OpenContextMenuOnHeaderClick = True
        Me.gbx_Refueling.Progress = 0
        Me.gbx_Refueling.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.ecsMaxColor
        Me.gbx_Refueling.Size = New System.Drawing.Size(209, 197)
        Me.gbx_Refueling.TabIndex = 2
        Me.gbx_Refueling.Text = "Tankinformationen"
        Me.gbx_Refueling.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.ecsZero_MaxColor
        '
        'dtp_Time
        '
        Me.dtp_Time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_Time.Location = New System.Drawing.Point(115, 22)
        Me.dtp_Time.Name = "dtp_Time"
        Me.dtp_Time.Size = New System.Drawing.Size(88, 20)
        Me.dtp_Time.TabIndex = 1
        '
        'dtp_Date
        '
        Me.dtp_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_Date.Location = New System.Drawing.Point(6, 22)
        Me.dtp_Date.Name = "dtp_Date"
        Me.dtp_Date.Size = New System.Drawing.Size(103, 20)
        Me.dtp_Date.TabIndex = 0
        '
        'il_HoursOfMotoring
        '
        Me.il_HoursOfMotoring.BackColor = System.Drawing.SystemColors.Window
        Me.il_HoursOfMotoring.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.il_HoursOfMotoring.CanEdit = True
        Me.il_HoursOfMotoring.Cursor = System.Windows.Forms.Cursors.Hand
        Me.il_HoursOfMotoring.DecimalCount = CType(1, Byte)
        Me.il_HoursOfMotoring.ExtraLargeChange = New Decimal(New Integer() {50, 0, 0, 0})
        Me.il_HoursOfMotoring.FokusColor = System.Drawing.Color.Red
        Me.il_HoursOfMotoring.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.il_HoursOfMotoring.LargeChange = New Decimal(New Integer() {10, 0, 0, 0})
        Me.il_HoursOfMotoring.Location = New System.Drawing.Point(9, 107)
        Me.il_HoursOfMotoring.MaxValue = 99999999.0R
        Me.il_HoursOfMotoring.MinValue = 0R
        Me.il_HoursOfMotoring.Name = "il_HoursOfMotoring"
        Me.il_HoursOfMotoring.NoValue = "---"
        Me.il_HoursOfMotoring.Size = New System.Drawing.Size(194, 18)
        Me.il_HoursOfMotoring.SmallChange = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.il_HoursOfMotoring.TabIndex = 5
        Me.il_HoursOfMotoring.TabStop = True
        Me.il_HoursOfMotoring.TempValueArt = OBLEVIO.InputLabel.TTempValueArt.tva_Litre
        Me.il_HoursOfMotoring.Text = "337,8 h"
        Me.il_HoursOfMotoring.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.il_HoursOfMotoring.Unit = "h"
        Me.il_HoursOfMotoring.Value = New Double?(337.8R)
        '
        'il_Quantity
        '
        Me.il_Quantity.BackColor = System.Drawing.Color.White
        Me.il_Quantity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.il_Quantity.CanEdit = True
        Me.il_Quantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.il_Quantity.DecimalCount = CType(1, Byte)
        Me.il_Quantity.ExtraLargeChange = New Decimal(New Integer() {50, 0, 0, 0})
        Me.il_Quantity.FokusColor = System.Drawing.Color.Red
        Me.il_Quantity.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.il_Quantity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.il_Quantity.LargeChange = New Decimal(New Integer() {10, 0, 0, 0})
        Me.il_Quantity.Location = New System.Drawing.Point(9, 67)
        Me.il_Quantity.MaxValue = 9999.0R
        Me.il_Quantity.MinValue = 0R
        Me.il_Quantity.Name = "il_Quantity"
        Me.il_Quantity.NoValue = "---"
        Me.il_Quantity.Size = New System.Drawing.Size(194, 18)
        Me.il_Quantity.SmallChange = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.il_Quantity.TabIndex = 3
        Me.il_Quantity.TabStop = True
        Me.il_Quantity.TempValueArt = OBLEVIO.InputLabel.TTempValueArt.tva_Litre
        Me.il_Quantity.Text = "0,0 ltr"
        Me.il_Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.il_Quantity.Unit = "ltr"
        Me.il_Quantity.Value = New Double?(0.0R)
        '
        'btn_Save
        '
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageKey = "save"
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(6, 167)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(197, 25)
        Me.btn_Save.TabIndex = 7
        Me.btn_Save.Text = "Speichern"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'lbl_HoursOfMotoring
        '
        Me.lbl_HoursOfMotoring.AutoSize = True
        Me.lbl_HoursOfMotoring.Location = New System.Drawing.Point(6, 94)
        Me.lbl_HoursOfMotoring.Name = "lbl_HoursOfMotoring"
        Me.lbl_HoursOfMotoring.Size = New System.Drawing.Size(72, 13)
        Me.lbl_HoursOfMotoring.TabIndex = 4
        Me.lbl_HoursOfMotoring.Text = "Motorstunden"
        '
        'lbl_Quantity
        '
        Me.lbl_Quantity.AutoSize = True
        Me.lbl_Quantity.Location = New System.Drawing.Point(6, 54)
        Me.lbl_Quantity.Name = "lbl_Quantity"
        Me.lbl_Quantity.Size = New System.Drawing.Size(163, 13)
        Me.lbl_Quantity.TabIndex = 2
        Me.lbl_Quantity.Text = "Menge des getankten Treibstoffs"
        '
        'gbx_RefuelOverview
        '
        Me.gbx_RefuelOverview.Alarm = False
        Me.gbx_RefuelOverview.BackColor = System.Drawing.SystemColors.Control
        Me.gbx_RefuelOverview.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_RefuelOverview.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_RefuelOverview.Controls.Add(Me.lv_RefuelOverview)
        Me.gbx_RefuelOverview.FocusBlink = False
        Me.gbx_RefuelOverview.FocusBlinkCount = 3
        Me.gbx_RefuelOverview.FocusBlinkIntervall = 400
        Me.gbx_RefuelOverview.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_RefuelOverview.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_RefuelOverview.FocusWidth = 0
        Me.gbx_RefuelOverview.HeaderCurOnlyContext = False
        Me.gbx_RefuelOverview.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_RefuelOverview.Location = New System.Drawing.Point(12, 12)
        Me.gbx_RefuelOverview.Name = "gbx_RefuelOverview"
        Me.gbx_RefuelOverview.OpenContextMenuOnHeaderClick = True
        Me.gbx_RefuelOverview.Progress = 0
        Me.gbx_RefuelOverview.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.ecsMaxColor
        Me.gbx_RefuelOverview.Size = New System.Drawing.Size(587, 151)
        Me.gbx_RefuelOverview.TabIndex = 0
        Me.gbx_RefuelOverview.Text = "Menge des getankten Treibstoffs"
        Me.gbx_RefuelOverview.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.ecsZero_MaxColor
        '
        'lv_RefuelOverview
        '
        Me.lv_RefuelOverview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lv_RefuelOverview.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Date, Me.col_Time, Me.col_Quantity, Me.col_FullUp, Me.col_Average, Me.col_HoursOfMotoring})
        Me.lv_RefuelOverview.FullRowSelect = True
        Me.lv_RefuelOverview.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_RefuelOverview.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.lv_RefuelOverview.Location = New System.Drawing.Point(6, 22)
        Me.lv_RefuelOverview.Name = "lv_RefuelOverview"
        Me.lv_RefuelOverview.Size = New System.Drawing.Size(575, 123)
        Me.lv_RefuelOverview.TabIndex = 0
        Me.lv_RefuelOverview.UseCompatibleStateImageBehavior = False
        Me.lv_RefuelOverview.View = System.Windows.Forms.View.Details
        '
        'col_Date
        '
        Me.col_Date.Text = "Datum"
        Me.col_Date.Width = 73
        '
        'col_Time
        '
        Me.col_Time.Text = "Zeit"
        Me.col_Time.Width = 66
        '
        'col_Quantity
        '
        Me.col_Quantity.Text = "Menge"
        Me.col_Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.col_Quantity.Width = 67
        '
        'col_FullUp
        '
        Me.col_FullUp.Text = "Vollgetankt"
        Me.col_FullUp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_FullUp.Width = 71
        '
        'col_Average
        '
        Me.col_Average.Text = "Durchschnittsverbrauch"
        Me.col_Average.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.col_Average.Width = 130
        '
        'col_HoursOfMotoring
        '
        Me.col_HoursOfMotoring.Text = "Motorstunden"
        Me.col_HoursOfMotoring.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.col_HoursOfMotoring.Width = 99
        '
        'btn_Delete
        '
        Me.btn_Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Delete.ImageKey = "delete"
        Me.btn_Delete.ImageList = Me.ButtonPics
        Me.btn_Delete.Location = New System.Drawing.Point(406, 200)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(193, 25)
        Me.btn_Delete.TabIndex = 4
        Me.btn_Delete.Text = "Löschen"
        Me.btn_Delete.UseVisualStyleBackColor = True
        '
        'btn_CreateReport
        '
        Me.btn_CreateReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateReport.ImageKey = "report"
        Me.btn_CreateReport.ImageList = Me.ButtonPics
        Me.btn_CreateReport.Location = New System.Drawing.Point(406, 169)
        Me.btn_CreateReport.Name = "btn_CreateReport"
        Me.btn_CreateReport.Size = New System.Drawing.Size(193, 25)
        Me.btn_CreateReport.TabIndex = 1
        Me.btn_CreateReport.Text = "Druckreport erstellen"
        Me.btn_CreateReport.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "accept"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(406, 336)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(193, 25)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "o.k."
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_Refueling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 371)
        Me.Controls.Add(Me.btn_Delete)
        Me.Controls.Add(Me.btn_CreateReport)
        Me.Controls.Add(Me.gbx_RefuelOverview)
        Me.Controls.Add(Me.gbx_Refueling)
        Me.Controls.Add(Me.btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Refueling"
        Me.Text = "Tankverwaltung"
        Me.gbx_Refueling.ResumeLayout(False)
        Me.gbx_Refueling.PerformLayout()
        Me.gbx_RefuelOverview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents il_Quantity As OBLEVIO.InputLabel
    Friend WithEvents chk_FullUp As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents gbx_Refueling As OBLEVIO.fbGroupBox
    Friend WithEvents btn_CreateReport As System.Windows.Forms.Button
    Friend WithEvents gbx_RefuelOverview As OBLEVIO.fbGroupBox
    Friend WithEvents dtp_Time As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents il_HoursOfMotoring As OBLEVIO.InputLabel
    Friend WithEvents lbl_HoursOfMotoring As System.Windows.Forms.Label
    Friend WithEvents lbl_Quantity As System.Windows.Forms.Label
    Friend WithEvents lv_RefuelOverview As System.Windows.Forms.ListView
    Friend WithEvents col_Date As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Quantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_FullUp As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Average As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_HoursOfMotoring As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
