' Declares the user32 functions and constants used by the drop-down button. PostMessage closes the
' menu window, HideCaret and ShowCaret toggle the caret while the menu is open, and the WM_
' constants let the message filter recognise mouse presses.
Imports System.Runtime.InteropServices

Public Class WinApi

    Enum AnimationType As Integer
        None = &H0
        Roll = &H0
        Centre = &H10
        Slide = &H40000
        Blend = &H80000
    End Enum

    ''' <summary>
    ''' Each direction is a single bit, so combinations are ORs; for example, LeftUp = 2 Or 8 =
    ''' &amp;HA.
    ''' </summary>
    Enum AnimationDirection As Integer
        Right = &H1
        Left = &H2
        Down = &H4
        Up = &H8
        LeftUp = (Left Or Up)
        LeftDown = (Left Or Down)
        RightUp = (Right Or Up)
        RightDown = (Right Or Down)
    End Enum

    <DllImport("user32", EntryPoint:="AnimateWindow")>
    Public Shared Function AnimateWindow(ByVal hwnd As IntPtr, ByVal time As Integer, ByVal flags As Integer) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="HideCaret")>
    Public Shared Function HideCaret(ByVal hwnd As System.IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="ShowCaret")>
    Public Shared Function ShowCaret(ByVal hwnd As System.IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report a failure, and the call returns without
    ''' waiting for the window to process the message.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="PostMessage", SetLastError:=True)>
    Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    End Function

    Private Const AW_ACTIVATE As Integer = &H20000
    Private Const AW_HIDE As Integer = &H10000

    Public Const MA_NOACTIVATE As Integer = 3
    ''' <summary>
    ''' The non-client codes mark presses on title bars and borders; the client codes mark presses
    ''' inside windows.
    ''' </summary>
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const WM_NCRBUTTONDOWN As Integer = &HA4
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_RBUTTONDOWN As Integer = &H204
    Public Const WM_MOUSEACTIVATE As Integer = &H21
    Public Const WM_CLOSE As Integer = &H10
End Class
