' Dialog that runs Facebook's OAuth login in an embedded browser and saves the access token it
' yields. Load translates the captions and shows the waiting text, and Shown then opens the
' authorize page. Every Navigated event inspects the new URL. A token in the fragment is cut out
' and written to the registry, and an OK result is set only when that write succeeds. A refusal
' sets Cancel. FacebookStuff.GetPermissions shows this form modally and treats only OK as success.
Imports TripCon.FacebookStuff
Imports OBLEVIO.DBConnector


Public Class frm_LiveReportFacebook
    Private TripconApplicationID As String = "YOUR_FACEBOOK_APP_ID"
    Private _PleaseWait As String = "please wait"
    Private Sub frm_FacebookPermissions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TranslateGUI()
        ' TranslateGUI has just replaced _PleaseWait with the translated text, so this order shows
        ' the localized message.
        Me.WebBrowser1.DocumentText = Me._PleaseWait
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.FBPermission_Caption)
        Me.lbl_Description.Text = m_Translation.TT.GetText(def.eLabelID.FBPermission_Permission)
        Me.lbl_Disallow.Text = m_Translation.TT.GetText(def.eLabelID.FBPermission_Disallow)
        Me._PleaseWait = m_Translation.TT.GetText(def.eLabelID.FBPermission_PleaseWait)
    End Sub

    Private Sub frm_FacebookPermissions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub NavigateToFacebook()
        Const SuccessUrl As String = "https://www.facebook.com/connect/login_success.html"
        Dim url As String = "https://graph.facebook.com/oauth/authorize?"
        url += "client_id=" & Me.TripconApplicationID
        url += "&scope=publish_actions"
        url += "&redirect_uri=" & SuccessUrl
        ' user_agent makes the server return the token in the URL fragment, which
        ' WebBrowser1_Navigated reads.
        url += "&type=user_agent"
        url += "&display=popup"
        Me.WebBrowser1.Navigate(url)
    End Sub


    Private Sub frm_FacebookPermissions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Navigation starts only once the form is visible, so the waiting text shows while the
        ' login page loads.
        Me.NavigateToFacebook()
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Dim RequestedUrl As String = Me.WebBrowser1.Url.ToString
        ' The logged URL is cut at "#", so the token itself is not written to the log.
        LogInfo(If(RequestedUrl.Contains("#access_token="), RequestedUrl.Substring(0, RequestedUrl.IndexOf("#")), RequestedUrl), eLogInfoType.info, 0)
        If RequestedUrl.Contains("#access_token=") Then
            ' 13 is the length of "access_token=": "...#access_token=ABC&expires_in=..." becomes
            ' "ABC&expires_in=...", and the next step keeps "ABC".
            RequestedUrl = RequestedUrl.Substring(RequestedUrl.IndexOf("access_token=") + 13)
            Dim AccessToken As String = RequestedUrl.Substring(0, RequestedUrl.IndexOf("&"))
            FacebookStuff.getUserId(AccessToken)
            Me.SaveAccessToken(AccessToken)
            Return
        End If
        ' A success page without a token is only logged, and the dialog stays open.
        If RequestedUrl.Contains("login_success.html") Then
            LogInfo("Facebook Login erfolgreich", eLogInfoType.info, 0)
            Return
        End If
        If RequestedUrl.Contains("error_reason=user_denied") AndAlso _
           Not RequestedUrl.Contains("ret=login") Then
            LogInfo("Facebook Login fehlgeschlagen", eLogInfoType.info, 0)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub SaveAccessToken(ByVal FBAccessToken As String)
        ' Setting DialogResult closes the modal dialog, so a failed registry write leaves the
        ' dialog open and GetPermissions keeps waiting.
        If SetRegistryValue(eRootKey.HKEY_CURRENT_USER, _
                            OBLEVIORegPath, _
                            "FBAccessToken", _
                            FBAccessToken) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
