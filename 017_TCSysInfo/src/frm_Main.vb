' Shows diagnostic information about the machine and the application's data folders. On load, the
' registry key path is settled between the plain branch and the Wow6432Node branch. The stored
' language ID then picks the caption of the copy button. Once the form is shown, a text report is
' built from memory and drive figures, the existence and access rules of fixed subfolders under
' the common application data folder, file listings with versions, and a log file. Other buttons
' let the user pick a folder, list its access rules and grant write access to the built-in Users
' group.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Security.AccessControl

Public Class frm_Main

    Private RegSoftware As String = "SOFTWARE"
    Private RegSoftware64 As String = "SOFTWARE"
    Private Manufacturer As String = "OBLEVIO GmbH"
    Private ProduktName As String = "TripCon"
    ''' <summary>
    ''' Built once when the form is constructed; a later change to RegSoftware has no effect until
    ''' KeyPath is rebuilt, as CheckPlatform does.
    ''' </summary>
    Friend KeyPath As String = RegSoftware & "\" & Manufacturer & "\" & ProduktName
    Friend Enum eAKInstallerLanguage
        German = 7
        English = 9
    End Enum
    ''' <summary>
    ''' Shortens the path in the buffer in place, inserting ellipses so it fits the given pixel
    ''' width in the font selected into the device context.
    ''' </summary>
    <DllImport("shlwapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function PathCompactPath(ByVal hDC As IntPtr, ByVal pszPath As System.Text.StringBuilder, ByVal dx As Int32) As Boolean
    End Function

    <DllImport("gdi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal hgdiobj As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function DeleteObject(ByVal hdc As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Lets the user pick a folder, keeps it in Label1 for btn_SetFacl_Click, and lists each access
    ''' rule of the folder as "identity, rights, allowed/denied".
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim str As String
        ListBox1.Items.Clear()

        Dim directory As String = GetDirectory("C:\")
        Label1.Text = directory

        Dim hasWriteAccess As Boolean = False

        Dim d As New DirectoryInfo(directory)

        Try
            ' True, True includes both explicit and inherited rules, and NTAccount translates SIDs
            ' into readable account names.
            Dim ar As AuthorizationRuleCollection = d.GetAccessControl().GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            For Each far As FileSystemAccessRule In ar

                ' Or-accumulates, so one rule that grants write access is enough to mark the
                ' folder as writable.
                hasWriteAccess = hasWriteAccess Or UserFileAccessRights.WriteAccess(far)
                str = IIf(far.AccessControlType = AccessControlType.Allow, " zugelassen", " verweigert")

                str = far.IdentityReference.ToString() & ", " & far.FileSystemRights.ToString() & ", " & str

                ListBox1.Items.Add(str)
            Next far

        Catch ex As Exception

        End Try

        ' If reading the rules throws, the empty Catch keeps the rows listed so far and
        ' hasWriteAccess keeps whatever value it had reached.
        If (hasWriteAccess) Then
            Label2.Text = "Standard-Benutzer hat Schreibzugriff"
        Else
            Label2.Text = "Standard-Benutzer hat keinen Schreibzugriff"
        End If

        If UserFileAccessRights.IdentityHasAccess(d, System.Security.AccessControl.FileSystemRights.FullControl) Then
            Label3.Text = "CurrentUser hat Schreibzugriff"
        Else
            Label3.Text = "CurrentUser hat keinen Schreibzugriff"
        End If

    End Sub

    ''' <summary>
    ''' Returns InitialDir unchanged on cancel; on OK, it appends a trailing backslash, e.g. D:\Data
    ''' becomes D:\Data\, while a root such as E:\ stays as is.
    ''' </summary>
    Private Function GetDirectory(InitialDir As String) As String
        Dim result As String = InitialDir
        Dim fld As New FolderBrowserDialog
        fld.ShowNewFolderButton = True
        fld.SelectedPath = InitialDir

        If (fld.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            result = fld.SelectedPath
            If Not result.EndsWith("\") Then
                result &= "\"
            End If
        End If
        fld.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Acts on whatever text Label1 holds, so it targets the chosen folder only after Button1_Click
    ''' has run; the label reflects the call's return value, not a fresh rule check.
    ''' </summary>
    Private Sub btn_SetFacl_Click(sender As Object, e As EventArgs) Handles btn_SetFacl.Click
        If (UserFileAccessRights.SetWriteAccess(Label1.Text, Security.Principal.WellKnownSidType.BuiltinUsersSid)) Then
            Label2.Text = "Standard-Benutzer hat Schreibzugriff"
        Else
            Label2.Text = "Standard-Benutzer hat keinen Schreibzugriff"
        End If
    End Sub

    ''' <summary>
    ''' Compacts Path to the control's client width minus 10 pixels, measured in the control's font;
    ''' the 260-character capacity matches the Windows MAX_PATH buffer that the API writes into.
    ''' </summary>
    Private Function GetShortPathName(ByVal Path As String, ByVal Ctrl As Control) As String

        Dim sb As New StringBuilder(260)
        sb.Insert(0, Path)

        Try
            Dim g As Graphics = Ctrl.CreateGraphics()
            Dim hdc As IntPtr = g.GetHdc()
            Dim hfont As IntPtr = Ctrl.Font.ToHfont()
            SelectObject(hdc, hfont)
            PathCompactPath(hdc, sb, Ctrl.ClientSize.Width - 10)
            g.ReleaseHdc(hdc)
            ' The unmanaged font handle from ToHfont is freed only after the device context is
            ' released.
            DeleteObject(hfont)
            g.Dispose()
        Catch ex As Exception
            ' On failure, the exception is shown and the buffer is returned as it stands, normally
            ' the uncompacted path.
            MsgBox(ex.ToString())
        End Try

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' CheckPlatform must run first, because it may rewrite KeyPath, which GetInstalledLanguage
    ''' reads through.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CheckPlatform()
        Select Case GetInstalledLanguage()
            Case eAKInstallerLanguage.German
                btn_CopyToClipboard.Text = "In die Zwischenablage kopieren"
            Case eAKInstallerLanguage.English
                btn_CopyToClipboard.Text = "Copy to clipboard"
            Case Else
                btn_CopyToClipboard.Text = "In die Zwischenablage kopieren"
        End Select
    End Sub

    ''' <summary>
    ''' For a missing folder, GetAccessControl throws, the empty Catch swallows the exception, and
    ''' only the path with its Exists flag appears in the report.
    ''' </summary>
    Private Sub GetPathInfo(vPath As String)

        txt.AppendText(vPath)

        Dim d As New DirectoryInfo(vPath)
        txt.AppendText(" --> Exists: " & d.Exists & vbCrLf)

        Dim hasWriteAccess As Boolean = False

        Try

            Dim str As String
            Dim ar As System.Security.AccessControl.AuthorizationRuleCollection = d.GetAccessControl().GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            For Each far As System.Security.AccessControl.FileSystemAccessRule In ar

                hasWriteAccess = hasWriteAccess Or UserFileAccessRights.WriteAccess(far)
                str = IIf(far.AccessControlType = System.Security.AccessControl.AccessControlType.Allow, " zugelassen", " verweigert")

                str = far.IdentityReference.ToString() & ", " & far.FileSystemRights.ToString() & ", " & str

                txt.AppendText(str & vbCrLf)

            Next far

        Catch ex As Exception

        End Try

        txt.AppendText(vbCrLf)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btn_CopyToClipboard.Click
        ' Selects everything so the whole report is copied, then clears the selection again. (Under Mono,
        ' SelectAll selects nothing the first time after AppendText; Select from 0 over the length does.)
        txt.Select(0, txt.TextLength)
        txt.Copy()
        txt.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' The Finally restores the cursor, but an exception is not caught here, so the report stops
    ''' where it occurred.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.Cursor = Cursors.WaitCursor

        Try
            Dim fi As New IO.FileInfo(Application.ExecutablePath)
            txt.AppendText(fi.Name & " (" & Application.ProductVersion & ")" & vbCrLf)

            txt.AppendText("##########################" & vbCrLf)
            ' Two integer divisions turn bytes into whole megabytes, e.g. 8,589,934,592 \ 1024 \
            ' 1024 = 8192, and any remainder is dropped.
            txt.AppendText("AvailablePhysicalMemory (MB): " & My.Computer.Info.AvailablePhysicalMemory \ 1024 \ 1024 & vbCrLf)
            txt.AppendText("AvailableVirtualMemory (MB): " & My.Computer.Info.AvailableVirtualMemory \ 1024 \ 1024 & vbCrLf)
            txt.AppendText(My.Computer.Info.InstalledUICulture.ToString() & vbCrLf)
            txt.AppendText(My.Computer.Info.OSFullName & vbCrLf)
            txt.AppendText(My.Computer.Info.OSPlatform & vbCrLf)
            txt.AppendText(My.Computer.Info.OSVersion & vbCrLf)
            txt.AppendText("TotalPhysicalMemory (MB): " & My.Computer.Info.TotalPhysicalMemory \ 1024 \ 1024 & vbCrLf)
            txt.AppendText("TotalVirtualMemory (MB): " & My.Computer.Info.TotalVirtualMemory \ 1024 \ 1024 & vbCrLf)

            Dim aDryInfo() As IO.DriveInfo = IO.DriveInfo.GetDrives
            For Each oDriveInfo As IO.DriveInfo In aDryInfo
                ' Only ready drives are queried, since reading the label, format or free space of
                ' a drive without media raises an exception.
                If oDriveInfo.IsReady Then
                    txt.AppendText(vbCrLf)
                    txt.AppendText(String.Format("Name: {0} ({1})" & vbCrLf, oDriveInfo.VolumeLabel, oDriveInfo.Name))
                    txt.AppendText("DriveFormat: " & oDriveInfo.DriveFormat & vbCrLf)
                    txt.AppendText("DriveType: " & oDriveInfo.DriveType.ToString() & vbCrLf)
                    txt.AppendText("AvailableFreeSpace (MB): " & oDriveInfo.AvailableFreeSpace \ 1024 \ 1024 & vbCrLf)
                End If
            Next
            txt.AppendText(vbCrLf)

            Dim startupPath As String = Application.StartupPath
            Dim companyPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBLEVIO GmbH\TripCon")

            GetPathInfo(System.IO.Path.Combine(companyPath, "Backup"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Logfiles"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Export\Images"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Export\Audio & Video"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Export\GoogleEarth"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Import\RemoteFoto"))
            GetPathInfo(System.IO.Path.Combine(companyPath, "Import\Weather"))

            GetDirectoryContent(startupPath)
            txt.AppendText(vbCrLf)

            GetDirectoryContent(companyPath)
            txt.AppendText(vbCrLf)

            fi = New IO.FileInfo(System.IO.Path.Combine(companyPath, "Logfiles\TripCon.txt"))
            If fi.Exists Then
                Using sr As System.IO.StreamReader = fi.OpenText()
                    txt.AppendText(sr.ReadToEnd())
                End Using
            End If

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub GetDirectoryContent(Path As String)

        txt.AppendText("Inhalt von '" & Path & "'" & vbCrLf)
        If Not System.IO.Directory.Exists(Path) Then Return

        For Each file As String In System.IO.Directory.GetFiles(Path)

            Dim v As FileVersionInfo = FileVersionInfo.GetVersionInfo(file)
            If Not String.IsNullOrEmpty(v.FileVersion) Then
                file &= " - " & v.FileVersion
            End If

            txt.AppendText(file & vbCrLf)
        Next

    End Sub

    ''' <summary>
    ''' GetRegistryValue maps only four of these roots; for the others no key is opened and Result
    ''' keeps its incoming value.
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

    ''' <summary>
    ''' Defaults to German; vResult stays -1 when the key or value is missing, so only a stored 9
    ''' yields English.
    ''' </summary>
    Friend Function GetInstalledLanguage() As eAKInstallerLanguage
        GetInstalledLanguage = eAKInstallerLanguage.German
        Dim vResult As Integer = -1
        Call GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "Application_LanguageID", vResult)
        Select Case vResult
            Case eAKInstallerLanguage.German
                GetInstalledLanguage = eAKInstallerLanguage.German
            Case eAKInstallerLanguage.English
                GetInstalledLanguage = eAKInstallerLanguage.English
        End Select
    End Function

    ''' <summary>
    ''' Result is both input and output: its incoming value is the default for GetValue, so it comes
    ''' back unchanged when the value does not exist.
    ''' </summary>
    Friend Sub GetRegistryValue(RootKey As eRootKey, RegPath As String, Name As String, ByRef Result As Integer)
        Dim r As Microsoft.Win32.RegistryKey = Nothing
        ' Normalizes the path, e.g. "/SOFTWARE/X" becomes "\SOFTWARE\X" and then "SOFTWARE\X";
        ' only one leading backslash is removed.
        RegPath = Replace(RegPath, "/", "\")

        If RegPath.StartsWith("\") Then RegPath = Mid(RegPath, 2)
        Try

            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER : r = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE : r = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT : r = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS : r = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath)
            End Select

            ' GetValue returns Object, and a value that cannot convert to Integer throws after the
            ' Finally has closed the key.
            If Not IsNothing(r) Then Result = r.GetValue(Name, Result)

        Finally
            If Not IsNothing(r) Then r.Close()
        End Try
    End Sub

    ''' <summary>
    ''' RegPath is ByRef here, so the normalized path is also written back into the caller's
    ''' variable.
    ''' </summary>
    Friend Sub GetRegistryValue(RootKey As eRootKey, ByRef RegPath As String, Name As String, ByRef Result As String)
        Dim r As Microsoft.Win32.RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If RegPath.StartsWith("\") Then RegPath = Mid(RegPath, 2)
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER : r = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE : r = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT : r = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS : r = Microsoft.Win32.Registry.Users.OpenSubKey(RegPath)
            End Select

            If Not IsNothing(r) Then Result = r.GetValue(Name, Result)

        Finally
            If Not IsNothing(r) Then r.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads InstallDir through the plain SOFTWARE path; if nothing is found there, KeyPath is
    ''' rebuilt under Wow6432Node, where keys written by 32-bit installers appear to a 64-bit
    ''' process.
    ''' </summary>
    Private Sub CheckPlatform()
        Dim vInstallDir As String = String.Empty
        GetRegistryValue(TCSysInfo.frm_Main.eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "InstallDir", vInstallDir)
        If vInstallDir = String.Empty Then
            RegSoftware = "SOFTWARE\Wow6432Node"
            KeyPath = RegSoftware & "\" & Manufacturer & "\" & ProduktName
        End If

    End Sub

End Class
