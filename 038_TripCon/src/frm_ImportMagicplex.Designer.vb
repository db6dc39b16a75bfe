<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ImportMagicplex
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ImportMagicplex))
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_IPAddress = New System.Windows.Forms.Label()
        Me.edt_IPAddress = New iptb.IPTextBox()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImageKey = "accept"
        Me.btn_OK.ImageList = Me.ButtonPics
        Me.btn_OK.Location = New System.Drawing.Point(12, 139)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(115, 25)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "ok"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "accept")
        Me.ButtonPics.Images.SetKeyName(1, "close")
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImageKey = "close"
        Me.btn_Cancel.ImageList = Me.ButtonPics
        Me.btn_Cancel.Location = New System.Drawing.Point(129, 139)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(115, 25)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.AutoSize = True
        Me.lbl_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_IPAddress.Location = New System.Drawing.Point(12, 97)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.Size = New System.Drawing.Size(55, 13)
        Me.lbl_IPAddress.TabIndex = 1
        Me.lbl_IPAddress.Text = "ip adresse"
        '
        'edt_IPAddress
        '
        Me.edt_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.edt_IPAddress.Location = New System.Drawing.Point(12, 113)
        Me.edt_IPAddress.Name = "edt_IPAddress"
        Me.edt_IPAddress.Size = New System.Drawing.Size(232, 20)
        Me.edt_IPAddress.TabIndex = 2
        Me.edt_IPAddress.ToolTipText = ""
        '
        'lbl_Info
        '
        Me.lbl_Info.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Info.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(232, 89)
        Me.lbl_Info.TabIndex = 0
        Me.lbl_Info.Text = resources.GetString("lbl_Info.Text")
        '
        'frm_ImportMagicplex
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(256, 176)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.lbl_IPAddress)
        Me.Controls.Add(Me.edt_IPAddress)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frm_ImportMagicplex"
        Me.Text = "frm_ImportMagicplex"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents edt_IPAddress As iptb.IPTextBox
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
End Class
