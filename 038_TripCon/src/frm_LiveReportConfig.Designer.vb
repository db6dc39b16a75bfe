<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LiveReportConfig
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LiveReportConfig))
        Me.pnl_Facebook = New System.Windows.Forms.Panel
        Me.chk_FacebookShowMessageDialog = New System.Windows.Forms.CheckBox
        Me.chk_FacebookAutofillMessage = New System.Windows.Forms.CheckBox
        Me.rbtn_FacebookSendNoPicture = New System.Windows.Forms.RadioButton
        Me.rbtn_FacebookSendAllPictures = New System.Windows.Forms.RadioButton
        Me.rbtn_FacebookSendDefaultpictureOnly = New System.Windows.Forms.RadioButton
        Me.lst_AutoUploadRetryInterval = New System.Windows.Forms.ComboBox
        Me.lbl_TCWebAutoUploadRetryInterval = New System.Windows.Forms.Label
        Me.chk_TCLivereportAutoUpload = New System.Windows.Forms.CheckBox
        Me.lbl_LiveReportHeader = New System.Windows.Forms.Label
        Me.gbx_Facebook = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chk_FacebookSendTo = New System.Windows.Forms.CheckBox
        Me.gbx_Twitter = New System.Windows.Forms.GroupBox
        Me.chk_TwitterSendTo = New System.Windows.Forms.CheckBox
        Me.pnl_Twitter = New System.Windows.Forms.Panel
        Me.chk_TwitterShowMessageDialog = New System.Windows.Forms.CheckBox
        Me.chk_TwitterAutofillMessage = New System.Windows.Forms.CheckBox
        Me.rbtn_TwitterSendNoPicture = New System.Windows.Forms.RadioButton
        Me.rbtn_TwitterSendDefaultpictureOnly = New System.Windows.Forms.RadioButton
        Me.gbx_FTPVersand = New System.Windows.Forms.GroupBox
        Me.pnl_FTP = New System.Windows.Forms.Panel
        Me.rbtn_FTPSendNoPicture = New System.Windows.Forms.RadioButton
        Me.rbtn_FTPSendAllPictures = New System.Windows.Forms.RadioButton
        Me.rbtn_FTPSendDefaultpictureOnly = New System.Windows.Forms.RadioButton
        Me.btn_ConfigureFTPServer = New System.Windows.Forms.Button
        Me.chk_FTPSendToCustom = New System.Windows.Forms.CheckBox
        Me.chk_FTPSendToTripCon = New System.Windows.Forms.CheckBox
        Me.gbx_EmailVersand = New System.Windows.Forms.GroupBox
        Me.pnl_Email = New System.Windows.Forms.Panel
        Me.rbtn_EMailSendNoPicture = New System.Windows.Forms.RadioButton
        Me.rbtn_EMailSendAllPictures = New System.Windows.Forms.RadioButton
        Me.rbtn_EMailSendDefaultpictureOnly = New System.Windows.Forms.RadioButton
        Me.chk_EMailSendToTripCon = New System.Windows.Forms.CheckBox
        Me.btn_ConfigureEmailRecipients = New System.Windows.Forms.Button
        Me.chk_EMailSendToCustom = New System.Windows.Forms.CheckBox
        Me.gbx_AutoUpload = New System.Windows.Forms.GroupBox
        Me.btn_Close = New System.Windows.Forms.Button
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_Facebook.SuspendLayout()
        Me.gbx_Facebook.SuspendLayout()
        Me.gbx_Twitter.SuspendLayout()
        Me.pnl_Twitter.SuspendLayout()
        Me.gbx_FTPVersand.SuspendLayout()
        Me.pnl_FTP.SuspendLayout()
        Me.gbx_EmailVersand.SuspendLayout()
        Me.pnl_Email.SuspendLayout()
        Me.gbx_AutoUpload.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Facebook
        '
        Me.pnl_Facebook.Controls.Add(Me.chk_FacebookShowMessageDialog)
        Me.pnl_Facebook.Controls.Add(Me.chk_FacebookAutofillMessage)
        Me.pnl_Facebook.Controls.Add(Me.rbtn_FacebookSendNoPicture)
        Me.pnl_Facebook.Controls.Add(Me.rbtn_FacebookSendAllPictures)
        Me.pnl_Facebook.Controls.Add(Me.rbtn_FacebookSendDefaultpictureOnly)
        Me.pnl_Facebook.Enabled = False
        Me.pnl_Facebook.Location = New System.Drawing.Point(11, 56)
        Me.pnl_Facebook.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnl_Facebook.Name = "pnl_Facebook"
        Me.pnl_Facebook.Size = New System.Drawing.Size(228, 103)
        Me.pnl_Facebook.TabIndex = 13
        '
        'chk_FacebookShowMessageDialog
        '
        Me.chk_FacebookShowMessageDialog.AutoSize = True
        Me.chk_FacebookShowMessageDialog.Location = New System.Drawing.Point(10, 81)
        Me.chk_FacebookShowMessageDialog.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_FacebookShowMessageDialog.Name = "chk_FacebookShowMessageDialog"
        Me.chk_FacebookShowMessageDialog.Size = New System.Drawing.Size(198, 17)
        Me.chk_FacebookShowMessageDialog.TabIndex = 15
        Me.chk_FacebookShowMessageDialog.Text = "chk_FacebookShowMessageDialog"
        Me.chk_FacebookShowMessageDialog.UseVisualStyleBackColor = True
        '
        'chk_FacebookAutofillMessage
        '
        Me.chk_FacebookAutofillMessage.AutoSize = True
        Me.chk_FacebookAutofillMessage.Location = New System.Drawing.Point(10, 62)
        Me.chk_FacebookAutofillMessage.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_FacebookAutofillMessage.Name = "chk_FacebookAutofillMessage"
        Me.chk_FacebookAutofillMessage.Size = New System.Drawing.Size(172, 17)
        Me.chk_FacebookAutofillMessage.TabIndex = 14
        Me.chk_FacebookAutofillMessage.Text = "chk_FacebookAutofillMessage"
        Me.chk_FacebookAutofillMessage.UseVisualStyleBackColor = True
        '
        'rbtn_FacebookSendNoPicture
        '
        Me.rbtn_FacebookSendNoPicture.AutoSize = True
        Me.rbtn_FacebookSendNoPicture.Location = New System.Drawing.Point(10, 38)
        Me.rbtn_FacebookSendNoPicture.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FacebookSendNoPicture.Name = "rbtn_FacebookSendNoPicture"
        Me.rbtn_FacebookSendNoPicture.Size = New System.Drawing.Size(169, 17)
        Me.rbtn_FacebookSendNoPicture.TabIndex = 2
        Me.rbtn_FacebookSendNoPicture.TabStop = True
        Me.rbtn_FacebookSendNoPicture.Text = "rbtn_FacebookSendNoPicture"
        Me.rbtn_FacebookSendNoPicture.UseVisualStyleBackColor = True
        '
        'rbtn_FacebookSendAllPictures
        '
        Me.rbtn_FacebookSendAllPictures.AutoSize = True
        Me.rbtn_FacebookSendAllPictures.Location = New System.Drawing.Point(10, 5)
        Me.rbtn_FacebookSendAllPictures.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FacebookSendAllPictures.Name = "rbtn_FacebookSendAllPictures"
        Me.rbtn_FacebookSendAllPictures.Size = New System.Drawing.Size(171, 17)
        Me.rbtn_FacebookSendAllPictures.TabIndex = 0
        Me.rbtn_FacebookSendAllPictures.TabStop = True
        Me.rbtn_FacebookSendAllPictures.Text = "rbtn_FacebookSendAllPictures"
        Me.rbtn_FacebookSendAllPictures.UseVisualStyleBackColor = True
        '
        'rbtn_FacebookSendDefaultpictureOnly
        '
        Me.rbtn_FacebookSendDefaultpictureOnly.AutoSize = True
        Me.rbtn_FacebookSendDefaultpictureOnly.Location = New System.Drawing.Point(10, 21)
        Me.rbtn_FacebookSendDefaultpictureOnly.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FacebookSendDefaultpictureOnly.Name = "rbtn_FacebookSendDefaultpictureOnly"
        Me.rbtn_FacebookSendDefaultpictureOnly.Size = New System.Drawing.Size(209, 17)
        Me.rbtn_FacebookSendDefaultpictureOnly.TabIndex = 1
        Me.rbtn_FacebookSendDefaultpictureOnly.TabStop = True
        Me.rbtn_FacebookSendDefaultpictureOnly.Text = "rbtn_FacebookSendDefaultpictureOnly"
        Me.rbtn_FacebookSendDefaultpictureOnly.UseVisualStyleBackColor = True
        '
        'lst_AutoUploadRetryInterval
        '
        Me.lst_AutoUploadRetryInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_AutoUploadRetryInterval.FormattingEnabled = True
        Me.lst_AutoUploadRetryInterval.Location = New System.Drawing.Point(34, 45)
        Me.lst_AutoUploadRetryInterval.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.lst_AutoUploadRetryInterval.Name = "lst_AutoUploadRetryInterval"
        Me.lst_AutoUploadRetryInterval.Size = New System.Drawing.Size(92, 21)
        Me.lst_AutoUploadRetryInterval.TabIndex = 14
        '
        'lbl_TCWebAutoUploadRetryInterval
        '
        Me.lbl_TCWebAutoUploadRetryInterval.AutoSize = True
        Me.lbl_TCWebAutoUploadRetryInterval.Location = New System.Drawing.Point(31, 30)
        Me.lbl_TCWebAutoUploadRetryInterval.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbl_TCWebAutoUploadRetryInterval.Name = "lbl_TCWebAutoUploadRetryInterval"
        Me.lbl_TCWebAutoUploadRetryInterval.Size = New System.Drawing.Size(176, 13)
        Me.lbl_TCWebAutoUploadRetryInterval.TabIndex = 15
        Me.lbl_TCWebAutoUploadRetryInterval.Text = "lbl_TCWebAutoUploadRetryInterval"
        '
        'chk_TCLivereportAutoUpload
        '
        Me.chk_TCLivereportAutoUpload.AutoSize = True
        Me.chk_TCLivereportAutoUpload.BackColor = System.Drawing.Color.Transparent
        Me.chk_TCLivereportAutoUpload.Location = New System.Drawing.Point(10, 12)
        Me.chk_TCLivereportAutoUpload.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_TCLivereportAutoUpload.Name = "chk_TCLivereportAutoUpload"
        Me.chk_TCLivereportAutoUpload.Size = New System.Drawing.Size(143, 17)
        Me.chk_TCLivereportAutoUpload.TabIndex = 13
        Me.chk_TCLivereportAutoUpload.Text = "chk_TCWebAutoUpload"
        Me.chk_TCLivereportAutoUpload.UseVisualStyleBackColor = False
        '
        'lbl_LiveReportHeader
        '
        Me.lbl_LiveReportHeader.AutoSize = True
        Me.lbl_LiveReportHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LiveReportHeader.Location = New System.Drawing.Point(9, 7)
        Me.lbl_LiveReportHeader.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbl_LiveReportHeader.Name = "lbl_LiveReportHeader"
        Me.lbl_LiveReportHeader.Size = New System.Drawing.Size(183, 16)
        Me.lbl_LiveReportHeader.TabIndex = 11
        Me.lbl_LiveReportHeader.Text = "sendenVonLogeinträgenan:"
        '
        'gbx_Facebook
        '
        Me.gbx_Facebook.Controls.Add(Me.Label1)
        Me.gbx_Facebook.Controls.Add(Me.chk_FacebookSendTo)
        Me.gbx_Facebook.Controls.Add(Me.pnl_Facebook)
        Me.gbx_Facebook.ForeColor = System.Drawing.Color.Red
        Me.gbx_Facebook.Location = New System.Drawing.Point(12, 201)
        Me.gbx_Facebook.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_Facebook.Name = "gbx_Facebook"
        Me.gbx_Facebook.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_Facebook.Size = New System.Drawing.Size(244, 30)
        Me.gbx_Facebook.TabIndex = 15
        Me.gbx_Facebook.TabStop = False
        Me.gbx_Facebook.Text = "gbx_Facebook"
        Me.gbx_Facebook.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(117, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 44)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "siehe Jira LCT-1433"
        '
        'chk_FacebookSendTo
        '
        Me.chk_FacebookSendTo.AutoCheck = False
        Me.chk_FacebookSendTo.AutoSize = True
        Me.chk_FacebookSendTo.Location = New System.Drawing.Point(11, 26)
        Me.chk_FacebookSendTo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_FacebookSendTo.Name = "chk_FacebookSendTo"
        Me.chk_FacebookSendTo.Size = New System.Drawing.Size(136, 17)
        Me.chk_FacebookSendTo.TabIndex = 0
        Me.chk_FacebookSendTo.Text = "chk_FacebookSendTo"
        Me.chk_FacebookSendTo.UseVisualStyleBackColor = True
        '
        'gbx_Twitter
        '
        Me.gbx_Twitter.Controls.Add(Me.chk_TwitterSendTo)
        Me.gbx_Twitter.Controls.Add(Me.pnl_Twitter)
        Me.gbx_Twitter.Location = New System.Drawing.Point(12, 250)
        Me.gbx_Twitter.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_Twitter.Name = "gbx_Twitter"
        Me.gbx_Twitter.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_Twitter.Size = New System.Drawing.Size(244, 24)
        Me.gbx_Twitter.TabIndex = 16
        Me.gbx_Twitter.TabStop = False
        Me.gbx_Twitter.Text = "gbx_Twitter"
        Me.gbx_Twitter.Visible = False
        '
        'chk_TwitterSendTo
        '
        Me.chk_TwitterSendTo.AutoCheck = False
        Me.chk_TwitterSendTo.AutoSize = True
        Me.chk_TwitterSendTo.Location = New System.Drawing.Point(11, 25)
        Me.chk_TwitterSendTo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_TwitterSendTo.Name = "chk_TwitterSendTo"
        Me.chk_TwitterSendTo.Size = New System.Drawing.Size(120, 17)
        Me.chk_TwitterSendTo.TabIndex = 14
        Me.chk_TwitterSendTo.Text = "chk_TwitterSendTo"
        Me.chk_TwitterSendTo.UseVisualStyleBackColor = True
        '
        'pnl_Twitter
        '
        Me.pnl_Twitter.Controls.Add(Me.chk_TwitterShowMessageDialog)
        Me.pnl_Twitter.Controls.Add(Me.chk_TwitterAutofillMessage)
        Me.pnl_Twitter.Controls.Add(Me.rbtn_TwitterSendNoPicture)
        Me.pnl_Twitter.Controls.Add(Me.rbtn_TwitterSendDefaultpictureOnly)
        Me.pnl_Twitter.Enabled = False
        Me.pnl_Twitter.Location = New System.Drawing.Point(11, 55)
        Me.pnl_Twitter.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnl_Twitter.Name = "pnl_Twitter"
        Me.pnl_Twitter.Size = New System.Drawing.Size(228, 103)
        Me.pnl_Twitter.TabIndex = 15
        '
        'chk_TwitterShowMessageDialog
        '
        Me.chk_TwitterShowMessageDialog.AutoSize = True
        Me.chk_TwitterShowMessageDialog.Location = New System.Drawing.Point(10, 62)
        Me.chk_TwitterShowMessageDialog.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_TwitterShowMessageDialog.Name = "chk_TwitterShowMessageDialog"
        Me.chk_TwitterShowMessageDialog.Size = New System.Drawing.Size(182, 17)
        Me.chk_TwitterShowMessageDialog.TabIndex = 15
        Me.chk_TwitterShowMessageDialog.Text = "chk_TwitterShowMessageDialog"
        Me.chk_TwitterShowMessageDialog.UseVisualStyleBackColor = True
        '
        'chk_TwitterAutofillMessage
        '
        Me.chk_TwitterAutofillMessage.AutoSize = True
        Me.chk_TwitterAutofillMessage.Location = New System.Drawing.Point(10, 44)
        Me.chk_TwitterAutofillMessage.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_TwitterAutofillMessage.Name = "chk_TwitterAutofillMessage"
        Me.chk_TwitterAutofillMessage.Size = New System.Drawing.Size(156, 17)
        Me.chk_TwitterAutofillMessage.TabIndex = 14
        Me.chk_TwitterAutofillMessage.Text = "chk_TwitterAutofillMessage"
        Me.chk_TwitterAutofillMessage.UseVisualStyleBackColor = True
        '
        'rbtn_TwitterSendNoPicture
        '
        Me.rbtn_TwitterSendNoPicture.AutoSize = True
        Me.rbtn_TwitterSendNoPicture.Location = New System.Drawing.Point(10, 19)
        Me.rbtn_TwitterSendNoPicture.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_TwitterSendNoPicture.Name = "rbtn_TwitterSendNoPicture"
        Me.rbtn_TwitterSendNoPicture.Size = New System.Drawing.Size(153, 17)
        Me.rbtn_TwitterSendNoPicture.TabIndex = 2
        Me.rbtn_TwitterSendNoPicture.TabStop = True
        Me.rbtn_TwitterSendNoPicture.Text = "rbtn_TwitterSendNoPicture"
        Me.rbtn_TwitterSendNoPicture.UseVisualStyleBackColor = True
        '
        'rbtn_TwitterSendDefaultpictureOnly
        '
        Me.rbtn_TwitterSendDefaultpictureOnly.AutoSize = True
        Me.rbtn_TwitterSendDefaultpictureOnly.Location = New System.Drawing.Point(10, 3)
        Me.rbtn_TwitterSendDefaultpictureOnly.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_TwitterSendDefaultpictureOnly.Name = "rbtn_TwitterSendDefaultpictureOnly"
        Me.rbtn_TwitterSendDefaultpictureOnly.Size = New System.Drawing.Size(193, 17)
        Me.rbtn_TwitterSendDefaultpictureOnly.TabIndex = 1
        Me.rbtn_TwitterSendDefaultpictureOnly.TabStop = True
        Me.rbtn_TwitterSendDefaultpictureOnly.Text = "rbtn_TwitterSendDefaultpictureOnly"
        Me.rbtn_TwitterSendDefaultpictureOnly.UseVisualStyleBackColor = True
        '
        'gbx_FTPVersand
        '
        Me.gbx_FTPVersand.Controls.Add(Me.pnl_FTP)
        Me.gbx_FTPVersand.Controls.Add(Me.btn_ConfigureFTPServer)
        Me.gbx_FTPVersand.Controls.Add(Me.chk_FTPSendToCustom)
        Me.gbx_FTPVersand.Controls.Add(Me.chk_FTPSendToTripCon)
        Me.gbx_FTPVersand.Location = New System.Drawing.Point(12, 32)
        Me.gbx_FTPVersand.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_FTPVersand.Name = "gbx_FTPVersand"
        Me.gbx_FTPVersand.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_FTPVersand.Size = New System.Drawing.Size(244, 163)
        Me.gbx_FTPVersand.TabIndex = 17
        Me.gbx_FTPVersand.TabStop = False
        Me.gbx_FTPVersand.Text = "gbx_FTPVersand"
        '
        'pnl_FTP
        '
        Me.pnl_FTP.Controls.Add(Me.rbtn_FTPSendNoPicture)
        Me.pnl_FTP.Controls.Add(Me.rbtn_FTPSendAllPictures)
        Me.pnl_FTP.Controls.Add(Me.rbtn_FTPSendDefaultpictureOnly)
        Me.pnl_FTP.Enabled = False
        Me.pnl_FTP.Location = New System.Drawing.Point(10, 94)
        Me.pnl_FTP.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnl_FTP.Name = "pnl_FTP"
        Me.pnl_FTP.Size = New System.Drawing.Size(229, 58)
        Me.pnl_FTP.TabIndex = 14
        '
        'rbtn_FTPSendNoPicture
        '
        Me.rbtn_FTPSendNoPicture.AutoSize = True
        Me.rbtn_FTPSendNoPicture.Location = New System.Drawing.Point(10, 38)
        Me.rbtn_FTPSendNoPicture.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FTPSendNoPicture.Name = "rbtn_FTPSendNoPicture"
        Me.rbtn_FTPSendNoPicture.Size = New System.Drawing.Size(141, 17)
        Me.rbtn_FTPSendNoPicture.TabIndex = 2
        Me.rbtn_FTPSendNoPicture.TabStop = True
        Me.rbtn_FTPSendNoPicture.Text = "rbtn_FTPSendNoPicture"
        Me.rbtn_FTPSendNoPicture.UseVisualStyleBackColor = True
        '
        'rbtn_FTPSendAllPictures
        '
        Me.rbtn_FTPSendAllPictures.AutoSize = True
        Me.rbtn_FTPSendAllPictures.Location = New System.Drawing.Point(10, 5)
        Me.rbtn_FTPSendAllPictures.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FTPSendAllPictures.Name = "rbtn_FTPSendAllPictures"
        Me.rbtn_FTPSendAllPictures.Size = New System.Drawing.Size(143, 17)
        Me.rbtn_FTPSendAllPictures.TabIndex = 0
        Me.rbtn_FTPSendAllPictures.TabStop = True
        Me.rbtn_FTPSendAllPictures.Text = "rbtn_FTPSendAllPictures"
        Me.rbtn_FTPSendAllPictures.UseVisualStyleBackColor = True
        '
        'rbtn_FTPSendDefaultpictureOnly
        '
        Me.rbtn_FTPSendDefaultpictureOnly.AutoSize = True
        Me.rbtn_FTPSendDefaultpictureOnly.Location = New System.Drawing.Point(10, 21)
        Me.rbtn_FTPSendDefaultpictureOnly.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_FTPSendDefaultpictureOnly.Name = "rbtn_FTPSendDefaultpictureOnly"
        Me.rbtn_FTPSendDefaultpictureOnly.Size = New System.Drawing.Size(181, 17)
        Me.rbtn_FTPSendDefaultpictureOnly.TabIndex = 1
        Me.rbtn_FTPSendDefaultpictureOnly.TabStop = True
        Me.rbtn_FTPSendDefaultpictureOnly.Text = "rbtn_FTPSendDefaultpictureOnly"
        Me.rbtn_FTPSendDefaultpictureOnly.UseVisualStyleBackColor = True
        '
        'btn_ConfigureFTPServer
        '
        Me.btn_ConfigureFTPServer.Location = New System.Drawing.Point(10, 52)
        Me.btn_ConfigureFTPServer.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_ConfigureFTPServer.Name = "btn_ConfigureFTPServer"
        Me.btn_ConfigureFTPServer.Size = New System.Drawing.Size(56, 33)
        Me.btn_ConfigureFTPServer.TabIndex = 2
        Me.btn_ConfigureFTPServer.Text = ". . ."
        Me.btn_ConfigureFTPServer.UseVisualStyleBackColor = True
        '
        'chk_FTPSendToCustom
        '
        Me.chk_FTPSendToCustom.AutoCheck = False
        Me.chk_FTPSendToCustom.AutoSize = True
        Me.chk_FTPSendToCustom.Enabled = False
        Me.chk_FTPSendToCustom.Location = New System.Drawing.Point(81, 61)
        Me.chk_FTPSendToCustom.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_FTPSendToCustom.Name = "chk_FTPSendToCustom"
        Me.chk_FTPSendToCustom.Size = New System.Drawing.Size(143, 17)
        Me.chk_FTPSendToCustom.TabIndex = 1
        Me.chk_FTPSendToCustom.Text = "chk_FTPSendToCustom"
        Me.chk_FTPSendToCustom.UseVisualStyleBackColor = True
        '
        'chk_FTPSendToTripCon
        '
        Me.chk_FTPSendToTripCon.AutoCheck = False
        Me.chk_FTPSendToTripCon.AutoSize = True
        Me.chk_FTPSendToTripCon.Location = New System.Drawing.Point(10, 26)
        Me.chk_FTPSendToTripCon.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_FTPSendToTripCon.Name = "chk_FTPSendToTripCon"
        Me.chk_FTPSendToTripCon.Size = New System.Drawing.Size(145, 17)
        Me.chk_FTPSendToTripCon.TabIndex = 0
        Me.chk_FTPSendToTripCon.Text = "chk_FTPSendToTripCon"
        Me.chk_FTPSendToTripCon.UseVisualStyleBackColor = True
        '
        'gbx_EmailVersand
        '
        Me.gbx_EmailVersand.Controls.Add(Me.pnl_Email)
        Me.gbx_EmailVersand.Controls.Add(Me.chk_EMailSendToTripCon)
        Me.gbx_EmailVersand.Controls.Add(Me.btn_ConfigureEmailRecipients)
        Me.gbx_EmailVersand.Controls.Add(Me.chk_EMailSendToCustom)
        Me.gbx_EmailVersand.Location = New System.Drawing.Point(268, 32)
        Me.gbx_EmailVersand.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_EmailVersand.Name = "gbx_EmailVersand"
        Me.gbx_EmailVersand.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_EmailVersand.Size = New System.Drawing.Size(244, 163)
        Me.gbx_EmailVersand.TabIndex = 18
        Me.gbx_EmailVersand.TabStop = False
        Me.gbx_EmailVersand.Text = "gbx_EmailVersand"
        '
        'pnl_Email
        '
        Me.pnl_Email.Controls.Add(Me.rbtn_EMailSendNoPicture)
        Me.pnl_Email.Controls.Add(Me.rbtn_EMailSendAllPictures)
        Me.pnl_Email.Controls.Add(Me.rbtn_EMailSendDefaultpictureOnly)
        Me.pnl_Email.Enabled = False
        Me.pnl_Email.Location = New System.Drawing.Point(17, 71)
        Me.pnl_Email.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnl_Email.Name = "pnl_Email"
        Me.pnl_Email.Size = New System.Drawing.Size(223, 58)
        Me.pnl_Email.TabIndex = 15
        '
        'rbtn_EMailSendNoPicture
        '
        Me.rbtn_EMailSendNoPicture.AutoSize = True
        Me.rbtn_EMailSendNoPicture.Location = New System.Drawing.Point(10, 38)
        Me.rbtn_EMailSendNoPicture.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_EMailSendNoPicture.Name = "rbtn_EMailSendNoPicture"
        Me.rbtn_EMailSendNoPicture.Size = New System.Drawing.Size(147, 17)
        Me.rbtn_EMailSendNoPicture.TabIndex = 2
        Me.rbtn_EMailSendNoPicture.TabStop = True
        Me.rbtn_EMailSendNoPicture.Text = "rbtn_EMailSendNoPicture"
        Me.rbtn_EMailSendNoPicture.UseVisualStyleBackColor = True
        '
        'rbtn_EMailSendAllPictures
        '
        Me.rbtn_EMailSendAllPictures.AutoSize = True
        Me.rbtn_EMailSendAllPictures.Location = New System.Drawing.Point(10, 5)
        Me.rbtn_EMailSendAllPictures.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_EMailSendAllPictures.Name = "rbtn_EMailSendAllPictures"
        Me.rbtn_EMailSendAllPictures.Size = New System.Drawing.Size(149, 17)
        Me.rbtn_EMailSendAllPictures.TabIndex = 0
        Me.rbtn_EMailSendAllPictures.TabStop = True
        Me.rbtn_EMailSendAllPictures.Text = "rbtn_EMailSendAllPictures"
        Me.rbtn_EMailSendAllPictures.UseVisualStyleBackColor = True
        '
        'rbtn_EMailSendDefaultpictureOnly
        '
        Me.rbtn_EMailSendDefaultpictureOnly.AutoSize = True
        Me.rbtn_EMailSendDefaultpictureOnly.Location = New System.Drawing.Point(10, 21)
        Me.rbtn_EMailSendDefaultpictureOnly.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rbtn_EMailSendDefaultpictureOnly.Name = "rbtn_EMailSendDefaultpictureOnly"
        Me.rbtn_EMailSendDefaultpictureOnly.Size = New System.Drawing.Size(187, 17)
        Me.rbtn_EMailSendDefaultpictureOnly.TabIndex = 1
        Me.rbtn_EMailSendDefaultpictureOnly.TabStop = True
        Me.rbtn_EMailSendDefaultpictureOnly.Text = "rbtn_EMailSendDefaultpictureOnly"
        Me.rbtn_EMailSendDefaultpictureOnly.UseVisualStyleBackColor = True
        '
        'chk_EMailSendToTripCon
        '
        Me.chk_EMailSendToTripCon.AutoCheck = False
        Me.chk_EMailSendToTripCon.AutoSize = True
        Me.chk_EMailSendToTripCon.Location = New System.Drawing.Point(12, 26)
        Me.chk_EMailSendToTripCon.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_EMailSendToTripCon.Name = "chk_EMailSendToTripCon"
        Me.chk_EMailSendToTripCon.Size = New System.Drawing.Size(199, 17)
        Me.chk_EMailSendToTripCon.TabIndex = 4
        Me.chk_EMailSendToTripCon.Text = "chk_EMailSendToTripCon (disabled)"
        Me.chk_EMailSendToTripCon.UseVisualStyleBackColor = True
        Me.chk_EMailSendToTripCon.Visible = False
        '
        'btn_ConfigureEmailRecipients
        '
        Me.btn_ConfigureEmailRecipients.Location = New System.Drawing.Point(17, 32)
        Me.btn_ConfigureEmailRecipients.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_ConfigureEmailRecipients.Name = "btn_ConfigureEmailRecipients"
        Me.btn_ConfigureEmailRecipients.Size = New System.Drawing.Size(56, 33)
        Me.btn_ConfigureEmailRecipients.TabIndex = 3
        Me.btn_ConfigureEmailRecipients.Text = ". . ."
        Me.btn_ConfigureEmailRecipients.UseVisualStyleBackColor = True
        '
        'chk_EMailSendToCustom
        '
        Me.chk_EMailSendToCustom.AutoCheck = False
        Me.chk_EMailSendToCustom.Location = New System.Drawing.Point(89, 32)
        Me.chk_EMailSendToCustom.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chk_EMailSendToCustom.Name = "chk_EMailSendToCustom"
        Me.chk_EMailSendToCustom.Size = New System.Drawing.Size(124, 33)
        Me.chk_EMailSendToCustom.TabIndex = 0
        Me.chk_EMailSendToCustom.Text = "chk_EMailSendToCustom"
        Me.chk_EMailSendToCustom.UseVisualStyleBackColor = True
        '
        'gbx_AutoUpload
        '
        Me.gbx_AutoUpload.Controls.Add(Me.lst_AutoUploadRetryInterval)
        Me.gbx_AutoUpload.Controls.Add(Me.chk_TCLivereportAutoUpload)
        Me.gbx_AutoUpload.Controls.Add(Me.lbl_TCWebAutoUploadRetryInterval)
        Me.gbx_AutoUpload.Location = New System.Drawing.Point(268, 205)
        Me.gbx_AutoUpload.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_AutoUpload.Name = "gbx_AutoUpload"
        Me.gbx_AutoUpload.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.gbx_AutoUpload.Size = New System.Drawing.Size(244, 74)
        Me.gbx_AutoUpload.TabIndex = 19
        Me.gbx_AutoUpload.TabStop = False
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "accept.bmp"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(268, 295)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Padding = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.btn_Close.Size = New System.Drawing.Size(244, 39)
        Me.btn_Close.TabIndex = 20
        Me.btn_Close.Text = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "connect.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "disconnect.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "open.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "Folder.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "FolderAdd.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "add.bmp")
        '
        'frm_LiveReportConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 346)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.gbx_AutoUpload)
        Me.Controls.Add(Me.gbx_EmailVersand)
        Me.Controls.Add(Me.gbx_Facebook)
        Me.Controls.Add(Me.gbx_FTPVersand)
        Me.Controls.Add(Me.gbx_Twitter)
        Me.Controls.Add(Me.lbl_LiveReportHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LiveReportConfig"
        Me.Text = "frm_LiveReportConfig"
        Me.pnl_Facebook.ResumeLayout(False)
        Me.pnl_Facebook.PerformLayout()
        Me.gbx_Facebook.ResumeLayout(False)
        Me.gbx_Facebook.PerformLayout()
        Me.gbx_Twitter.ResumeLayout(False)
        Me.gbx_Twitter.PerformLayout()
        Me.pnl_Twitter.ResumeLayout(False)
        Me.pnl_Twitter.PerformLayout()
        Me.gbx_FTPVersand.ResumeLayout(False)
        Me.gbx_FTPVersand.PerformLayout()
        Me.pnl_FTP.ResumeLayout(False)
        Me.pnl_FTP.PerformLayout()
        Me.gbx_EmailVersand.ResumeLayout(False)
        Me.gbx_EmailVersand.PerformLayout()
        Me.pnl_Email.ResumeLayout(False)
        Me.pnl_Email.PerformLayout()
        Me.gbx_AutoUpload.ResumeLayout(False)
        Me.gbx_AutoUpload.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Facebook As System.Windows.Forms.Panel
    Friend WithEvents rbtn_FacebookSendNoPicture As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_FacebookSendAllPictures As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_FacebookSendDefaultpictureOnly As System.Windows.Forms.RadioButton
    Friend WithEvents lst_AutoUploadRetryInterval As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_TCWebAutoUploadRetryInterval As System.Windows.Forms.Label
    Friend WithEvents chk_TCLivereportAutoUpload As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_LiveReportHeader As System.Windows.Forms.Label
    Friend WithEvents gbx_Facebook As System.Windows.Forms.GroupBox
    Friend WithEvents gbx_Twitter As System.Windows.Forms.GroupBox
    Friend WithEvents chk_FacebookAutofillMessage As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FacebookSendTo As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FacebookShowMessageDialog As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TwitterSendTo As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_Twitter As System.Windows.Forms.Panel
    Friend WithEvents chk_TwitterShowMessageDialog As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TwitterAutofillMessage As System.Windows.Forms.CheckBox
    Friend WithEvents rbtn_TwitterSendNoPicture As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_TwitterSendDefaultpictureOnly As System.Windows.Forms.RadioButton
    Friend WithEvents gbx_FTPVersand As System.Windows.Forms.GroupBox
    Friend WithEvents btn_ConfigureFTPServer As System.Windows.Forms.Button
    Friend WithEvents chk_FTPSendToCustom As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FTPSendToTripCon As System.Windows.Forms.CheckBox
    Friend WithEvents gbx_EmailVersand As System.Windows.Forms.GroupBox
    Friend WithEvents chk_EMailSendToTripCon As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ConfigureEmailRecipients As System.Windows.Forms.Button
    Friend WithEvents chk_EMailSendToCustom As System.Windows.Forms.CheckBox
    Friend WithEvents gbx_AutoUpload As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents pnl_FTP As System.Windows.Forms.Panel
    Friend WithEvents rbtn_FTPSendNoPicture As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_FTPSendAllPictures As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_FTPSendDefaultpictureOnly As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_Email As System.Windows.Forms.Panel
    Friend WithEvents rbtn_EMailSendNoPicture As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_EMailSendAllPictures As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_EMailSendDefaultpictureOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
