' Collects helper routines for an installer: detecting the Windows version through GetVersionExA,
' trimming strings, building paths, setting file attributes, and reading, writing and deleting
' registry keys and values. Most registry helpers take an eRootKey, turn forward slashes into
' backslashes, drop one leading backslash, and open the matching managed Registry root. Roots
' other than the four mapped ones leave the key unopened. GetSerialPortNames mixes both styles: it
' lists value names with the managed API and reads each value through the private advapi32-based
' GetRegistryValue, whose output myTrim cleans. The Language field is module state shared by every
' caller.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text

Friend Module Tools

	''' <summary>
	''' Wraps the ANSI GetVersionExA call; callers normally use GetWindowsVersion, which fills the
	''' structure via GetVersionInfo and maps platform, major and minor numbers to a TWinVer value
	''' and a display text.
	''' </summary>
	Public Class SysInfo

		''' <summary>
		''' DllImport defaults to the ANSI character set, matching the A entry point, so
		''' szCSDVersion is marshalled as 128 single-byte characters.
		''' </summary>
		<DllImport("kernel32.dll")> _
		Public Shared Function GetVersionExA(ByRef lpVersionInformation As OSVERSIONINFO) As Boolean
		End Function

		''' <summary>
		''' Field order and sizes must match the native OSVERSIONINFO layout: five 32-bit integers
		''' followed by a 128-character buffer.
		''' </summary>
		Structure OSVERSIONINFO
			Dim dwOSVersionInfoSize As Integer
			Dim dwMajorVersion As Integer
			Dim dwMinorVersion As Integer
			Dim dwBuildNumber As Integer
			Dim dwPlatformId As Integer
			''' <summary>
			''' VBFixedString lets Len count the string as 128 characters, so Len of the structure
			''' is 5 * 4 + 128 = 148 bytes, the size GetVersionExA expects; MarshalAs gives the same
			''' size for the actual marshalling.
			''' </summary>
			<VBFixedString(128), _
			MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> _
			Public szCSDVersion As String
		End Structure

		''' <summary>
		''' Values compared with dwPlatformId as the API reports it.
		''' </summary>
		Private Enum Ver_Platform As Integer
			WIN32s = 0
			WIN32_WINDOWS = 1
			WIN32_NT = 2
		End Enum

		''' <summary>
		''' Win32_Win3x starts at 0 and each later member counts up by one; _unknown is the fallback
		''' for a failed call and for unmatched numbers.
		''' </summary>
		Enum TWinVer
			Win32_Win3x = 0
			Win95
			Win98
			WinMe
			WinNt3
			WinNt4
			Win2000
			Win2003
			WinXP
			WinVista
			_unknown
		End Enum

		''' <summary>
		''' The size field must be set before the call, since the API reads it to know which
		''' structure it was given; the API's success flag is returned unchanged.
		''' </summary>
		Public Shared Function GetVersionInfo(ByRef VersionInfo As OSVERSIONINFO) As Boolean
			VersionInfo.dwOSVersionInfoSize = Len(VersionInfo)
			GetVersionInfo = GetVersionExA(VersionInfo)
		End Function

		''' <summary>
		''' WinVerText is ByRef and is written only when a case matches, so on failure or an
		''' unmatched number the caller's text stays as it was while _unknown is returned.
		''' </summary>
		Public Shared Function GetWindowsVersion(ByRef WinVerText As String) As TWinVer
			Dim win As TWinVer
			Dim ret As Boolean
			Dim OVI As OSVERSIONINFO

			win = TWinVer._unknown
			OVI = New OSVERSIONINFO

			ret = GetVersionInfo(OVI)
			If Not ret Then
				Return win
			End If

			Select Case OVI.dwPlatformId

				' Win9x / WinMe?
				Case Ver_Platform.WIN32_WINDOWS
					' Only minor numbers 0, 10 and 90 are recognised; any other minor leaves win
					' at _unknown.
					Select Case OVI.dwMinorVersion
						Case 0
							WinVerText = "Windows 95 " & OVI.szCSDVersion
							win = TWinVer.Win95
						Case 10
							WinVerText = "Windows 98 " & OVI.szCSDVersion
							win = TWinVer.Win98
						Case 90
							WinVerText = "Windows Me " & OVI.szCSDVersion
							win = TWinVer.WinMe
					End Select

					' Win3.x + Win32S
				Case Ver_Platform.WIN32s
					WinVerText = "Win32s für Windows 3.x " & OVI.szCSDVersion
					win = TWinVer.Win32_Win3x

					' Neue Windows: NT4, W2000, XP, W2003, Folgeversionen
				Case Ver_Platform.WIN32_NT
					Select Case OVI.dwMajorVersion
						' NT3.x
						Case 3
							' The minor number goes into the text, e.g. minor 51 gives Windows NT
							' 3.51 followed by the service pack string.
							WinVerText = "Windows NT 3." & OVI.dwMinorVersion & " " & OVI.szCSDVersion
							win = TWinVer.WinNt3
						Case 4
							WinVerText = "Windows NT 4.0 " & OVI.szCSDVersion
							win = TWinVer.WinNt4
						Case 5
							' Major 5 splits on minor 0, 1 and 2; a higher minor leaves WinVerText
							' unchanged and returns _unknown.
							Select Case OVI.dwMinorVersion
								Case 0
									WinVerText = "Windows 2000 " & OVI.szCSDVersion
									win = TWinVer.Win2000
								Case 1
									WinVerText = "Windows XP " & OVI.szCSDVersion
									win = TWinVer.WinXP
								Case 2
									WinVerText = "Windows Server 2003 " & OVI.szCSDVersion
									win = TWinVer.Win2003
							End Select
						' Every minor number under major 6 is reported as Vista.
						Case 6
							WinVerText = "Windows Vista " & OVI.szCSDVersion
							win = TWinVer.WinVista
						' Majors below 3 or above 6 land here and get a generic text with
						' _unknown.
						Case Else
							WinVerText = "Windows NT / Folgeversion"
							win = TWinVer._unknown
					End Select

			End Select

			Return win
		End Function

    End Class

#Region "Declaration"

#Region " Enums "

	''' <summary>
	''' Values are the predefined Win32 root key handles; the private GetRegistryValue passes them
	''' straight to RegOpenKeyEx, while the managed helpers only map CLASSES_ROOT, CURRENT_USER,
	''' LOCAL_MACHINE and USERS.
	''' </summary>
	Friend Enum eRootKey
		HKEY_CLASSES_ROOT = &H80000000
		HKEY_CURRENT_CONFIG = &H80000005
		HKEY_CURRENT_USER = &H80000001
		HKEY_LOCAL_MACHINE = &H80000002
		HKEY_USERS = &H80000003
		HKEY_PERFORMANCE_DATA = &H80000004
		HKEY_DYN_DATA = &H80000006
	End Enum

	Friend Enum eLanguage
		German = 7
		English = 9
		French = 12
	End Enum

