<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ViewWetter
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

    'Hinweis: Die nachfolgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ViewWetter))
        Me.pnl_WEWeather = New System.Windows.Forms.Panel()
        Me.lbl_Berichte = New System.Windows.Forms.Label()
        Me.lst_WEWeather = New OBLEVIO.fbListBox()
        Me.pnl_WEWeatherInfo = New System.Windows.Forms.Panel()
        Me.btn_WEDelete = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.edt_WEComment = New System.Windows.Forms.TextBox()
        Me.dtp_WETime = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtp_WEDate = New System.Windows.Forms.DateTimePicker()
        Me.pnl_Preview = New System.Windows.Forms.Panel()
        Me.edt_WEPreview = New System.Windows.Forms.RichTextBox()
        Me.pic_WEPreview = New System.Windows.Forms.PictureBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_WEWeather.SuspendLayout()
        Me.pnl_WEWeatherInfo.SuspendLayout()
        Me.pnl_Preview.SuspendLayout()
        CType(Me.pic_WEPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_WEWeather
        '
        Me.pnl_WEWeather.BackColor = System.Drawing.Color.Transparent
        Me.pnl_WEWeather.Controls.Add(Me.lbl_Berichte)
        Me.pnl_WEWeather.Controls.Add(Me.lst_WEWeather)
        Me.pnl_WEWeather.Location = New System.Drawing.Point(12, 12)
        Me.pnl_WEWeather.Name = "pnl_WEWeather"
        Me.pnl_WEWeather.Size = New System.Drawing.Size(245, 282)
        Me.pnl_WEWeather.TabIndex = 26
        '
        'lbl_Berichte
        '
        Me.lbl_Berichte.AutoSize = True
        Me.lbl_Berichte.Location = New System.Drawing.Point(-3, 0)
        Me.lbl_Berichte.Name = "lbl_Berichte"
        Me.lbl_Berichte.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Berichte.TabIndex = 3
        '
        'lst_WEWeather
        '
        Me.lst_WEWeather.BackColor = System.Drawing.SystemColors.Window
        Me.lst_WEWeather.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_WEWeather.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_WEWeather.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_WEWeather.FormattingEnabled = True
        Me.lst_WEWeather.IntegralHeight = False
        Me.lst_WEWeather.ItemHeight = 18
        Me.lst_WEWeather.Location = New System.Drawing.Point(0, 0)
        Me.lst_WEWeather.Name = "lst_WEWeather"
        Me.lst_WEWeather.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_WEWeather.Size = New System.Drawing.Size(245, 282)
        Me.lst_WEWeather.TabIndex = 2
        Me.lst_WEWeather.TransparencyKey = System.Drawing.Color.Empty
        '
        'pnl_WEWeatherInfo
        '
        Me.pnl_WEWeatherInfo.BackColor = System.Drawing.Color.Transparent
        Me.pnl_WEWeatherInfo.Controls.Add(Me.btn_WEDelete)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.Label15)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.edt_WEComment)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.dtp_WETime)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.Label11)
        Me.pnl_WEWeatherInfo.Controls.Add(Me.dtp_WEDate)
        Me.pnl_WEWeatherInfo.Location = New System.Drawing.Point(12, 300)
        Me.pnl_WEWeatherInfo.Name = "pnl_WEWeatherInfo"
        Me.pnl_WEWeatherInfo.Size = New System.Drawing.Size(245, 219)
        Me.pnl_WEWeatherInfo.TabIndex = 25
        '
        'btn_WEDelete
        '
        Me.btn_WEDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_WEDelete.ImageIndex = 0
        Me.btn_WEDelete.ImageList = Me.ButtonPics
        Me.btn_WEDelete.Location = New System.Drawing.Point(131, 187)
        Me.btn_WEDelete.Name = "btn_WEDelete"
        Me.btn_WEDelete.Size = New System.Drawing.Size(114, 25)
        Me.btn_WEDelete.TabIndex = 13
        Me.btn_WEDelete.Text = "Löschen"
        Me.btn_WEDelete.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Magenta
        Me.ButtonPics.Images.SetKeyName(0, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "Textfile.bmp")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(-3, 57)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Kommentar"
        '
        'edt_WEComment
        '
        Me.edt_WEComment.Enabled = False
        Me.edt_WEComment.Location = New System.Drawing.Point(0, 74)
        Me.edt_WEComment.Multiline = True
        Me.edt_WEComment.Name = "edt_WEComment"
        Me.edt_WEComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.edt_WEComment.Size = New System.Drawing.Size(245, 107)
        Me.edt_WEComment.TabIndex = 9
        '
        'dtp_WETime
        '
        Me.dtp_WETime.Enabled = False
        Me.dtp_WETime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_WETime.Location = New System.Drawing.Point(112, 27)
        Me.dtp_WETime.Name = "dtp_WETime"
        Me.dtp_WETime.ShowUpDown = True
        Me.dtp_WETime.Size = New System.Drawing.Size(100, 20)
        Me.dtp_WETime.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(-3, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Erfassungszeit"
        '
        'dtp_WEDate
        '
        Me.dtp_WEDate.Enabled = False
        Me.dtp_WEDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_WEDate.Location = New System.Drawing.Point(0, 27)
        Me.dtp_WEDate.Name = "dtp_WEDate"
        Me.dtp_WEDate.Size = New System.Drawing.Size(102, 20)
        Me.dtp_WEDate.TabIndex = 6
        '
        'pnl_Preview
        '
        Me.pnl_Preview.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Preview.Controls.Add(Me.edt_WEPreview)
        Me.pnl_Preview.Controls.Add(Me.pic_WEPreview)
        Me.pnl_Preview.Location = New System.Drawing.Point(263, 12)
        Me.pnl_Preview.Name = "pnl_Preview"
        Me.pnl_Preview.Size = New System.Drawing.Size(460, 538)
        Me.pnl_Preview.TabIndex = 24
        '
        'edt_WEPreview
        '
        Me.edt_WEPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.edt_WEPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edt_WEPreview.Location = New System.Drawing.Point(0, 0)
        Me.edt_WEPreview.Name = "edt_WEPreview"
        Me.edt_WEPreview.ReadOnly = True
        Me.edt_WEPreview.Size = New System.Drawing.Size(460, 538)
        Me.edt_WEPreview.TabIndex = 1
        Me.edt_WEPreview.Text = ""
        Me.edt_WEPreview.WordWrap = False
        '
        'pic_WEPreview
        '
        Me.pic_WEPreview.BackColor = System.Drawing.Color.Transparent
        Me.pic_WEPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_WEPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_WEPreview.Location = New System.Drawing.Point(0, 0)
        Me.pic_WEPreview.Name = "pic_WEPreview"
        Me.pic_WEPreview.Size = New System.Drawing.Size(460, 538)
        Me.pic_WEPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_WEPreview.TabIndex = 0
        Me.pic_WEPreview.TabStop = False
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(12, 525)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(245, 25)
        Me.btn_Close.TabIndex = 13
        Me.btn_Close.Text = "OK"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_ViewWetter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(731, 562)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.pnl_WEWeather)
        Me.Controls.Add(Me.pnl_WEWeatherInfo)
        Me.Controls.Add(Me.pnl_Preview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.Name = "frm_ViewWetter"
        Me.Text = "Wetter"
        Me.pnl_WEWeather.ResumeLayout(False)
        Me.pnl_WEWeather.PerformLayout()
        Me.pnl_WEWeatherInfo.ResumeLayout(False)
        Me.pnl_WEWeatherInfo.PerformLayout()
        Me.pnl_Preview.ResumeLayout(False)
        CType(Me.pic_WEPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_WEWeather As System.Windows.Forms.Panel
    Friend WithEvents lbl_Berichte As System.Windows.Forms.Label
    Friend WithEvents lst_WEWeather As OBLEVIO.fbListBox
    Friend WithEvents pnl_WEWeatherInfo As System.Windows.Forms.Panel
    Friend WithEvents btn_WEDelete As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents edt_WEComment As System.Windows.Forms.TextBox
    Friend WithEvents dtp_WETime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtp_WEDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnl_Preview As System.Windows.Forms.Panel
    Friend WithEvents edt_WEPreview As System.Windows.Forms.RichTextBox
    Friend WithEvents pic_WEPreview As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
