<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuestRptToernuebersicht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptToernuebersicht))
        Me.edt_Toern = New System.Windows.Forms.TextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.gbx_Inhaber = New OBLEVIO.fbGroupBox()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chk_showTitelbild = New System.Windows.Forms.CheckBox()
        Me.chk_showEtappenbilder = New System.Windows.Forms.CheckBox()
        Me.lbl_image = New System.Windows.Forms.Label()
        Me.gbx_Inhaber.SuspendLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edt_Toern
        '
        Me.edt_Toern.Location = New System.Drawing.Point(9, 20)
        Me.edt_Toern.Name = "edt_Toern"
        Me.edt_Toern.Size = New System.Drawing.Size(206, 20)
        Me.edt_Toern.TabIndex = 0
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(137, 133)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(98, 25)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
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
        Me.btn_CreateBericht.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CreateBericht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateBericht.ImageIndex = 1
        Me.btn_CreateBericht.ImageList = Me.ButtonPics
        Me.btn_CreateBericht.Location = New System.Drawing.Point(12, 133)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(119, 25)
        Me.btn_CreateBericht.TabIndex = 2
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'gbx_Inhaber
        '
        Me.gbx_Inhaber.Alarm = False
        Me.gbx_Inhaber.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Inhaber.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Inhaber.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Inhaber.Controls.Add(Me.edt_Toern)
        Me.gbx_Inhaber.FocusBlink = False
        Me.gbx_Inhaber.FocusBlinkCount = 3
        Me.gbx_Inhaber.FocusBlinkIntervall = 400
        Me.gbx_Inhaber.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Inhaber.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Inhaber.FocusWidth = 0
        Me.gbx_Inhaber.HeaderCurOnlyContext = False
        Me.gbx_Inhaber.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Inhaber.Location = New System.Drawing.Point(12, 12)
        Me.gbx_Inhaber.Name = "gbx_Inhaber"
        Me.gbx_Inhaber.OpenContextMenuOnHeaderClick = True
        Me.gbx_Inhaber.Padding = New System.Windows.Forms.Padding(3, 21, 3, 3)
        Me.gbx_Inhaber.Progress = 0
        Me.gbx_Inhaber.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Gradient
        Me.gbx_Inhaber.Size = New System.Drawing.Size(223, 49)
        Me.gbx_Inhaber.TabIndex = 0
        Me.gbx_Inhaber.Text = "Törnbezeichnung"
        Me.gbx_Inhaber.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Normal
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'chk_showTitelbild
        '
        Me.chk_showTitelbild.AutoSize = True
        Me.chk_showTitelbild.Location = New System.Drawing.Point(13, 79)
        Me.chk_showTitelbild.Name = "chk_showTitelbild"
        Me.chk_showTitelbild.Size = New System.Drawing.Size(119, 17)
        Me.chk_showTitelbild.TabIndex = 4
        Me.chk_showTitelbild.Text = "Törnbild hinzufügen"
        Me.chk_showTitelbild.UseVisualStyleBackColor = True
        '
        'chk_showEtappenbilder
        '
        Me.chk_showEtappenbilder.AutoSize = True
        Me.chk_showEtappenbilder.Location = New System.Drawing.Point(13, 103)
        Me.chk_showEtappenbilder.Name = "chk_showEtappenbilder"
        Me.chk_showEtappenbilder.Size = New System.Drawing.Size(137, 17)
        Me.chk_showEtappenbilder.TabIndex = 5
        Me.chk_showEtappenbilder.Text = "Etappenbilder anzeigen"
        Me.chk_showEtappenbilder.UseVisualStyleBackColor = True
        '
        'lbl_image
        '
        Me.lbl_image.AutoSize = True
        Me.lbl_image.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_image.Location = New System.Drawing.Point(138, 80)
        Me.lbl_image.Name = "lbl_image"
        Me.lbl_image.Size = New System.Drawing.Size(104, 13)
        Me.lbl_image.TabIndex = 6
        Me.lbl_image.Text = "kein Bild ausgewählt"
        '
        'frm_QuestRptToernuebersicht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(249, 167)
        Me.Controls.Add(Me.lbl_image)
        Me.Controls.Add(Me.chk_showEtappenbilder)
        Me.Controls.Add(Me.chk_showTitelbild)
        Me.Controls.Add(Me.gbx_Inhaber)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptToernuebersicht"
        Me.Text = "Törnübersicht"
        Me.gbx_Inhaber.ResumeLayout(False)
        Me.gbx_Inhaber.PerformLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents edt_Toern As System.Windows.Forms.TextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_CreateBericht As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents gbx_Inhaber As OBLEVIO.fbGroupBox
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents lbl_image As Label
    Friend WithEvents chk_showEtappenbilder As CheckBox
    Friend WithEvents chk_showTitelbild As CheckBox
End Class
