<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddPicture
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddPicture))
        Me.Uc_AddFoto1 = New uc_AddFoto()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Uc_AddFoto1
        '
        Me.Uc_AddFoto1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_AddFoto1.ButtonSize = New System.Drawing.Size(140, 25)
        Me.Uc_AddFoto1.Location = New System.Drawing.Point(16, 15)
        Me.Uc_AddFoto1.Margin = New System.Windows.Forms.Padding(4)
        Me.Uc_AddFoto1.Name = "Uc_AddFoto1"
        Me.Uc_AddFoto1.Size = New System.Drawing.Size(433, 218)
        Me.Uc_AddFoto1.SplitterDistance = 278
        Me.Uc_AddFoto1.TabIndex = 0
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "accept.bmp")
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(303, 241)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(140, 25)
        Me.btn_Close.TabIndex = 6
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageIndex = 1
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(155, 241)
        Me.btn_Save.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(140, 25)
        Me.btn_Save.TabIndex = 5
        Me.btn_Save.Text = "Übernehmen"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'frm_AddPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(456, 272)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Uc_AddFoto1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddPicture"
        Me.Text = "Etappenfoto"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Uc_AddFoto1 As TripCon.uc_AddFoto
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
End Class
