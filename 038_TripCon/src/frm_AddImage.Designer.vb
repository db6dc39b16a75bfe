<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddImage))
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_AddImage = New System.Windows.Forms.Button()
        Me.Uc_AddFoto1 = New Global.TripCon.uc_AddFoto()
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "close.bmp"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(537, 420)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(125, 25)
        Me.btn_Close.TabIndex = 4
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "accept.bmp")
        '
        'btn_AddImage
        '
        Me.btn_AddImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddImage.ImageKey = "accept.bmp"
        Me.btn_AddImage.ImageList = Me.ButtonPics
        Me.btn_AddImage.Location = New System.Drawing.Point(411, 420)
        Me.btn_AddImage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_AddImage.Name = "btn_AddImage"
        Me.btn_AddImage.Size = New System.Drawing.Size(120, 25)
        Me.btn_AddImage.TabIndex = 3
        Me.btn_AddImage.Text = "Übernehmen"
        Me.btn_AddImage.UseVisualStyleBackColor = True
        '
        'Uc_AddFoto1
        '
        Me.Uc_AddFoto1.ButtonSize = New System.Drawing.Size(125, 25)
        Me.Uc_AddFoto1.Location = New System.Drawing.Point(10, 11)
        Me.Uc_AddFoto1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Uc_AddFoto1.Name = "Uc_AddFoto1"
        Me.Uc_AddFoto1.Size = New System.Drawing.Size(652, 401)
        Me.Uc_AddFoto1.SplitterDistance = 520
        Me.Uc_AddFoto1.TabIndex = 5
        '
        'frm_AddImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(674, 452)
        Me.Controls.Add(Me.Uc_AddFoto1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_AddImage)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddImage"
        Me.Text = "frm_AddImage"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_AddImage As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents Uc_AddFoto1 As Global.TripCon.uc_AddFoto
End Class
