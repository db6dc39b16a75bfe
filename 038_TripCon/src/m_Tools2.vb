Imports System.Runtime.InteropServices

Partial Module m_Tools

#Region "Taskbarposition/status"

    ''' <summary>
    ''' Left, top, right and bottom coordinates, as the shell fills them, not a width and height.
    ''' </summary>
    Friend Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' Filled by SHAppBarMessage; uEdge is compared with the ABE_ constants, and rc holds the
    ''' taskbar's edges.
    ''' </summary>
    Friend Structure APPBARDATA
        Public cbSize As Integer
        Public hWnd As Integer
        Public uCallbackMessage As Integer
        Public uEdge As Integer
        Public rc As RECT
        Public lParam As Integer
    End Structure

    ''' <summary>
    ''' Pos holds the German edge words MinimizeForm and RestoreForm switch on; rect holds the
    ''' coordinates copied by GetTaskBarPosition.
    ''' </summary>
    Friend Structure TaskStruct
        Public rect As Rectangle
        Public Pos As String
    End Structure

#End Region

#Region "ProcessInfo"

    ''' <summary>
    ''' Sequential layout for ShellExecuteExA; ShowProperties sets cbSize through Len.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hWnd As Integer
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As Integer
        Public lpIDList As Integer
        Public lpClass As String
        Public hkeyClass As Integer
        Public dwHotKey As Integer
        Public hIcon As Integer
        Public hProcess As Integer
    End Structure
    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef sei As SHELLEXECUTEINFO) As Integer

#End Region

#Region "Zeichnen"

    ''' <summary>
    ''' Marked as flags, but DoRectangle matches single values only, so a combined value matches no
    ''' case and leaves image and text at 0,0.
    ''' </summary>
    <Flags>
    Friend Enum eImageAlign
        iaLeft = 1
        iaTop = 2
        iaRight = 4
        iaBottom = 8
    End Enum

#End Region

#Region "Steuerzeichen"

    ''' <summary>
    ''' Control codes 0 to 31; code 26 is named SUBS, since Sub is a Visual Basic keyword.
    ''' </summary>
    Friend Enum ASCII
        NUL = 0
        SOH = 1
        STX = 2
        ETX = 3
        EOT = 4
        ENQ = 5
        ACK = 6
        BEL = 7
        BS = 8
        TAB = 9
        LF = 10
        VT = 11
        FF = 12
        CR = 13
        SO = 14
        SI = 15
        DLE = 16
        DC1 = 17
        DC2 = 18
        DC3 = 19
        DC4 = 20
        NAK = 21
        SYN = 22
        ETB = 23
        CAN = 24
        EM = 25
        SUBS = 26
        ESC = 27
        FS = 28
        GS = 29
        RS = 30
        US = 31
    End Enum

#End Region

End Module
