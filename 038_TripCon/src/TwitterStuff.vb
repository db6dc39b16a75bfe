' Posts a message, optionally with attached streams, through a shared TwitterApi instance, using
' an access token and secret stored under HKEY_CURRENT_USER. When either value is missing,
' GetPermissions shows a dialog and the registry is read again afterwards. A 400 response whose
' headers contain "invalid_token" clears both stored values and prompts again. PostEntry returns
' True only when sendTweet finishes without throwing.
Imports System.Net
Public Class TwitterStuff
	Public Shared Api As New OBLEVIO.TwitterApi.TwitterApi

	Public Shared Function PostEntry(Message As String, dict As IDictionary(Of String, System.IO.Stream)) As Boolean
		Dim StoredAccessToken As String

		StoredAccessToken = GetAccessToken()
		Dim StoredAccessTokenSecret As String

		StoredAccessTokenSecret = GetAccessTokenSecret()

		' A declined dialog leaves a value empty, so the method falls through to return False.
		If StoredAccessToken <> String.Empty AndAlso StoredAccessTokenSecret <> String.Empty Then
			If Api.Authenticate(StoredAccessToken, StoredAccessTokenSecret) Then
				Try
					' An empty dict selects the text-only overload; dict itself must not be
					' Nothing.
					If dict.Count > 0 Then
						Api.sendTweet(Message, dict)
					Else
						Api.sendTweet(Message)
					End If

					Return True
				Catch ex As WebException

					' Only HTTP 400 responses are checked for a rejected token; other web errors
					' are only logged.
					If ex.Status = WebExceptionStatus.ProtocolError AndAlso DirectCast(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.BadRequest Then
						m_Tools.LogInfo(ex.Response.Headers.ToString, m_Tools.eLogInfoType.error)
						If ex.Response.Headers.ToString.Contains("invalid_token") Then
							m_Tools.SetRegistryValue(m_Tools.eRootKey.HKEY_CURRENT_USER, m_Tools.OBLEVIORegPath, "TwitterAccessToken", String.Empty)
							m_Tools.SetRegistryValue(m_Tools.eRootKey.HKEY_CURRENT_USER, m_Tools.OBLEVIORegPath, "TwitterAccessTokenSecret", String.Empty)
							' Reading the cleared token reopens the permission dialog; its result
							' is discarded and this call still returns False.
							GetAccessToken()

							m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.error)
						End If
					End If
					m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.error)
				Catch ex As Exception
					m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.error)
				End Try
			End If
		End If
		Return False
	End Function

	Private Shared Function GetAccessToken() As String
		Dim ReturnString As String = String.Empty
		m_Tools.GetRegistryValue(m_Tools.eRootKey.HKEY_CURRENT_USER, m_Tools.OBLEVIORegPath, "TwitterAccessToken", ReturnString)

		' After the user accepts, the value is read again recursively, so the dialog repeats until
		' a value is stored or the user declines.
		If ReturnString = String.Empty Then
			If Not GetPermissions() Then Return String.Empty

			ReturnString = GetAccessToken()
		End If
		Return ReturnString

	End Function

	Private Shared Function GetAccessTokenSecret() As String
		Dim ReturnString As String = String.Empty

		m_Tools.GetRegistryValue(m_Tools.eRootKey.HKEY_CURRENT_USER, m_Tools.OBLEVIORegPath, "TwitterAccessTokenSecret", ReturnString)

		If ReturnString = String.Empty Then
			If Not GetPermissions() Then Return String.Empty

			ReturnString = GetAccessTokenSecret()
		End If
		Return ReturnString

	End Function

	Public Shared Function GetPermissions() As Boolean


		Dim TestLiveReport As New frm_LiveReportTwitter With {.StartPosition = FormStartPosition.Manual}
		TestLiveReport.Location = m_Tools.GetLocationToCenterForm(TestLiveReport)
		Dim TestValue = False
		' Any result other than OK counts as a refusal.
		If TestLiveReport.ShowDialog() = DialogResult.OK Then TestValue = True
		m_main1.DisposeObject(TestLiveReport)
		Return TestValue
	End Function
End Class
