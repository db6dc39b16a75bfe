Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LiveReportCustomFTP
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
        Me.components = New Container()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frm_LiveReportCustomFTP))
        Me.btn_OK = New Button()
        Me.ButtonPics = New ImageList(Me.components)
        Me.btn_TestFTP = New Button()
        Me.Uc_AskForFTPInformation1 = New uc_AskForFTPInformation()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.ImageAlign = ContentAlignment.MiddleLeft
        Me.btn_OK.ImageKey = "accept"
        Me.btn_OK.ImageList = Me.ButtonPics
        Me.btn_OK.Location = New Point(158, 212)
        Me.btn_OK.Margin = New Padding(3, 2, 3, 2)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New Size(125, 25)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "btn_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), ImageListStreamer)
        Me.ButtonPics.TransparentColor = Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "accept")
        '
        'btn_TestFTP
        '
        Me.btn_TestFTP.Location = New Point(12, 212)
        Me.btn_TestFTP.Margin = New Padding(3, 2, 3, 2)
        Me.btn_TestFTP.Name = "btn_TestFTP"
        Me.btn_TestFTP.Size = New Size(125, 25)
        Me.btn_TestFTP.TabIndex = 2
        Me.btn_TestFTP.Text = "btn_TestFTP"
        Me.btn_TestFTP.UseVisualStyleBackColor = True
        '
        'Uc_AskForFTPInformation1
        '
        Me.Uc_AskForFTPInformation1.Anonymous = True
        Me.Uc_AskForFTPInformation1.AutoSize = True
        Me.Uc_AskForFTPInformation1.BackColor = Color.Transparent
        Me.Uc_AskForFTPInformation1.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Uc_AskForFTPInformation1.IPAddress = "..."
        Me.Uc_AskForFTPInformation1.Location = New Point(12, 14)
        Me.Uc_AskForFTPInformation1.Margin = New Padding(3, 4, 3, 4)
        Me.Uc_AskForFTPInformation1.Name = "Uc_AskForFTPInformation1"
        Me.Uc_AskForFTPInformation1.Password = ""
        Me.Uc_AskForFTPInformation1.Size = New Size(275, 192)
        Me.Uc_AskForFTPInformation1.TabIndex = 0
        Me.Uc_AskForFTPInformation1.UseActiveMode = False
        Me.Uc_AskForFTPInformation1.UsePassiveMode = True
        Me.Uc_AskForFTPInformation1.Username = ""
        '
        'frm_LiveReportCustomFTP
        '
        Me.AutoScaleDimensions = New SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New Size(295, 248)
        Me.Controls.Add(Me.btn_TestFTP)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.Uc_AskForFTPInformation1)
        Me.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LiveReportCustomFTP"
        Me.Text = "frm_LiveReportCustomFTP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Uc_AskForFTPInformation1 As uc_AskForFTPInformation
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As ImageList
    Friend WithEvents btn_TestFTP As Button
End Class
