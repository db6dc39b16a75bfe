<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_GoogleToernbericht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_GoogleToernbericht))
        Me.gbx_Inhaber = New OBLEVIO.fbGroupBox()
        Me.edt_Toern = New System.Windows.Forms.TextBox()
        Me.gbx_Auswahl = New OBLEVIO.fbGroupBox()
        Me.rb_LocalTime = New System.Windows.Forms.RadioButton()
        Me.rb_UTC = New System.Windows.Forms.RadioButton()
        Me.chk_ViewAutolog = New System.Windows.Forms.CheckBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gbx_Doing = New OBLEVIO.fbGroupBox()
        Me.rb_SaveAsZip = New System.Windows.Forms.RadioButton()
        Me.rb_OpenWithGoogle = New System.Windows.Forms.RadioButton()
        Me.chk_LabelingLogevent = New System.Windows.Forms.CheckBox()
        Me.chk_LabelingStartAndDestination = New System.Windows.Forms.CheckBox()
        Me.gbx_Inhaber.SuspendLayout()
        Me.gbx_Auswahl.SuspendLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbx_Doing.SuspendLayout()
        Me.SuspendLayout()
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
        Me.gbx_Inhaber.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Vista
        Me.gbx_Inhaber.Size = New System.Drawing.Size(227, 49)
        Me.gbx_Inhaber.TabIndex = 4
        Me.gbx_Inhaber.Text = "Törnbezeichnung"
        Me.gbx_Inhaber.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.LunaORBlue
        '
        'edt_Toern
        '
        Me.edt_Toern.Location = New System.Drawing.Point(9, 20)
        Me.edt_Toern.Name = "edt_Toern"
        Me.edt_Toern.Size = New System.Drawing.Size(212, 20)
        Me.edt_Toern.TabIndex = 0
        '
        'gbx_Auswahl
        '
        Me.gbx_Auswahl.Alarm = False
        Me.gbx_Auswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbx_Auswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Auswahl.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Auswahl.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Auswahl.Controls.Add(Me.chk_LabelingStartAndDestination)
        Me.gbx_Auswahl.Controls.Add(Me.chk_LabelingLogevent)
        Me.gbx_Auswahl.Controls.Add(Me.rb_LocalTime)
        Me.gbx_Auswahl.Controls.Add(Me.rb_UTC)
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
        Me.gbx_Auswahl.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Vista
        Me.gbx_Auswahl.Size = New System.Drawing.Size(227, 131)
        Me.gbx_Auswahl.TabIndex = 5
        Me.gbx_Auswahl.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.LunaORBlue
        '
        'rb_LocalTime
        '
        Me.rb_LocalTime.AutoSize = True
        Me.rb_LocalTime.Location = New System.Drawing.Point(10, 36)
        Me.rb_LocalTime.Name = "rb_LocalTime"
        Me.rb_LocalTime.Size = New System.Drawing.Size(30, 17)
        Me.rb_LocalTime.TabIndex = 3
        Me.rb_LocalTime.Text = "lt"
        Me.rb_LocalTime.UseVisualStyleBackColor = True
        '
        'rb_UTC
        '
        Me.rb_UTC.AutoSize = True
        Me.rb_UTC.Checked = True
        Me.rb_UTC.Location = New System.Drawing.Point(10, 13)
        Me.rb_UTC.Name = "rb_UTC"
        Me.rb_UTC.Size = New System.Drawing.Size(40, 17)
        Me.rb_UTC.TabIndex = 2
        Me.rb_UTC.TabStop = True
        Me.rb_UTC.Text = "utc"
        Me.rb_UTC.UseVisualStyleBackColor = True
        '
        'chk_ViewAutolog
        '
        Me.chk_ViewAutolog.AutoSize = True
        Me.chk_ViewAutolog.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewAutolog.Location = New System.Drawing.Point(10, 59)
        Me.chk_ViewAutolog.Name = "chk_ViewAutolog"
        Me.chk_ViewAutolog.Size = New System.Drawing.Size(150, 17)
        Me.chk_ViewAutolog.TabIndex = 1
        Me.chk_ViewAutolog.Text = "Autolog Einträge anzeigen"
        Me.chk_ViewAutolog.UseVisualStyleBackColor = False
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(141, 269)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(98, 25)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "Search.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "report.bmp")
        '
        'btn_CreateBericht
        '
        Me.btn_CreateBericht.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CreateBericht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateBericht.ImageIndex = 2
        Me.btn_CreateBericht.ImageList = Me.ButtonPics
        Me.btn_CreateBericht.Location = New System.Drawing.Point(12, 269)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(123, 25)
        Me.btn_CreateBericht.TabIndex = 6
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'gbx_Doing
        '
        Me.gbx_Doing.Alarm = False
        Me.gbx_Doing.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbx_Doing.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Doing.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Doing.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Doing.Controls.Add(Me.rb_SaveAsZip)
        Me.gbx_Doing.Controls.Add(Me.rb_OpenWithGoogle)
        Me.gbx_Doing.FocusBlink = False
        Me.gbx_Doing.FocusBlinkCount = 3
        Me.gbx_Doing.FocusBlinkIntervall = 400
        Me.gbx_Doing.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Doing.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Doing.FocusWidth = 0
        Me.gbx_Doing.HeaderCurOnlyContext = False
        Me.gbx_Doing.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Doing.Location = New System.Drawing.Point(12, 204)
        Me.gbx_Doing.Name = "gbx_Doing"
        Me.gbx_Doing.OpenContextMenuOnHeaderClick = True
        Me.gbx_Doing.Padding = New System.Windows.Forms.Padding(3, 21, 3, 3)
        Me.gbx_Doing.Progress = 0
        Me.gbx_Doing.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Vista
        Me.gbx_Doing.Size = New System.Drawing.Size(227, 49)
        Me.gbx_Doing.TabIndex = 8
        Me.gbx_Doing.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.LunaORBlue
        '
        'rb_SaveAsZip
        '
        Me.rb_SaveAsZip.AutoSize = True
        Me.rb_SaveAsZip.Location = New System.Drawing.Point(10, 25)
        Me.rb_SaveAsZip.Name = "rb_SaveAsZip"
        Me.rb_SaveAsZip.Size = New System.Drawing.Size(178, 17)
        Me.rb_SaveAsZip.TabIndex = 1
        Me.rb_SaveAsZip.Text = "in lokalem Verzeichnis speichern"
        Me.rb_SaveAsZip.UseVisualStyleBackColor = True
        '
        'rb_OpenWithGoogle
        '
        Me.rb_OpenWithGoogle.AutoSize = True
        Me.rb_OpenWithGoogle.Checked = True
        Me.rb_OpenWithGoogle.Location = New System.Drawing.Point(10, 5)
        Me.rb_OpenWithGoogle.Name = "rb_OpenWithGoogle"
        Me.rb_OpenWithGoogle.Size = New System.Drawing.Size(153, 17)
        Me.rb_OpenWithGoogle.TabIndex = 0
        Me.rb_OpenWithGoogle.TabStop = True
        Me.rb_OpenWithGoogle.Text = "Darstellen mit Google Earth"
        Me.rb_OpenWithGoogle.UseVisualStyleBackColor = True
        '
        'chk_LabelingLogevent
        '
        Me.chk_LabelingLogevent.AutoSize = True
        Me.chk_LabelingLogevent.Checked = True
        Me.chk_LabelingLogevent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_LabelingLogevent.Location = New System.Drawing.Point(10, 82)
        Me.chk_LabelingLogevent.Name = "chk_ViewLogevent"
        Me.chk_LabelingLogevent.Size = New System.Drawing.Size(113, 17)
        Me.chk_LabelingLogevent.TabIndex = 4
        Me.chk_LabelingLogevent.Text = "logevent anzeigen"
        Me.chk_LabelingLogevent.UseVisualStyleBackColor = True
        '
        'chk_LabelingStartAndDestination
        '
        Me.chk_LabelingStartAndDestination.AutoSize = True
        Me.chk_LabelingStartAndDestination.Checked = True
        Me.chk_LabelingStartAndDestination.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_LabelingStartAndDestination.Location = New System.Drawing.Point(10, 105)
        Me.chk_LabelingStartAndDestination.Name = "chk_ViewStartAndEnd"
        Me.chk_LabelingStartAndDestination.Size = New System.Drawing.Size(140, 17)
        Me.chk_LabelingStartAndDestination.TabIndex = 5
        Me.chk_LabelingStartAndDestination.Text = "start und ende anzeigen"
        Me.chk_LabelingStartAndDestination.UseVisualStyleBackColor = True
        '
        'frm_GoogleToernbericht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(249, 306)
        Me.Controls.Add(Me.gbx_Doing)
        Me.Controls.Add(Me.gbx_Inhaber)
        Me.Controls.Add(Me.gbx_Auswahl)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_GoogleToernbericht"
        Me.Text = "Törnbericht"
        Me.gbx_Inhaber.ResumeLayout(False)
        Me.gbx_Inhaber.PerformLayout()
        Me.gbx_Auswahl.ResumeLayout(False)
        Me.gbx_Auswahl.PerformLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbx_Doing.ResumeLayout(False)
        Me.gbx_Doing.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbx_Inhaber As OBLEVIO.fbGroupBox
    Friend WithEvents edt_Toern As System.Windows.Forms.TextBox
    Friend WithEvents gbx_Auswahl As OBLEVIO.fbGroupBox
    Friend WithEvents chk_ViewAutolog As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_CreateBericht As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents gbx_Doing As OBLEVIO.fbGroupBox
    Friend WithEvents rb_SaveAsZip As System.Windows.Forms.RadioButton
    Friend WithEvents rb_OpenWithGoogle As System.Windows.Forms.RadioButton
    Friend WithEvents rb_LocalTime As System.Windows.Forms.RadioButton
    Friend WithEvents rb_UTC As System.Windows.Forms.RadioButton
    Friend WithEvents chk_LabelingStartAndDestination As System.Windows.Forms.CheckBox
    Friend WithEvents chk_LabelingLogevent As System.Windows.Forms.CheckBox
End Class
