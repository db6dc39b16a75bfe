' Asks a network camera over HTTP for its event-control settings and reports whether the
' rechistory_imgprof line contains "TripCon". The public check calls the request method, which
' fills its ByRef string. On any request or read failure that string stays empty, so the check
' returns False. Only the first line starting with that prefix is examined.
Imports System.Net
Imports System.IO

Public Class MobotixStuff

    Friend Shared Function MobotixCameraHasTripConImageProfile(ByVal IPAddress As String) As Boolean
        Dim Profiles As String = String.Empty
        GetEventcontrolProfiles(IPAddress, Profiles)
        Return Profiles.Contains("TripCon")
    End Function
    Private Shared Function GetEventcontrolProfiles(ByVal IPAddress As String, ByRef result As String) As Boolean
        Dim RV As Boolean = False
        Dim wi As Integer = 0
        result = String.Empty
        Dim myUri As String = String.Format("http://{0}/control/control?list&section=eventcontrol", IPAddress)
        Dim req As WebRequest = WebRequest.Create(myUri)
        ' The request is allowed 2000 ms; a timeout raises a WebException that is caught below.
        req.Timeout = 2000
        Dim resp As WebResponse = Nothing
        Dim sw As New Stopwatch
        sw.Start()

        wi += 1
        Try
            resp = req.GetResponse()
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
        Catch
        End Try
        Dim reader As StreamReader = Nothing
        Try
            ' If GetResponse failed, resp is still Nothing and this line throws. The bare Catch
            ' swallows it, leaving result empty and RV False.
            reader = New StreamReader(resp.GetResponseStream())
            Dim strData As String = GetInfo(reader, "rechistory_imgprof")
            result = strData
            RV = True
        Catch
        Finally
            ' The reader and response are disposed whether or not the read succeeded.
            DisposeObject(reader)
            reader = Nothing
            DisposeObject(resp)
            resp = Nothing
        End Try
        sw.Stop()
        Return RV
    End Function
    Private Shared Function GetInfo(ByVal reader As StreamReader, ByVal searchfor As String) As String
        ' Reads line by line and stops at the first non-empty line with the prefix. The rest of
        ' the stream is left unread.
        Do Until reader.EndOfStream
            Dim Info As String = reader.ReadLine
            If (Not String.IsNullOrEmpty(Info)) AndAlso (Info.StartsWith("rechistory_imgprof")) Then Return Info
        Loop
        Return String.Empty
    End Function

End Class
