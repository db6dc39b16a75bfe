' Gathers Win32 message constants, window-animation flags and shared user32 imports for animating
' windows, showing or hiding the caret and posting messages.
Option Strict On
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Runtime.InteropServices

Public Class WinApi

    ''' <summary>
    ''' Returned for WM_MOUSEACTIVATE so a mouse click does not activate the window.
    ''' </summary>
    Public Const MA_NOACTIVATE As Integer = 3

    Public Const WM_MOUSEACTIVATE As Integer = &H21
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const WM_NCRBUTTONDOWN As Integer = &HA4
    Public Const WM_RBUTTONDOWN As Integer = &H204
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_CLOSE As Integer = &H10

    ''' <summary>
    ''' Each value is a single bit, so diagonals combine by Or; LeftUp is 2 Or 8 = 10.
    ''' </summary>
    Public Enum AnimationDirection
        Right = 1
        Left = 2
        Down = 4
        Up = 8
        LeftUp = Left Or Up
        LeftDown = Left Or Down
        RightUp = Right Or Up
        RightDown = Right Or Down
    End Enum

    Private Const AW_ACTIVATE As Integer = &H20000
    Private Const AW_HIDE As Integer = &H10000

    Public Enum AnimationType
        None = 0
        ''' <summary>
        ''' Roll shares the value 0 with None, so flags with no type bit animate as a roll.
        ''' </summary>
        Roll = 0
        Centre = &H10
        Slide = &H40000
        Blend = &H80000
    End Enum

    <DllImport("user32", EntryPoint:="AnimateWindow")>
    Public Shared Function AnimateWindow(ByVal hwnd As IntPtr, ByVal time As Integer, ByVal flags As Integer) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="ShowCaret")>
    Public Shared Function ShowCaret(ByVal hwnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="HideCaret")>
    Public Shared Function HideCaret(ByVal hwnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Queues the message and returns at once, without waiting for the target window to handle it.
    ''' </summary>
    Declare Function PostMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

End Class
