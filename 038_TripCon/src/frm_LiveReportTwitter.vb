' Shows the Twitter authorization page in an embedded browser and stores the tokens it obtains.
' Load translates the texts and shows a wait message, Shown starts navigation, and each completed
' navigation is checked for a redirect that carries both oauth_token and oauth_verifier. When that
' redirect arrives, the verifier is exchanged through TwitterStuff.Api.Verify, and the resulting
' token pair is written under HKEY_CURRENT_USER. DialogResult reports the outcome to the caller.
Option Strict Off
Option Explicit On

Public Class frm_LiveReportTwitter
    Dim _PleaseWait As String = "please wait" 'ML 75116 / Bitte warten

    Private Sub frm_TwitterPermissions_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        TranslateGUI()

        ' TranslateGUI runs first, so this wait text is already translated; it stays in the
        ' browser until Shown starts navigation.
        WebBrowser1.DocumentText = _PleaseWait

    End Sub

    Private Sub TranslateGUI()
        Me.Text = TT.GetText(eLabelID.frm_TwitterPermissions) 'ML 75122 / Berechtigungen
        lbl_Description.Text = TT.GetText(eLabelID.lbl_RequiredPermissionsDescription) 'ML 75120 / Um Facebook"™ intensiver nutzen zu können, bittet tripCon sie um einige berechtigungen ...
        lbl_Disallow.Text = TT.GetText(eLabelID.lbl_DisallowPermissionDescription) 'ML 75121 / Sie können tripCon die erteilten berechtigungen jederzeit wieder entziehen ...
        _PleaseWait = TT.GetText(eLabelID.str_PleaseWait) 'ML 75116 / Bitte warten
    End Sub

    Private Sub frm_TwitterPermissions_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub NavigateToTwitter()
        ' An empty authorize address gives an error message, and the browser keeps showing the
        ' wait text.
        If TwitterStuff.Api.GetAuthorizeUriAsync().ToString() = String.Empty Then
            MessageBox.Show("Ein Fehler ist aufgetreten. Bitte versuchen Sie es später erneut.")
        Else
            WebBrowser1.Navigate(TwitterStuff.Api.GetAuthorizeUriAsync().ToString())
        End If
    End Sub

    Private Sub frm_TwitterPermissions_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        NavigateToTwitter()
    End Sub

    Private Sub WebBrowser1_Navigated(sender As Object, e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Dim Returnurl As String
        Returnurl = WebBrowser1.Url.ToString

        ' Only the part before '?' is logged, so the query string carrying the token and verifier
        ' stays out of the log.
        LogInfo(Returnurl.Split("?"c)(0), eLogInfoType.info, 0)

        ' Navigated fires for every page; only a URL with both parameters is handled, and any
        ' other page is ignored.
        If Returnurl.Contains("oauth_verifier") Then
            If Returnurl.Contains("oauth_token") Then
                'Access Token in der Registry ablegen
                Dim AccessToken As String = Returnurl.Substring(Returnurl.IndexOf("oauth_token=") + 12).Split("&")(0)
                Dim Verifier As String = Returnurl.Substring(Returnurl.IndexOf("oauth_verifier=") + 15).Split("&")(0)

                Dim TwitterAccessToken As String = String.Empty
                Dim TwitterAccessTokenSecret As String = String.Empty
                Dim OK As Boolean = TwitterStuff.Api.Verify(Verifier, TwitterAccessToken, TwitterAccessTokenSecret)

                If OK Then
                    LogInfo("Twitter Login erfolgreich", eLogInfoType.info, 0)

                    SaveAccessTokenAndVerifier(TwitterAccessToken, TwitterAccessTokenSecret)
                Else
                    LogInfo("Fehler beim Anmelden an Twitter. Verifizierung fehlgeschlagen.", eLogInfoType.info, 0)
                    ' Clearing the stored pair can set DialogResult to OK inside the save, so
                    ' Cancel must be assigned after it to win.
                    SaveAccessTokenAndVerifier("", "")
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            End If
        End If
    End Sub

    Private Sub SaveAccessTokenAndVerifier(TwitterAccessToken As String, TwitterAccessTokenSecret As String)
        ' Both writes run because And does not short-circuit; DialogResult becomes OK only when
        ' both succeed and is otherwise left unchanged.
        If SetRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "TwitterAccessTokenSecret", TwitterAccessTokenSecret) And SetRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "TwitterAccessToken", TwitterAccessToken) Then
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
