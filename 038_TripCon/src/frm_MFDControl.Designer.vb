<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MFDControl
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
        Me.pnl_NSSControl = New System.Windows.Forms.Panel()
        Me.btn_ZoomOut = New System.Windows.Forms.Button()
        Me.btn_ZoomIn = New System.Windows.Forms.Button()
        Me.btn_Menu = New System.Windows.Forms.Button()
        Me.btn_Page = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lbl_Copyright = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_ESC = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pic = New OBLEVIO.RtspMediaControl.RtspMediaControlLib()
        Me.pnl_NSSControl.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_NSSControl
        '
        Me.pnl_NSSControl.Controls.Add(Me.pic)
        Me.pnl_NSSControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_NSSControl.Location = New System.Drawing.Point(0, 0)
        Me.pnl_NSSControl.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnl_NSSControl.Name = "pnl_NSSControl"
        Me.pnl_NSSControl.Size = New System.Drawing.Size(617, 541)
        Me.pnl_NSSControl.TabIndex = 0
        '
        'btn_ZoomOut
        '
        Me.btn_ZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ZoomOut.Location = New System.Drawing.Point(10, 162)
        Me.btn_ZoomOut.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_ZoomOut.Name = "btn_ZoomOut"
        Me.btn_ZoomOut.Size = New System.Drawing.Size(125, 25)
        Me.btn_ZoomOut.TabIndex = 3
        Me.btn_ZoomOut.Text = "btn_ZoomOut"
        Me.btn_ZoomOut.UseVisualStyleBackColor = True
        '
        'btn_ZoomIn
        '
        Me.btn_ZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ZoomIn.Location = New System.Drawing.Point(10, 133)
        Me.btn_ZoomIn.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_ZoomIn.Name = "btn_ZoomIn"
        Me.btn_ZoomIn.Size = New System.Drawing.Size(125, 25)
        Me.btn_ZoomIn.TabIndex = 2
        Me.btn_ZoomIn.Text = "btn_ZoomIn"
        Me.btn_ZoomIn.UseVisualStyleBackColor = True
        '
        'btn_Menu
        '
        Me.btn_Menu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Menu.Location = New System.Drawing.Point(11, 88)
        Me.btn_Menu.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_Menu.Name = "btn_Menu"
        Me.btn_Menu.Size = New System.Drawing.Size(125, 25)
        Me.btn_Menu.TabIndex = 1
        Me.btn_Menu.Text = "Menu"
        Me.btn_Menu.UseVisualStyleBackColor = True
        '
        'btn_Page
        '
        Me.btn_Page.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Page.Location = New System.Drawing.Point(11, 57)
        Me.btn_Page.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_Page.Name = "btn_Page"
        Me.btn_Page.Size = New System.Drawing.Size(125, 25)
        Me.btn_Page.TabIndex = 0
        Me.btn_Page.Text = "Page"
        Me.btn_Page.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(25, 362)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(25, 336)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 6
        Me.TextBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(25, 310)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 5
        Me.TextBox1.Visible = False
        '
        'lbl_Copyright
        '
        Me.lbl_Copyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Copyright.Location = New System.Drawing.Point(11, 511)
        Me.lbl_Copyright.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbl_Copyright.Name = "lbl_Copyright"
        Me.lbl_Copyright.Size = New System.Drawing.Size(125, 23)
        Me.lbl_Copyright.TabIndex = 4
        Me.lbl_Copyright.Text = "(C) OBLEVIO GMBH BERLIN"
        Me.lbl_Copyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.TripCon_Logo_ohne_Kreis_outline_transparent
        Me.PictureBox2.Location = New System.Drawing.Point(11, 392)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(125, 116)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.GoFree_Navico_Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(11, 189)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 141)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btn_ESC)
        Me.Panel1.Controls.Add(Me.btn_Page)
        Me.Panel1.Controls.Add(Me.btn_ZoomOut)
        Me.Panel1.Controls.Add(Me.btn_ZoomIn)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.btn_Menu)
        Me.Panel1.Controls.Add(Me.lbl_Copyright)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(617, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(147, 541)
        Me.Panel1.TabIndex = 1
        '
        'btn_ESC
        '
        Me.btn_ESC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ESC.Location = New System.Drawing.Point(11, 10)
        Me.btn_ESC.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_ESC.Name = "btn_ESC"
        Me.btn_ESC.Size = New System.Drawing.Size(125, 25)
        Me.btn_ESC.TabIndex = 8
        Me.btn_ESC.Text = "X"
        Me.btn_ESC.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 401)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 14)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 415)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 14)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 429)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 14)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Label3"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 443)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 14)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Label4"
        Me.Label4.Visible = False
        '
        'pic
        '
        Me.pic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic.Enabled = False
        Me.pic.Location = New System.Drawing.Point(0, 0)
        Me.pic.MinimumSize = New System.Drawing.Size(64, 52)
        Me.pic.name = "pic"
        Me.pic.RecordingTime = 20
        Me.pic.Size = New System.Drawing.Size(617, 541)
        Me.pic.TabIndex = 8
        '
        'frm_MFDControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 541)
        Me.Controls.Add(Me.pnl_NSSControl)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 580)
        Me.Name = "frm_MFDControl"
        Me.Text = "frm_Video"
        Me.pnl_NSSControl.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_NSSControl As System.Windows.Forms.Panel
    Friend WithEvents btn_Page As System.Windows.Forms.Button
    Friend WithEvents btn_Menu As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Copyright As System.Windows.Forms.Label
    Friend WithEvents btn_ZoomOut As System.Windows.Forms.Button
    Friend WithEvents btn_ZoomIn As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pic As OBLEVIO.RtspMediaControl.RtspMediaControlLib
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_ESC As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
