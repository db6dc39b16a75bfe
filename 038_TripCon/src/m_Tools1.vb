#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Text
#End Region

Partial Module m_Tools

    ''' <summary>
    ''' Two 32-bit halves of a 64-bit identifier. Pack 1 removes padding, so one LUID_AND_ATTRIBUTES
    ''' is 12 bytes and TOKEN_PRIVILEGES is 16, the sizes EnableToken passes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure LUID
        Friend LowPart As Integer
        Friend HighPart As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure LUID_AND_ATTRIBUTES
        Friend pLuid As LUID
        Friend Attributes As Integer
    End Structure

    ''' <summary>
    ''' Holds exactly one privilege entry, enough for the single privilege EnableToken enables.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure TOKEN_PRIVILEGES
        Friend PrivilegeCount As Integer
        Friend Privileges As LUID_AND_ATTRIBUTES
    End Structure

    ''' <summary>
    ''' Nonnegative values go to ExitWindowsEx as flags (log off 0, shut down 1, reboot 2, power off
    ''' 8). The negative ones never reach that call and route to SuspendSystem.
    ''' </summary>
    Friend Enum RestartOptions
        LogOff = 0
        PowerOff = 8
        Reboot = 2
        ShutDown = 1
        Suspend = -1
        Hibernate = -2
    End Enum

#Region "PrivilegeException"

    ''' <summary>
    ''' Carries the system message text for a failed Win32 call.
    ''' </summary>
    Friend Class PrivilegeException : Inherits Exception

#Region "Constructors"

        Friend Sub New()
        End Sub

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

#End Region 'Constructors
    End Class

#End Region

#Region "WindowsController"

    ''' <summary>
    ''' Ends the session or suspends the machine. ExitWindows dispatches on the option. Both paths
    ''' first enable the shutdown privilege in the process token, then call the API; a zero return
    ''' becomes a PrivilegeException with the system message.
    ''' </summary>
    Friend Class WindowsController

#Region "Constants"

        Private Const TOKEN_ADJUST_PRIVILEGES As Integer = 32
        Private Const TOKEN_QUERY As Integer = 8
        Private Const SE_PRIVILEGE_ENABLED As Integer = 2
        Private Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000
        ''' <summary>
        ''' OR-ed into the flags when force is True.
        ''' </summary>
        Private Const EWX_FORCE As Integer = 4

#End Region 'Constants

#Region "Methods"

        ''' <summary>
        ''' Hibernate and Suspend go to SuspendSystem with the hibernate flag set to match; every
        ''' other option is passed as its number to the Integer overload.
        ''' </summary>
        Friend Shared Sub ExitWindows(
                    ByVal how As RestartOptions,
                    ByVal force As Boolean)
            Select Case how
                Case RestartOptions.Hibernate
                    SuspendSystem(True, force)
                Case RestartOptions.Suspend
                    SuspendSystem(False, force)
                Case Else
                    ExitWindows(CInt(how), force)
            End Select
        End Sub

        Protected Shared Sub ExitWindows(
                    ByVal how As Integer,
                    ByVal force As Boolean)
            ' ExitWindowsEx needs the shutdown privilege enabled first.
            EnableToken("SeShutdownPrivilege")

            If force Then
                how = how Or EWX_FORCE
            End If

            If ExitWindowsEx(how, 0) = 0 Then
                Throw New PrivilegeException(
                        FormatError(
                            Marshal.GetLastWin32Error()))
            End If
        End Sub

        ''' <summary>
        ''' Runs only on NT-family systems where AdjustTokenPrivileges exists; elsewhere it does
        ''' nothing. It opens the process token, looks up the privilege's LUID on the local system
        ''' (empty system name) and enables it. The token handle is closed in Finally, also when a
        ''' step throws.
        ''' </summary>
        Protected Shared Sub EnableToken(ByVal privilege As String)
            Dim token As IntPtr
            Dim id As LUID
            Dim prev, curr As TOKEN_PRIVILEGES

            If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso
                    CheckEntryPoint("advapi32.dll",
                        "AdjustTokenPrivileges") Then
                If OpenProcessToken(
                            Process.GetCurrentProcess.Handle,
                            TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, token) = 0 Then
                    Throw New PrivilegeException(
                            FormatError(
                                Marshal.GetLastWin32Error))
                End If

                Try
                    If LookupPrivilegeValue("", privilege, id) = 0 Then
                        Throw New PrivilegeException(
                            FormatError(Marshal.GetLastWin32Error))
                    End If

                    curr.PrivilegeCount = 1
                    curr.Privileges.Attributes = SE_PRIVILEGE_ENABLED
                    curr.Privileges.pLuid = id
                    ' Buffer length is 4 + 12 per entry: the count field plus one 12-byte entry.
                    ' prev has a count of 0, so its buffer is 4.
                    If AdjustTokenPrivileges(
                            token, 0,
                            curr,
                            4 + (12 * curr.PrivilegeCount),
                            prev,
                            4 + (12 * prev.PrivilegeCount)) = 0 Then
                        Throw New PrivilegeException(
                            FormatError(Marshal.GetLastWin32Error))
                    End If
                Finally
                    CloseHandle(token)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Throws PlatformNotSupportedException when powrprof.dll lacks SetSuspendState. Otherwise
        ''' it enables the shutdown privilege, then passes hibernate and force as 1 or 0, and 0 for
        ''' the wake-event flag.
        ''' </summary>
        Protected Shared Sub SuspendSystem(
                ByVal hibernate As Boolean,
                ByVal force As Boolean)
            If Not CheckEntryPoint("powrprof.dll",
                            "SetSuspendState") Then
                Throw New PlatformNotSupportedException(
                    "The SetSuspendState method is not supported on this system!")
            End If

            EnableToken("SeShutdownPrivilege")

            If SetSuspendState(
                    IIf(Of Integer)(hibernate, 1, 0),
                    IIf(Of Integer)(force, 1, 0), 0) = 0 Then
                Throw New PrivilegeException(
                        FormatError(
                            Marshal.GetLastWin32Error()))
            End If
        End Sub

        ''' <summary>
        ''' Loads the library only to look up the export, and frees it on both paths; a missing
        ''' library or function gives False.
        ''' </summary>
        Protected Shared Function CheckEntryPoint(
                                    ByVal library As String,
                                    ByVal method As String) As Boolean
            Dim h As IntPtr = LoadLibrary(library)

            If Not h.Equals(IntPtr.Zero) Then
                If Not GetProcAddress(h, method).Equals(
                        IntPtr.Zero) Then
                    FreeLibrary(h)
                    Return True
                End If
                FreeLibrary(h)
            End If

            Return False
        End Function

        ''' <summary>
        ''' Fills a 255-character buffer with the system text for the code. If FormatMessage fails,
        ''' the buffer stays empty and "" is returned; only an exception gives the "Unspecified
        ''' error" text.
        ''' </summary>
        Protected Shared Function FormatError(
                ByVal number As Integer) As String
            Try
                Dim buff As New StringBuilder(255)

                FormatMessage(
                    FORMAT_MESSAGE_FROM_SYSTEM,
                    IntPtr.Zero,
                    number, 0, buff,
                    buff.Capacity, 0)

                Return buff.ToString
            Catch
                Return "Unspecified error [" + number.ToString + "]"
            End Try
        End Function

