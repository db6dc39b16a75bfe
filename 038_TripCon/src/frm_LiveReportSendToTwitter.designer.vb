<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LiveReportSendToTwitter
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
        Me.edt_Message = New System.Windows.Forms.TextBox()
        Me.btn_SendToTwitter = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Info
        '
        Me.lbl_Info.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Info.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(465, 45)
        Me.lbl_Info.TabIndex = 1
        Me.lbl_Info.Text = "sie können hier eine NAchricht eingeben, die bei Twitter angezeigt wird."
        '
        'edt_Message
        '
        Me.edt_Message.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edt_Message.Location = New System.Drawing.Point(15, 45)
        Me.edt_Message.Multiline = True
        Me.edt_Message.Name = "edt_Message"
        Me.edt_Message.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.edt_Message.Size = New System.Drawing.Size(461, 184)
        Me.edt_Message.TabIndex = 2
        Me.edt_Message.WordWrap = False
        '
        'btn_SendToTwitter
        '
        Me.btn_SendToTwitter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SendToTwitter.Image = My.Resources.Resources.Twitter_Logo_Blue_White_40
        Me.btn_SendToTwitter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SendToTwitter.Location = New System.Drawing.Point(168, 235)
        Me.btn_SendToTwitter.Name = "btn_SendToTwitter"
        Me.btn_SendToTwitter.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btn_SendToTwitter.Size = New System.Drawing.Size(309, 54)
        Me.btn_SendToTwitter.TabIndex = 0
        Me.btn_SendToTwitter.Text = "btn_SendToTwitter"
        Me.btn_SendToTwitter.UseVisualStyleBackColor = True
        '
        'frm_LiveReportSendToTwitter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 300)
        Me.Controls.Add(Me.edt_Message)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.btn_SendToTwitter)
        Me.Name = "frm_LiveReportSendToTwitter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_LiveReportSendToTwitter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_SendToTwitter As System.Windows.Forms.Button
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents edt_Message As System.Windows.Forms.TextBox
End Class
