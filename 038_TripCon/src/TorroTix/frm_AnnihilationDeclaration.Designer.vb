Imports TripCon
Namespace Global.TorroTix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AnnihilationDeclaration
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
        Me.web = New System.Windows.Forms.WebBrowser()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.lnk_SendenAn = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'web
        '
        Me.web.Location = New System.Drawing.Point(12, 117)
        Me.web.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web.Name = "web"
        Me.web.Size = New System.Drawing.Size(610, 351)
        Me.web.TabIndex = 0
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(497, 484)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(125, 25)
        Me.btn_Print.TabIndex = 1
        Me.btn_Print.Text = "drucken"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'lbl_Info
        '
        Me.lbl_Info.ForeColor = System.Drawing.Color.Red
        Me.lbl_Info.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(610, 36)
        Me.lbl_Info.TabIndex = 2
        Me.lbl_Info.Text = "Anzzahl möglicher Aktivierungen erreicht..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zeile 2"
        '
        'lnk_SendenAn
        '
        Me.lnk_SendenAn.Location = New System.Drawing.Point(9, 57)
        Me.lnk_SendenAn.Name = "lnk_SendenAn"
        Me.lnk_SendenAn.Size = New System.Drawing.Size(613, 57)
        Me.lnk_SendenAn.TabIndex = 3
        Me.lnk_SendenAn.TabStop = True
        Me.lnk_SendenAn.Text = "LinkLabel1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zeile 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zeile" &
    " 3"
        '
        'frm_AnnihilationDeclaration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 521)
        Me.Controls.Add(Me.lnk_SendenAn)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.web)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AnnihilationDeclaration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AnnihilationDeclaration"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents web As System.Windows.Forms.WebBrowser
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents lnk_SendenAn As System.Windows.Forms.LinkLabel
End Class
End Namespace