#End Region 'Methods

#Region "Native Methods"

        ''' <summary>
        ''' Declare with the A-suffixed aliases marshals the String parameters as ANSI.
        ''' </summary>
        Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As IntPtr

        Private Declare Function FreeLibrary Lib "kernel32" Alias "FreeLibrary" (ByVal hLibModule As IntPtr) As Integer

        Private Declare Function CloseHandle Lib "kernel32" Alias "CloseHandle" (ByVal hObject As IntPtr) As Integer

        Private Declare Function GetProcAddress Lib "kernel32" Alias "GetProcAddress" (ByVal hModule As IntPtr,
                                                                                       ByVal lpProcName As String) As IntPtr

        Private Declare Function SetSuspendState Lib "powrprof" Alias "SetSuspendState" (ByVal Hibernate As Integer,
                                                                                          ByVal ForceCritical As Integer,
                                                                                          ByVal DisableWakeEvent As Integer) As Integer

        Private Declare Function OpenProcessToken Lib "advapi32" Alias "OpenProcessToken" (ByVal ProcessHandle As IntPtr,
                                                                                            ByVal DesiredAccess As Integer,
                                                                                            ByRef TokenHandle As IntPtr) As Integer

        Private Declare Function LookupPrivilegeValue Lib "advapi32" Alias "LookupPrivilegeValueA" (ByVal lpSystemName As String,
                                                                                                     ByVal lpName As String,
                                                                                                     ByRef lpLuid As LUID) As Integer

        Private Declare Function AdjustTokenPrivileges Lib "advapi32" Alias "AdjustTokenPrivileges" (ByVal TokenHandle As IntPtr,
                                                                                                      ByVal DisableAllPrivileges As Integer,
                                                                                                      ByRef NewState As TOKEN_PRIVILEGES,
                                                                                                      ByVal BufferLength As Integer,
                                                                                                      ByRef PreviousState As TOKEN_PRIVILEGES,
                                                                                                      ByRef ReturnLength As Integer) As Integer

        Private Declare Function ExitWindowsEx Lib "user32" Alias "ExitWindowsEx" (ByVal uFlags As Integer, ByVal dwReserved As Integer) As Integer

        Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer,
                                                                                       ByVal lpSource As IntPtr,
                                                                                       ByVal dwMessageId As Integer,
                                                                                       ByVal dwLanguageId As Integer,
                                                                                       ByVal lpBuffer As StringBuilder,
                                                                                       ByVal nSize As Integer,
                                                                                       ByVal Arguments As Integer) As Integer

#End Region 'Native Methods
    End Class

#End Region

End Module
