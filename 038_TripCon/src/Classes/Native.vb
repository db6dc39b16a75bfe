' Wraps Win32 calls for thread and process priority, posting and sending window messages, the
' elevation shield on buttons, and bringing a window to the foreground. The older Declare
' functions pass handles as Integer, while the DllImport functions use IntPtr.
' SetThreadToHighPriority sets the current thread to below-normal priority and the process class
' to above-normal. The foreground helpers are independent wrappers; callers combine them.
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Classes
Public Class Native

    ''' <summary>
    ''' This is a button message: lParam non-zero shows the shield icon, zero hides it.
    ''' </summary>
    Private Const BCM_SETSHIELD As UInteger = &H160C

    ''' <summary>
    ''' Both Get functions return pseudo-handles. These are valid only in the calling thread or
    ''' process and need no closing.
    ''' </summary>
    Private Declare Function GetCurrentThread Lib "kernel32.dll" () As Integer
    Private Declare Function GetCurrentProcess Lib "kernel32.dll" () As Integer
    Private Declare Function SetThreadPriority Lib "kernel32.dll" (hThread As Integer, nPriority As Integer) As Integer
    Private Declare Function SetPriorityClass Lib "kernel32.dll" (hProcess As Integer, dwPriorityClass As Integer) As Integer

    ''' <summary>
    ''' Posted with PostMessage, this asks a window to close as if the user had closed it.
    ''' </summary>
    Public Const WM_CLOSE = &H10

    Private Const THREAD_BASE_PRIORITY_IDLE As Integer = -15
    Private Const THREAD_BASE_PRIORITY_LOWRT As Integer = 15
    Private Const THREAD_BASE_PRIORITY_MIN As Integer = -2
    Private Const THREAD_BASE_PRIORITY_MAX As Integer = 2
    Private Const THREAD_PRIORITY_LOWEST As Integer = THREAD_BASE_PRIORITY_MIN
    Private Const THREAD_PRIORITY_HIGHEST As Integer = THREAD_BASE_PRIORITY_MAX
    Private Const THREAD_PRIORITY_ABOVE_NORMAL As Integer = 1
    Private Const THREAD_PRIORITY_BELOW_NORMAL As Integer = -1
    Private Const THREAD_PRIORITY_IDLE As Integer = THREAD_BASE_PRIORITY_IDLE
    Private Const THREAD_PRIORITY_NORMAL As Integer = 0
    Private Const THREAD_PRIORITY_TIME_CRITICAL As Integer = THREAD_BASE_PRIORITY_LOWRT
    Private Const THREAD_PRIORITY_ERROR_RETURN As Integer = &H7FFFFFFF


    ' Priority classes as defined in Winbase.h and used by the SetPriorityClass() API
    Private Const IDLE_PRIORITY_CLASS As Integer = &H40
    Private Const NORMAL_PRIORITY_CLASS As Integer = &H20
    Private Const HIGH_PRIORITY_CLASS As Integer = &H80
    Private Const REALTIME_PRIORITY_CLASS As Integer = &H100
    Private Const ABOVE_NORMAL_PRIORITY_CLASS As Integer = &H8000
    Private Const BELOW_NORMAL_PRIORITY_CLASS As Integer = &H4000

    Public Shared Sub SetThreadToHighPriority()
        ' Neither result is checked; if a call fails, that priority stays unchanged. The thread's
        ' effective priority combines both settings.
        SetThreadPriority(GetCurrentThread(), THREAD_PRIORITY_BELOW_NORMAL)
        SetPriorityClass(GetCurrentProcess(), ABOVE_NORMAL_PRIORITY_CLASS)
    End Sub

    ''' <summary>
    ''' PostMessage queues the message and returns at once, without waiting for the target window to
    ''' handle it.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function PostMessage(hWnd As IntPtr, Msg As Integer, wParam As Integer, lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' This overload lets callers pass a Keys value directly as wParam, for example for keyboard
    ''' messages.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function PostMessage(hWnd As IntPtr, Message As Integer, wParam As Keys, lParam As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' SendMessage blocks until the window procedure returns. The Boolean lParam marshals as a
    ''' 4-byte BOOL, so True arrives as 1.
    ''' </summary>
    <DllImport("User32", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function SendMessage(hWnd As IntPtr, msg As UInteger, wParam As Integer,
                                       lParam As Boolean) As Integer
    End Function

    ''' <summary>
    ''' Reading btn.Handle creates the window handle if it doesn't exist yet, so the message always
    ''' has a target.
    ''' </summary>
    Public Shared Sub SetWindowsFormsButtonShield(btn As Button, ShowShield As Boolean)
        SendMessage(btn.Handle, BCM_SETSHIELD, 0, ShowShield)
    End Sub

    ''' <summary>
    ''' Attaching one thread's input to another's lets a process that isn't in the foreground use
    ''' SetForegroundWindow. Callers detach again by passing False.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("User32.dll", EntryPoint:="AttachThreadInput")>
    Public Shared Function AttachThreadInput(idAttach As IntPtr, idAttachTo As IntPtr, fAttach As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' The return value is the window's thread id. Passing IntPtr.Zero as the second argument skips
    ''' reading the process id.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("User32.dll", EntryPoint:="GetWindowThreadProcessId")>
    Public Shared Function GetWindowThreadProcessId(hwnd As IntPtr, lpdwProcessId As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("User32.dll", EntryPoint:="SetForegroundWindow")>
    Public Shared Function SetForegroundWindow(hwnd As IntPtr) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("User32.dll", EntryPoint:="SwitchToThisWindow")>
    Public Shared Sub SwitchToThisWindow(hwnd As IntPtr, altTabActivated As Boolean)
    End Sub

End Class
End Namespace
