<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddNewEngine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddNewEngine))
        Me.edt_RevCounterStep = New OBLEVIO.UnitEdit()
        Me.edt_RevCounterMax = New OBLEVIO.UnitEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_RevCount = New System.Windows.Forms.Label()
        Me.edt_OilPressureStep = New OBLEVIO.UnitEdit()
        Me.edt_OilPressureMax = New OBLEVIO.UnitEdit()
        Me.lbl_OilPressureMax = New System.Windows.Forms.Label()
        Me.lbl_OilPressureStep = New System.Windows.Forms.Label()
        Me.lbl_OilPressure = New System.Windows.Forms.Label()
        Me.edt_Bezeichnung = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_AddMotor = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'edt_RevCounterStep
        '
        Me.edt_RevCounterStep.DecimalCount = 0
        Me.edt_RevCounterStep.Location = New System.Drawing.Point(195, 159)
        Me.edt_RevCounterStep.MaxValue = 1000R
        Me.edt_RevCounterStep.MinValue = 0R
        Me.edt_RevCounterStep.Name = "edt_RevCounterStep"
        Me.edt_RevCounterStep.Readonly = False
        Me.edt_RevCounterStep.Size = New System.Drawing.Size(82, 20)
        Me.edt_RevCounterStep.TabIndex = 11
        Me.edt_RevCounterStep.Text = "100 rpm"
        Me.edt_RevCounterStep.UnitText = "rpm"
        Me.edt_RevCounterStep.Value = 100R
        '
        'edt_RevCounterMax
        '
        Me.edt_RevCounterMax.DecimalCount = 0
        Me.edt_RevCounterMax.Location = New System.Drawing.Point(88, 161)
        Me.edt_RevCounterMax.MaxValue = 20000R
        Me.edt_RevCounterMax.MinValue = 0R
        Me.edt_RevCounterMax.Name = "edt_RevCounterMax"
        Me.edt_RevCounterMax.Readonly = False
        Me.edt_RevCounterMax.Size = New System.Drawing.Size(82, 20)
        Me.edt_RevCounterMax.TabIndex = 9
        Me.edt_RevCounterMax.Text = "6000 rpm"
        Me.edt_RevCounterMax.UnitText = "rpm"
        Me.edt_RevCounterMax.Value = 6000R
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(85, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "maximal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(192, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Schrittweite"
        '
        'lbl_RevCount
        '
        Me.lbl_RevCount.AutoSize = True
        Me.lbl_RevCount.BackColor = System.Drawing.Color.Transparent
        Me.lbl_RevCount.Location = New System.Drawing.Point(12, 145)
        Me.lbl_RevCount.Name = "lbl_RevCount"
        Me.lbl_RevCount.Size = New System.Drawing.Size(49, 13)
        Me.lbl_RevCount.TabIndex = 7
        Me.lbl_RevCount.Text = "Drehzahl"
        '
        'edt_OilPressureStep
        '
        Me.edt_OilPressureStep.DecimalCount = 1
        Me.edt_OilPressureStep.Location = New System.Drawing.Point(195, 104)
        Me.edt_OilPressureStep.MaxValue = 1R
        Me.edt_OilPressureStep.MinValue = 0R
        Me.edt_OilPressureStep.Name = "edt_OilPressureStep"
        Me.edt_OilPressureStep.Readonly = False
        Me.edt_OilPressureStep.Size = New System.Drawing.Size(82, 20)
        Me.edt_OilPressureStep.TabIndex = 6
        Me.edt_OilPressureStep.Text = "0.1 bar"
        Me.edt_OilPressureStep.UnitText = "bar"
        Me.edt_OilPressureStep.Value = 0.1R
        '
        'edt_OilPressureMax
        '
        Me.edt_OilPressureMax.DecimalCount = 0
        Me.edt_OilPressureMax.Location = New System.Drawing.Point(88, 104)
        Me.edt_OilPressureMax.MaxValue = 20R
        Me.edt_OilPressureMax.MinValue = 0R
        Me.edt_OilPressureMax.Name = "edt_OilPressureMax"
        Me.edt_OilPressureMax.Readonly = False
        Me.edt_OilPressureMax.Size = New System.Drawing.Size(82, 20)
        Me.edt_OilPressureMax.TabIndex = 4
        Me.edt_OilPressureMax.Text = "2 bar"
        Me.edt_OilPressureMax.UnitText = "bar"
        Me.edt_OilPressureMax.Value = 2.0R
        '
        'lbl_OilPressureMax
        '
        Me.lbl_OilPressureMax.AutoSize = True
        Me.lbl_OilPressureMax.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OilPressureMax.Location = New System.Drawing.Point(85, 88)
        Me.lbl_OilPressureMax.Name = "lbl_OilPressureMax"
        Me.lbl_OilPressureMax.Size = New System.Drawing.Size(44, 13)
        Me.lbl_OilPressureMax.TabIndex = 3
        Me.lbl_OilPressureMax.Text = "maximal"
        '
        'lbl_OilPressureStep
        '
        Me.lbl_OilPressureStep.AutoSize = True
        Me.lbl_OilPressureStep.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OilPressureStep.Location = New System.Drawing.Point(192, 88)
        Me.lbl_OilPressureStep.Name = "lbl_OilPressureStep"
        Me.lbl_OilPressureStep.Size = New System.Drawing.Size(62, 13)
        Me.lbl_OilPressureStep.TabIndex = 5
        Me.lbl_OilPressureStep.Text = "Schrittweite"
        '
        'lbl_OilPressure
        '
        Me.lbl_OilPressure.AutoSize = True
        Me.lbl_OilPressure.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OilPressure.Location = New System.Drawing.Point(12, 88)
        Me.lbl_OilPressure.Name = "lbl_OilPressure"
        Me.lbl_OilPressure.Size = New System.Drawing.Size(44, 13)
        Me.lbl_OilPressure.TabIndex = 2
        Me.lbl_OilPressure.Text = "Öldruck"
        '
        'edt_Bezeichnung
        '
        Me.edt_Bezeichnung.Location = New System.Drawing.Point(12, 43)
        Me.edt_Bezeichnung.MaxLength = 30
        Me.edt_Bezeichnung.Name = "edt_Bezeichnung"
        Me.edt_Bezeichnung.Size = New System.Drawing.Size(265, 20)
        Me.edt_Bezeichnung.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Bezeichnung"
        '
        'btn_AddMotor
        '
        Me.btn_AddMotor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddMotor.ImageIndex = 0
        Me.btn_AddMotor.ImageList = Me.ButtonPics
        Me.btn_AddMotor.Location = New System.Drawing.Point(12, 210)
        Me.btn_AddMotor.Name = "btn_AddMotor"
        Me.btn_AddMotor.Size = New System.Drawing.Size(126, 25)
        Me.btn_AddMotor.TabIndex = 12
        Me.btn_AddMotor.Text = "Speichern"
        Me.btn_AddMotor.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        '
        'Button1
        '
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageIndex = 1
        Me.Button1.ImageList = Me.ButtonPics
        Me.Button1.Location = New System.Drawing.Point(151, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(126, 25)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Abbrechen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frm_AddNewEngine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(288, 248)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_AddMotor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.edt_Bezeichnung)
        Me.Controls.Add(Me.edt_RevCounterStep)
        Me.Controls.Add(Me.edt_RevCounterMax)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_RevCount)
        Me.Controls.Add(Me.edt_OilPressureStep)
        Me.Controls.Add(Me.edt_OilPressureMax)
        Me.Controls.Add(Me.lbl_OilPressureMax)
        Me.Controls.Add(Me.lbl_OilPressureStep)
        Me.Controls.Add(Me.lbl_OilPressure)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddNewEngine"
        Me.Text = "Motor hinzufügen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents edt_RevCounterStep As OBLEVIO.UnitEdit
    Friend WithEvents edt_RevCounterMax As OBLEVIO.UnitEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_RevCount As System.Windows.Forms.Label
    Friend WithEvents edt_OilPressureStep As OBLEVIO.UnitEdit
    Friend WithEvents edt_OilPressureMax As OBLEVIO.UnitEdit
    Friend WithEvents lbl_OilPressureMax As System.Windows.Forms.Label
    Friend WithEvents lbl_OilPressureStep As System.Windows.Forms.Label
    Friend WithEvents lbl_OilPressure As System.Windows.Forms.Label
    Friend WithEvents edt_Bezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_AddMotor As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
