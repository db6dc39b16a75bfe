<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CreateReport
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
        Me.lbl_WaitInfo = New System.Windows.Forms.Label()
        Me.prg_Wait = New System.Windows.Forms.ProgressBar()
        Me.lbl_ProgressInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_WaitInfo
        '
        Me.lbl_WaitInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_WaitInfo.Location = New System.Drawing.Point(12, 9)
        Me.lbl_WaitInfo.Name = "lbl_WaitInfo"
        Me.lbl_WaitInfo.Size = New System.Drawing.Size(227, 53)
        Me.lbl_WaitInfo.TabIndex = 6
        Me.lbl_WaitInfo.Text = "Der Bericht wird erstellt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bitte warten Sie."
        Me.lbl_WaitInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'prg_Wait
        '
        Me.prg_Wait.Location = New System.Drawing.Point(12, 78)
        Me.prg_Wait.Name = "prg_Wait"
        Me.prg_Wait.Size = New System.Drawing.Size(227, 23)
        Me.prg_Wait.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prg_Wait.TabIndex = 5
        '
        'lbl_ProgressInfo
        '
        Me.lbl_ProgressInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ProgressInfo.Location = New System.Drawing.Point(12, 62)
        Me.lbl_ProgressInfo.Name = "lbl_ProgressInfo"
        Me.lbl_ProgressInfo.Size = New System.Drawing.Size(227, 23)
        Me.lbl_ProgressInfo.TabIndex = 7
        Me.lbl_ProgressInfo.Text = "Versuch 1 von 3"
        Me.lbl_ProgressInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbl_ProgressInfo.Visible = False
        '
        'frm_CreateReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(254, 115)
        Me.Controls.Add(Me.lbl_WaitInfo)
        Me.Controls.Add(Me.prg_Wait)
        Me.Controls.Add(Me.lbl_ProgressInfo)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_CreateReport"
        Me.Text = "frm_CreateReport"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbl_WaitInfo As Label
    Friend WithEvents prg_Wait As ProgressBar
    Friend WithEvents lbl_ProgressInfo As Label
End Class
