<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_AskForFTPInformation
    Inherits System.Windows.Forms.UserControl

    'Das Steuerelement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_IPAddress = New System.Windows.Forms.Label()
        Me.edt_IPAddress = New iptb.IPTextBox()
        Me.lbl_Username = New System.Windows.Forms.Label()
        Me.edt_Username = New System.Windows.Forms.TextBox()
        Me.lbl_Password = New System.Windows.Forms.Label()
        Me.edt_Password = New System.Windows.Forms.TextBox()
        Me.chk_Anonymous = New System.Windows.Forms.CheckBox()
        Me.rb_ActiveMode = New System.Windows.Forms.RadioButton()
        Me.rb_PassiveMode = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.AutoSize = True
        Me.lbl_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_IPAddress.Location = New System.Drawing.Point(0, 0)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.TabIndex = 0
        Me.lbl_IPAddress.Text = "lbl_IPAddress"
        '
        'edt_IPAddress
        '
        Me.edt_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.edt_IPAddress.Location = New System.Drawing.Point(0, 19)
        Me.edt_IPAddress.Name = "edt_IPAddress"
        Me.edt_IPAddress.Size = New System.Drawing.Size(270, 24)
        Me.edt_IPAddress.TabIndex = 1
        Me.edt_IPAddress.ToolTipText = ""
        '
        'lbl_Username
        '
        Me.lbl_Username.AutoSize = True
        Me.lbl_Username.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Username.Location = New System.Drawing.Point(0, 48)
        Me.lbl_Username.Name = "lbl_Username"
        Me.lbl_Username.TabIndex = 2
        Me.lbl_Username.Text = "lbl_Username"
        '
        'edt_Username
        '
        Me.edt_Username.Location = New System.Drawing.Point(0, 67)
        Me.edt_Username.Name = "edt_Username"
        Me.edt_Username.Size = New System.Drawing.Size(270, 22)
        Me.edt_Username.TabIndex = 3
        '
        'lbl_Password
        '
        Me.lbl_Password.AutoSize = True
        Me.lbl_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password.Location = New System.Drawing.Point(0, 94)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.TabIndex = 4
        Me.lbl_Password.Text = "lbl_Password"
        '
        'edt_Password
        '
        Me.edt_Password.Location = New System.Drawing.Point(0, 113)
        Me.edt_Password.Name = "edt_Password"
        Me.edt_Password.Size = New System.Drawing.Size(270, 22)
        Me.edt_Password.TabIndex = 5
        Me.edt_Password.UseSystemPasswordChar = True
        '
        'chk_Anonymous
        '
        Me.chk_Anonymous.AutoSize = True
        Me.chk_Anonymous.BackColor = System.Drawing.Color.Transparent
        Me.chk_Anonymous.Location = New System.Drawing.Point(0, 142)
        Me.chk_Anonymous.Name = "chk_Anonymous"
        Me.chk_Anonymous.TabIndex = 6
        Me.chk_Anonymous.Text = "chk_Anonymous"
        Me.chk_Anonymous.UseVisualStyleBackColor = False
        '
        'rb_ActiveMode
        '
        Me.rb_ActiveMode.AutoSize = True
        Me.rb_ActiveMode.BackColor = System.Drawing.Color.Transparent
        Me.rb_ActiveMode.Location = New System.Drawing.Point(0, 168)
        Me.rb_ActiveMode.Name = "rb_ActiveMode"
        Me.rb_ActiveMode.TabIndex = 7
        Me.rb_ActiveMode.Text = "rb_ActiveMode"
        Me.rb_ActiveMode.UseVisualStyleBackColor = False
        '
        'rb_PassiveMode
        '
        Me.rb_PassiveMode.AutoSize = True
        Me.rb_PassiveMode.BackColor = System.Drawing.Color.Transparent
        Me.rb_PassiveMode.Checked = True
        Me.rb_PassiveMode.Location = New System.Drawing.Point(140, 168)
        Me.rb_PassiveMode.Name = "rb_PassiveMode"
        Me.rb_PassiveMode.TabIndex = 8
        Me.rb_PassiveMode.TabStop = True
        Me.rb_PassiveMode.Text = "rb_PassiveMode"
        Me.rb_PassiveMode.UseVisualStyleBackColor = False
        '
        'uc_AskForFTPInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rb_PassiveMode)
        Me.Controls.Add(Me.rb_ActiveMode)
        Me.Controls.Add(Me.chk_Anonymous)
        Me.Controls.Add(Me.edt_Password)
        Me.Controls.Add(Me.lbl_Password)
        Me.Controls.Add(Me.edt_Username)
        Me.Controls.Add(Me.lbl_Username)
        Me.Controls.Add(Me.edt_IPAddress)
        Me.Controls.Add(Me.lbl_IPAddress)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "uc_AskForFTPInformation"
        Me.Size = New System.Drawing.Size(275, 192)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents edt_IPAddress As iptb.IPTextBox
    Friend WithEvents lbl_Username As System.Windows.Forms.Label
    Friend WithEvents edt_Username As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents edt_Password As System.Windows.Forms.TextBox
    Friend WithEvents chk_Anonymous As System.Windows.Forms.CheckBox
    Friend WithEvents rb_ActiveMode As System.Windows.Forms.RadioButton
    Friend WithEvents rb_PassiveMode As System.Windows.Forms.RadioButton
End Class
