Namespace Global.iptb

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class IPTextBox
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
            Me.components = New System.ComponentModel.Container()
            Me.pnl_Frame = New System.Windows.Forms.Panel()
            Me.edt_Part1 = New System.Windows.Forms.TextBox()
            Me.lbl_Dot1 = New System.Windows.Forms.Label()
            Me.edt_Part2 = New System.Windows.Forms.TextBox()
            Me.lbl_Dot2 = New System.Windows.Forms.Label()
            Me.edt_Part3 = New System.Windows.Forms.TextBox()
            Me.lbl_Dot3 = New System.Windows.Forms.Label()
            Me.edt_Part4 = New System.Windows.Forms.TextBox()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.pnl_Frame.SuspendLayout()
            Me.SuspendLayout()
            '
            'pnl_Frame
            '
            Me.pnl_Frame.BackColor = System.Drawing.SystemColors.Window
            Me.pnl_Frame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.pnl_Frame.Controls.Add(Me.edt_Part4)
            Me.pnl_Frame.Controls.Add(Me.lbl_Dot3)
            Me.pnl_Frame.Controls.Add(Me.edt_Part3)
            Me.pnl_Frame.Controls.Add(Me.lbl_Dot2)
            Me.pnl_Frame.Controls.Add(Me.edt_Part2)
            Me.pnl_Frame.Controls.Add(Me.lbl_Dot1)
            Me.pnl_Frame.Controls.Add(Me.edt_Part1)
            Me.pnl_Frame.Dock = System.Windows.Forms.DockStyle.Fill
            Me.pnl_Frame.Location = New System.Drawing.Point(0, 0)
            Me.pnl_Frame.Name = "pnl_Frame"
            Me.pnl_Frame.Size = New System.Drawing.Size(232, 20)
            Me.pnl_Frame.TabIndex = 0
            '
            'edt_Part1
            '
            Me.edt_Part1.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.edt_Part1.MaxLength = 3
            Me.edt_Part1.Name = "edt_Part1"
            Me.edt_Part1.TabIndex = 0
            Me.edt_Part1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'lbl_Dot1
            '
            Me.lbl_Dot1.AutoSize = False
            Me.lbl_Dot1.Name = "lbl_Dot1"
            Me.lbl_Dot1.Text = "."
            Me.lbl_Dot1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            '
            'edt_Part2
            '
            Me.edt_Part2.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.edt_Part2.MaxLength = 3
            Me.edt_Part2.Name = "edt_Part2"
            Me.edt_Part2.TabIndex = 1
            Me.edt_Part2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'lbl_Dot2
            '
            Me.lbl_Dot2.AutoSize = False
            Me.lbl_Dot2.Name = "lbl_Dot2"
            Me.lbl_Dot2.Text = "."
            Me.lbl_Dot2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            '
            'edt_Part3
            '
            Me.edt_Part3.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.edt_Part3.MaxLength = 3
            Me.edt_Part3.Name = "edt_Part3"
            Me.edt_Part3.TabIndex = 2
            Me.edt_Part3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'lbl_Dot3
            '
            Me.lbl_Dot3.AutoSize = False
            Me.lbl_Dot3.Name = "lbl_Dot3"
            Me.lbl_Dot3.Text = "."
            Me.lbl_Dot3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            '
            'edt_Part4
            '
            Me.edt_Part4.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.edt_Part4.MaxLength = 3
            Me.edt_Part4.Name = "edt_Part4"
            Me.edt_Part4.TabIndex = 3
            Me.edt_Part4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'IPTextBox
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.pnl_Frame)
            Me.Name = "IPTextBox"
            Me.Size = New System.Drawing.Size(232, 20)
            Me.pnl_Frame.ResumeLayout(False)
            Me.pnl_Frame.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents pnl_Frame As System.Windows.Forms.Panel
        Friend WithEvents edt_Part1 As System.Windows.Forms.TextBox
        Friend WithEvents lbl_Dot1 As System.Windows.Forms.Label
        Friend WithEvents edt_Part2 As System.Windows.Forms.TextBox
        Friend WithEvents lbl_Dot2 As System.Windows.Forms.Label
        Friend WithEvents edt_Part3 As System.Windows.Forms.TextBox
        Friend WithEvents lbl_Dot3 As System.Windows.Forms.Label
        Friend WithEvents edt_Part4 As System.Windows.Forms.TextBox
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    End Class

End Namespace
