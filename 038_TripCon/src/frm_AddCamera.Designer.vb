<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddCamera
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
        Me.rbtn_Webcam = New System.Windows.Forms.RadioButton()
        Me.rbtn_Mobotix = New System.Windows.Forms.RadioButton()
        Me.lst_Webcam = New System.Windows.Forms.ComboBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.edt_Comment = New System.Windows.Forms.TextBox()
        Me.lbl_Comment = New System.Windows.Forms.Label()
        Me.edt_IPAddress = New iptb.IPTextBox()
        Me.rbtn_GoProHero5 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'rbtn_Webcam
        '
        Me.rbtn_Webcam.AutoSize = True
        Me.rbtn_Webcam.BackColor = System.Drawing.Color.Transparent
        Me.rbtn_Webcam.Checked = True
        Me.rbtn_Webcam.Location = New System.Drawing.Point(41, 30)
        Me.rbtn_Webcam.Name = "rbtn_Webcam"
        Me.rbtn_Webcam.Size = New System.Drawing.Size(131, 24)
        Me.rbtn_Webcam.TabIndex = 0
        Me.rbtn_Webcam.TabStop = True
        Me.rbtn_Webcam.Text = "RadioButton1"
        Me.rbtn_Webcam.UseVisualStyleBackColor = False
        '
        'rbtn_Mobotix
        '
        Me.rbtn_Mobotix.AutoSize = True
        Me.rbtn_Mobotix.BackColor = System.Drawing.Color.Transparent
        Me.rbtn_Mobotix.Location = New System.Drawing.Point(41, 60)
        Me.rbtn_Mobotix.Name = "rbtn_Mobotix"
        Me.rbtn_Mobotix.Size = New System.Drawing.Size(131, 24)
        Me.rbtn_Mobotix.TabIndex = 1
        Me.rbtn_Mobotix.Text = "RadioButton2"
        Me.rbtn_Mobotix.UseVisualStyleBackColor = False
        '
        'lst_Webcam
        '
        Me.lst_Webcam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Webcam.FormattingEnabled = True
        Me.lst_Webcam.Location = New System.Drawing.Point(41, 143)
        Me.lst_Webcam.Name = "lst_Webcam"
        Me.lst_Webcam.Size = New System.Drawing.Size(233, 28)
        Me.lst_Webcam.TabIndex = 3
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(41, 244)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(233, 50)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "Button1"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'edt_Comment
        '
        Me.edt_Comment.Location = New System.Drawing.Point(41, 201)
        Me.edt_Comment.Name = "edt_Comment"
        Me.edt_Comment.Size = New System.Drawing.Size(233, 26)
        Me.edt_Comment.TabIndex = 5
        '
        'lbl_Comment
        '
        Me.lbl_Comment.AutoSize = True
        Me.lbl_Comment.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Comment.Location = New System.Drawing.Point(38, 182)
        Me.lbl_Comment.Name = "lbl_Comment"
        Me.lbl_Comment.Size = New System.Drawing.Size(59, 20)
        Me.lbl_Comment.TabIndex = 4
        Me.lbl_Comment.Text = "Label1"
        '
        'edt_IPAddress
        '
        Me.edt_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.edt_IPAddress.Location = New System.Drawing.Point(41, 143)
        Me.edt_IPAddress.Name = "edt_IPAddress"
        Me.edt_IPAddress.Size = New System.Drawing.Size(233, 26)
        Me.edt_IPAddress.TabIndex = 2
        Me.edt_IPAddress.ToolTipText = ""
        '
        'rbtn_GoProHero5
        '
        Me.rbtn_GoProHero5.AutoSize = True
        Me.rbtn_GoProHero5.BackColor = System.Drawing.Color.Transparent
        Me.rbtn_GoProHero5.Location = New System.Drawing.Point(41, 90)
        Me.rbtn_GoProHero5.Name = "rbtn_GoProHero5"
        Me.rbtn_GoProHero5.Size = New System.Drawing.Size(253, 24)
        Me.rbtn_GoProHero5.TabIndex = 7
        Me.rbtn_GoProHero5.Text = "GoPro HERO5 Black/Session"
        Me.rbtn_GoProHero5.UseVisualStyleBackColor = False
        '
        'frm_AddCamera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(315, 306)
        Me.Controls.Add(Me.rbtn_GoProHero5)
        Me.Controls.Add(Me.edt_IPAddress)
        Me.Controls.Add(Me.lbl_Comment)
        Me.Controls.Add(Me.edt_Comment)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.lst_Webcam)
        Me.Controls.Add(Me.rbtn_Mobotix)
        Me.Controls.Add(Me.rbtn_Webcam)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddCamera"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Camera hinzufügen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtn_Webcam As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Mobotix As System.Windows.Forms.RadioButton
    Friend WithEvents lst_Webcam As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents edt_Comment As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Comment As System.Windows.Forms.Label
    Friend WithEvents edt_IPAddress As iptb.IPTextBox
    Friend WithEvents rbtn_GoProHero5 As Windows.Forms.RadioButton
End Class
