<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddNewParam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddNewParam))
        Me.lbl_Bezeichnung = New System.Windows.Forms.Label()
        Me.edt_Bezeichnung = New System.Windows.Forms.TextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Bezeichnung
        '
        Me.lbl_Bezeichnung.AutoSize = True
        Me.lbl_Bezeichnung.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Bezeichnung.Location = New System.Drawing.Point(29, 23)
        Me.lbl_Bezeichnung.Name = "lbl_Bezeichnung"
        Me.lbl_Bezeichnung.Size = New System.Drawing.Size(69, 13)
        Me.lbl_Bezeichnung.TabIndex = 5
        Me.lbl_Bezeichnung.Text = "Bezeichnung"
        '
        'edt_Bezeichnung
        '
        Me.edt_Bezeichnung.Location = New System.Drawing.Point(33, 41)
        Me.edt_Bezeichnung.Name = "edt_Bezeichnung"
        Me.edt_Bezeichnung.Size = New System.Drawing.Size(219, 20)
        Me.edt_Bezeichnung.TabIndex = 3
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(151, 80)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(100, 27)
        Me.btn_Close.TabIndex = 13
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        '
        'btn_Save
        '
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageIndex = 0
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(32, 80)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(113, 27)
        Me.btn_Save.TabIndex = 12
        Me.btn_Save.Text = "Speichern"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'frm_AddNewParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(287, 129)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.lbl_Bezeichnung)
        Me.Controls.Add(Me.edt_Bezeichnung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddNewParam"
        Me.Text = "Parameter hinzufügen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Bezeichnung As System.Windows.Forms.Label
    Friend WithEvents edt_Bezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As ImageList
End Class
