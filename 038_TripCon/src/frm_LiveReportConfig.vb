''' <summary>
''' A dialog that lets the user choose where live reports are sent (Facebook, Twitter, an FTP
''' server, e-mail) and how they are auto-uploaded. On load it translates the captions, fills and
''' selects the retry-interval list, and copies the stored FTP, e-mail and auto-upload settings from
''' LiveReportStuff into the controls. After that, every handler writes its change straight back to
''' LiveReportStuff, th_AutoUpload or the config database, so there is nothing to commit when the
''' dialog closes. The destination check boxes are driven by Click handlers that set Checked
''' themselves, and each one keeps its panel enabled while at least one destination of that kind is
''' on. The initializing flag stays True until loading ends, and while it is True the auto-upload
''' handlers write nothing back.
''' </summary>
Public Class frm_LiveReportConfig
    ''' <summary>
    ''' True from construction until Load finishes; the auto-upload check box and the retry-interval
    ''' list ignore their change events while it is set, so filling the controls does not write
    ''' settings back.
    ''' </summary>
    Private initializing As Boolean = True


    Private Sub frm_LiveReportConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Finally clears initializing even if TranslateGUI or Init throws, so the auto-upload
        ' handlers are never left disabled.
        Try
            ' Runs before Init, and it also fills and selects the retry-interval list, so the list
            ' exists before any value is read from it.
            TranslateGUI()
            Init()
        Finally
            initializing = False
        End Try
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig) 'frm_LiveReportConfig
        Me.lbl_LiveReportHeader.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendAybeFromToLogentriesTo)

        ' Social Networks
        Me.gbx_Facebook.Text = m_Translation.TT.GetText(def.eLabelID.SocialNetworks_Facebook)
        Me.chk_FacebookSendTo.Text = m_Translation.TT.GetText(def.eLabelID.SendTo) ' Live Report
        Me.rbtn_FacebookSendAllPictures.Text = m_Translation.TT.GetText(def.eLabelID.SendAllPictures)
        Me.rbtn_FacebookSendDefaultpictureOnly.Text = m_Translation.TT.GetText(def.eLabelID.SendDefaultPictureOnly)
        Me.rbtn_FacebookSendNoPicture.Text = m_Translation.TT.GetText(def.eLabelID.SendNoPicture)
        Me.chk_FacebookAutofillMessage.Text = m_Translation.TT.GetText(def.eLabelID.Autofill_Message)
        Me.chk_FacebookShowMessageDialog.Text = m_Translation.TT.GetText(def.eLabelID.ShowMessageDialog)

        Me.gbx_Twitter.Text = m_Translation.TT.GetText(def.eLabelID.SocialNetworks_Twitter)
        Me.chk_TwitterSendTo.Text = m_Translation.TT.GetText(def.eLabelID.SendToTwitter)
        Me.rbtn_TwitterSendDefaultpictureOnly.Text = m_Translation.TT.GetText(def.eLabelID.SendDefaultPictureOnly)
        Me.rbtn_TwitterSendNoPicture.Text = m_Translation.TT.GetText(def.eLabelID.SendNoPicture)
        Me.chk_TwitterAutofillMessage.Text = m_Translation.TT.GetText(def.eLabelID.Autofill_Message)
        Me.chk_TwitterShowMessageDialog.Text = m_Translation.TT.GetText(def.eLabelID.ShowMessageDialog)

        ' FTP
        Me.gbx_FTPVersand.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendLiveReportToFTPServer)
        Me.chk_FTPSendToTripCon.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendLiveReportToTripCon)
        Me.chk_FTPSendToCustom.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendLiveReportToCustomFTP)
        Me.rbtn_FTPSendAllPictures.Text = m_Translation.TT.GetText(def.eLabelID.SendAllPictures)
        Me.rbtn_FTPSendDefaultpictureOnly.Text = m_Translation.TT.GetText(def.eLabelID.SendDefaultPictureOnly)
        Me.rbtn_FTPSendNoPicture.Text = m_Translation.TT.GetText(def.eLabelID.SendNoPicture)

        ' EMail
        Me.gbx_EmailVersand.Text = m_Translation.TT.GetText(def.eLabelID.DGWActive_CMSTSI_Send_As_EMail)
        Me.chk_EMailSendToTripCon.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendLiveReportToTripConEMail)
        Me.chk_EMailSendToCustom.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendLiveReportToCustomEMail)  ' Live Report senden an EMail
        Me.rbtn_EMailSendAllPictures.Text = m_Translation.TT.GetText(def.eLabelID.SendAllPictures)
        Me.rbtn_EMailSendDefaultpictureOnly.Text = m_Translation.TT.GetText(def.eLabelID.SendDefaultPictureOnly)
        Me.rbtn_EMailSendNoPicture.Text = m_Translation.TT.GetText(def.eLabelID.SendNoPicture)

        Me.chk_TCLivereportAutoUpload.Text = m_Translation.TT.GetText(def.eLabelID.TCWebAutoUpload)
        Me.lbl_TCWebAutoUploadRetryInterval.Text = m_Translation.TT.GetText(def.eLabelID.TCWebAutoUploadRetryInterval)

        ' The localized minute word is appended to each fixed number, for example "15 " + strMin;
        ' the list position, not its text, carries the meaning.
        Dim strMin As String = m_Translation.TT.GetText(def.eLabelID.List_MinuteFull)

        ' Clearing first means a repeated call does not add duplicate entries; the order 15, 30,
        ' 60 must stay in step with the index mapping in InitAutoUploadIntervall and
        ' lst_AutoUploadRetryIntervall_SelectedIndexChanged.
        Me.lst_AutoUploadRetryInterval.Items.Clear()
        Me.lst_AutoUploadRetryInterval.Items.AddRange(New Object() {"15 " + strMin, "30 " + strMin, "60 " + strMin})

        InitAutoUploadIntervall()

        Me.btn_Close.Text = m_Translation.TT.GetText(def.eLabelID.OK)

    End Sub

    ''' <summary>
    ''' Copies the stored FTP, e-mail and auto-upload settings into the controls; the Facebook and
    ''' Twitter controls are not set here.
    ''' </summary>
    Private Sub Init()
        Me.chk_FTPSendToTripCon.Checked = LiveReportStuff.SendToTripConFTP
        Me.chk_FTPSendToCustom.Checked = LiveReportStuff.SendToCustomFTP
        ' The options panel is enabled when at least one of the two FTP destinations is on; the
        ' Click handlers below keep this same rule.
        Me.pnl_FTP.Enabled = Me.chk_FTPSendToTripCon.Checked Or Me.chk_FTPSendToCustom.Checked
        ' Each radio button is checked only when the stored filter equals its value, so a stored
        ' filter that matches none of the three leaves all of them unchecked.
        Me.rbtn_FTPSendAllPictures.Checked = (LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.AllPictures)
        Me.rbtn_FTPSendDefaultpictureOnly.Checked = (LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.DefaultPicture)
        Me.rbtn_FTPSendNoPicture.Checked = (LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.NoPicture)

        Me.chk_EMailSendToTripCon.Checked = LiveReportStuff.LiveReportSendToTripConEmail
        Me.chk_EMailSendToCustom.Checked = LiveReportStuff.LiveReportSendToCustomEmail
        Me.pnl_Email.Enabled = Me.chk_EMailSendToTripCon.Checked Or Me.chk_EMailSendToCustom.Checked
        Me.rbtn_EMailSendAllPictures.Checked = (LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.AllPictures)
        Me.rbtn_EMailSendDefaultpictureOnly.Checked = (LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.DefaultPicture)
        Me.rbtn_EMailSendNoPicture.Checked = (LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.NoPicture)

        ' Setting Checked raises CheckedChanged, but because initializing is still True that
        ' handler neither stores the value nor changes the visibility of the retry list.
        Me.chk_TCLivereportAutoUpload.Checked = LiveReportStuff.TCWebAutoUpload

    End Sub

    ''' <summary>
    ''' Selects the list entry that matches th_AutoUpload.PauseDuration, which is in seconds,
    ''' without running the selection handler that would write the value to the config.
    ''' </summary>
    Private Sub InitAutoUploadIntervall()
        ' The handler is detached while the index is set in code, so selecting an entry here does
        ' not persist a value; it is reattached at the end.
        RemoveHandler Me.lst_AutoUploadRetryInterval.SelectedIndexChanged, AddressOf lst_AutoUploadRetryIntervall_SelectedIndexChanged

        ' Example: a PauseDuration of 1800 (30 * 60) selects index 1. Any value not in the list,
        ' such as 600, falls to index 0 (15 minutes) in the list only; PauseDuration itself is
        ' left unchanged.
        Select Case th_AutoUpload.PauseDuration
            Case 15 * 60
                Me.lst_AutoUploadRetryInterval.SelectedIndex = 0
            Case 30 * 60
                Me.lst_AutoUploadRetryInterval.SelectedIndex = 1
            Case 60 * 60
                Me.lst_AutoUploadRetryInterval.SelectedIndex = 2
            Case Else
                Me.lst_AutoUploadRetryInterval.SelectedIndex = 0
        End Select

        AddHandler Me.lst_AutoUploadRetryInterval.SelectedIndexChanged, AddressOf lst_AutoUploadRetryIntervall_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The handler reads an unchecked box as a request to turn Facebook sending on and a checked
    ''' box as a request to turn it off, then sets Checked itself to the outcome.
    ''' </summary>
    Private Sub chk_FacebookSendTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FacebookSendTo.Click
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            ' check facebook permissions
            DeleteRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "FBAccessToken")
            ' If permissions are granted, the setting, the check box and the picture panel all
            ' become True. If not, all three are forced to False and a localized failure message
            ' is shown.
            If FacebookStuff.GetPermissions Then
                LiveReportStuff.LiveReportSendToFacebook = True
                chk.Checked = True
                Me.pnl_Facebook.Enabled = True
            Else
                LiveReportStuff.LiveReportSendToFacebook = False
                chk.Checked = False
                Me.pnl_Facebook.Enabled = False

                MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.LiveReport_FacebookAuthentificationFailed))
            End If
        Else
            ' Turning sending off needs no permission check and leaves the registry untouched.
            LiveReportStuff.LiveReportSendToFacebook = False
            chk.Checked = False
            Me.pnl_Facebook.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button that becomes checked and for the one that is
    ''' cleared, so each filter handler writes only when its own button becomes checked. That way
    ''' the newly selected filter is never overwritten by the old one.
    ''' </summary>
    Private Sub rbtn_FacebookSendAllPictures_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FacebookSendAllPictures.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFacebook = m_Tools.eLiveReportImageFilter.AllPictures
        End If
    End Sub

    Private Sub rbtn_FacebookSendDefaultpictureOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FacebookSendDefaultpictureOnly.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFacebook = m_Tools.eLiveReportImageFilter.DefaultPicture
        End If
    End Sub

    Private Sub rbtn_FacebookSendNoPicture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FacebookSendNoPicture.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFacebook = m_Tools.eLiveReportImageFilter.NoPicture
        End If
    End Sub

    ''' <summary>
    ''' Saved on every change with no initializing guard; Init does not set these boxes, so no write
    ''' happens during load.
    ''' </summary>
    Private Sub chk_FacebookAutofillMessage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FacebookAutofillMessage.CheckedChanged
        LiveReportStuff.FacebookAutofillMessage = CType(sender, CheckBox).Checked
    End Sub

    Private Sub chk_FacebookShowMessageDialog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FacebookShowMessageDialog.CheckedChanged
        LiveReportStuff.FacebookShowMessageDialog = CType(sender, CheckBox).Checked
    End Sub

    ' Twitter

    Private Sub chk_TwitterSendTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_TwitterSendTo.Click
        ' Follows the same pattern as the Facebook handler, but the registry value it deletes
        ' before asking for permissions is TwitterAccessVerifier.
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            ' check twitter permissions
            DeleteRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "TwitterAccessVerifier")
            If TwitterStuff.GetPermissions Then
                LiveReportStuff.LiveReportSendToTwitter = True
                chk.Checked = True
                Me.pnl_Twitter.Enabled = True
            Else
                LiveReportStuff.LiveReportSendToTwitter = False
                chk.Checked = False
                Me.pnl_Twitter.Enabled = False

                MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.LiveReport_TwitterAuthentificationFailed))
            End If
        Else
            LiveReportStuff.LiveReportSendToTwitter = False
            chk.Checked = False
            Me.pnl_Twitter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Twitter offers only the default-picture and no-picture filters; it has no all-pictures
    ''' option.
    ''' </summary>
    Private Sub rbtn_TwitterSendDefaultpictureOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_TwitterSendDefaultpictureOnly.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterTwitter = m_Tools.eLiveReportImageFilter.DefaultPicture
        End If
    End Sub

    Private Sub rbtn_TwitterSendNoPicture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_TwitterSendNoPicture.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterTwitter = m_Tools.eLiveReportImageFilter.NoPicture
        End If
    End Sub

    Private Sub chk_TwitterAutofillMessage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TwitterAutofillMessage.CheckedChanged
        LiveReportStuff.TwitterAutofillMessage = CType(sender, CheckBox).Checked
    End Sub

    Private Sub chk_TwitterShowMessageDialog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_TwitterShowMessageDialog.CheckedChanged
        LiveReportStuff.TwitterShowMessageDialog = CType(sender, CheckBox).Checked
    End Sub

    ' FTP
    Private Function TestPermissions() As Boolean
        ' This is the licence gate for the FTP destinations, the e-mail destinations and the
        ' custom FTP setup button. When the licence does not allow live reports, it shows a
        ' warning here and returns False, so the callers change nothing and show no further
        ' message.
        If Not m_Tools.lic.AllowLivereport Then
            MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.LicenceDoesNotAllowLiveReport), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Enabling runs the licence check, then LiveReportStuff.TestFTP with this form as owner. Only
    ''' a successful test turns the destination on. Disabling needs neither check.
    ''' </summary>
    Private Sub chk_FTPSendToTripCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FTPSendToTripCon.Click
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            If TestPermissions() Then
                ' The True argument marks this as the TripCon connection; the custom-server
                ' handler builds the same type with False.
                Dim con As New TFTPConnectionInfo(True)

                If LiveReportStuff.TestFTP(Me, con) Then
                    LiveReportStuff.SendToTripConFTP = True
                    chk.Checked = True
                    Me.pnl_FTP.Enabled = True
                Else
                    LiveReportStuff.SendToTripConFTP = False
                    chk.Checked = False
                    ' On failure the panel stays enabled only if the custom FTP destination is
                    ' still on.
                    Me.pnl_FTP.Enabled = Me.chk_FTPSendToCustom.Checked
                    MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendToTripConError), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            LiveReportStuff.SendToTripConFTP = False
            chk.Checked = False
            Me.pnl_FTP.Enabled = Me.chk_FTPSendToCustom.Checked
        End If
    End Sub

    ''' <summary>
    ''' Opens the custom FTP dialog, centered by hand, after the licence check. A result of OK turns
    ''' custom FTP sending on and No turns it off; any other result, such as Cancel, leaves the
    ''' current state unchanged.
    ''' </summary>
    Private Sub btn_ConfigureFTPServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConfigureFTPServer.Click
        If TestPermissions() Then
            Using frm As New frm_LiveReportCustomFTP
                ' Manual start position is needed so that the Location calculated on the next line
                ' is used instead of the default placement.
                frm.StartPosition = FormStartPosition.Manual
                frm.Location = GetLocationToCenterForm(frm)
                Dim res As DialogResult = frm.ShowDialog
                If res = Windows.Forms.DialogResult.OK Then
                    LiveReportStuff.SendToCustomFTP = True
                    Me.chk_FTPSendToCustom.Checked = True
                    Me.pnl_FTP.Enabled = True
                ElseIf res = Windows.Forms.DialogResult.No Then
                    LiveReportStuff.SendToCustomFTP = False
                    Me.chk_FTPSendToCustom.Checked = False
                    Me.pnl_FTP.Enabled = Me.chk_FTPSendToTripCon.Checked
                End If
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Mirrors the TripCon FTP handler but tests the custom connection (False). On failure it shows
    ''' the same LiveReportConfig_SendToTripConError text.
    ''' </summary>
    Private Sub chk_FTPSendToCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FTPSendToCustom.Click
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            If TestPermissions() Then
                Dim con As New TFTPConnectionInfo(False)

                If LiveReportStuff.TestFTP(Me, con) Then
                    LiveReportStuff.SendToCustomFTP = True
                    chk.Checked = True
                    Me.pnl_FTP.Enabled = True
                Else
                    LiveReportStuff.SendToCustomFTP = False
                    chk.Checked = False
                    Me.pnl_FTP.Enabled = Me.chk_FTPSendToTripCon.Checked
                    MessageBox.Show(m_Translation.TT.GetText(def.eLabelID.LiveReportConfig_SendToTripConError), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            LiveReportStuff.SendToCustomFTP = False
            chk.Checked = False
            Me.pnl_FTP.Enabled = Me.chk_FTPSendToTripCon.Checked
        End If
    End Sub

    Private Sub rbtn_FTPSendAllPictures_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FTPSendAllPictures.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.AllPictures
        End If
    End Sub

    Private Sub rbtn_FTPSendDefaultpictureOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FTPSendDefaultpictureOnly.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.DefaultPicture
        End If
    End Sub

    Private Sub rbtn_FTPSendNoPicture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_FTPSendNoPicture.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterFTP = m_Tools.eLiveReportImageFilter.NoPicture
        End If
    End Sub

    ' EMail
    Private Sub chk_EMailSendToTripCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_EMailSendToTripCon.Click
        ' Enabling e-mail to TripCon needs only the licence check; no connection is tested. If the
        ' licence check fails, the box stays unchecked and the setting is not changed.
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            If TestPermissions() Then
                LiveReportStuff.LiveReportSendToTripConEmail = True
                chk.Checked = True
                Me.pnl_Email.Enabled = True
            End If
        Else
            LiveReportStuff.LiveReportSendToTripConEmail = False
            chk.Checked = False
            Me.pnl_Email.Enabled = Me.chk_EMailSendToCustom.Checked
        End If
    End Sub

    ''' <summary>
    ''' Unlike the FTP setup button, this runs no licence check. Only an OK result turns custom
    ''' e-mail on, and no result ever turns it off.
    ''' </summary>
    Private Sub btn_ConfigureEmailRecipients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConfigureEmailRecipients.Click
        Using frm As New frm_LiveReportCustomEMail
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = GetLocationToCenterForm(frm)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                LiveReportStuff.LiveReportSendToCustomEmail = True
                Me.chk_EMailSendToCustom.Checked = True
                Me.pnl_Email.Enabled = True
            End If

        End Using


    End Sub

    ''' <summary>
    ''' Same rule as the TripCon e-mail box: the licence check is needed to enable, nothing is
    ''' needed to disable, and the panel stays enabled while the other e-mail destination is on.
    ''' </summary>
    Private Sub chk_EMailSendToCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_EMailSendToCustom.Click
        Dim chk As CheckBox = sender

        If Not chk.Checked Then
            If TestPermissions() Then
                LiveReportStuff.LiveReportSendToCustomEmail = True
                chk.Checked = True
                Me.pnl_Email.Enabled = True
            End If
        Else
            LiveReportStuff.LiveReportSendToCustomEmail = False
            chk.Checked = False
            Me.pnl_Email.Enabled = Me.chk_EMailSendToTripCon.Checked
        End If
    End Sub

    Private Sub rbtn_EMailSendAllPictures_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_EMailSendAllPictures.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.AllPictures
        End If
    End Sub

    Private Sub rbtn_EMailSendDefaultpictureOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_EMailSendDefaultpictureOnly.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.DefaultPicture
        End If
    End Sub

    Private Sub rbtn_EMailSendNoPicture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_EMailSendNoPicture.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            LiveReportStuff.LiveReportImageFilterEmail = m_Tools.eLiveReportImageFilter.NoPicture
        End If
    End Sub
    ' TCWebLive Report AutoUpload
    Private Sub chk_TCLivereportAutoUpload_CheckedChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_TCLivereportAutoUpload.CheckedChanged
        ' Outside of loading, the check state controls both whether the retry-interval list and
        ' its label are visible and the stored TCWebAutoUpload setting.
        If Not Me.initializing Then
            Me.lst_AutoUploadRetryInterval.Visible = Me.chk_TCLivereportAutoUpload.Checked
            Me.lbl_TCWebAutoUploadRetryInterval.Visible = Me.chk_TCLivereportAutoUpload.Checked
            LiveReportStuff.TCWebAutoUpload = Me.chk_TCLivereportAutoUpload.Checked
        End If
    End Sub

    ''' <summary>
    ''' Converts the selected index into seconds for th_AutoUpload.PauseDuration. For example, index
    ''' 2 gives 60 * 60 = 3600. The value is then stored in the TCWebAutoUpload config record so it
    ''' is kept for later runs.
    ''' </summary>
    Private Sub lst_AutoUploadRetryIntervall_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_AutoUploadRetryInterval.SelectedIndexChanged
        If Not Me.initializing Then
            ' An index outside 0..2, such as -1 when nothing is selected, leaves PauseDuration
            ' unchanged, but the current value is still written back below.
            Select Case Me.lst_AutoUploadRetryInterval.SelectedIndex
                Case 0
                    th_AutoUpload.PauseDuration = 15 * 60
                Case 1
                    th_AutoUpload.PauseDuration = 30 * 60
                Case 2
                    th_AutoUpload.PauseDuration = 60 * 60
            End Select
            ' The duration is stored in field F of the record returned by GetConfig, and then the
            ' whole record is written with Update.
            Dim rec As def.DV_Config = db.DK_Config.GetConfig(def.TConfig.TCWebAutoUpload)
            rec.F = th_AutoUpload.PauseDuration
            db.DK_Config.Update(rec)
        End If
    End Sub

    ''' <summary>
    ''' Every setting was already saved by the handlers above, so closing only calls
    ''' updateLivetornUrl and sets DialogResult to OK, which ends a form shown with ShowDialog.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        updateLivetornUrl()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
