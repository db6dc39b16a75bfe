<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_MFDSelection
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.lst_Devices = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(148, 104)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 25)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "Button_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Description
        '
        Me.lbl_Description.AutoSize = True
        Me.lbl_Description.Location = New System.Drawing.Point(12, 26)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(85, 15)
        Me.lbl_Description.TabIndex = 2
        Me.lbl_Description.Text = "frmMain_1177"
        '
        'lst_Devices
        '
        Me.lst_Devices.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_Devices.FormattingEnabled = True
        Me.lst_Devices.ItemHeight = 16
        Me.lst_Devices.Items.AddRange(New Object() {"zeile 1", "zeile 2", "zeile 3"})
        Me.lst_Devices.Location = New System.Drawing.Point(15, 44)
        Me.lst_Devices.Name = "lst_Devices"
        Me.lst_Devices.Size = New System.Drawing.Size(233, 52)
        Me.lst_Devices.TabIndex = 3
        '
        'frm_MFDSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 141)
        Me.Controls.Add(Me.lst_Devices)
        Me.Controls.Add(Me.lbl_Description)
        Me.Controls.Add(Me.btn_OK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_MFDSelection"
        Me.Text = "frmMain_1176"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_OK As Button
    Friend WithEvents lbl_Description As Label
    Friend WithEvents lst_Devices As ListBox
End Class
