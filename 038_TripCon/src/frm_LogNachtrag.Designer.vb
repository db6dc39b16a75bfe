<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogNachtrag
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LogNachtrag))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.console = New TripconConsole.uc_Console()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "AddComment.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "Play2.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "AddImage.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "write.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "bearbeiten.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "einsehen.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "save.bmp")
        '
        'console
        '
        Me.console.AddedLogentryImages = CType(resources.GetObject("console.AddedLogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.console.AudioDevice = Nothing
        Me.console.AutoSize = True
        Me.console.Clouds = Nothing
        Me.console.ColorEdit = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.console.ColorLive = System.Drawing.Color.White
        Me.console.ColorView = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.console.Comment = "Ist der Winter erst vorbei" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "und liegt kein Schneematsch mehr," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d" &
    "ann putz' ich meine ISOLA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "und segle raus aufs Meer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.console.ConsoleStyle = TripconConsole.uc_Console.eConsoleStyle.Edit_Immediately
        Me.console.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.console.HeaderForeColor = System.Drawing.Color.Empty
        Me.console.Location = New System.Drawing.Point(5, 5)
        Me.console.Logentries = CType(resources.GetObject("console.Logentries"), System.Collections.IList)
        Me.console.LogentryImageIndex = 0
        Me.console.LogentryImages = CType(resources.GetObject("console.LogentryImages"), System.Collections.Generic.List(Of System.IO.MemoryStream))
        Me.console.LogentryIndex = -1
        Me.console.Logevent = "Routineeintrag"
        Me.console.LogWriter = Nothing
        Me.console.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.console.MinimumSize = New System.Drawing.Size(750, 451)
        Me.console.MultimediaItem = Nothing
        Me.console.Name = "console"
        Me.console.NoValue = "---"
        Me.console.Precipitation = Nothing
        Me.console.Sight = Nothing
        Me.console.Size = New System.Drawing.Size(998, 532)
        Me.console.TabIndex = 0
        Me.console.TripInfo = "Rostock - Hamburg"
        '
        'frm_LogNachtrag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1002, 538)
        Me.Controls.Add(Me.console)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LogNachtrag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Logbuch bearbeiten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents console As TripconConsole.uc_Console
End Class
