<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.edt_Install = New System.Windows.Forms.RichTextBox
        Me.pnl_PathConfig = New System.Windows.Forms.Panel
        Me.btn_Back = New System.Windows.Forms.Button
        Me.btn_Next = New System.Windows.Forms.Button
        Me.btn_ChangePath = New System.Windows.Forms.Button
        Me.lbl_Path = New System.Windows.Forms.Label
        Me.lbl_PathBody = New System.Windows.Forms.Label
        Me.lbl_PathHeader = New System.Windows.Forms.Label
        Me.pnl_DeleteData = New System.Windows.Forms.Panel
        Me.btn_DeleteData = New System.Windows.Forms.Button
        Me.lst_DeleteData = New System.Windows.Forms.CheckedListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnl_Uninstall = New System.Windows.Forms.Panel
        Me.pnl_UninstallOverview = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.edt_UninstallOverview = New System.Windows.Forms.RichTextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.btn_BackToUninstallApps = New System.Windows.Forms.Button
        Me.btn_UninstallComplete = New System.Windows.Forms.Button
        Me.pnl_Install = New System.Windows.Forms.Panel
        Me.pnl_InstallOverview = New System.Windows.Forms.Panel
        Me.pnl_FinishInstall = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.btn_BackToPathConfig = New System.Windows.Forms.Button
        Me.btn_Install = New System.Windows.Forms.Button
        Me.pnl_Update = New System.Windows.Forms.Panel
        Me.edt_Update = New System.Windows.Forms.RichTextBox
        Me.btn_Close = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.lnk_WindowsUpdate = New System.Windows.Forms.LinkLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnl_PathConfig.SuspendLayout()
        Me.pnl_DeleteData.SuspendLayout()
        Me.pnl_Uninstall.SuspendLayout()
        Me.pnl_UninstallOverview.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_Install.SuspendLayout()
        Me.pnl_InstallOverview.SuspendLayout()
        Me.pnl_FinishInstall.SuspendLayout()
        Me.pnl_Update.SuspendLayout()
        Me.SuspendLayout()
        '
        'edt_Install
        '
        Me.edt_Install.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edt_Install.Location = New System.Drawing.Point(0, 0)
        Me.edt_Install.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.edt_Install.Name = "edt_Install"
        Me.edt_Install.ReadOnly = True
        Me.edt_Install.Size = New System.Drawing.Size(419, 194)
        Me.edt_Install.TabIndex = 0
        Me.edt_Install.Text = ""
        '
        'pnl_PathConfig
        '
        Me.pnl_PathConfig.Controls.Add(Me.btn_Back)
        Me.pnl_PathConfig.Controls.Add(Me.btn_Next)
        Me.pnl_PathConfig.Controls.Add(Me.btn_ChangePath)
        Me.pnl_PathConfig.Controls.Add(Me.lbl_Path)
        Me.pnl_PathConfig.Controls.Add(Me.lbl_PathBody)
        Me.pnl_PathConfig.Controls.Add(Me.lbl_PathHeader)
        Me.pnl_PathConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_PathConfig.Location = New System.Drawing.Point(0, 0)
        Me.pnl_PathConfig.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnl_PathConfig.Name = "pnl_PathConfig"
        Me.pnl_PathConfig.Size = New System.Drawing.Size(419, 275)
        Me.pnl_PathConfig.TabIndex = 6
        '
        'btn_Back
        '
        Me.btn_Back.Enabled = False
        Me.btn_Back.Location = New System.Drawing.Point(14, 238)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(100, 25)
        Me.btn_Back.TabIndex = 2
        Me.btn_Back.Text = "<< Zurück"
        Me.btn_Back.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(307, 238)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(100, 25)
        Me.btn_Next.TabIndex = 0
        Me.btn_Next.Text = "Weiter >>"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'btn_ChangePath
        '
        Me.btn_ChangePath.Location = New System.Drawing.Point(14, 187)
        Me.btn_ChangePath.Name = "btn_ChangePath"
        Me.btn_ChangePath.Size = New System.Drawing.Size(100, 25)
        Me.btn_ChangePath.TabIndex = 1
        Me.btn_ChangePath.Text = "Ändern"
        Me.btn_ChangePath.UseVisualStyleBackColor = True
        '
        'lbl_Path
        '
        Me.lbl_Path.Location = New System.Drawing.Point(12, 166)
        Me.lbl_Path.Name = "lbl_Path"
        Me.lbl_Path.Size = New System.Drawing.Size(383, 18)
        Me.lbl_Path.TabIndex = 3
        Me.lbl_Path.Text = "C:\Programme\TripCon\Backup"
        '
        'lbl_PathBody
        '
        Me.lbl_PathBody.Location = New System.Drawing.Point(12, 74)
        Me.lbl_PathBody.Name = "lbl_PathBody"
        Me.lbl_PathBody.Size = New System.Drawing.Size(383, 80)
        Me.lbl_PathBody.TabIndex = 2
        Me.lbl_PathBody.Text = resources.GetString("lbl_PathBody.Text")
        '
        'lbl_PathHeader
        '
        Me.lbl_PathHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PathHeader.Location = New System.Drawing.Point(12, 11)
        Me.lbl_PathHeader.Name = "lbl_PathHeader"
        Me.lbl_PathHeader.Size = New System.Drawing.Size(383, 55)
        Me.lbl_PathHeader.TabIndex = 1
        Me.lbl_PathHeader.Text = "Es wird das Verzeichnis zur Übergabe von extern erzeugten Bilddateien, die einen A" & _
            "utologeintrag auslösen sollen, angelegt."
        Me.lbl_PathHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_DeleteData
        '
        Me.pnl_DeleteData.Controls.Add(Me.btn_DeleteData)
        Me.pnl_DeleteData.Controls.Add(Me.lst_DeleteData)
        Me.pnl_DeleteData.Controls.Add(Me.Label4)
        Me.pnl_DeleteData.Controls.Add(Me.Label5)
        Me.pnl_DeleteData.Controls.Add(Me.Label6)
        Me.pnl_DeleteData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_DeleteData.Location = New System.Drawing.Point(0, 0)
        Me.pnl_DeleteData.Name = "pnl_DeleteData"
        Me.pnl_DeleteData.Size = New System.Drawing.Size(419, 275)
        Me.pnl_DeleteData.TabIndex = 13
        '
        'btn_DeleteData
        '
        Me.btn_DeleteData.Location = New System.Drawing.Point(307, 245)
        Me.btn_DeleteData.Name = "btn_DeleteData"
        Me.btn_DeleteData.Size = New System.Drawing.Size(100, 25)
        Me.btn_DeleteData.TabIndex = 16
        Me.btn_DeleteData.Text = "Weiter >>"
        Me.btn_DeleteData.UseVisualStyleBackColor = True
        '
        'lst_DeleteData
        '
        Me.lst_DeleteData.BackColor = System.Drawing.SystemColors.Control
        Me.lst_DeleteData.CheckOnClick = True
        Me.lst_DeleteData.FormattingEnabled = True
        Me.lst_DeleteData.Items.AddRange(New Object() {"D:\Projekte\OBLEVIO\TripCon\Backup", "D:\Projekte\OBLEVIO\TripCon\Export\Audio", "D:\Projekte\OBLEVIO\TripCon\Export\Bilder", "D:\Projekte\OBLEVIO\TripCon\Export\GoogleEarth", "D:\Projekte\OBLEVIO\TripCon\Import\RemoteFoto", "D:\Projekte\OBLEVIO\TripCon\Logfiles"})
        Me.lst_DeleteData.Location = New System.Drawing.Point(15, 133)
        Me.lst_DeleteData.Name = "lst_DeleteData"
        Me.lst_DeleteData.Size = New System.Drawing.Size(392, 88)
        Me.lst_DeleteData.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(395, 37)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Wählen Sie die zu löschenden Verzeichnisse aus und klicken Sie auf ""Weiter"". Nicht " & _
            "markierte Verzeichnisse bleiben erhalten!"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(395, 54)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "In den aufgeführten Verzeichnissen befinden sich Daten die von TripCon erzeugt wur" & _
            "den."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 19)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Daten löschen?"
        '
        'pnl_Uninstall
        '
        Me.pnl_Uninstall.Controls.Add(Me.pnl_UninstallOverview)
        Me.pnl_Uninstall.Controls.Add(Me.pnl_DeleteData)
        Me.pnl_Uninstall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Uninstall.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Uninstall.Name = "pnl_Uninstall"
        Me.pnl_Uninstall.Size = New System.Drawing.Size(419, 275)
        Me.pnl_Uninstall.TabIndex = 17
        '
        'pnl_UninstallOverview
        '
        Me.pnl_UninstallOverview.Controls.Add(Me.Panel1)
        Me.pnl_UninstallOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_UninstallOverview.Location = New System.Drawing.Point(0, 0)
        Me.pnl_UninstallOverview.Name = "pnl_UninstallOverview"
        Me.pnl_UninstallOverview.Size = New System.Drawing.Size(419, 275)
        Me.pnl_UninstallOverview.TabIndex = 20
        Me.pnl_UninstallOverview.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.edt_UninstallOverview)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 269)
        Me.Panel1.TabIndex = 24
        '
        'edt_UninstallOverview
        '
        Me.edt_UninstallOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edt_UninstallOverview.Location = New System.Drawing.Point(0, 0)
        Me.edt_UninstallOverview.Name = "edt_UninstallOverview"
        Me.edt_UninstallOverview.ReadOnly = True
        Me.edt_UninstallOverview.Size = New System.Drawing.Size(413, 191)
        Me.edt_UninstallOverview.TabIndex = 0
        Me.edt_UninstallOverview.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btn_BackToUninstallApps)
        Me.Panel2.Controls.Add(Me.btn_UninstallComplete)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(413, 78)
        Me.Panel2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(5, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(399, 36)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Mit ""Fertigstellen"" werden die Datenverzeichnisse unwiderruflich gelöscht."
        '
        'btn_BackToUninstallApps
        '
        Me.btn_BackToUninstallApps.Location = New System.Drawing.Point(8, 43)
        Me.btn_BackToUninstallApps.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_BackToUninstallApps.Name = "btn_BackToUninstallApps"
        Me.btn_BackToUninstallApps.Size = New System.Drawing.Size(100, 25)
        Me.btn_BackToUninstallApps.TabIndex = 20
        Me.btn_BackToUninstallApps.Text = "<< Zurück"
        Me.btn_BackToUninstallApps.UseVisualStyleBackColor = True
        '
        'btn_UninstallComplete
        '
        Me.btn_UninstallComplete.Location = New System.Drawing.Point(300, 43)
        Me.btn_UninstallComplete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_UninstallComplete.Name = "btn_UninstallComplete"
        Me.btn_UninstallComplete.Size = New System.Drawing.Size(100, 25)
        Me.btn_UninstallComplete.TabIndex = 21
        Me.btn_UninstallComplete.Text = "Fertigstellen"
        Me.btn_UninstallComplete.UseVisualStyleBackColor = True
        '
        'pnl_Install
        '
        Me.pnl_Install.Controls.Add(Me.pnl_InstallOverview)
        Me.pnl_Install.Controls.Add(Me.pnl_PathConfig)
        Me.pnl_Install.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Install.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Install.Name = "pnl_Install"
        Me.pnl_Install.Size = New System.Drawing.Size(419, 275)
        Me.pnl_Install.TabIndex = 17
        '
        'pnl_InstallOverview
        '
        Me.pnl_InstallOverview.Controls.Add(Me.edt_Install)
        Me.pnl_InstallOverview.Controls.Add(Me.pnl_FinishInstall)
        Me.pnl_InstallOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_InstallOverview.Location = New System.Drawing.Point(0, 0)
        Me.pnl_InstallOverview.Name = "pnl_InstallOverview"
        Me.pnl_InstallOverview.Size = New System.Drawing.Size(419, 275)
        Me.pnl_InstallOverview.TabIndex = 24
        '
        'pnl_FinishInstall
        '
        Me.pnl_FinishInstall.Controls.Add(Me.Label2)
        Me.pnl_FinishInstall.Controls.Add(Me.btn_BackToPathConfig)
        Me.pnl_FinishInstall.Controls.Add(Me.btn_Install)
        Me.pnl_FinishInstall.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_FinishInstall.Location = New System.Drawing.Point(0, 194)
        Me.pnl_FinishInstall.Name = "pnl_FinishInstall"
        Me.pnl_FinishInstall.Size = New System.Drawing.Size(419, 81)
        Me.pnl_FinishInstall.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(399, 36)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Mit ""Fertigstellen"" werden die Datenverzeichnisse erstellt und die Installation fo" & _
            "rtgesetzt."
        '
        'btn_BackToPathConfig
        '
        Me.btn_BackToPathConfig.Location = New System.Drawing.Point(14, 44)
        Me.btn_BackToPathConfig.Name = "btn_BackToPathConfig"
        Me.btn_BackToPathConfig.Size = New System.Drawing.Size(100, 25)
        Me.btn_BackToPathConfig.TabIndex = 4
        Me.btn_BackToPathConfig.Text = "<< Zurück"
        Me.btn_BackToPathConfig.UseVisualStyleBackColor = True
        '
        'btn_Install
        '
        Me.btn_Install.Location = New System.Drawing.Point(307, 44)
        Me.btn_Install.Name = "btn_Install"
        Me.btn_Install.Size = New System.Drawing.Size(100, 25)
        Me.btn_Install.TabIndex = 3
        Me.btn_Install.Text = "Fertigstellen"
        Me.btn_Install.UseVisualStyleBackColor = True
        '
        'pnl_Update
        '
        Me.pnl_Update.Controls.Add(Me.edt_Update)
        Me.pnl_Update.Controls.Add(Me.btn_Close)
        Me.pnl_Update.Controls.Add(Me.Label9)
        Me.pnl_Update.Controls.Add(Me.lnk_WindowsUpdate)
        Me.pnl_Update.Controls.Add(Me.Label8)
        Me.pnl_Update.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Update.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Update.Name = "pnl_Update"
        Me.pnl_Update.Size = New System.Drawing.Size(419, 275)
        Me.pnl_Update.TabIndex = 1
        '
        'edt_Update
        '
        Me.edt_Update.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edt_Update.Location = New System.Drawing.Point(0, 0)
        Me.edt_Update.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.edt_Update.Name = "edt_Update"
        Me.edt_Update.ReadOnly = True
        Me.edt_Update.Size = New System.Drawing.Size(419, 275)
        Me.edt_Update.TabIndex = 1
        Me.edt_Update.Text = ""
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(268, 236)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(127, 25)
        Me.btn_Close.TabIndex = 6
        Me.btn_Close.Text = "Beenden"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(382, 58)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Wenn Sie jetzt nicht nach Updates suchen möchten, klicken Sie auf 'Beenden' und f" & _
            "ühren Sie Windows Update später aus."
        '
        'lnk_WindowsUpdate
        '
        Me.lnk_WindowsUpdate.AutoSize = True
        Me.lnk_WindowsUpdate.Location = New System.Drawing.Point(24, 98)
        Me.lnk_WindowsUpdate.Name = "lnk_WindowsUpdate"
        Me.lnk_WindowsUpdate.Size = New System.Drawing.Size(206, 19)
        Me.lnk_WindowsUpdate.TabIndex = 4
        Me.lnk_WindowsUpdate.TabStop = True
        Me.lnk_WindowsUpdate.Text = "Jetzt nach Updates suchen"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(24, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(382, 68)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Es wurden Softwareprodukte von Microsoft installiert. Bitte führen Sie Windows Up" & _
            "date aus, um aktuelle Sicherheits- updates zu installieren."
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 275)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_Update)
        Me.Controls.Add(Me.pnl_Uninstall)
        Me.Controls.Add(Me.pnl_Install)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Installation"
        Me.pnl_PathConfig.ResumeLayout(False)
        Me.pnl_DeleteData.ResumeLayout(False)
        Me.pnl_DeleteData.PerformLayout()
        Me.pnl_Uninstall.ResumeLayout(False)
        Me.pnl_UninstallOverview.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnl_Install.ResumeLayout(False)
        Me.pnl_InstallOverview.ResumeLayout(False)
        Me.pnl_FinishInstall.ResumeLayout(False)
        Me.pnl_Update.ResumeLayout(False)
        Me.pnl_Update.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents edt_Install As System.Windows.Forms.RichTextBox
    Friend WithEvents pnl_PathConfig As System.Windows.Forms.Panel
    Friend WithEvents lbl_PathHeader As System.Windows.Forms.Label
    Friend WithEvents btn_ChangePath As System.Windows.Forms.Button
    Friend WithEvents lbl_Path As System.Windows.Forms.Label
    Friend WithEvents lbl_PathBody As System.Windows.Forms.Label
    Friend WithEvents btn_Back As System.Windows.Forms.Button
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents pnl_DeleteData As System.Windows.Forms.Panel
    Friend WithEvents btn_DeleteData As System.Windows.Forms.Button
    Friend WithEvents lst_DeleteData As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnl_Uninstall As System.Windows.Forms.Panel
    Friend WithEvents pnl_Install As System.Windows.Forms.Panel
    Friend WithEvents pnl_UninstallOverview As System.Windows.Forms.Panel
    Friend WithEvents edt_UninstallOverview As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_UninstallComplete As System.Windows.Forms.Button
    Friend WithEvents btn_BackToUninstallApps As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnl_InstallOverview As System.Windows.Forms.Panel
    Friend WithEvents pnl_FinishInstall As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_BackToPathConfig As System.Windows.Forms.Button
    Friend WithEvents btn_Install As System.Windows.Forms.Button
    Friend WithEvents pnl_Update As System.Windows.Forms.Panel
    Friend WithEvents edt_Update As System.Windows.Forms.RichTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lnk_WindowsUpdate As System.Windows.Forms.LinkLabel

End Class
