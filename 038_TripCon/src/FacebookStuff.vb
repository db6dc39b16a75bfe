' Posts an entry to the user's Facebook account, either as uploaded photos or as a plain feed
' post, using an access token kept under the current user's registry key. GetAccessToken reads
' that token, and when it is empty it opens the permission dialog through GetPermissions and reads
' the registry again after an OK. PostEntry returns the id reported by the API call. It returns 0
' when no token could be obtained or a failure is only logged, and -1 after an invalid_token
' response.
Imports System.Net
Imports Facebook
Imports TripCon.th_AutoUpload

Public Class FacebookStuff
    Public Shared Function PostEntry(ByVal Title As String, ByVal Message As String, _
                              ByVal UploadFiles As List(Of TUploadFile)) As Long
        ' Stays 0 when no token is available or when a call fails with anything other than the
        ' invalid_token case.
        Dim PostMsgId As Long = 0
        ' These fields are sent only by the feed post below; the photo branch passes just Message
        ' and the file names.
        Dim parameters As New System.Collections.Generic.Dictionary(Of String, String)()
        parameters.Add("title", Title)
        parameters.Add("description", "TripCon - Das Digitale Logbuch")
        parameters.Add("message", Message)
        parameters.Add("picture", "https://www.logbook-vendor.example/images/bilder/TripCon-Logo-outline-transparent-256x256.png")
        parameters.Add("link", ShortTripconUrl)
        parameters.Add("name", "TripCon - Das Digitale Logbuch")
        ' May open the modal permission dialog, so this call can wait on the user before anything
        ' is posted.
        Dim AccessToken As String = GetAccessToken()
        If AccessToken <> String.Empty Then
            Dim fb As New FacebookAPI(AccessToken)
            Try
                Dim PhotoFiles As New List(Of String)
                For Each UploadFile As TUploadFile In UploadFiles
                    PhotoFiles.Add(UploadFile.Filename)
                Next
                ' One or more upload files switch to the photo upload, and Title and the link
                ' fields are then not sent.
                If PhotoFiles IsNot Nothing AndAlso _
                   PhotoFiles.Count > 0 Then
                    PostMsgId = fb.PostPhotos(Message, PhotoFiles)
                Else
                    ' Builds the graph path from the client's user id, e.g. user id 123 gives
                    ' "/123/feed".
                    PostMsgId = fb.Post(String.Format("/{0}/feed", fb.UserId), parameters)
                End If
            Catch ex As FacebookAPIException
                ' For an HTTP 400 wrapped in the library's exception, the response headers are
                ' logged too, but the stored token is kept.
                If TypeOf ex.InnerException Is WebException Then
                    Dim webEx As WebException = CType(ex.InnerException, WebException)
                    If webEx.Status = WebExceptionStatus.ProtocolError AndAlso _
                        CType(webEx.Response, HttpWebResponse).StatusCode = HttpStatusCode.BadRequest Then
                        LogInfo(webEx.Response.Headers.ToString, eLogInfoType.error, 0)
                    End If
                End If
                LogInfo(ex.Message, eLogInfoType.error, 0)
            Catch ex As WebException
                If ex.Status = WebExceptionStatus.ProtocolError AndAlso _
                    CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.BadRequest Then
                    LogInfo(ex.Response.Headers.ToString, eLogInfoType.error, 0)
                    ' The stored token is cleared, then GetAccessToken finds it empty and reopens
                    ' the permission dialog, so the next post can use a new token; -1 tells the
                    ' caller this post was not made.
                    If ex.Response.Headers.ToString.Contains("invalid_token") Then
                        SetRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "FBAccessToken", String.Empty)
                        GetAccessToken()
                        LogInfo(ex.Message, eLogInfoType.error, 0)
                        Return -1
                    End If
                End If
                LogInfo(ex.Message, eLogInfoType.error, 0)
            End Try
        End If
        'response is
        '{
        'error = {
        'message,
        'type,
        'code,
        'error_subcode
        '}
        '}
        'or
        '{
        'id
        '}
        Return PostMsgId
    End Function

    Private Shared Function GetAccessToken() As String
        Dim fbAccessToken As String = String.Empty
        GetRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, "FBAccessToken", fbAccessToken)
        If fbAccessToken = String.Empty Then
            'check permissions
            If FacebookStuff.GetPermissions Then
                ' After OK the dialog has already written the token to the registry, so this
                ' second read returns it; a cancelled dialog leaves the result empty.
                fbAccessToken = GetAccessToken()
            End If
        End If
        Return fbAccessToken
    End Function

    Public Shared Function GetPermissions() As Boolean
        ' Only an OK close counts as granted, and frm_LiveReportFacebook sets OK only after the
        ' token was saved.
        GetPermissions = False
        Dim Temp As New frm_LiveReportFacebook
        Temp.StartPosition = FormStartPosition.Manual
        Temp.Location = m_Tools.GetLocationToCenterForm(Temp)
        If Temp.ShowDialog = Windows.Forms.DialogResult.OK Then
            GetPermissions = True
        End If

        ' The dialog is released whichever way it closed.
        m_main1.DisposeObject(Temp)
    End Function

    Public Shared Function getUserId(ByVal access_token As String) As String
        Dim fb As New FacebookAPI(access_token)
        Dim Retval As String = fb.UserId
        Return Retval
    End Function
End Class
