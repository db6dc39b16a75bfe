' Runs one background thread that works through a shared queue of upload jobs, each a set of local
' files with a log text and description bound for FTP, Facebook or Twitter. Add queues a job and
' starts or wakes the thread, and ThreadWork keeps taking the head of the queue. For FTP it first
' writes a lock file to the server, then uploads the files and deletes the lock, retrying after a
' pause on failure. The queue and flags are shared statics, the list guarded by SyncLock on
' itself, and progress goes out through shared events, mostly raised on the worker thread.
Imports System.IO
Imports System.Threading
Imports TripCon.m_Tools

Public Class th_AutoUpload

    ''' <summary>
    ''' Where a job is sent; UploadFiles, WriteLockFile and DeleteLockFile each switch on it, and
    ''' the two email targets match none of their FTP, Facebook or Twitter branches.
    ''' </summary>
    Public Enum eUploadTarget
        Unknown = 0
        TripConFTP
        CustomFTP
        Facebook
        Twitter
        TripConEmail
        CustomEmail
    End Enum

    ''' <summary>
    ''' Life cycle of a queued job: the worker only starts jobs in waiting, holds processing while
    ''' one attempt runs, and sets finished or remove when it takes the job out of the queue.
    ''' </summary>
    Public Enum eUploadState
        waiting = 0
        ignore
        processing
        finished
        remove
    End Enum

    ''' <summary>
    ''' One upload job: an ID and target that identify it in the queue, the texts posted with it,
    ''' and the files collected through AddFile.
    ''' </summary>
    Public Class TAutoupload
        Private _ID As Integer
        Private _TripDZ As Date
        Private _Logevent As String

        ''' <summary>
        ''' Public and written by the worker through SetUploadState; a job at the queue head whose
        ''' state is not waiting is dropped as remove.
        ''' </summary>
        Public UploadState As eUploadState = eUploadState.waiting
        Private Files As New List(Of TUploadFile)
        ''' <summary>
        ''' Running total in bytes of the files accepted by AddFile, measured when each was added.
        ''' </summary>
        Private _SumFileSize As Int64 = 0
        Private _Description As String = String.Empty

        Private _uploadTarget As eUploadTarget = eUploadTarget.Unknown

        ReadOnly Property ID() As Integer
            Get
                Return _ID
            End Get
        End Property

        ReadOnly Property TripDZ() As Date
            Get
                Return _TripDZ
            End Get
        End Property

        ReadOnly Property Logevent() As String
            Get
                Return _Logevent
            End Get
        End Property

        ReadOnly Property SumFileSize() As Int64
            Get
                Return _SumFileSize
            End Get
        End Property

        ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

        ReadOnly Property UploadTarget() As eUploadTarget
            Get
                Return _uploadTarget
            End Get
        End Property

        Public Sub New(ID As Integer, TripDZ As Date, Logevent As String, Description As String, uploadTarget As eUploadTarget)
            Me._ID = ID
            Me._TripDZ = TripDZ
            Me._Logevent = Logevent
            Me._Description = Description
            Me._uploadTarget = uploadTarget
        End Sub

        ''' <summary>
        ''' Empty names and paths that do not exist at this moment are skipped without notice, so
        ''' neither the list nor SumFileSize counts them.
        ''' </summary>
        Public Sub AddFile(filename As String)
            If filename <> String.Empty Then
                Dim fi As New FileInfo(filename)
                If fi.Exists Then
                    _SumFileSize += fi.Length
                    Files.Add(New TUploadFile(filename))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns the job's own list, so the Uploaded flags that UploadFiles sets on its items
        ''' persist between retries.
        ''' </summary>
        Public Function GetFiles() As List(Of TUploadFile)
            Return Files
        End Function
        ''' <summary>
        ''' Reads each file whose name ends in lowercase jpg into a MemoryStream rewound to position
        ''' 0, keyed by the file path; other files are left out, so a job without such files gives
        ''' an empty dictionary.
        ''' </summary>
        Public Function getImages() As IDictionary(Of String, Stream)
            Dim ret As New Dictionary(Of String, Stream)
            For Each val As TUploadFile In Files
                If val.Filename.EndsWith("jpg") Then
                    Dim target As New MemoryStream
                    Using Fs As New FileStream(val.Filename, FileMode.Open, FileAccess.Read)
                        Dim Length As Integer = Convert.ToInt32(Fs.Length)
                        Dim B(Length) As Byte
                        Fs.Read(B, 0, Length)
                        target.Write(B, 0, Length)
                        target.Seek(0, SeekOrigin.Begin)
                        ret.Add(val.Filename, target)
                    End Using
                End If
            Next
            Return ret
        End Function

    End Class

    ''' <summary>
    ''' One file of a job; UploadFiles sets Uploaded once the FTP server took as many bytes as the
    ''' file holds, and such files are skipped on later tries.
    ''' </summary>
    Public Class TUploadFile
        ReadOnly _Filename As String
        Friend Uploaded As Boolean = False
        ReadOnly Property Filename() As String
            Get
                Return _Filename
            End Get
        End Property

        Public Sub New(filename As String)
            _Filename = filename
        End Sub
    End Class

    ''' <summary>
    ''' Pause length in seconds, since Pause adds 0.1 per 100 ms sleep and compares the sum with
    ''' PauseDuration.
    ''' </summary>
    Private Const DefaultPauseDuration As Integer = 900

    Private Shared _PauseDuration As Integer = DefaultPauseDuration

    Public Shared Property PauseDuration() As Integer
        Get
            Return _PauseDuration
        End Get
        Set(ByVal value As Integer)
            If value > DefaultPauseDuration Then
                _PauseDuration = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised every 100 ms during Pause with the remaining time in milliseconds, for example 900000
    ''' at the start and 899900 after the first step.
    ''' </summary>
    Public Delegate Sub PauseCountdownEventHandler(ByVal MilliSecondsToNextTry As Integer)
    Public Shared Event PauseCountdown As PauseCountdownEventHandler

    Public Delegate Sub CountChangedEventHandler(ByVal Count As Integer)
    Public Shared Event CountChanged As CountChangedEventHandler

    Public Delegate Sub UploadStateChangedEventHandler(ByVal sender As TAutoupload, ByVal UploadState As eUploadState)
    Public Shared Event UploadStateChanged As UploadStateChangedEventHandler

    Public Delegate Sub StartCountdownEventHandler()
    Public Shared Event StartCountdown As StartCountdownEventHandler

    Public Delegate Sub StopCountdownEventHandler()
    Public Shared Event StopCountdown As StopCountdownEventHandler

    ''' <summary>
    ''' Worker state shared between callers and the thread: _GoExit ends the loop, _BreakPause cuts
    ''' a running Pause short, and _Locked records that the lock file for the head job is on the
    ''' server.
    ''' </summary>
    Private Shared _Thread As Thread
    Private Shared _GoExit As Boolean
    Private Shared _BreakPause As Boolean
    Private Shared _Locked As Boolean

    Private Shared _UploadQueue As New List(Of TAutoupload)

    ''' <summary>
    ''' Nothing and IDs of 0 or less are dropped. At most one earlier job with the same ID and
    ''' target is replaced, searched from the end, and only if it is not being processed; the new
    ''' job then goes to the end of the queue.
    ''' </summary>
    Public Shared Sub Add(ByVal value As TAutoupload)
        If value IsNot Nothing Then
            If value.ID > 0 Then
                SyncLock _UploadQueue
                    'find old jobs and remove them
                    For i = _UploadQueue.Count - 1 To 0 Step -1
                        If _UploadQueue(i).ID = value.ID AndAlso value.UploadTarget = _UploadQueue(i).UploadTarget AndAlso _UploadQueue(i).UploadState <> eUploadState.processing Then
                            _UploadQueue.RemoveAt(i)
                            Exit For
                        End If
                    Next

                    _UploadQueue.Add(value)
                End SyncLock
                ' Raised with the full list length, which can differ from Count because Count only
                ' counts waiting jobs.
                RaiseEvent CountChanged(_UploadQueue.Count)
                StartThread()
            End If
        End If
    End Sub

    Private Shared lockObj As Object = New Object()

    Private Shared _WaitingForNextTry As Boolean = False

    ''' <summary>
    ''' Peeks at the head without removing it, so the worker keeps getting the same job until it
    ''' takes it out of the queue.
    ''' </summary>
    Private Shared Function GetFirst() As TAutoupload
        Dim ret As TAutoupload = Nothing
        SyncLock _UploadQueue
            If _UploadQueue.Count > 0 Then
                ret = _UploadQueue.Item(0)
            End If
        End SyncLock
        Return ret
    End Function

    Public Shared ReadOnly Property Count() As Integer
        Get
            Dim ret As Integer = 0
            SyncLock _UploadQueue
                For Each item In _UploadQueue
                    If item.UploadState = eUploadState.waiting Then
                        ret += 1
                    End If
                Next
            End SyncLock
            Return ret
        End Get
    End Property

    Public Shared ReadOnly Property UploadQueue() As List(Of TAutoupload)
        Get
            Return _UploadQueue
        End Get
    End Property

    ''' <summary>
    ''' Only sets the flag; the worker sees it at the end of its current pass, after any running
    ''' Pause and the 500 ms sleep.
    ''' </summary>
    Public Shared Sub ExitThread()
        _GoExit = True
    End Sub

    ''' <summary>
    ''' Creates and starts the single worker on first use. Later calls only set _BreakPause, which
    ''' ends a running Pause within about 100 ms so a newly added job is tried without waiting out
    ''' the full pause.
    ''' </summary>
    Public Shared Sub StartThread()
        If _Thread Is Nothing Then
            _Thread = New Thread(AddressOf ThreadWork)
            _Thread.SetApartmentState(ApartmentState.STA)
            _GoExit = False
            _Thread.Start()
        Else
            _BreakPause = True
        End If
    End Sub

    ''' <summary>
    ''' Each pass handles the queue head in one step. Without _Locked it writes the lock file and,
    ''' on success, uploads on the next pass; with _Locked it uploads, deletes the lock, and only
    ''' then removes the job and clears _Locked. A failed upload or delete resets the job to waiting
    ''' and pauses but keeps _Locked, so the retry skips the lock write; a failed lock write pauses
    ''' and then tries the lock again.
    ''' </summary>
    Private Shared Sub ThreadWork()
        Do
            SyncLock lockObj
                Dim obj As TAutoupload = GetFirst()
                If obj IsNot Nothing Then
                    If obj.UploadState = eUploadState.waiting Then
                        SetUploadState(obj, eUploadState.processing)
                        If _Locked = True Then
                            'upload
                            If UploadFiles(obj) = True Then
                                'delete lock
                                If DeleteLockFile(obj) = True Then
                                    obj.UploadState = eUploadState.finished
                                    RaiseEvent UploadStateChanged(obj, eUploadState.finished)
                                    _Locked = False
                                    SyncLock _UploadQueue
                                        _UploadQueue.Remove(obj)
                                    End SyncLock
                                    RaiseEvent CountChanged(_UploadQueue.Count)
                                    obj = Nothing
                                Else
                                    SetUploadState(obj, eUploadState.waiting)
                                    Pause()
                                End If
                            Else
                                SetUploadState(obj, eUploadState.waiting)
                                Pause()
                            End If
                        Else
                            'write lock
                            _Locked = WriteLockFile(obj)
                        End If
                        ' A job still processing waits again. A finished job was set to Nothing above,
                        ' and one removed during a pause keeps its state.
                        If obj IsNot Nothing AndAlso obj.UploadState = eUploadState.processing Then SetUploadState(obj, eUploadState.waiting)
                        If _Locked = False AndAlso obj IsNot Nothing Then
                            Pause()
                        End If
                    Else
                        ' A head job in any state but waiting, such as ignore, is taken out as
                        ' remove without being uploaded.
                        obj.UploadState = eUploadState.remove
                        RaiseEvent UploadStateChanged(obj, eUploadState.remove)
                        SyncLock _UploadQueue
                            _UploadQueue.Remove(obj)
                        End SyncLock
                        RaiseEvent CountChanged(_UploadQueue.Count)
                        obj = Nothing
                    End If
                Else
                    ' _Locked is cleared after each finished job and also when the queue is empty.
                    If _Locked = True Then
                        _Locked = False
                    End If
                End If

                ' The whole pass, including any Pause and this sleep, runs inside lockObj; the
                ' sleep spaces out polling when the queue is empty or a job moves from its lock
                ' step to its upload step.
                Thread.Sleep(500)
            End SyncLock
        Loop Until _GoExit
    End Sub

    Private Shared Sub SetUploadState(obj As TAutoupload, UploadState As eUploadState)
        If obj IsNot Nothing Then
            obj.UploadState = UploadState
            RaiseEvent UploadStateChanged(obj, UploadState)
        End If
    End Sub

    Friend Shared ReadOnly Property WaitingForNextTry() As Boolean
        Get
            Return _WaitingForNextTry
        End Get
    End Property

    ''' <summary>
    ''' Blocks the worker, raising StartCountdown, then PauseCountdown each 100 ms, then
    ''' StopCountdown. It ends after PauseDuration seconds or when _BreakPause is set; clearing
    ''' _BreakPause first means only a StartThread call made during the pause cuts it short.
    ''' </summary>
    Private Shared Sub Pause()
        Dim totalTime As Double

        _WaitingForNextTry = True

        RaiseEvent StartCountdown()

        _BreakPause = False
        Dim sleepTime As Integer = 100
        totalTime = 0.0
        Do
            RaiseEvent PauseCountdown(CInt((PauseDuration - totalTime) * 1000))
            Thread.Sleep(sleepTime)
            totalTime += (sleepTime / 1000)
        Loop Until totalTime >= PauseDuration Or _BreakPause

        _WaitingForNextTry = False

        RaiseEvent StopCountdown()

    End Sub

    Private Shared Function UploadFiles(obj As TAutoupload) As Boolean
        ' ret starts True, so a target with no branch below, such as email, counts as uploaded. A
        ' caught exception returns False.
        Dim ret As Boolean = True
        Try
            If obj.UploadTarget = eUploadTarget.CustomFTP OrElse obj.UploadTarget = eUploadTarget.TripConFTP Then
                Dim tftp As New TFTPConnectionInfo(True)
                ' The FTP server follows the job's target, as the lock file does.
                If obj.UploadTarget = eUploadTarget.CustomFTP Then
                    tftp = New TFTPConnectionInfo(False)
                End If
                Dim fs As TUploadFile
                ' Files marked Uploaded are skipped, so a retry resumes with the first file not
                ' yet sent. A file counts as sent only when the returned byte count equals its
                ' length; a reported error or a missing file throws and ends in False through the
                ' Catch.
                For Each fs In obj.GetFiles()
                    'file to upload
                    Dim fi As New FileInfo(fs.Filename)
                    Dim error_ As String = String.Empty
                    If fi.Exists And Not fs.Uploaded Then
                        'FTP-Upload
                        Dim bytes As Long = 0
                        bytes = FTPUpload(tftp, fs.Filename, error_)
                        fs.Uploaded = bytes = fi.Length
                        ret = fs.Uploaded
                        If Not String.IsNullOrEmpty(error_) Then Throw New Exception(error_)
                        If ret = False Then
                            'upload failed.
                            Exit For
                        End If
                    ElseIf Not fi.Exists Then
                        Throw (New FileNotFoundException(fs.Filename))
                    End If
                Next
            ElseIf obj.UploadTarget = eUploadTarget.Facebook Then
                ' A positive result counts as success and is reported through FacebookUploaded; a
                ' negative one leads to one more attempt, while 0 fails without retry.
                ret = False
                Dim bytes As Long = 0
                bytes = FacebookStuff.PostEntry(obj.Logevent, obj.Description, obj.GetFiles())
                If bytes > 0 Then
                    ret = True
                    RaiseEvent FacebookUploaded(bytes)
                ElseIf bytes < 0 Then
                    'possibly you need to try again or you need to reconnect to facebook
                    bytes = FacebookStuff.PostEntry(obj.Logevent, obj.Description, obj.GetFiles())
                    If bytes > 0 Then
                        ret = True
                        RaiseEvent FacebookUploaded(bytes)
                    End If
                End If
            ElseIf obj.UploadTarget = eUploadTarget.Twitter Then
                ' Twitter gets the description and the job's jpg images, with one more attempt if
                ' the first post returns False.
                ret = False
                Dim imgStreams = obj.getImages
                If TwitterStuff.PostEntry(obj.Description, imgStreams) Then
                    ret = True
                Else
                    If TwitterStuff.PostEntry(obj.Description, imgStreams) Then
                        ret = True
                    End If
                End If
            End If
        Catch ex As Exception
            LogInfo("[th_AutoUpload.UploadFiles]: " & ex.ToString, eLogInfoType.error, 0)
            ret = False
        End Try

        Return ret
    End Function

    Public Shared Event FacebookUploaded(ByVal bytes As Int64)

    ''' <summary>
    ''' Uploads to the folder URL made by formatting FTPTarget with FTPServer, with the local file
    ''' name appended. Returns what FTP.UploadAsync returns, or 0 with an empty error when the file
    ''' is missing; an exception is logged and its inner message, if any, goes to Error.
    ''' </summary>
    Private Shared Function FTPUpload(ByVal ConnInfo As TFTPConnectionInfo, ByVal fn As String, ByRef [Error] As String) As Integer
        [Error] = String.Empty
        Dim Result As Integer = 0
        Dim fiUpload As New FileInfo(fn)
        If fiUpload.Exists Then
            Try
                Dim url As String = String.Format(ConnInfo.FTPTarget, ConnInfo.FTPServer)
                Result = FTP.UploadAsync(fn, url + fiUpload.Name, ConnInfo.FTPUser, ConnInfo.FTPPassword, ConnInfo.FTPActiveMode)
            Catch ex As Exception
                LogInfo("[th_AutoUpload.FTPUpload]: " & ex.ToString, eLogInfoType.error, 0)
                If ex.InnerException IsNot Nothing Then
                    [Error] = ex.InnerException.Message
                Else
                    [Error] = ex.Message
                End If
            End Try
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Sends the lock for FTP targets with the same connection choice as UploadFiles; Facebook and
    ''' Twitter need no lock and pass, other targets return False.
    ''' </summary>
    Private Shared Function WriteLockFile(ByVal file As TAutoupload) As Boolean
        Dim ret As Boolean
        Select Case file.UploadTarget
            Case eUploadTarget.CustomFTP
                Dim Error_ As String = String.Empty
                ret = th_AutoUpload.WriteLockFile(New TFTPConnectionInfo(False), Error_)
            Case eUploadTarget.TripConFTP
                Dim Error_ As String = String.Empty
                ret = th_AutoUpload.WriteLockFile(New TFTPConnectionInfo(True), Error_)
            Case eUploadTarget.Facebook
                ret = True
            Case eUploadTarget.Twitter
                ret = True
            Case Else
                ret = False
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Makes sure an empty file named lock exists in the temp folder and uploads it; success means
    ''' only that no error text came back, with no byte count checked.
    ''' </summary>
    Public Shared Function WriteLockFile(ByVal connInfo As TFTPConnectionInfo, ByRef Error_ As String) As Boolean
        Dim fnLock As String = Path.Combine(Path.GetTempPath, "lock")
        If File.Exists(fnLock) = False Then
            File.Create(fnLock).Close()
        End If
        FTPUpload(connInfo, fnLock, Error_)
        Return Error_ = String.Empty
    End Function

    Private Shared Function DeleteLockFile(ByVal file As TAutoupload) As Boolean
        Dim ret As Boolean
        Select Case file.UploadTarget
            Case eUploadTarget.CustomFTP
                Dim Error_ As String = String.Empty
                ret = DeleteLockFile(New TFTPConnectionInfo(False), Error_)
            Case eUploadTarget.TripConFTP
                Dim Error_ As String = String.Empty
                ret = DeleteLockFile(New TFTPConnectionInfo(True), Error_)
            Case eUploadTarget.Facebook
                ret = True
            Case eUploadTarget.Twitter
                ret = True
            Case Else
                ret = False
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' A listing without a file named lock counts as success, since FTPDelete then deletes nothing
    ''' and leaves Error_ empty.
    ''' </summary>
    Public Shared Function DeleteLockFile(ByVal connInfo As TFTPConnectionInfo, ByRef Error_ As String) As Boolean
        FTPDelete(connInfo, "lock", Error_)
        Return Error_ = String.Empty
    End Function

    Private Shared Sub FTPDelete(ByVal connInfo As TFTPConnectionInfo, ByVal fn As String, ByRef [Error] As String)
        Try
            Dim uri As String = String.Format(connInfo.FTPTarget, connInfo.FTPServer)
            Dim aFiles() As String = FTP.GetFileList(uri, connInfo.FTPUser, connInfo.FTPPassword, connInfo.FTPActiveMode).ToArray
            If aFiles.Contains(fn) = True Then
                FTP.Delete(uri + fn, connInfo.FTPUser, connInfo.FTPPassword, connInfo.FTPActiveMode)
            End If
        Catch ex As Exception
            LogInfo("[th_AutoUpload.FTPDelete]: " & ex.ToString, eLogInfoType.error, 0)
            If ex.InnerException IsNot Nothing Then
                [Error] = ex.InnerException.Message
            Else
                [Error] = ex.Message
            End If
        End Try
    End Sub


End Class
