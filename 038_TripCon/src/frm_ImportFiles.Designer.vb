<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class  frm_ImportFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ImportFiles))
        Me.lst_Files = New System.Windows.Forms.ListBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonList = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_accept = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lst_Files
        '
        Me.lst_Files.FormattingEnabled = True
        Me.lst_Files.Location = New System.Drawing.Point(12, 12)
        Me.lst_Files.Name = "lst_Files"
        Me.lst_Files.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Files.Size = New System.Drawing.Size(260, 212)
        Me.lst_Files.TabIndex = 0
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "close.bmp"
        Me.btn_Close.ImageList = Me.ButtonList
        Me.btn_Close.Location = New System.Drawing.Point(145, 230)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(127, 25)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonList
        '
        Me.ButtonList.ImageStream = CType(resources.GetObject("ButtonList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonList.Images.SetKeyName(0, "accept.bmp")
        Me.ButtonList.Images.SetKeyName(1, "close.bmp")
        '
        'btn_accept
        '
        Me.btn_accept.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_accept.ImageKey = "accept.bmp"
        Me.btn_accept.ImageList = Me.ButtonList
        Me.btn_accept.Location = New System.Drawing.Point(12, 230)
        Me.btn_accept.Name = "btn_accept"
        Me.btn_accept.Size = New System.Drawing.Size(127, 25)
        Me.btn_accept.TabIndex = 1
        Me.btn_accept.Text = "btn_accept"
        Me.btn_accept.UseVisualStyleBackColor = True
        '
        'frm_ImportFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.btn_accept)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.lst_Files)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_ImportFiles"
        Me.Text = "frm_ImportEasyLogbook"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lst_Files As ListBox
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_accept As Button
    Friend WithEvents ButtonList As ImageList
End Class