#End Region

#Region " API "

    ''' <summary>
    ''' Initial character capacity for the short-path buffer; GetShortPathName grows it when the API
    ''' asks for more.
    ''' </summary>
    Const MAX_PATH As Int32 = 260
    Const KEY_QUERY_VALUE As Int32 = &H1
    Const ERROR_MORE_DATA As Int32 = 234
    Const ERROR_SUCCESS As Int32 = 0
    Const REG_BINARY As Int32 = 3
    Const REG_DWORD As Int32 = 4
    Const REG_EXPAND_SZ As Int32 = 2
    Const REG_SZ As Int32 = 1

    ''' <summary>
    ''' Auto picks the Unicode or ANSI entry point at run time; the one-argument Friend
    ''' GetShortPathName calls this three-argument declaration, and the two are told apart by their
    ''' parameter lists.
    ''' </summary>
    Private Declare Auto Function GetShortPathName Lib "kernel32" Alias "GetShortPathName" (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Int32) As Int32

    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Int32, ByVal lpSubKey As String, ByVal ulOptions As Int32, ByVal samDesired As Int32, ByRef phkResult As Int32) As Int32
    ''' <summary>
    ''' The two RegQueryValueEx declarations differ only in lpData: a ByRef Int32 is used for the
    ''' size probe, a Byte array for the real read.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal lpReserved As Int32, ByRef lpType As Int32, ByRef lpData As Int32, ByRef lpcbData As Int32) As Int32
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Int32, ByVal lpValueName As String, ByVal lpReserved As Int32, ByRef lpType As Int32, ByVal lpData() As Byte, ByRef lpcbData As Int32) As Int32
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Int32) As Int32

#End Region

