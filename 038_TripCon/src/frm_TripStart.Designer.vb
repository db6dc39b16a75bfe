<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TripStart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TripStart))
        Me.lbl_StartOrt = New System.Windows.Forms.Label()
        Me.edt_Startort = New System.Windows.Forms.TextBox()
        Me.lbl_ZielOrt = New System.Windows.Forms.Label()
        Me.edt_Zielort = New System.Windows.Forms.TextBox()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.lst_Schiffe = New System.Windows.Forms.ComboBox()
        Me.lbl_Ships = New System.Windows.Forms.Label()
        Me.pnl_Crew = New System.Windows.Forms.Panel()
        Me.lst_Revier = New System.Windows.Forms.ComboBox()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnl_Tanks = New System.Windows.Forms.Panel()
        Me.chk_Autolog = New System.Windows.Forms.CheckBox()
        Me.btn_EtappenFoto = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_StartTrip = New System.Windows.Forms.Button()
        Me.lbl_Crew = New System.Windows.Forms.Label()
        Me.rb_Binnenrevier = New System.Windows.Forms.RadioButton()
        Me.rb_Seerevier = New System.Windows.Forms.RadioButton()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_StartOrt
        '
        Me.lbl_StartOrt.AutoSize = True
        Me.lbl_StartOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StartOrt.Location = New System.Drawing.Point(12, 64)
        Me.lbl_StartOrt.Name = "lbl_StartOrt"
        Me.lbl_StartOrt.Size = New System.Drawing.Size(55, 16)
        Me.lbl_StartOrt.TabIndex = 0
        Me.lbl_StartOrt.Text = "Startort"
        '
        'edt_Startort
        '
        Me.edt_Startort.Location = New System.Drawing.Point(15, 81)
        Me.edt_Startort.Name = "edt_Startort"
        Me.edt_Startort.Size = New System.Drawing.Size(138, 23)
        Me.edt_Startort.TabIndex = 1
        Me.edt_Startort.Text = "Warnemünde"
        '
        'lbl_ZielOrt
        '
        Me.lbl_ZielOrt.AutoSize = True
        Me.lbl_ZielOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZielOrt.Location = New System.Drawing.Point(165, 64)
        Me.lbl_ZielOrt.Name = "lbl_ZielOrt"
        Me.lbl_ZielOrt.Size = New System.Drawing.Size(47, 16)
        Me.lbl_ZielOrt.TabIndex = 2
        Me.lbl_ZielOrt.Text = "Zielort"
        '
        'edt_Zielort
        '
        Me.edt_Zielort.Location = New System.Drawing.Point(168, 81)
        Me.edt_Zielort.Name = "edt_Zielort"
        Me.edt_Zielort.Size = New System.Drawing.Size(147, 23)
        Me.edt_Zielort.TabIndex = 2
        Me.edt_Zielort.Text = "mal sehen"
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "")
        Me.ButtonPics.Images.SetKeyName(3, "")
        Me.ButtonPics.Images.SetKeyName(4, "")
        Me.ButtonPics.Images.SetKeyName(5, "")
        Me.ButtonPics.Images.SetKeyName(6, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "Motor.bmp")
        '
        'lst_Schiffe
        '
        Me.lst_Schiffe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Schiffe.FormattingEnabled = True
        Me.lst_Schiffe.Location = New System.Drawing.Point(15, 38)
        Me.lst_Schiffe.Name = "lst_Schiffe"
        Me.lst_Schiffe.Size = New System.Drawing.Size(138, 24)
        Me.lst_Schiffe.TabIndex = 0
        '
        'lbl_Ships
        '
        Me.lbl_Ships.AutoSize = True
        Me.lbl_Ships.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Ships.Location = New System.Drawing.Point(12, 20)
        Me.lbl_Ships.Name = "lbl_Ships"
        Me.lbl_Ships.Size = New System.Drawing.Size(43, 16)
        Me.lbl_Ships.TabIndex = 13
        Me.lbl_Ships.Text = "Schiff"
        '
        'pnl_Crew
        '
        Me.pnl_Crew.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Crew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Crew.Location = New System.Drawing.Point(333, 81)
        Me.pnl_Crew.Name = "pnl_Crew"
        Me.pnl_Crew.Size = New System.Drawing.Size(509, 406)
        Me.pnl_Crew.TabIndex = 5
        '
        'lst_Revier
        '
        Me.lst_Revier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Revier.FormattingEnabled = True
        Me.lst_Revier.ItemHeight = 16
        Me.lst_Revier.Location = New System.Drawing.Point(15, 159)
        Me.lst_Revier.Name = "lst_Revier"
        Me.lst_Revier.Size = New System.Drawing.Size(138, 24)
        Me.lst_Revier.TabIndex = 3
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'pnl_Tanks
        '
        Me.pnl_Tanks.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Tanks.Location = New System.Drawing.Point(15, 188)
        Me.pnl_Tanks.Name = "pnl_Tanks"
        Me.pnl_Tanks.Size = New System.Drawing.Size(300, 233)
        Me.pnl_Tanks.TabIndex = 4
        '
        'chk_Autolog
        '
        Me.chk_Autolog.AutoSize = True
        Me.chk_Autolog.BackColor = System.Drawing.Color.Transparent
        Me.chk_Autolog.Location = New System.Drawing.Point(15, 434)
        Me.chk_Autolog.Name = "chk_Autolog"
        Me.chk_Autolog.Size = New System.Drawing.Size(143, 20)
        Me.chk_Autolog.TabIndex = 6
        Me.chk_Autolog.Text = "Autolog aktivieren"
        Me.chk_Autolog.UseVisualStyleBackColor = False
        '
        'btn_EtappenFoto
        '
        Me.btn_EtappenFoto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EtappenFoto.ImageIndex = 6
        Me.btn_EtappenFoto.ImageList = Me.ButtonPics
        Me.btn_EtappenFoto.Location = New System.Drawing.Point(168, 158)
        Me.btn_EtappenFoto.Name = "btn_EtappenFoto"
        Me.btn_EtappenFoto.Size = New System.Drawing.Size(147, 25)
        Me.btn_EtappenFoto.TabIndex = 21
        Me.btn_EtappenFoto.Text = "Etappenfoto"
        Me.btn_EtappenFoto.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(168, 462)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(147, 25)
        Me.btn_Close.TabIndex = 8
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_StartTrip
        '
        Me.btn_StartTrip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_StartTrip.ImageIndex = 0
        Me.btn_StartTrip.ImageList = Me.ButtonPics
        Me.btn_StartTrip.Location = New System.Drawing.Point(15, 462)
        Me.btn_StartTrip.Name = "btn_StartTrip"
        Me.btn_StartTrip.Size = New System.Drawing.Size(147, 25)
        Me.btn_StartTrip.TabIndex = 7
        Me.btn_StartTrip.Text = "Etappe starten"
        Me.btn_StartTrip.UseVisualStyleBackColor = True
        '
        'lbl_Crew
        '
        Me.lbl_Crew.AutoSize = True
        Me.lbl_Crew.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Crew.Location = New System.Drawing.Point(330, 64)
        Me.lbl_Crew.Name = "lbl_Crew"
        Me.lbl_Crew.Size = New System.Drawing.Size(81, 16)
        Me.lbl_Crew.TabIndex = 22
        Me.lbl_Crew.Text = "Mannschaft"
        '
        'rb_Binnenrevier
        '
        Me.rb_Binnenrevier.AutoSize = True
        Me.rb_Binnenrevier.BackColor = System.Drawing.Color.Transparent
        Me.rb_Binnenrevier.Location = New System.Drawing.Point(15, 118)
        Me.rb_Binnenrevier.Name = "rb_Binnenrevier"
        Me.rb_Binnenrevier.Size = New System.Drawing.Size(109, 20)
        Me.rb_Binnenrevier.TabIndex = 23
        Me.rb_Binnenrevier.Text = "Binnenrevier"
        Me.rb_Binnenrevier.UseVisualStyleBackColor = False
        '
        'rb_Seerevier
        '
        Me.rb_Seerevier.AutoSize = True
        Me.rb_Seerevier.BackColor = System.Drawing.Color.Transparent
        Me.rb_Seerevier.Checked = True
        Me.rb_Seerevier.Location = New System.Drawing.Point(15, 138)
        Me.rb_Seerevier.Name = "rb_Seerevier"
        Me.rb_Seerevier.Size = New System.Drawing.Size(90, 20)
        Me.rb_Seerevier.TabIndex = 23
        Me.rb_Seerevier.TabStop = True
        Me.rb_Seerevier.Text = "Seerevier"
        Me.rb_Seerevier.UseVisualStyleBackColor = False
        '
        'frm_TripStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(857, 497)
        Me.Controls.Add(Me.rb_Seerevier)
        Me.Controls.Add(Me.rb_Binnenrevier)
        Me.Controls.Add(Me.lbl_Crew)
        Me.Controls.Add(Me.btn_EtappenFoto)
        Me.Controls.Add(Me.chk_Autolog)
        Me.Controls.Add(Me.pnl_Tanks)
        Me.Controls.Add(Me.lst_Revier)
        Me.Controls.Add(Me.pnl_Crew)
        Me.Controls.Add(Me.lbl_Ships)
        Me.Controls.Add(Me.lst_Schiffe)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_StartTrip)
        Me.Controls.Add(Me.edt_Zielort)
        Me.Controls.Add(Me.lbl_ZielOrt)
        Me.Controls.Add(Me.edt_Startort)
        Me.Controls.Add(Me.lbl_StartOrt)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartTrip"
        Me.Text = "Etappe starten"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_StartOrt As System.Windows.Forms.Label
    Friend WithEvents edt_Startort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ZielOrt As System.Windows.Forms.Label
    Friend WithEvents edt_Zielort As System.Windows.Forms.TextBox
    Friend WithEvents btn_StartTrip As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lst_Schiffe As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Ships As System.Windows.Forms.Label
    Friend WithEvents pnl_Crew As System.Windows.Forms.Panel
    Friend WithEvents lst_Revier As System.Windows.Forms.ComboBox
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents pnl_Tanks As System.Windows.Forms.Panel
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents chk_Autolog As System.Windows.Forms.CheckBox
    Friend WithEvents btn_EtappenFoto As System.Windows.Forms.Button
    Friend WithEvents lbl_Crew As System.Windows.Forms.Label
    Friend WithEvents rb_Seerevier As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Binnenrevier As System.Windows.Forms.RadioButton
End Class
