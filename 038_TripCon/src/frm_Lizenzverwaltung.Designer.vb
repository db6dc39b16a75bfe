<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Lizenzverwaltung
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Lizenzverwaltung))
        Me.edt_SerialNumber = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnl_Lizenzen = New System.Windows.Forms.Panel()
        Me.pnl_LicInf = New TripCon.Classes.LicInfPanel()
        Me.btn_AddSerialNumber = New System.Windows.Forms.Button()
        Me.lst_Images = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl_SystemCode = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.edt_EMail = New System.Windows.Forms.TextBox()
        Me.btn_GenerateLizenzanforderung = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_OpenTCL = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.pnl_Lizenzen.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'edt_SerialNumber
        '
        Me.edt_SerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.edt_SerialNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.edt_SerialNumber.Location = New System.Drawing.Point(3, 328)
        Me.edt_SerialNumber.Name = "edt_SerialNumber"
        Me.edt_SerialNumber.Size = New System.Drawing.Size(242, 22)
        Me.edt_SerialNumber.TabIndex = 0
        Me.edt_SerialNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btn_OpenTCL)
        Me.Panel1.Controls.Add(Me.pnl_Lizenzen)
        Me.Panel1.Controls.Add(Me.btn_AddSerialNumber)
        Me.Panel1.Controls.Add(Me.edt_SerialNumber)
        Me.Panel1.Location = New System.Drawing.Point(12, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 368)
        Me.Panel1.TabIndex = 1
        '
        'pnl_Lizenzen
        '
        Me.pnl_Lizenzen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnl_Lizenzen.Controls.Add(Me.pnl_LicInf)
        Me.pnl_Lizenzen.Location = New System.Drawing.Point(1, 1)
        Me.pnl_Lizenzen.Name = "pnl_Lizenzen"
        Me.pnl_Lizenzen.Size = New System.Drawing.Size(550, 312)
        Me.pnl_Lizenzen.TabIndex = 3
        '
        'pnl_LicInf
        '
        Me.pnl_LicInf.AutoScroll = True
        Me.pnl_LicInf.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.pnl_LicInf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_LicInf.Location = New System.Drawing.Point(0, 0)
        Me.pnl_LicInf.Name = "pnl_LicInf"
        Me.pnl_LicInf.Size = New System.Drawing.Size(550, 312)
        Me.pnl_LicInf.TabIndex = 0
        '
        'btn_AddSerialNumber
        '
        Me.btn_AddSerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddSerialNumber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddSerialNumber.ImageIndex = 0
        Me.btn_AddSerialNumber.ImageList = Me.lst_Images
        Me.btn_AddSerialNumber.Location = New System.Drawing.Point(251, 319)
        Me.btn_AddSerialNumber.Name = "btn_AddSerialNumber"
        Me.btn_AddSerialNumber.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btn_AddSerialNumber.Size = New System.Drawing.Size(105, 40)
        Me.btn_AddSerialNumber.TabIndex = 2
        Me.btn_AddSerialNumber.Text = "OK"
        Me.btn_AddSerialNumber.UseVisualStyleBackColor = True
        '
        'lst_Images
        '
        Me.lst_Images.ImageStream = CType(resources.GetObject("lst_Images.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.lst_Images.TransparentColor = System.Drawing.Color.Fuchsia
        Me.lst_Images.Images.SetKeyName(0, "accept.bmp")
        Me.lst_Images.Images.SetKeyName(1, "delete.bmp")
        Me.lst_Images.Images.SetKeyName(2, "open")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(15, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(242, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Seriennummer"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(318, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "TripCon"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(464, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "aktiviert"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.edt_EMail)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.lbl_SystemCode)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(12, 405)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(552, 68)
        Me.Panel2.TabIndex = 2
        '
        'lbl_SystemCode
        '
        Me.lbl_SystemCode.AutoSize = True
        Me.lbl_SystemCode.Location = New System.Drawing.Point(146, 6)
        Me.lbl_SystemCode.Name = "lbl_SystemCode"
        Me.lbl_SystemCode.Size = New System.Drawing.Size(246, 16)
        Me.lbl_SystemCode.TabIndex = 2
        Me.lbl_SystemCode.Text = "EBBEM-RKCIZ-BEMRR-QGAYD-AMBWI"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Systemcode"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "E-Mail Adresse"
        '
        'edt_EMail
        '
        Me.edt_EMail.Location = New System.Drawing.Point(149, 34)
        Me.edt_EMail.Name = "edt_EMail"
        Me.edt_EMail.Size = New System.Drawing.Size(319, 22)
        Me.edt_EMail.TabIndex = 0
        '
        'btn_GenerateLizenzanforderung
        '
        Me.btn_GenerateLizenzanforderung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_GenerateLizenzanforderung.ImageIndex = 0
        Me.btn_GenerateLizenzanforderung.ImageList = Me.lst_Images
        Me.btn_GenerateLizenzanforderung.Location = New System.Drawing.Point(230, 489)
        Me.btn_GenerateLizenzanforderung.Name = "btn_GenerateLizenzanforderung"
        Me.btn_GenerateLizenzanforderung.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btn_GenerateLizenzanforderung.Size = New System.Drawing.Size(164, 52)
        Me.btn_GenerateLizenzanforderung.TabIndex = 2
        Me.btn_GenerateLizenzanforderung.Text = "Lizenzanforderung erzeugen"
        Me.btn_GenerateLizenzanforderung.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.lst_Images
        Me.btn_Close.Location = New System.Drawing.Point(400, 489)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btn_Close.Size = New System.Drawing.Size(164, 52)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_OpenTCL
        '
        Me.btn_OpenTCL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OpenTCL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OpenTCL.ImageKey = "open"
        Me.btn_OpenTCL.ImageList = Me.lst_Images
        Me.btn_OpenTCL.Location = New System.Drawing.Point(371, 319)
        Me.btn_OpenTCL.Name = "btn_OpenTCL"
        Me.btn_OpenTCL.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btn_OpenTCL.Size = New System.Drawing.Size(175, 40)
        Me.btn_OpenTCL.TabIndex = 4
        Me.btn_OpenTCL.Text = "tcl-Datei importieren"
        Me.btn_OpenTCL.UseVisualStyleBackColor = True
        '
        'frm_Lizenzverwaltung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(571, 551)
        Me.Controls.Add(Me.btn_GenerateLizenzanforderung)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.Name = "frm_Lizenzverwaltung"
        Me.Text = "Lizenzverwaltung"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_Lizenzen.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents edt_SerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_AddSerialNumber As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lst_Images As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbl_SystemCode As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents edt_EMail As System.Windows.Forms.TextBox
    Friend WithEvents btn_GenerateLizenzanforderung As System.Windows.Forms.Button
    Friend WithEvents pnl_Lizenzen As System.Windows.Forms.Panel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents pnl_LicInf As TripCon.Classes.LicInfPanel
    Friend WithEvents btn_OpenTCL As System.Windows.Forms.Button
End Class
