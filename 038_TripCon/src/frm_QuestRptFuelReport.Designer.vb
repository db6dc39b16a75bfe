Imports OBLEVIO.DBConnector

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuestRptFuelReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptFuelReport))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.FbGroupBox1 = New OBLEVIO.fbGroupBox()
        Me.dtp_Startdate = New System.Windows.Forms.DateTimePicker()
        Me.FbGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "report.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "Tabelle.bmp")
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(139, 77)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(98, 25)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_CreateBericht
        '
        Me.btn_CreateBericht.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CreateBericht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateBericht.ImageIndex = 1
        Me.btn_CreateBericht.ImageList = Me.ButtonPics
        Me.btn_CreateBericht.Location = New System.Drawing.Point(10, 77)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(123, 25)
        Me.btn_CreateBericht.TabIndex = 1
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'FbGroupBox1
        '
        Me.FbGroupBox1.Alarm = False
        Me.FbGroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FbGroupBox1.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox1.BorderColor = System.Drawing.SystemColors.Highlight
        Me.FbGroupBox1.Controls.Add(Me.dtp_Startdate)
        Me.FbGroupBox1.FocusBlink = False
        Me.FbGroupBox1.FocusBlinkCount = 3
        Me.FbGroupBox1.FocusBlinkIntervall = 400
        Me.FbGroupBox1.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.FbGroupBox1.FocusFillColor = System.Drawing.Color.Transparent
        Me.FbGroupBox1.FocusWidth = 0
        Me.FbGroupBox1.HeaderCurOnlyContext = False
        Me.FbGroupBox1.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox1.Location = New System.Drawing.Point(10, 12)
        Me.FbGroupBox1.Name = "FbGroupBox1"
        Me.FbGroupBox1.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox1.Padding = New System.Windows.Forms.Padding(3, 21, 3, 3)
        Me.FbGroupBox1.Progress = 0
        Me.FbGroupBox1.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.SolidColorAlert
        Me.FbGroupBox1.Size = New System.Drawing.Size(227, 52)
        Me.FbGroupBox1.TabIndex = 0
        Me.FbGroupBox1.Text = "Startdatum"
        Me.FbGroupBox1.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.SolidColor
        '
        'dtp_Startdate
        '
        Me.dtp_Startdate.Location = New System.Drawing.Point(6, 24)
        Me.dtp_Startdate.Name = "dtp_Startdate"
        Me.dtp_Startdate.Size = New System.Drawing.Size(215, 20)
        Me.dtp_Startdate.TabIndex = 0
        '
        'frm_QuestRptFuelReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(249, 112)
        Me.Controls.Add(Me.FbGroupBox1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptFuelReport"
        Me.Text = "Tankübersicht"
        Me.FbGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_CreateBericht As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents FbGroupBox1 As OBLEVIO.fbGroupBox
    Friend WithEvents dtp_Startdate As DateTimePicker
End Class
