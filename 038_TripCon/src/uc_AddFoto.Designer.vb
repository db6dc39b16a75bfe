<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_AddFoto
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uc_AddFoto))
        Me.lbl_Foto = New System.Windows.Forms.Label()
        Me.btn_DeletePicture = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_AddPicture = New System.Windows.Forms.Button()
        Me.rb_PicFromCamera = New System.Windows.Forms.RadioButton()
        Me.rb_PicFromFile = New System.Windows.Forms.RadioButton()
        Me.pic_Foto = New System.Windows.Forms.PictureBox()
        Me.rb_PicFromClipboard = New System.Windows.Forms.RadioButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.pic_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Foto
        '
        Me.lbl_Foto.AutoSize = True
        Me.lbl_Foto.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Foto.Location = New System.Drawing.Point(0, 1)
        Me.lbl_Foto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Foto.Name = "lbl_Foto"
        Me.lbl_Foto.Size = New System.Drawing.Size(36, 17)
        Me.lbl_Foto.TabIndex = 26
        Me.lbl_Foto.Text = "Foto"
        '
        'btn_DeletePicture
        '
        Me.btn_DeletePicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_DeletePicture.Enabled = False
        Me.btn_DeletePicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DeletePicture.ImageIndex = 1
        Me.btn_DeletePicture.ImageList = Me.ButtonPics
        Me.btn_DeletePicture.Location = New System.Drawing.Point(4, 164)
        Me.btn_DeletePicture.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_DeletePicture.Name = "btn_DeletePicture"
        Me.btn_DeletePicture.Size = New System.Drawing.Size(191, 31)
        Me.btn_DeletePicture.TabIndex = 4
        Me.btn_DeletePicture.Text = "Entfernen"
        Me.btn_DeletePicture.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "delete.bmp")
        '
        'btn_AddPicture
        '
        Me.btn_AddPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddPicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddPicture.ImageIndex = 0
        Me.btn_AddPicture.ImageList = Me.ButtonPics
        Me.btn_AddPicture.Location = New System.Drawing.Point(4, 129)
        Me.btn_AddPicture.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_AddPicture.Name = "btn_AddPicture"
        Me.btn_AddPicture.Size = New System.Drawing.Size(191, 31)
        Me.btn_AddPicture.TabIndex = 3
        Me.btn_AddPicture.Text = "Hinzufügen"
        Me.btn_AddPicture.UseVisualStyleBackColor = True
        '
        'rb_PicFromCamera
        '
        Me.rb_PicFromCamera.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rb_PicFromCamera.AutoSize = True
        Me.rb_PicFromCamera.BackColor = System.Drawing.Color.Transparent
        Me.rb_PicFromCamera.Location = New System.Drawing.Point(4, 75)
        Me.rb_PicFromCamera.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rb_PicFromCamera.Name = "rb_PicFromCamera"
        Me.rb_PicFromCamera.Size = New System.Drawing.Size(105, 21)
        Me.rb_PicFromCamera.TabIndex = 1
        Me.rb_PicFromCamera.TabStop = True
        Me.rb_PicFromCamera.Text = "von Kamera"
        Me.rb_PicFromCamera.UseVisualStyleBackColor = False
        '
        'rb_PicFromFile
        '
        Me.rb_PicFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rb_PicFromFile.AutoSize = True
        Me.rb_PicFromFile.BackColor = System.Drawing.Color.Transparent
        Me.rb_PicFromFile.Checked = True
        Me.rb_PicFromFile.Location = New System.Drawing.Point(4, 51)
        Me.rb_PicFromFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rb_PicFromFile.Name = "rb_PicFromFile"
        Me.rb_PicFromFile.Size = New System.Drawing.Size(89, 21)
        Me.rb_PicFromFile.TabIndex = 0
        Me.rb_PicFromFile.TabStop = True
        Me.rb_PicFromFile.Text = "aus Datei"
        Me.rb_PicFromFile.UseVisualStyleBackColor = False
        '
        'pic_Foto
        '
        Me.pic_Foto.BackColor = System.Drawing.Color.Transparent
        Me.pic_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Foto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_Foto.Location = New System.Drawing.Point(0, 0)
        Me.pic_Foto.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_Foto.Name = "pic_Foto"
        Me.pic_Foto.Size = New System.Drawing.Size(180, 194)
        Me.pic_Foto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Foto.TabIndex = 25
        Me.pic_Foto.TabStop = False
        '
        'rb_PicFromClipboard
        '
        Me.rb_PicFromClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rb_PicFromClipboard.AutoSize = True
        Me.rb_PicFromClipboard.BackColor = System.Drawing.Color.Transparent
        Me.rb_PicFromClipboard.Location = New System.Drawing.Point(4, 100)
        Me.rb_PicFromClipboard.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rb_PicFromClipboard.Name = "rb_PicFromClipboard"
        Me.rb_PicFromClipboard.Size = New System.Drawing.Size(158, 21)
        Me.rb_PicFromClipboard.TabIndex = 2
        Me.rb_PicFromClipboard.TabStop = True
        Me.rb_PicFromClipboard.Text = "aus Zwischenablage"
        Me.rb_PicFromClipboard.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pic_Foto)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_DeletePicture)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rb_PicFromClipboard)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rb_PicFromFile)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Foto)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rb_PicFromCamera)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_AddPicture)
        Me.SplitContainer1.Size = New System.Drawing.Size(380, 194)
        Me.SplitContainer1.SplitterDistance = 180
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 27
        '
        'uc_AddFoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.SplitContainer1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "uc_AddFoto"
        Me.Size = New System.Drawing.Size(380, 194)
        CType(Me.pic_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Foto As System.Windows.Forms.Label
    Friend WithEvents pic_Foto As System.Windows.Forms.PictureBox
    Friend WithEvents btn_DeletePicture As System.Windows.Forms.Button
    Friend WithEvents btn_AddPicture As System.Windows.Forms.Button
    Friend WithEvents rb_PicFromCamera As System.Windows.Forms.RadioButton
    Friend WithEvents rb_PicFromFile As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents rb_PicFromClipboard As System.Windows.Forms.RadioButton
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
