<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuestRptToernbericht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptToernbericht))
        Me.edt_Toern = New System.Windows.Forms.TextBox()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.gbx_Auswahl = New OBLEVIO.fbGroupBox()
        Me.chk_Revision = New System.Windows.Forms.CheckBox()
        Me.chk_ViewWetter = New System.Windows.Forms.CheckBox()
        Me.chk_ViewAutolog = New System.Windows.Forms.CheckBox()
        Me.gbx_Inhaber = New OBLEVIO.fbGroupBox()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gbx_Auswahl.SuspendLayout()
        Me.gbx_Inhaber.SuspendLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edt_Toern
        '
        Me.edt_Toern.Location = New System.Drawing.Point(9, 20)
        Me.edt_Toern.Name = "edt_Toern"
        Me.edt_Toern.Size = New System.Drawing.Size(212, 20)
        Me.edt_Toern.TabIndex = 0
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
        Me.btn_CreateBericht.Location = New System.Drawing.Point(12, 186)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(123, 25)
        Me.btn_CreateBericht.TabIndex = 2
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'gbx_Auswahl
        '
        Me.gbx_Auswahl.Alarm = False
        Me.gbx_Auswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbx_Auswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Auswahl.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Auswahl.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Auswahl.Controls.Add(Me.chk_Revision)
        Me.gbx_Auswahl.Controls.Add(Me.chk_ViewWetter)
        Me.gbx_Auswahl.Controls.Add(Me.chk_ViewAutolog)
        Me.gbx_Auswahl.FocusBlink = False
        Me.gbx_Auswahl.FocusBlinkCount = 3
        Me.gbx_Auswahl.FocusBlinkIntervall = 400
        Me.gbx_Auswahl.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Auswahl.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Auswahl.FocusWidth = 0
        Me.gbx_Auswahl.HeaderCurOnlyContext = False
        Me.gbx_Auswahl.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Auswahl.Location = New System.Drawing.Point(12, 67)
        Me.gbx_Auswahl.Name = "gbx_Auswahl"
        Me.gbx_Auswahl.OpenContextMenuOnHeaderClick = True
        Me.gbx_Auswahl.Padding = New System.Windows.Forms.Padding(3, 21, 3, 3)
        Me.gbx_Auswahl.Progress = 0
        Me.gbx_Auswahl.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.BackgroundGradient
        Me.gbx_Auswahl.Size = New System.Drawing.Size(227, 113)
        Me.gbx_Auswahl.TabIndex = 1
        Me.gbx_Auswahl.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.BackgroundStandard
        '
        'chk_Revision
        '
        Me.chk_Revision.AutoSize = True
        Me.chk_Revision.BackColor = System.Drawing.Color.Transparent
        Me.chk_Revision.Location = New System.Drawing.Point(9, 59)
        Me.chk_Revision.Name = "chk_Revision"
        Me.chk_Revision.Size = New System.Drawing.Size(114, 17)
        Me.chk_Revision.TabIndex = 3
        Me.chk_Revision.Text = "hsow revision data"
        Me.chk_Revision.UseVisualStyleBackColor = False
        '
        'chk_ViewWetter
        '
        Me.chk_ViewWetter.AutoSize = True
        Me.chk_ViewWetter.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewWetter.Location = New System.Drawing.Point(9, 36)
        Me.chk_ViewWetter.Name = "chk_ViewWetter"
        Me.chk_ViewWetter.Size = New System.Drawing.Size(142, 17)
        Me.chk_ViewWetter.TabIndex = 2
        Me.chk_ViewWetter.Text = "Wetterberichte anzeigen"
        Me.chk_ViewWetter.UseVisualStyleBackColor = False
        '
        'chk_ViewAutolog
        '
        Me.chk_ViewAutolog.AutoSize = True
        Me.chk_ViewAutolog.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewAutolog.Location = New System.Drawing.Point(9, 13)
        Me.chk_ViewAutolog.Name = "chk_ViewAutolog"
        Me.chk_ViewAutolog.Size = New System.Drawing.Size(150, 17)
        Me.chk_ViewAutolog.TabIndex = 1
        Me.chk_ViewAutolog.Text = "Autolog Einträge anzeigen"
        Me.chk_ViewAutolog.UseVisualStyleBackColor = False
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
        Me.gbx_Inhaber.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.BackgroundGradient
        Me.gbx_Inhaber.Size = New System.Drawing.Size(227, 49)
        Me.gbx_Inhaber.TabIndex = 0
        Me.gbx_Inhaber.Text = "Törnbezeichnung"
        Me.gbx_Inhaber.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.BackgroundStandard
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(141, 186)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(98, 25)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_QuestRptToernbericht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(249, 223)
        Me.Controls.Add(Me.gbx_Inhaber)
        Me.Controls.Add(Me.gbx_Auswahl)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptToernbericht"
        Me.Text = "Törnbericht"
        Me.gbx_Auswahl.ResumeLayout(False)
        Me.gbx_Auswahl.PerformLayout()
        Me.gbx_Inhaber.ResumeLayout(False)
        Me.gbx_Inhaber.PerformLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents edt_Toern As System.Windows.Forms.TextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_CreateBericht As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents gbx_Auswahl As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_Inhaber As OBLEVIO.fbGroupBox
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents chk_ViewAutolog As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ViewWetter As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Revision As System.Windows.Forms.CheckBox
End Class
