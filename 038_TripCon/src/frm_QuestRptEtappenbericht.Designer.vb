<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_QuestRptEtappenbericht
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btn_CreateBericht As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptEtappenbericht))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.gbx_Auswahl = New OBLEVIO.fbGroupBox()
        Me.chk_Revision = New System.Windows.Forms.CheckBox()
        Me.chk_LockComment = New System.Windows.Forms.CheckBox()
        Me.chk_ViewWetter = New System.Windows.Forms.CheckBox()
        Me.chk_ViewAutolog = New System.Windows.Forms.CheckBox()
        Me.rbtn_GraphicLayout = New System.Windows.Forms.RadioButton()
        Me.rbtn_TableLayout = New System.Windows.Forms.RadioButton()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.FbGroupBox1 = New OBLEVIO.fbGroupBox()
        Me.gbx_Auswahl.SuspendLayout()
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
        Me.gbx_Auswahl.Controls.Add(Me.chk_LockComment)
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
        Me.gbx_Auswahl.Location = New System.Drawing.Point(10, 70)
        Me.gbx_Auswahl.Name = "gbx_Auswahl"
        Me.gbx_Auswahl.OpenContextMenuOnHeaderClick = True
        Me.gbx_Auswahl.Padding = New System.Windows.Forms.Padding(3, 21, 3, 3)
        Me.gbx_Auswahl.Progress = 0
        Me.gbx_Auswahl.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.GradientColors
        Me.gbx_Auswahl.Size = New System.Drawing.Size(227, 110)
        Me.gbx_Auswahl.TabIndex = 0
        Me.gbx_Auswahl.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.TransPerenz
        '
        'chk_Revision
        '
        Me.chk_Revision.AutoSize = True
        Me.chk_Revision.BackColor = System.Drawing.Color.Transparent
        Me.chk_Revision.Location = New System.Drawing.Point(9, 59)
        Me.chk_Revision.Name = "chk_Revision"
        Me.chk_Revision.Size = New System.Drawing.Size(114, 17)
        Me.chk_Revision.TabIndex = 5
        Me.chk_Revision.Text = "show revision data"
        Me.chk_Revision.UseVisualStyleBackColor = False
        '
        'chk_LockComment
        '
        Me.chk_LockComment.AutoSize = True
        Me.chk_LockComment.BackColor = System.Drawing.Color.Transparent
        Me.chk_LockComment.Checked = True
        Me.chk_LockComment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_LockComment.Location = New System.Drawing.Point(9, 82)
        Me.chk_LockComment.Name = "chk_LockComment"
        Me.chk_LockComment.Size = New System.Drawing.Size(192, 17)
        Me.chk_LockComment.TabIndex = 4
        Me.chk_LockComment.Text = "Bemerkung auf 4 Zeilen begrenzen"
        Me.chk_LockComment.UseVisualStyleBackColor = False
        '
        'chk_ViewWetter
        '
        Me.chk_ViewWetter.AutoSize = True
        Me.chk_ViewWetter.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewWetter.Location = New System.Drawing.Point(9, 36)
        Me.chk_ViewWetter.Name = "chk_ViewWetter"
        Me.chk_ViewWetter.Size = New System.Drawing.Size(142, 17)
        Me.chk_ViewWetter.TabIndex = 3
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
        'rbtn_GraphicLayout
        '
        Me.rbtn_GraphicLayout.AutoSize = True
        Me.rbtn_GraphicLayout.Checked = True
        Me.rbtn_GraphicLayout.Location = New System.Drawing.Point(9, 5)
        Me.rbtn_GraphicLayout.Name = "rbtn_GraphicLayout"
        Me.rbtn_GraphicLayout.Size = New System.Drawing.Size(62, 17)
        Me.rbtn_GraphicLayout.TabIndex = 3
        Me.rbtn_GraphicLayout.TabStop = True
        Me.rbtn_GraphicLayout.Text = "grafisch"
        Me.rbtn_GraphicLayout.UseVisualStyleBackColor = True
        '
        'rbtn_TableLayout
        '
        Me.rbtn_TableLayout.AutoSize = True
        Me.rbtn_TableLayout.Location = New System.Drawing.Point(9, 28)
        Me.rbtn_TableLayout.Name = "rbtn_TableLayout"
        Me.rbtn_TableLayout.Size = New System.Drawing.Size(78, 17)
        Me.rbtn_TableLayout.TabIndex = 3
        Me.rbtn_TableLayout.Text = "tabellarisch"
        Me.rbtn_TableLayout.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(139, 188)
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
        Me.btn_CreateBericht.Location = New System.Drawing.Point(10, 188)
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
        Me.FbGroupBox1.Controls.Add(Me.rbtn_TableLayout)
        Me.FbGroupBox1.Controls.Add(Me.rbtn_GraphicLayout)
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
        Me.FbGroupBox1.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.GradientColors
        Me.FbGroupBox1.Size = New System.Drawing.Size(227, 52)
        Me.FbGroupBox1.TabIndex = 0
        Me.FbGroupBox1.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.TransPerenz
        '
        'frm_QuestRptEtappenbericht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(249, 223)
        Me.Controls.Add(Me.FbGroupBox1)
        Me.Controls.Add(Me.gbx_Auswahl)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptEtappenbericht"
        Me.Text = "Etappenbericht"
        Me.gbx_Auswahl.ResumeLayout(False)
        Me.gbx_Auswahl.PerformLayout()
        Me.FbGroupBox1.ResumeLayout(False)
        Me.FbGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents gbx_Auswahl As OBLEVIO.fbGroupBox
    Friend WithEvents chk_ViewAutolog As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ViewWetter As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_GraphicLayout As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_TableLayout As System.Windows.Forms.RadioButton
    Friend WithEvents FbGroupBox1 As OBLEVIO.fbGroupBox
    Friend WithEvents chk_LockComment As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Revision As System.Windows.Forms.CheckBox
End Class
