<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddNewSail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddNewSail))
        Me.lst_ReefType = New OBLEVIO.fbComboBox()
        Me.lbl_ReffArt = New System.Windows.Forms.Label()
        Me.lbl_SailBezeichnung = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.edt_SailBezeichnung = New System.Windows.Forms.TextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lst_ReefType
        '
        Me.lst_ReefType.BackColor = System.Drawing.SystemColors.Window
        Me.lst_ReefType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_ReefType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_ReefType.FocusFillColor = System.Drawing.SystemColors.Window
        Me.lst_ReefType.FormattingEnabled = True
        Me.lst_ReefType.ItemHeight = 18
        Me.lst_ReefType.Location = New System.Drawing.Point(37, 34)
        Me.lst_ReefType.Name = "lst_ReefType"
        Me.lst_ReefType.Size = New System.Drawing.Size(220, 24)
        Me.lst_ReefType.TabIndex = 0
        Me.lst_ReefType.TransparencyKey = System.Drawing.Color.Empty
        '
        'lbl_ReffArt
        '
        Me.lbl_ReffArt.AutoSize = True
        Me.lbl_ReffArt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ReffArt.Location = New System.Drawing.Point(34, 16)
        Me.lbl_ReffArt.Name = "lbl_ReffArt"
        Me.lbl_ReffArt.Size = New System.Drawing.Size(68, 13)
        Me.lbl_ReffArt.TabIndex = 9
        Me.lbl_ReffArt.Text = "Art des Reffs"
        '
        'lbl_SailBezeichnung
        '
        Me.lbl_SailBezeichnung.AutoSize = True
        Me.lbl_SailBezeichnung.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SailBezeichnung.Location = New System.Drawing.Point(34, 59)
        Me.lbl_SailBezeichnung.Name = "lbl_SailBezeichnung"
        Me.lbl_SailBezeichnung.Size = New System.Drawing.Size(69, 13)
        Me.lbl_SailBezeichnung.TabIndex = 8
        Me.lbl_SailBezeichnung.Text = "Bezeichnung"
        '
        'btn_Save
        '
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageIndex = 0
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(38, 116)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(113, 27)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "Speichern"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "R.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "B.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "N.bmp")
        '
        'edt_SailBezeichnung
        '
        Me.edt_SailBezeichnung.Location = New System.Drawing.Point(38, 77)
        Me.edt_SailBezeichnung.Name = "edt_SailBezeichnung"
        Me.edt_SailBezeichnung.Size = New System.Drawing.Size(219, 20)
        Me.edt_SailBezeichnung.TabIndex = 1
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(157, 116)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(100, 27)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_AddNewSail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(292, 155)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lst_ReefType)
        Me.Controls.Add(Me.lbl_ReffArt)
        Me.Controls.Add(Me.lbl_SailBezeichnung)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.edt_SailBezeichnung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddNewSail"
        Me.Text = "frm_AddNewSail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_ReefType As OBLEVIO.fbComboBox
    Friend WithEvents lbl_ReffArt As System.Windows.Forms.Label
    Friend WithEvents lbl_SailBezeichnung As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents edt_SailBezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Close As System.Windows.Forms.Button

End Class
