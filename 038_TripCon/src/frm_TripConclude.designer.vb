<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TripConclude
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TripConclude))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.edt_Zielort = New System.Windows.Forms.TextBox()
        Me.lbl_ZielOrt = New System.Windows.Forms.Label()
        Me.edt_Startort = New System.Windows.Forms.TextBox()
        Me.lbl_StartOrt = New System.Windows.Forms.Label()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnl_Tanks = New System.Windows.Forms.Panel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_EndTrip = New System.Windows.Forms.Button()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "water.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "fuel.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "feces.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "Motor.bmp")
        '
        'edt_Zielort
        '
        Me.edt_Zielort.Location = New System.Drawing.Point(211, 39)
        Me.edt_Zielort.Name = "edt_Zielort"
        Me.edt_Zielort.Size = New System.Drawing.Size(190, 20)
        Me.edt_Zielort.TabIndex = 1
        Me.edt_Zielort.Text = "hier"
        '
        'lbl_ZielOrt
        '
        Me.lbl_ZielOrt.AutoSize = True
        Me.lbl_ZielOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZielOrt.Location = New System.Drawing.Point(208, 24)
        Me.lbl_ZielOrt.Name = "lbl_ZielOrt"
        Me.lbl_ZielOrt.Size = New System.Drawing.Size(36, 13)
        Me.lbl_ZielOrt.TabIndex = 14
        Me.lbl_ZielOrt.Text = "Zielort"
        '
        'edt_Startort
        '
        Me.edt_Startort.Enabled = False
        Me.edt_Startort.Location = New System.Drawing.Point(16, 39)
        Me.edt_Startort.Name = "edt_Startort"
        Me.edt_Startort.Size = New System.Drawing.Size(190, 20)
        Me.edt_Startort.TabIndex = 0
        Me.edt_Startort.Text = "Warnemünde"
        '
        'lbl_StartOrt
        '
        Me.lbl_StartOrt.AutoSize = True
        Me.lbl_StartOrt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StartOrt.Location = New System.Drawing.Point(13, 24)
        Me.lbl_StartOrt.Name = "lbl_StartOrt"
        Me.lbl_StartOrt.Size = New System.Drawing.Size(41, 13)
        Me.lbl_StartOrt.TabIndex = 12
        Me.lbl_StartOrt.Text = "Startort"
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'pnl_Tanks
        '
        Me.pnl_Tanks.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Tanks.Location = New System.Drawing.Point(16, 66)
        Me.pnl_Tanks.Name = "pnl_Tanks"
        Me.pnl_Tanks.Size = New System.Drawing.Size(385, 217)
        Me.pnl_Tanks.TabIndex = 2
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(211, 289)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(190, 25)
        Me.btn_Close.TabIndex = 4
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_EndTrip
        '
        Me.btn_EndTrip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EndTrip.ImageIndex = 0
        Me.btn_EndTrip.ImageList = Me.ButtonPics
        Me.btn_EndTrip.Location = New System.Drawing.Point(16, 289)
        Me.btn_EndTrip.Name = "btn_EndTrip"
        Me.btn_EndTrip.Size = New System.Drawing.Size(190, 25)
        Me.btn_EndTrip.TabIndex = 3
        Me.btn_EndTrip.Text = "Etappe abschließen"
        Me.btn_EndTrip.UseVisualStyleBackColor = True
        '
        'frmEndTrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(416, 322)
        Me.Controls.Add(Me.pnl_Tanks)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_EndTrip)
        Me.Controls.Add(Me.edt_Zielort)
        Me.Controls.Add(Me.lbl_ZielOrt)
        Me.Controls.Add(Me.edt_Startort)
        Me.Controls.Add(Me.lbl_StartOrt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEndTrip"
        Me.Text = "Etappe abschließen"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_EndTrip As System.Windows.Forms.Button
    Friend WithEvents edt_Zielort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ZielOrt As System.Windows.Forms.Label
    Friend WithEvents edt_Startort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_StartOrt As System.Windows.Forms.Label
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents pnl_Tanks As System.Windows.Forms.Panel
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
End Class
