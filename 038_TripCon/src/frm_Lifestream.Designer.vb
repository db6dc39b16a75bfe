<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Lifestream
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The stream control belongs to the console; it goes back before the form's children
            ' are disposed.
            If disposing Then ReturnStream()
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
        Me.pnl_Stream = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnl_Stream
        '
        Me.pnl_Stream.BackColor = System.Drawing.Color.Black
        Me.pnl_Stream.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Stream.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Stream.Name = "pnl_Stream"
        Me.pnl_Stream.Size = New System.Drawing.Size(800, 600)
        Me.pnl_Stream.TabIndex = 0
        '
        'frm_Lifestream
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.pnl_Stream)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(320, 240)
        Me.Name = "frm_Lifestream"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_Lifestream"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_Stream As System.Windows.Forms.Panel
End Class
