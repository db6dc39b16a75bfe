<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuestRptFahrtenbuch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptFahrtenbuch))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chk_ViewWetter = New System.Windows.Forms.CheckBox()
        Me.gbx_Inhaber = New OBLEVIO.fbGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.edt_Inhaber = New System.Windows.Forms.TextBox()
        Me.edt_Verein = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FbGroupBox1 = New OBLEVIO.fbGroupBox()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbx_Inhaber.SuspendLayout()
        Me.FbGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "report.bmp")
        '
        'btn_CreateBericht
        '
        Me.btn_CreateBericht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateBericht.ImageIndex = 1
        Me.btn_CreateBericht.ImageList = Me.ButtonPics
        Me.btn_CreateBericht.Location = New System.Drawing.Point(13, 244)
        Me.btn_CreateBericht.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(161, 31)
        Me.btn_CreateBericht.TabIndex = 4
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(183, 244)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(131, 31)
        Me.btn_Close.TabIndex = 5
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'err
        '
        Me.err.ContainerControl = Me
        '
        'chk_ViewWetter
        '
        Me.chk_ViewWetter.AutoSize = True
        Me.chk_ViewWetter.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewWetter.Location = New System.Drawing.Point(8, 14)
        Me.chk_ViewWetter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_ViewWetter.Name = "chk_ViewWetter"
        Me.chk_ViewWetter.Size = New System.Drawing.Size(185, 21)
        Me.chk_ViewWetter.TabIndex = 6
        Me.chk_ViewWetter.Text = "Wetterberichte anzeigen"
        Me.chk_ViewWetter.UseVisualStyleBackColor = False
        '
        'gbx_Inhaber
        '
        Me.gbx_Inhaber.Alarm = False
        Me.gbx_Inhaber.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Inhaber.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Inhaber.Controls.Add(Me.Label1)
        Me.gbx_Inhaber.Controls.Add(Me.edt_Inhaber)
        Me.gbx_Inhaber.Controls.Add(Me.edt_Verein)
        Me.gbx_Inhaber.Controls.Add(Me.Label2)
        Me.gbx_Inhaber.FocusBlink = False
        Me.gbx_Inhaber.FocusBlinkCount = 3
        Me.gbx_Inhaber.FocusBlinkIntervall = 400
        Me.gbx_Inhaber.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Inhaber.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Inhaber.FocusWidth = 0
        Me.gbx_Inhaber.HeaderCurOnlyContext = False
        Me.gbx_Inhaber.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Inhaber.Location = New System.Drawing.Point(16, 15)
        Me.gbx_Inhaber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_Inhaber.Name = "gbx_Inhaber"
        Me.gbx_Inhaber.OpenContextMenuOnHeaderClick = True
        Me.gbx_Inhaber.Padding = New System.Windows.Forms.Padding(4, 26, 4, 4)
        Me.gbx_Inhaber.Progress = 0
        Me.gbx_Inhaber.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Normal
        Me.gbx_Inhaber.Size = New System.Drawing.Size(297, 160)
        Me.gbx_Inhaber.TabIndex = 7
        Me.gbx_Inhaber.Text = "Inhaber"
        Me.gbx_Inhaber.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Selected
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'edt_Inhaber
        '
        Me.edt_Inhaber.Location = New System.Drawing.Point(12, 54)
        Me.edt_Inhaber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.edt_Inhaber.Name = "edt_Inhaber"
        Me.edt_Inhaber.Size = New System.Drawing.Size(273, 22)
        Me.edt_Inhaber.TabIndex = 1
        '
        'edt_Verein
        '
        Me.edt_Verein.Location = New System.Drawing.Point(12, 114)
        Me.edt_Verein.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.edt_Verein.Name = "edt_Verein"
        Me.edt_Verein.Size = New System.Drawing.Size(273, 22)
        Me.edt_Verein.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Verein"
        '
        'FbGroupBox1
        '
        Me.FbGroupBox1.Alarm = False
        Me.FbGroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FbGroupBox1.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox1.Controls.Add(Me.chk_ViewWetter)
        Me.FbGroupBox1.FocusBlink = False
        Me.FbGroupBox1.FocusBlinkCount = 3
        Me.FbGroupBox1.FocusBlinkIntervall = 400
        Me.FbGroupBox1.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.FbGroupBox1.FocusFillColor = System.Drawing.Color.Transparent
        Me.FbGroupBox1.FocusWidth = 0
        Me.FbGroupBox1.HeaderCurOnlyContext = False
        Me.FbGroupBox1.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.FbGroupBox1.Location = New System.Drawing.Point(16, 182)
        Me.FbGroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FbGroupBox1.Name = "FbGroupBox1"
        Me.FbGroupBox1.OpenContextMenuOnHeaderClick = True
        Me.FbGroupBox1.Padding = New System.Windows.Forms.Padding(4, 26, 4, 4)
        Me.FbGroupBox1.Progress = 0
        Me.FbGroupBox1.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Normal
        Me.FbGroupBox1.Size = New System.Drawing.Size(297, 47)
        Me.FbGroupBox1.TabIndex = 7
        Me.FbGroupBox1.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Selected
        '
        'frm_QuestRptFahrtenbuch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(329, 286)
        Me.Controls.Add(Me.FbGroupBox1)
        Me.Controls.Add(Me.gbx_Inhaber)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptFahrtenbuch"
        Me.Text = "Fahrtenbuch"
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbx_Inhaber.ResumeLayout(False)
        Me.gbx_Inhaber.PerformLayout()
        Me.FbGroupBox1.ResumeLayout(False)
        Me.FbGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_CreateBericht As Button
    Friend WithEvents ButtonPics As ImageList
    Friend WithEvents err As ErrorProvider
    Friend WithEvents chk_ViewWetter As CheckBox
    Friend WithEvents FbGroupBox1 As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_Inhaber As OBLEVIO.fbGroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents edt_Inhaber As TextBox
    Friend WithEvents edt_Verein As TextBox
    Friend WithEvents Label2 As Label
End Class
