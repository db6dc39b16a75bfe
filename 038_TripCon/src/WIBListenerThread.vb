''' <summary>
''' Runs a background loop that, about every two seconds, builds XDR lines, injects each into the
''' NMEA0183 thread handler and appends their ASCII bytes to a byte buffer that callers drain
''' through LastFromWIB. StartThread stores a window handle and starts the worker, or replaces it if
''' it has stopped. The loop ends when StopThread sets the quit flag, when that window has no child
''' window any more, or when a stop or abort is requested for the thread itself. The byte buffer is
''' shared between the worker and its readers and is guarded by LastFromWIBLock.
''' </summary>
Public Class WIBListenerThread

    ''' <summary>
    ''' Second value of the last XDR generation. It starts at 0, so a first pass that falls in
    ''' second 0 produces nothing.
    ''' </summary>
    Private LastSecondsXDR As Integer

    Private _Thread As Threading.Thread
    Public Enum TThreadFlag
        taNone = 0
        taQuit = 1
    End Enum
    Private _ThreadFlag As TThreadFlag

    ''' <summary>
    ''' Starts True, so an unstarted or finished worker reads as finished. It also stays True
    ''' between StartThread and the first line of DoWork.
    ''' </summary>
    Private _ThreadFinished As Boolean = True
    Private _MainHandle As IntPtr
    Private pCloseByRestore As Boolean

    ''' <summary>
    ''' Accumulated outgoing bytes. It is read and replaced only under LastFromWIBLock, and it is
    ''' reset to an empty array, never to Nothing.
    ''' </summary>
    Private _LastFromWIB() As Byte = New Byte() {}
    Private ReadOnly LastFromWIBLock As New Object
    Private Data As New List(Of String)
    Private index As Integer
    Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpszClass As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpszWindow As String) As IntPtr
    Declare Function QueryPerformanceCounter Lib "Kernel32" (ByRef X As Long) As Short
    Declare Function QueryPerformanceFrequency Lib "Kernel32" (ByRef X As Long) As Short


    ''' <summary>
    ''' Ticks per second for the counter functions. It is -1 until the constructor runs
    ''' InitPerformanceCounter.
    ''' </summary>
    Public Time_Freq As Long = -1
    ''' <summary>
    ''' Multipliers that turn an elapsed second count into seconds, milliseconds or microseconds in
    ''' TimeElapsed.
    ''' </summary>
    Private Enum _Einheit
        Sek = 1
        Milli = 1000
        Micro = 1000000
    End Enum
    Public Sub New()
        ' Eine neue WIBListener-Thread aufbauen
        InitPerformanceCounter()
        ' Only creates the thread; nothing runs until StartThread is called.
        _Thread = New Threading.Thread(New Threading.ThreadStart(AddressOf DoWork))

    End Sub

    Private Function getXDRData() As List(Of String)
        Dim result As New List(Of String)
        Dim currentSeconds = DateTime.Now.Second
        ' Fires once per even second. Passes at 14.0, 14.1 and so on all see second 14, and only
        ' the first gets past the LastSecondsXDR check. Second 15 is odd and skipped, and 16 fires
        ' again, so with the 100 ms sleep the lines come about every two seconds.
        If currentSeconds <> LastSecondsXDR AndAlso currentSeconds Mod 2 = 0 Then
            LastSecondsXDR = currentSeconds

            result = WeatherStuff.CreateXDR
        End If
        Return result
    End Function

    Public Sub Handle_Timeout(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub StartThread(ByVal MainHandle As IntPtr)
        _MainHandle = MainHandle
        ' An unstarted thread is started directly. A Stopped thread cannot be restarted, so a new
        ' one is built. A running thread is left alone, but the new handle still applies on its
        ' next loop pass.
        Select Case _Thread.ThreadState
            Case Threading.ThreadState.Unstarted
                _Thread.Start()
            Case Threading.ThreadState.Stopped
                _Thread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.DoWork))
                _Thread.Start()
            Case Else
        End Select
    End Sub

    Public Property CloseOnRestore As Boolean
        Get
            Return pCloseByRestore
        End Get
        Set(value As Boolean)
            pCloseByRestore = value
        End Set
    End Property

    Public Property ThreadFlag As TThreadFlag
        Get
            Return _ThreadFlag
        End Get
        Set(ByVal Value As TThreadFlag)
            _ThreadFlag = Value
        End Set
    End Property

    Public ReadOnly Property ThreadState As System.Threading.ThreadState
        Get
            Return _Thread.ThreadState
        End Get
    End Property

    Public ReadOnly Property ThreadFinished As Boolean
        Get
            Return _ThreadFinished
        End Get
    End Property

    Private Sub AddLastFromWIB(ByVal Value() As Byte)
        ' Nothing or empty input is dropped without taking the lock.
        If Value IsNot Nothing AndAlso Value.Length > 0 Then
            SyncLock LastFromWIBLock
                _LastFromWIB = m_Tools.CombineArray(_LastFromWIB, Value, 400)
            End SyncLock
        End If
    End Sub

    Public ReadOnly Property LastFromWIB As Byte()
        Get
            ' Reading drains the buffer: the current array is returned and replaced by an empty
            ' one, so a read right after gets no bytes. ClearLastFromWIB takes the same lock
            ' again, which works because SyncLock is reentrant on the same thread.
            SyncLock LastFromWIBLock
                LastFromWIB = _LastFromWIB
                ClearLastFromWIB()
            End SyncLock
        End Get
    End Property

    Public Sub ClearLastFromWIB()
        SyncLock LastFromWIBLock
            _LastFromWIB = New Byte() {}
        End SyncLock
    End Sub

    Private Sub DoWork()
        Try
            _ThreadFinished = False
            ' The flag is reset on entry, so StopThread only takes effect once DoWork has started;
            ' a quit set before that is overwritten.
            _ThreadFlag = TThreadFlag.taNone
            Do
                Try
                    Dim xdrData = getXDRData()
                    ' When _NMEA.XDR is Nothing, the lines generated for this pass are discarded.
                    If Not IsNothing(_NMEA.XDR) Then
                        For Each resultLine As String In xdrData
                            Dim xdrBytes As Byte()
                            ' Each line goes to the NMEA handler and also, as ASCII bytes, into
                            ' the drain buffer.
                            OBLEVIO.NMEA0183.NMEAThreadHandler.getInstance.inject(resultLine)
                            xdrBytes = System.Text.Encoding.ASCII.GetBytes(resultLine)
                            AddLastFromWIB(xdrBytes)
                        Next
                    End If
                Catch ex As Exception
                    LogInfo("[WIBListenerThread.DoWork]: " & ex.ToString, eLogInfoType.error)
                End Try
                Threading.Thread.Sleep(100)
                ' FindWindowEx returns zero when the stored window has no child window or the
                ' handle no longer names a window, and that ends the loop.
                If FindWindowEx(_MainHandle, IntPtr.Zero, vbNullString, vbNullString).ToInt32 = 0 Then
                    ThreadFlag = TThreadFlag.taQuit
                End If
                ' A stop or abort request on the worker itself also ends the loop at the end of
                ' the pass.
                Select Case _Thread.ThreadState
                    Case Threading.ThreadState.StopRequested, Threading.ThreadState.AbortRequested
                        _ThreadFlag = TThreadFlag.taQuit
                End Select
            Loop Until ThreadFlag = TThreadFlag.taQuit
        Catch ex As Exception
            LogInfo("[WIBListenerThread.DoWork]: " & ex.ToString, eLogInfoType.error)
        Finally
            ' This also runs when the loop ends through an exception, which is logged above, so
            ' ThreadFinished always turns True once the thread leaves.
            _ThreadFinished = True
        End Try
    End Sub

    Public Sub StopThread()
        ' The worker sees the flag only after its current pass and 100 ms sleep; poll
        ' ThreadFinished to know it has left.
        ThreadFlag = TThreadFlag.taQuit
    End Sub

    Private Sub InitPerformanceCounter()
        Dim aValue As Long
        ' If the high-resolution frequency cannot be read, 1000 ticks per second is assumed.
        If QueryPerformanceFrequency(aValue) = 0 Then
            ' Frequency not Supported
            Time_Freq = 1000
        Else
            Time_Freq = aValue
        End If
    End Sub

    Private Function MyGetTickCount() As Long
        Dim aValue As Long
        ' Without the counter, the rounded seconds since midnight from DateAndTime.Timer are
        ' returned instead.
        If QueryPerformanceCounter(aValue) = 0 Then
            ' Counter not Supported, Best Precision is into Seconds
            aValue = CLng(DateAndTime.Timer)
        End If
        Return aValue
    End Function

    Private Function TimeElapsed(ByVal StartTicks As Long, ByVal EndeTicks As Long, ByVal Einheit As _Einheit) As Long
        Dim Delta As Long
        ' Example with Time_Freq 1000: start 500 and end 2500 with Milli give 2000 / 1000 * 1000 =
        ' 2000.
        If StartTicks < EndeTicks Then
            Delta = CLng((EndeTicks - StartTicks) / Time_Freq * CInt(Einheit))
        Else ' Overflow 00:00
            ' An end below the start is read as a wrap past midnight, so one day of ticks is
            ' added. With Time_Freq 1000, start 86399000 and end 1000 give (1000 + 86400000 -
            ' 86399000) / 1000 = 2 with Sek.
            Dim Max As Long = 86400 * Time_Freq
            Delta = CLng((EndeTicks + Max - StartTicks) / Time_Freq * CInt(Einheit))
        End If
        Return Delta
    End Function

End Class