#Region " Trimming & Strings"

	''' <summary>
	''' Strips every leading and trailing character whose code is at or below a space, which
	''' includes control characters and the NUL left at the end of registry strings; Nothing and
	''' all-blank input give an empty string.
	''' </summary>
	Friend Function myTrim(ByVal s As String) As String

		If IsNothing(s) Then
			Return ""
		Else
			Dim i As Int32
			Dim j As Int32
			Dim str As Int32

			' For an empty string str is -1, the first loop never runs, j ends at 0 and the j >
			' str test returns an empty string.
			str = s.Length - 1

			For j = 0 To str
				If s(j) > " " Then
					i = j
					Exit For
				End If
			Next j

			' When the loop ran to completion no visible character exists; otherwise the backward
			' loop below is sure to stop at one.
			If (j > str) Then
				Return ""
			End If

			Do While s(str) <= " "
				str = str - 1
			Loop

			' Mid is 1-based: for two spaces, ab and one space, i is 2 and str is 3, so Mid(s, 3,
			' 2) gives ab.
			Return Mid(s, i + 1, str - i + 1)

		End If
	End Function

    ''' <summary>
    ''' Removes the first i characters; returns Nothing for Nothing input or when i is not less than
    ''' the length, so removing 1 from a one-character string gives Nothing rather than an empty
    ''' string.
    ''' </summary>
    Friend Function DelLeft(ByVal s As String, ByVal i As Int32) As String
        If Not IsNothing(s) Then
            If i < s.Length Then
                Return s.Remove(0, i)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The result always ends in a backslash; with GetAsShortName the 8.3 form comes from the
    ''' wrapper below, which throws Win32Exception on failure.
    ''' </summary>
    Friend Function AppPath(Optional ByVal GetAsShortName As Boolean = False) As String
        Dim NewAppPath As String = Application.StartupPath.ToString & "\"
        If GetAsShortName Then
            Return GetShortPathName(NewAppPath)
        Else
            Return NewAppPath
        End If
    End Function

    ''' <summary>
    ''' Module-level, so one value is shared by every user of Tools.
    ''' </summary>
    Friend Language As eLanguage

#End Region

#Region " Files & Folders "

    ''' <summary>
    ''' The API returns the number of characters copied on success, the needed buffer size including
    ''' the terminator when the buffer is too small, and 0 on failure.
    ''' </summary>
    Friend Function GetShortPathName(ByVal LongPath As String) As String

        Dim newLength As Int32
        Dim builder As New StringBuilder(MAX_PATH)
        newLength = GetShortPathName(LongPath, builder, builder.Capacity)

        ' Setting Length to the reported size raises Capacity to at least that much, and the call
        ' repeats while the reported size still exceeds it.
        While newLength > builder.Capacity
            builder.Length = newLength
            newLength = GetShortPathName(LongPath, builder, builder.Capacity)
        End While

        If newLength <> 0 Then
            Return builder.ToString()
        Else
            ' Zero means failure; the Win32 error code from the last API call becomes the
            ' exception.
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If

    End Function

    Friend Sub SetReadOnlyAttribute(ByVal fullName As String, ByVal [readOnly] As Boolean)

        'Gets the FileInfo instance for the given file
        Dim fi As New FileInfo(fullName)

        ' Nothing happens when the file does not exist.
        If fi.Exists Then

            ' Starting from Normal replaces all existing attributes, so hidden, system or archive
            ' flags are dropped and only ReadOnly or nothing remains.
            Dim attribs As FileAttributes = FileAttributes.Normal

            ' Adds or removes the read only attribute
            If [readOnly] Then
                attribs = attribs Or FileAttributes.ReadOnly
            End If

            'Sets the attributes
            File.SetAttributes(fi.FullName, attribs)

        End If

    End Sub

#End Region

#Region " Registry I/O "

    ''' <summary>
    ''' RegPath is ByRef, so the caller's variable receives the normalised path. Result doubles as
    ''' the default: it stays unchanged when the key or value is missing or the root is not one of
    ''' the four mapped here.
    ''' </summary>
    Friend Sub GetRegistryValue(ByVal RootKey As eRootKey, ByRef RegPath As String, ByVal Name As String, ByRef Result As String)
        Dim k As RegistryKey = Nothing
        ' Callers may use forward slashes or a leading backslash, e.g. /Software/X becomes
        ' \Software\X and then Software\X.
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then RegPath = DelLeft(RegPath, 1)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath)
            End Select
            If Not IsNothing(k) Then
                ' GetValue returns Result itself when Name is absent; the Object it returns is
                ' converted back to String implicitly.
                Result = k.GetValue(Name, Result)
            End If
        Finally
            ' Closing in Finally releases the handle even if GetValue throws.
            If Not IsNothing(k) Then k.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the subkey names, or an empty array when the key cannot be opened or the root is
    ''' unmapped, so callers can loop without a Nothing check; RegPath is normalised ByRef as in
    ''' GetRegistryValue.
    ''' </summary>
    Friend Function GetRegistrySubKeys(ByVal RootKey As eRootKey, ByRef RegPath As String) As String()
        GetRegistrySubKeys = Nothing
        Dim k As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then RegPath = DelLeft(RegPath, 1)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath)
            End Select
            If Not IsNothing(k) Then
                GetRegistrySubKeys = k.GetSubKeyNames()
            End If
        Finally
            If Not IsNothing(k) Then k.Close()
        End Try
        If GetRegistrySubKeys Is Nothing Then
            GetRegistrySubKeys = New String() {}
        End If
    End Function

    ''' <summary>
    ''' Deletes the key with all its subkeys. There is no Try here: DeleteSubKeyTree raises an
    ''' exception when the key does not exist, and that exception reaches the caller; unmapped roots
    ''' do nothing.
    ''' </summary>
    Friend Sub DeleteRegistryKey(ByVal RootKey As eRootKey, ByVal RegPath As String)
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then RegPath = DelLeft(RegPath, 1)
        Select Case RootKey
            Case eRootKey.HKEY_CURRENT_USER
                Registry.CurrentUser.DeleteSubKeyTree(RegPath)
            Case eRootKey.HKEY_LOCAL_MACHINE
                Registry.LocalMachine.DeleteSubKeyTree(RegPath)
            Case eRootKey.HKEY_CLASSES_ROOT
                Registry.ClassesRoot.DeleteSubKeyTree(RegPath)
            Case eRootKey.HKEY_USERS
                Registry.Users.DeleteSubKeyTree(RegPath)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the key writable because DeleteValue needs write access; a missing key is ignored, but
    ''' DeleteValue raises an exception for a missing value name.
    ''' </summary>
    Friend Sub DeleteRegistryValue(ByVal RootKey As eRootKey, ByVal RegPath As String, ByVal Name As String)
        Dim k As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then RegPath = DelLeft(RegPath, 1)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath, True)
            End Select
            If Not IsNothing(k) Then
                k.DeleteValue(Name)
            End If
        Finally
            If Not IsNothing(k) Then k.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the String overload, but RegPath is ByVal and the leading backslash is cut with
    ''' Mid, which turns a lone backslash into an empty string rather than Nothing.
    ''' </summary>
    Friend Sub GetRegistryValue(ByVal RootKey As eRootKey, ByVal RegPath As String, ByVal Name As String, ByRef Result As Int32)
        Dim k As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then RegPath = Mid(RegPath, 2)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath)
            End Select
            If Not IsNothing(k) Then
                ' The stored value is converted implicitly to Int32, so a non-numeric string value
                ' raises a cast exception.
                Result = k.GetValue(Name, Result)
            End If
        Finally
            If Not IsNothing(k) Then k.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the key writable, or creates it with any missing parents; returns True only after
    ''' SetValue, and False for unmapped roots. A String value is stored as REG_SZ.
    ''' </summary>
    Friend Function SetRegistryValue(ByVal RootKey As eRootKey, ByRef RegPath As String, ByVal Name As String, ByVal Value As String) As Boolean
        Dim k As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        SetRegistryValue = False
        If Left(RegPath, 1) = "\" Then RegPath = Mid(RegPath, 2)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.CurrentUser.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.LocalMachine.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.ClassesRoot.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.Users.CreateSubKey(RegPath)
                    End If
            End Select
            If Not IsNothing(k) Then
                k.SetValue(Name, Value)
                SetRegistryValue = True
            End If
        Finally
            If Not IsNothing(k) Then k.Close()
        End Try
    End Function

    ''' <summary>
    ''' Int32 counterpart of the String overload; SetValue stores an Int32 as REG_DWORD.
    ''' </summary>
    Friend Function SetRegistryValue(ByVal RootKey As eRootKey, ByRef RegPath As String, ByVal Name As String, ByVal Value As Int32) As Boolean
        Dim k As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        SetRegistryValue = False
        If Left(RegPath, 1) = "\" Then RegPath = Mid(RegPath, 2)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    k = Registry.CurrentUser.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.CurrentUser.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_LOCAL_MACHINE
                    k = Registry.LocalMachine.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.LocalMachine.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_CLASSES_ROOT
                    k = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.ClassesRoot.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_USERS
                    k = Registry.Users.OpenSubKey(RegPath, True)
                    If IsNothing(k) Then
                        k = Registry.Users.CreateSubKey(RegPath)
                    End If
            End Select
            If Not IsNothing(k) Then
                k.SetValue(Name, Value)
                SetRegistryValue = True
            End If
        Finally
            If Not IsNothing(k) Then k.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the values under HARDWARE\DEVICEMAP\SERIALCOMM, whose data strings hold port names,
    ''' and returns those strings in value-name order; a missing key gives an empty array.
    ''' </summary>
    Public Function GetSerialPortNames() As String()

		Dim i As RegistryKey = Nothing
		Dim j As RegistryKey = Nothing
		Dim SerialPortNames As String() = Nothing
		Try
			i = Registry.LocalMachine
			j = i.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM", False)
			If Not j Is Nothing Then
				Dim valueNames As String() = j.GetValueNames()
				' Sized to the number of value names; an empty key gives New String(-1), a
				' zero-length array.
				SerialPortNames = New String(valueNames.Length - 1) {}
				Dim index As Integer = 0
				Dim valueName As String

				For Each valueName In valueNames
					' With three arguments and a String result this call binds to the private
					' advapi32 overload, which reopens the key by path for each value and trims
					' the text.
					Dim value As String = GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, "HARDWARE\DEVICEMAP\SERIALCOMM", valueName)
					SerialPortNames(index) = value
					index += 1
				Next
			End If
		Finally
			' Both the root and the opened subkey are closed in Finally, whether or not reading
			' throws.
			If Not i Is Nothing Then
				i.Close()
			End If
			If Not j Is Nothing Then
				j.Close()
			End If
		End Try
		If SerialPortNames Is Nothing Then
			SerialPortNames = New String() {}
		End If
		Return SerialPortNames
	End Function

    ''' <summary>
    ''' Reads a string value through the ANSI registry API. The first query is a probe: with a zero
    ''' size it reports the value's type and byte count. Only REG_SZ and REG_EXPAND_SZ are then
    ''' read, other types or a failed open give an empty string, and REG_EXPAND_SZ text comes back
    ''' unexpanded.
    ''' </summary>
    Private Function GetRegistryValue(ByVal RootKey As eRootKey, ByVal SubkeyName As String, Optional ByVal ValueName As String = "") As String

        Dim hWnd As Int32
        Dim Type As Int32
        Dim Size As Int32 = 0
        Dim Result As Int32
        Dim blank As Byte()
        Dim OutPut As String = String.Empty
        Const False_ As Int32 = 0
        ' RootKey's numeric value is passed as the predefined handle; hWnd receives the opened key
        ' handle, which is closed below.
        Result = RegOpenKeyEx(RootKey, SubkeyName, False_, KEY_QUERY_VALUE, hWnd)
        If Result = ERROR_SUCCESS Then
            RegQueryValueEx(hWnd, ValueName, False_, Type, 0, Size)
            Select Case Type
                Case REG_SZ, REG_EXPAND_SZ
                    ' Size is in bytes from the probe; for a value COM3 it is 5, the text plus its
                    ' terminating NUL.
                    blank = New Byte(Size - 1) {}
                    Result = RegQueryValueEx(hWnd, ValueName, 0, Type, blank, Size)
                    If Result = ERROR_SUCCESS Then
                        ' Encoding.Default matches the ANSI call; decoding all Size bytes keeps
                        ' the trailing NUL, which myTrim removes, so COM3 plus NUL comes back as
                        ' COM3.
                        OutPut = System.Text.Encoding.Default.GetString(blank, 0, Size)
                    End If
            End Select
            RegCloseKey(hWnd)
        End If
		Return myTrim(OutPut)
    End Function

#End Region

#End Region

End Module
