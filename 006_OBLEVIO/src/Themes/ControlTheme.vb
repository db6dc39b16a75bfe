' Queries and draws Windows visual-style elements through uxtheme. ClassList turns class flags
' into the semicolon-separated class list that OpenThemeData takes, RECT carries a rectangle in
' the Win32 edge layout, and CallApi holds the native declarations. Each ThemeFunc method follows
' the same order: open a theme handle, throw if it is zero, make the call, close the handle in a
' Finally block, then throw if the call reported a non-zero result.
Imports OBLEVIO.Themes.CallApi
Imports OBLEVIO.Themes
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Themes
    ''' <summary>
    ''' Flag values are powers of two so they can be combined with Or.
    ''' </summary>
    Public Class ClassList
        Enum eClasses
            Edit = 1
            Button = 2
            ComboBox = 4
        End Enum
        ''' <summary>
        ''' Appends one name plus ";" for each flag set and then cuts the last character, so Edit Or
        ''' ComboBox (5) gives "EDIT;COMBOBOX".
        ''' </summary>
        Function GetAsString(ByVal Classes As eClasses) As String
            GetAsString = ""
            If (Classes And eClasses.Edit) Then
                GetAsString += "EDIT;"
            End If
            If (Classes And eClasses.Button) Then
                GetAsString += "BUTTON;"
            End If
            If (Classes And eClasses.ComboBox) Then
                GetAsString += "COMBOBOX;"
            End If
            If Not IsNothing(GetAsString) Then GetAsString = Mid(GetAsString, 1, GetAsString.Length - 1)
        End Function
    End Class
    Public Structure RECT
        Public left As Int32
        Public top As Int32
        Public right As Int32
        Public bottom As Int32

        ''' <summary>
        ''' Converts position and size into edges: a Rectangle at (2,3) sized 10x5 becomes left 2,
        ''' top 3, right 12, bottom 8.
        ''' </summary>
        Public Sub LoadFromRect(ByVal r As Rectangle)
            Me.left = r.Left
            Me.top = r.Top
            Me.right = r.Right
            Me.bottom = r.Bottom
        End Sub
    End Structure
    ''' <summary>
    ''' These uxtheme functions return an HRESULT, where 0 means success, which is why ThemeFunc
    ''' treats any non-zero result as an error.
    ''' </summary>
    Public Class CallApi

        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)>
        Public Shared Function DrawThemeText(hTheme As IntPtr, hdc As IntPtr, iPartId As Integer,
            ByVal iStateId As Integer, ByVal [text] As [String], ByVal textLength As Integer,
            ByVal textFlags As Integer, ByVal textFlags2 As UInt32, ByRef pRect As RECT) As Integer
        End Function
        <DllImport("uxtheme.dll")>
        Public Shared Function GetThemeColor(
            ByVal hTheme As IntPtr,
            ByVal Part As Int32,
            ByVal State As Int32,
            ByVal iColorID As Int32,
            ByRef ColorRef As Int32
        ) As Int32
        End Function
        <DllImport("uxtheme.dll")>
        Public Shared Function DrawThemeBackground(ByVal hTheme As IntPtr,
                ByVal hDC As IntPtr, ByVal partId As Integer,
                ByVal stateId As Integer, ByRef rect As RECT,
                 ByRef clipRect As RECT) As Integer
        End Function
        <DllImport("uxtheme.dll")>
        Public Shared Function OpenThemeData(ByVal hWnd As IntPtr,
           <MarshalAs(UnmanagedType.LPTStr)> ByVal classList As String) As IntPtr
        End Function
        <DllImport("uxtheme.dll")>
        Public Shared Function CloseThemeData(ByVal hTheme As IntPtr) As Integer
        End Function
    End Class

    Public Class ThemeFunc
        Public Function GetThemeColor(themeClass As String,
                                      Part As OBLEVIO.Themes.eParts,
                                      State As OBLEVIO.Themes.eStates,
                                      iColorID As OBLEVIO.Themes.eThemeColors) As System.Drawing.Color
            Dim result As Integer
            Dim hTheme As IntPtr
            Dim colorRef As Int32

            ' A zero window handle opens the theme data without tying it to any window.
            Dim hwnd As New IntPtr(0)

            hTheme = OBLEVIO.Themes.CallApi.OpenThemeData(hwnd, themeClass)
            If hTheme.Equals(IntPtr.Zero) Then
                Throw New Exception("'OpenDataThemes' gab ein ungültiges Handle zurück.")
            End If

            ' Closing in Finally releases the theme handle even when the call throws; the result
            ' is checked only after the handle is closed.
            Try
                result = CallApi.GetThemeColor(hTheme, Part, State, iColorID, colorRef)
            Finally
                CallApi.CloseThemeData(hTheme)
                hTheme = IntPtr.Zero
            End Try

            If result <> 0 Then
                Throw New Exception("'GetThemesColor' gab einen Fehler zurück.")
            End If

            ' The API fills colorRef with a Win32 COLORREF, which FromWin32 turns into a Color.
            GetThemeColor = ColorTranslator.FromWin32(colorRef)
        End Function
        Sub DrawElement(c As Control, themeClass As String, Part As eParts, State As eStates, g As Graphics, r As Rectangle)
            Dim result As Integer
            Dim MyRect As RECT
            ' Uses the control's window handle, so the control's handle gets created if it does
            ' not exist yet.
            Dim hTheme As IntPtr = CallApi.OpenThemeData(c.Handle, themeClass.ToString())

            If hTheme.Equals(IntPtr.Zero) Then
                Throw New Exception("'OpenDataThemes' gab ein ungültiges Handle zurück.")
            End If
            Try
                ' While the HDC is held, the Graphics object must not be drawn on, so it is
                ' released straight after the native call and before anything else draws on g.
                Dim hDC As IntPtr = g.GetHdc()
                MyRect = New RECT
                MyRect.LoadFromRect(r)
                ' The same RECT is passed as both the drawing and the clipping rectangle, so
                ' nothing is painted outside r.
                result = CallApi.DrawThemeBackground(hTheme, hDC, Part, State, MyRect, MyRect)
                g.ReleaseHdc(hDC)
            Finally
                CallApi.CloseThemeData(hTheme)
                hTheme = IntPtr.Zero
            End Try
            If result <> 0 Then
                Throw New Exception("'DrawThemeBackground' gab einen Fehler zurück.")
            End If
        End Sub
        Sub DrawThemeText(c As Control, themeClass As String, Part As eParts, State As eStates, Text As String, TextFlag As eTextFlags, g As Graphics, r As Rectangle)
            Dim result As Integer
            Dim MyRect As RECT
            Dim hTheme As IntPtr = CallApi.OpenThemeData(c.Handle, themeClass.ToString())

            If hTheme.Equals(IntPtr.Zero) Then
                Throw New Exception("'OpenDataThemes' gab ein ungültiges Handle zurück.")
            End If
            Try
                Dim hDC As IntPtr = g.GetHdc()
                MyRect = New RECT
                MyRect.LoadFromRect(r)
                ' The full string length is passed, and the second flag word is 0.
                result = CallApi.DrawThemeText(hTheme, hDC, Part, State, Text, Text.Length, TextFlag, 0, MyRect)
                g.ReleaseHdc(hDC)
            Finally
                CallApi.CloseThemeData(hTheme)
                hTheme = IntPtr.Zero
            End Try
            If result <> 0 Then
                Throw New Exception("'DrawThemeText' gab einen Fehler zurück.")
            End If
        End Sub
    End Class
End Namespace
