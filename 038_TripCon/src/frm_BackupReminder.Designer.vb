<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_BackupReminder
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
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.btn_Ignore = New System.Windows.Forms.Button()
        Me.btn_CreateBackup = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Info
        '
        Me.lbl_Info.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Info.Location = New System.Drawing.Point(16, 23)
        Me.lbl_Info.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(308, 41)
        Me.lbl_Info.TabIndex = 0
        Me.lbl_Info.Text = "Ihre letzte Datensicherung ist älter als 30 Tage."
        '
        'btn_Ignore
        '
        Me.btn_Ignore.Location = New System.Drawing.Point(12, 157)
        Me.btn_Ignore.Name = "btn_Ignore"
        Me.btn_Ignore.Size = New System.Drawing.Size(312, 50)
        Me.btn_Ignore.TabIndex = 5
        Me.btn_Ignore.Text = "&Weiter ohne Sicherung"
        Me.btn_Ignore.UseVisualStyleBackColor = True
        '
        'btn_CreateBackup
        '
        Me.btn_CreateBackup.Location = New System.Drawing.Point(12, 89)
        Me.btn_CreateBackup.Name = "btn_CreateBackup"
        Me.btn_CreateBackup.Size = New System.Drawing.Size(312, 50)
        Me.btn_CreateBackup.TabIndex = 6
        Me.btn_CreateBackup.Text = "Jetzt &sichern"
        Me.btn_CreateBackup.UseVisualStyleBackColor = True
        '
        'frm_BackupReminder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(343, 249)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_CreateBackup)
        Me.Controls.Add(Me.btn_Ignore)
        Me.Controls.Add(Me.lbl_Info)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm_BackupReminder"
        Me.Text = "Erinnerung"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents btn_Ignore As Button
    Friend WithEvents btn_CreateBackup As Button
End Class
