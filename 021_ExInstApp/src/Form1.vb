#Region " Imports "

Imports System.IO
Imports System.Windows
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.Principal

#End Region

''' <summary>
''' Installer window whose behaviour is chosen by the first command-line argument in Form1_Shown: a
''' path wizard with setup, an uninstall with data clean-up, or silent data migration steps. Shared
''' state comes from HKLM under KeyPath: srcDir, InstallDir and the language. DataDir is derived
''' from the common application data folder. lst_PathConfig maps each ePathConfig step to a settings
''' key and a folder. The wizard edits that folder, Install writes it to Config under cs_Pathnames,
''' and FillDeleteData and DeleteData read it back at uninstall time.
''' </summary>
Public Class Form1

#Region " Windows Form Designer generated code "

#Region " Private types "

    ''' <summary>
    ''' Key names under which each data folder is stored in the cs_Pathnames section of Config. The
    ''' same names appear in lst_PathConfig at install time and in FillDeleteData at uninstall time,
    ''' so renaming one breaks the other.
    ''' </summary>
    Private Class TSettings
        Friend Shared ReadOnly DirBackup As String = "DirBackup"
        Friend Shared ReadOnly DirLogfiles As String = "DirLogfiles"
        Friend Shared ReadOnly DirExportPicture As String = "DirExportPicture"
        Friend Shared ReadOnly DirExportAudio As String = "DirExportAudio"
        Friend Shared ReadOnly DirExportGoogleEarth As String = "DirExportGoogleEarth"
        Friend Shared ReadOnly DirImportRemoteFoto As String = "DirImportRemoteFoto"
        Friend Shared ReadOnly DirWetterquelle As String = "DirWetterquelle"
        Friend Shared ReadOnly DirDiashow As String = "DirDiashow"
    End Class

    ''' <summary>
    ''' Pairs a Config key with the folder it should hold; btn_ChangePath_Click replaces the whole
    ''' value in lst_PathConfig because a structure read from a Dictionary is a copy.
    ''' </summary>
    Private Structure TPathConfig
        Friend SettingKey As String
        Friend SettingValue As String
        Sub New(ByVal SettingKey As String, ByVal SettingValue As String)
            Me.SettingKey = SettingKey
            Me.SettingValue = SettingValue
        End Sub
    End Structure

    ''' <summary>
    ''' Wizard steps in display order; ShowPathConfig and btn_Next_Click step through them by
    ''' integer value, so values 0 to 7 must each have an entry in lst_PathConfig. Overview (8) has
    ''' no entry; btn_Next_Click uses it as the end marker that starts PrepareInstall.
    ''' </summary>
    Private Enum ePathConfig
        Backup = 0
        Logfiles = 1
        ExportPicture = 2
        ExportAudio = 3
        ExportGoogle = 4
        ExportDiashow = 5
        ImportRemoteFoto = 6
        Wetterquelle = 7
        Overview = 8
    End Enum

#End Region

#Region " Private consts "

    ''' <summary>
    ''' Settings store opened in Form1_Shown on DataDir\Settings.xml; any method reading or writing
    ''' it must run after that point.
    ''' </summary>
    Private Config As Settings
    ''' <summary>
    ''' Section name in Config holding every data-folder path keyed by the TSettings names.
    ''' </summary>
    Private cs_Pathnames As String = "Pathnames"
    Private cs_Common As String = "Common"
    Private v_ResetNavilockGPSMouse As String = "ResetNavilockGPSMouse"

#End Region

#Region " Private variables "

    ''' <summary>
    ''' Filled from the SetupDir registry value; CopyManual and GetHaendlerkennung read source files
    ''' from here.
    ''' </summary>
    Private srcDir As String = String.Empty
    ''' <summary>
    ''' Filled from the InstallDir registry value; also the folder of the log file, so LogAction and
    ''' LogInfo depend on it being set first.
    ''' </summary>
    Private InstallDir As String = String.Empty
    Private tempDir As String = String.Empty
    ''' <summary>
    ''' CommonApplicationData\&lt;Manufacturer&gt;\&lt;ProduktName&gt;, built and created in
    ''' Form1_Shown before any path default is derived from it.
    ''' </summary>
    Private DataDir As String

    Private RegSoftware As String = "SOFTWARE"
    Private Manufacturer As String = "OBLEVIO GmbH"
    Private ProduktName As String = "TripCon"
    ''' <summary>
    ''' Registry path below HKEY_LOCAL_MACHINE where setup values such as SetupDir, InstallDir,
    ''' AppLangID and Distributor live.
    ''' </summary>
    Private KeyPath As String = RegSoftware & "\" & Manufacturer & "\" & ProduktName

    Private Is64Bit As Boolean

#End Region

#Region " SHFileOperation "

    Public Const FO_MOVE As Integer = &H1
    Public Const FO_COPY As Integer = &H2
    Public Const FO_DELETE As Integer = &H3
    Public Const FO_RENAME As Integer = &H4

    Public Const FOF_SILENT As Integer = &H4
    Public Const FOF_RENAMEONCOLLISION As Integer = &H8
    Public Const FOF_NOCONFIRMATION As Integer = &H10
    Public Const FOF_SIMPLEPROGRESS As Integer = &H100
    Public Const FOF_NORECURSION As Integer = &H1000
    Public Const FOF_ALLOWUNDO As Integer = &H40

    ''' <summary>
    ''' Sequential layout with Pack=1 so the fields are laid out in declared order without padding
    ''' when marshalled to shell32.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
      Public Structure SHFILEOPSTRUCT
        Public hWnd As Integer
        Public wFunc As Integer
        Public pFrom As String
        Public pTo As String
        Public fFlags As Short
        Public fAborted As Boolean
        Public hNameMaps As Integer
        Public sProgress As String
    End Structure

    ''' <summary>
    ''' Unicode entry point, so pFrom and pTo are marshalled as UTF-16 strings; the structure is
    ''' passed by reference.
    ''' </summary>
    Protected Declare Unicode Function SHFileOperation Lib "shell32" Alias "SHFileOperation" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

#End Region

    ''' <summary>
    ''' Filled once in Form1_Shown with default folders under DataDir; the wizard overwrites entries
    ''' and Install consumes them.
    ''' </summary>
    Private lst_PathConfig As New Dictionary(Of ePathConfig, TPathConfig)
    ''' <summary>
    ''' Step currently shown by the path wizard; starts at the first step.
    ''' </summary>
    Private AktPathConfig As ePathConfig = ePathConfig.Backup

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Assigns every localized caption from TextLookup. Form1_Shown calls it once, after Language
    ''' has been set from the registry.
    ''' </summary>
    Private Sub Handle_LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)

        Me.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0002)
        'Page 1
        btn_Back.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0036)
        btn_Next.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0034)

        btn_ChangePath.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0038)
        lbl_PathBody.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0039)
        lbl_PathHeader.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0040)

        btn_DeleteData.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0034)
        Label4.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0044)
        Label5.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0045)
        Label6.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0046)

        Label3.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0047)
        btn_BackToUninstallApps.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0036)
        btn_UninstallComplete.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0052)

        Label2.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0052)
        btn_BackToPathConfig.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0036)
        btn_Install.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0052)

        'Update
        btn_Close.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0052)
        Label9.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0054)
        lnk_WindowsUpdate.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0055)
        Label8.Text = TextLookup.GetText(TextLookup.eLabelID.Installer_0056)

    End Sub

    ''' <summary>
    ''' Disposing on close releases the form as soon as it is closed.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.WindowState = Forms.FormWindowState.Normal
        ' Centres on the primary screen with integer division; for example, a 1920-pixel-wide
        ' screen and a 600-pixel form give x = (1920 - 600) \ 2 = 660.
        Me.Location = New Point((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2)
        Me.BringToFront()
    
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Element 0 is the executable path, so the action verb is element 1, lower-cased; with no
        ' argument the action is empty and no Select branch matches.
        Dim args() As String = Environment.GetCommandLineArgs()
        Dim action As String = If(args.Length > 1, args(1).ToLower, String.Empty)

        ' These two reads must come before tempDir, the logging and DataDir handling, which all
        ' build on srcDir and InstallDir.
        Tools.GetRegistryValue(Tools.eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "SetupDir", srcDir)
        Tools.GetRegistryValue(Tools.eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "InstallDir", InstallDir)
        tempDir = Path.Combine(InstallDir, "Temp")

        LogAction(action)
        LogInfo("srcDir = " & srcDir)
        LogInfo("InstallDir = " & InstallDir)

        ' DataDir is created, and made writable for the Users group, before Settings.xml is opened
        ' from it.
        DataDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        DataDir = Path.Combine(Path.Combine(DataDir, Manufacturer), ProduktName)
        CreateDir(DataDir)

        LogInfo("DataDir = " & DataDir)

        ' 7 is the starting value handed to GetRegistryValue for AppLangID; whatever v holds
        ' afterwards becomes Language before the captions are set.
        Dim v As Integer = 7
        GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "AppLangID", v)
        Language = v

        Handle_LanguageChanged(Me, New EventArgs)

        Config = New Settings(Path.Combine(DataDir, "Settings.xml"))

        ' Defaults for each wizard step, all below DataDir. Entries are added per key, so their
        ' order here does not affect the step order used by ShowPathConfig.
        lst_PathConfig.Add(Form1.ePathConfig.Backup, New TPathConfig(TSettings.DirBackup, Path.Combine(DataDir, "Backup")))
        lst_PathConfig.Add(Form1.ePathConfig.Logfiles, New TPathConfig(TSettings.DirLogfiles, Path.Combine(DataDir, "Logfiles")))
        lst_PathConfig.Add(Form1.ePathConfig.ExportPicture, New TPathConfig(TSettings.DirExportPicture, Path.Combine(Path.Combine(DataDir, "Export"), "Images")))
        lst_PathConfig.Add(Form1.ePathConfig.ExportAudio, New TPathConfig(TSettings.DirExportAudio, Path.Combine(Path.Combine(DataDir, "Export"), "Audio & Video")))
        lst_PathConfig.Add(Form1.ePathConfig.ExportGoogle, New TPathConfig(TSettings.DirExportGoogleEarth, Path.Combine(Path.Combine(DataDir, "Export"), "GoogleEarth")))
        lst_PathConfig.Add(Form1.ePathConfig.ImportRemoteFoto, New TPathConfig(TSettings.DirImportRemoteFoto, Path.Combine(Path.Combine(DataDir, "Import"), "RemoteFoto")))
        lst_PathConfig.Add(Form1.ePathConfig.Wetterquelle, New TPathConfig(TSettings.DirWetterquelle, Path.Combine(Path.Combine(DataDir, "Import"), "Weather")))
        lst_PathConfig.Add(Form1.ePathConfig.ExportDiashow, New TPathConfig(TSettings.DirDiashow, Path.Combine(Path.Combine(DataDir, "Export"), "Diashow")))

        ' Actions "i", "u", "update3" and "upgrade4" finish inside this handler and dispose the
        ' form. "x" and "update1"/"update2" leave the window open for the user. "test" and unknown
        ' verbs only show the designer layout.
        Select Case action
            Case "i"
                pnl_Install.Visible = True
                pnl_InstallOverview.Visible = False
                pnl_Update.Visible = False
                pnl_PathConfig.Visible = True
                pnl_Uninstall.Visible = False
                pnl_FinishInstall.Visible = False
                ' Runs the whole install straight away, skipping the path wizard, so the default
                ' folders from lst_PathConfig are used.
                PrepareInstall(True)
                Me.Dispose()

            Case "u"
                Me.Dispose()

            Case "x"
                pnl_Install.Visible = False
                pnl_Update.Visible = False
                pnl_Uninstall.Visible = True
                SetUninstallLayout(eUninstall.DeleteData)

            Case "test"

            Case "update1"
                pnl_Install.Visible = False
                pnl_Uninstall.Visible = False
                pnl_Update.Visible = True
                edt_Update.AppendText(vbCrLf & TextLookup.GetText(TextLookup.eLabelID.Installer_0003))
                edt_Update.Visible = False

            Case "update2"
                pnl_Install.Visible = False
                pnl_Uninstall.Visible = False
                pnl_Update.Visible = True
                edt_Update.Visible = False

            Case "update3"
                pnl_Install.Visible = False
                pnl_Uninstall.Visible = False
                pnl_Update.Visible = True

                ' Moves are done before CheckNeededFiles, so files just moved into DataDir count
                ' as present and are not replaced by copies from InstallDir.
                MoveLocalAppData()
                CheckNeededFiles()
                ShareRemoteEntryFolder()

                Me.Dispose()

            Case "upgrade4"
                pnl_Install.Visible = False
                pnl_Uninstall.Visible = False
                pnl_Update.Visible = True

                MoveLocalAppDataFromInstallDirToProgrammData()
                CheckNeededFiles()
                ShareRemoteEntryFolder()

                Me.Dispose()

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Copies every file below LocalApplicationData\&lt;Manufacturer&gt;, including nested ones,
    ''' flat into the shared data folder by file name, then deletes the source tree. CopyTo does not
    ''' overwrite, so an existing name in targetDir, or two source files with the same name, throws.
    ''' That exception reaches the Catch before DeleteDirectory, leaving the source folder in place
    ''' and showing a message with both paths.
    ''' </summary>
    Private Sub MoveLocalAppData()

        Dim sourceDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim targetDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Try
            sourceDir = Path.Combine(sourceDir, Manufacturer)
            targetDir = Path.Combine(targetDir, Manufacturer)
            targetDir = Path.Combine(targetDir, ProduktName)

            If Directory.Exists(sourceDir) Then
                Dim files() As String = Directory.GetFiles(sourceDir, "*.*", SearchOption.AllDirectories)
                If (Not files Is Nothing) AndAlso (files.Length > 0) Then
                    For Each file As String In files
                        ' Clearing read-only first lets the later recursive delete remove the
                        ' source file.
                        SetReadOnlyAttribute(file, False)
                        Dim fi As New IO.FileInfo(file)
                        fi.CopyTo(Path.Combine(targetDir, fi.Name))
                    Next
                End If

                My.Computer.FileSystem.DeleteDirectory(sourceDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

        Catch ex As System.Exception
            MessageBox.Show(String.Format("MoveLocalAppData{0}{1}{0}{2}{0}{0}{3}", vbCrLf, sourceDir, targetDir, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Two passes into DataDir. The first moves *.tcr files from the top level of the per-user
    ''' product folder and then deletes that folder. The second copies *.tcdb files from anywhere
    ''' under InstallDir and keeps the originals. In both passes an existing target is deleted
    ''' first, because FileInfo.CopyTo refuses to overwrite.
    ''' </summary>
    Private Sub MoveLocalAppDataFromInstallDirToProgrammData()

        'TripCon 1.0.664
        'Ab dieser Version werden alle Datendateien unterhald von C:\Users\All Users\OBLEVIO\TripCon abgelegt.
        'Programmdateien werden in C:\Programme\TripCon gespeichert.

        'Davor wurden Datendateien teilweise unterhalb von C:\Programme\TripCon gespeichert

        Dim currentUserDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim oldDataDir As String = Path.Combine(currentUserDir, ProduktName)
        Dim newDataDir As String = DataDir
        Dim newDataPath As String = String.Empty

        Try
            'C:\Users\<User>\AppData\Local\TripCon
            If Directory.Exists(oldDataDir) Then
                ' Only the top level is searched here, unlike the InstallDir pass below, which
                ' also looks in subfolders.
                Dim files() As String = Directory.GetFiles(oldDataDir, "*.tcr", SearchOption.TopDirectoryOnly)
                If (Not files Is Nothing) AndAlso (files.Length > 0) Then
                    For Each fileName As String In files
                        SetReadOnlyAttribute(fileName, False)
                        Dim fi As New IO.FileInfo(fileName)
                        newDataPath = Path.Combine(newDataDir, fi.Name)
                        If File.Exists(newDataPath) Then
                            LogInfo(String.Format("Delete file ""{0}""", newDataPath))
                            File.Delete(newDataPath)
                        End If
                        LogInfo(String.Format("Copy ""{0}"" to ""{1}""", fi.FullName, newDataPath))
                        fi.CopyTo(newDataPath)
                    Next
                End If

                'Löschen des gesamten Verzeichnisses C:\Users\<User>\AppData\Local\TripCon
                My.Computer.FileSystem.DeleteDirectory(oldDataDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            'C:\Programme\TripCon
            If Directory.Exists(InstallDir) Then
                ' Subfolders are flattened: a database at any depth lands directly in DataDir
                ' under its own name, so two files with the same name end with the later one kept.
                Dim files() As String = Directory.GetFiles(InstallDir, "*.tcdb", SearchOption.AllDirectories)
                If (Not files Is Nothing) AndAlso (files.Length > 0) Then
                    For Each fileName As String In files
                        SetReadOnlyAttribute(fileName, False)
                        Dim fi As New IO.FileInfo(fileName)
                        newDataPath = Path.Combine(newDataDir, fi.Name)
                        If File.Exists(newDataPath) Then
                            LogInfo(String.Format("Delete file ""{0}""", newDataPath))
                            File.Delete(newDataPath)
                        End If
                        LogInfo(String.Format("Copy ""{0}"" to ""{1}""", fi.FullName, newDataPath))
                        fi.CopyTo(newDataPath)
                    Next
                End If
                'Hier wird nichts gelöscht. Es kann sein, dass der Anwender eingestellt hat, dass Exporte hier landen. 

            End If

        Catch ex As System.Exception
            ' Errors are only logged, so an update continues with CheckNeededFiles even if the
            ' move stopped part way.
            LogInfo(String.Format("MoveLocalAppData() throws an error{0}{1}", vbCrLf, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Seeds DataDir with three default files taken from InstallDir, each only when its target is
    ''' missing and the source exists, so user data already in DataDir is never replaced.
    ''' Settings.xml is seeded from the .exe.settings file of InstallDir, which has a different
    ''' name.
    ''' </summary>
    Private Sub CheckNeededFiles()

        'The file can not be expected from the package (from build in custom action of MSI)
        Dim srcFile As String
        Dim trgFile As String

        trgFile = Path.Combine(DataDir, "TripCon.tcr")
        'Target file does not exist. The file should be already in the default location.

        'only when there is no file in targetdir -> return value about messagebox is not important
        If Not File.Exists(trgFile) Then
            'If the file is not in the correct location, it should at least be in the intallation directory (Manual install of software)
            srcFile = Path.Combine(InstallDir, "TripCon.tcr")

            If File.Exists(srcFile) Then
                LogInfo(String.Format("Copy ""{0}"" to ""{1}""", srcFile, trgFile))
                File.Copy(srcFile, trgFile)
            End If
        Else
            LogInfo(String.Format("Target already exists ""{0}""", trgFile))
        End If

        trgFile = Path.Combine(DataDir, "Settings.xml")
        'Target file does not exist
        If Not File.Exists(trgFile) Then
            'If the default file is missing, it should be at least in the installation directory (package installation)
            srcFile = Path.Combine(InstallDir, "TripCon.exe.settings")
            If File.Exists(srcFile) Then
                LogInfo(String.Format("Copy ""{0}"" to ""{1}""", srcFile, trgFile))
                File.Copy(srcFile, trgFile)
            End If
        Else
            LogInfo(String.Format("Target already exists ""{0}""", trgFile))
        End If

        trgFile = Path.Combine(DataDir, "TripCon.tcdb")
        'Target file does not exist
        If Not File.Exists(trgFile) Then
            'If the default file is missing, it should be at least in the intallation directory (package installation)
            srcFile = Path.Combine(InstallDir, "TripCon.tcdb")
            If File.Exists(srcFile) Then
                LogInfo(String.Format("Copy ""{0}"" to ""{1}""", srcFile, trgFile))
                File.Copy(srcFile, trgFile)
            End If
        Else
            LogInfo(String.Format("Target already exists ""{0}""", trgFile))
        End If

    End Sub

    ''' <summary>
    ''' Re-creates the network share for the remote photo import folder from the path now stored in
    ''' Settings.xml.
    ''' </summary>
    Private Sub ShareRemoteEntryFolder()

        'TripCon 1.0.659
        'Der Pfad zur Remotefreigabe wurde von config.xml in die Settings.xml verschoben
        'Der freizugebende Pfad wird als Netzwerkfreigabe angezeigt.

        Dim setting As TPathConfig = lst_PathConfig.Item(Form1.ePathConfig.ImportRemoteFoto)
        ' The default path from lst_PathConfig is passed along with the key; NetShare runs only
        ' when GetConfig returns True, using setting.SettingValue as it stands after the call.
        If Config.GetConfig(cs_Pathnames, setting.SettingKey, setting.SettingValue) Then
            NetShare(setting.SettingValue)
        End If

    End Sub

    ''' <summary>
    ''' Copies through the shell's file operation with the undo flag and no owner window (hWnd 0).
    ''' The result code is not checked, so a failed copy passes silently.
    ''' </summary>
    Private Sub CopyDirectory(ByVal From As String, ByVal [To] As String)

        Dim SHFileOp As SHFILEOPSTRUCT
        With SHFileOp
            .hWnd = 0
            .wFunc = FO_COPY
            .pFrom = From
            .pTo = [To]
            .fFlags = FOF_ALLOWUNDO
        End With
        SHFileOperation(SHFileOp)
        'SHFileOperation returns 0 if successful, or nonzero otherwise.

    End Sub

    ''' <summary>
    ''' Shares folder through net.exe under a fixed share name, granting the local Administrators
    ''' group full access. The group name is resolved from its well-known SID, so it matches the
    ''' language of the system. Quotes are stripped from folder because the argument wraps it in
    ''' quotes itself. The call blocks until net.exe exits, and any failure is only logged.
    ''' </summary>
    Private Sub NetShare(ByVal folder As String)


        Try
            'Rechner/TripCon 
            Dim p As New Process
            Dim AdminGroup As String = New SecurityIdentifier(WellKnownSidType.BuiltinAdministratorsSid, Nothing).Translate(GetType(NTAccount)).Value

            If folder IsNot Nothing Then folder = folder.Replace("""", String.Empty)

            p.StartInfo.FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "net.exe")
            p.StartInfo.CreateNoWindow = True
            ' For a folder D:\Import the arguments become: share <name>="D:\Import" /GRANT:<admin
            ' group>,FULL.
            p.StartInfo.Arguments = String.Format("share TripCon=""{0}"" /GRANT:{1},FULL", folder, AdminGroup)
            LogInfo(String.Format("Execute: ""{0}"" {1}", p.StartInfo.FileName, p.StartInfo.Arguments))
            p.Start()
            p.WaitForExit()
            p.Close()

        Catch ex As Exception
            LogInfo(String.Format("NetShare() throws an error{0}{1}", vbCrLf, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Removes the share made by NetShare. It has no error handling of its own and relies on the
    ''' Try in btn_UninstallComplete_Click.
    ''' </summary>
    Private Sub NetShareDelete()

        Dim p As New Process
        p.StartInfo.FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "net.exe")
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.Arguments = "share TripCon /delete"
        p.Start()
        p.WaitForExit()
        p.Close()

    End Sub

    ''' <summary>
    ''' Creates TargetDir if needed, grants the built-in Users group write access when the current
    ''' process cannot write there, and returns True only when the folder exists and is writable.
    ''' Install uses the result to decide whether a path is stored in Config at all.
    ''' </summary>
    Private Function CreateDir(ByVal TargetDir As String) As Boolean

        Dim d As New IO.DirectoryInfo(TargetDir)
        If Not d.Exists Then d = IO.Directory.CreateDirectory(TargetDir)
        If Not m_UserFileAccessRights.UserFileAccessRights.WriteAccess(d.FullName) Then
            m_UserFileAccessRights.UserFileAccessRights.SetWriteAccess(d.FullName, WellKnownSidType.BuiltinUsersSid)
        End If

        LogInfo(String.Format("CreateDir(): {1}{0}Exists: {2}, {3}", vbCrLf, TargetDir, d.Exists, IIf(m_UserFileAccessRights.UserFileAccessRights.WriteAccess(d.FullName), "writable", "not writable")))

        ' And is used, not AndAlso, so WriteAccess is queried even when the folder does not exist.
        Return d.Exists And m_UserFileAccessRights.UserFileAccessRights.WriteAccess(d.FullName)

    End Function

    ''' <summary>
    ''' Switches from the path wizard to the overview page and starts the install with the localized
    ''' heading text.
    ''' </summary>
    Private Sub PrepareInstall(ByVal WithoutBackBtn As Boolean)

        pnl_PathConfig.Visible = False
        pnl_InstallOverview.Visible = True

        Install(TextLookup.GetText(TextLookup.eLabelID.Installer_0017) & vbCrLf & vbCrLf)

    End Sub

    ''' <summary>
    ''' Copies the German manual when Language is German and the English one otherwise, always to
    ''' manual.pdf in InstallDir, replacing any older copy. A missing source or any other error is
    ''' swallowed.
    ''' </summary>
    Private Sub CopyManual()

        Dim targetFile As String = Path.Combine(InstallDir, "manual.pdf")
        Dim sourceFile As String = Path.Combine(srcDir, "manual-en.pdf")

        Select Case Language
            Case eLanguage.German
                sourceFile = Path.Combine(srcDir, "manual-de.pdf")
        End Select

        Try
            SetReadOnlyAttribute(targetFile, False)
            File.Copy(sourceFile, targetFile, True)
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Performs the install steps after showing Text and a bold heading. It records the distributor
    ''' ID, opens InstallDir to the Users group, then creates each configured folder. Every folder
    ''' that CreateDir reports as usable has its path written to Config, and the remote photo folder
    ''' is also shared. Any error there ends the loop with a message box, but the manual copy and
    ''' the PDF viewer check below still run.
    ''' </summary>
    Private Sub Install(ByVal Text As String)

        Try
            btn_Install.Enabled = False
            btn_BackToPathConfig.Visible = False

            With edt_Install
                .Clear()
                .AppendText(Text)

                .SelectionFont = New System.Drawing.Font(.Font, System.Drawing.FontStyle.Bold)
                .AppendText(TextLookup.GetText(TextLookup.eLabelID.Installer_0018) & vbCrLf)

                .SelectionFont = New System.Drawing.Font(.Font, System.Drawing.FontStyle.Regular)
                .AppendText(vbCrLf)

                ' Lets the overview text paint before the blocking file and registry work starts.
                System.Windows.Forms.Application.DoEvents()

                ' The distributor number read from autorun.inf is stored under KeyPath as
                ' Distributor.
                SetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "Distributor", GetHaendlerkennung())
                m_UserFileAccessRights.UserFileAccessRights.SetWriteAccess(InstallDir, WellKnownSidType.BuiltinUsersSid)

                For Each kvp As KeyValuePair(Of ePathConfig, TPathConfig) In lst_PathConfig

                    ' A folder that cannot be created or made writable is skipped, so its key
                    ' keeps whatever Config already held.
                    If CreateDir(kvp.Value.SettingValue) Then
                        If kvp.Key = ePathConfig.ImportRemoteFoto Then
                            'TripCon 1.0.659
                            'Der Pfad zur Remotefreigabe wurde von config.xml in die Settings.xml verschoben
                            'Der freizugebende Pfad wird als Netzwerkfreigabe angezeigt.
                            NetShare(kvp.Value.SettingValue)
                        End If
                        Config.SetConfig(cs_Pathnames, kvp.Value.SettingKey, kvp.Value.SettingValue)
                    End If

                Next

            End With

            m_UserFileAccessRights.UserFileAccessRights.SetWriteAccess(DataDir, WellKnownSidType.BuiltinUsersSid)

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

        Me.Cursor = Cursors.WaitCursor
        Try
            CopyManual()
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' Runs after the manual copy so the user is told about a missing PDF viewer only once the
        ' manual is in place.
        Check_AcrobatReader()

    End Sub

    ''' <summary>
    ''' Shows the missing-application dialog, with a link, when no program is registered for .pdf.
    ''' </summary>
    Private Sub Check_AcrobatReader()

        Dim AdobeReader As String

        AdobeReader = GetFileExtApp(".pdf")

        If AdobeReader = String.Empty Then
            Dim body As String = String.Format(TextLookup.GetText(TextLookup.eLabelID.Installer_0020), vbCrLf)
            Dim title As String = TextLookup.GetText(TextLookup.eLabelID.Installer_0021)
            Dim link As String = TextLookup.GetText(TextLookup.eLabelID.Installer_0022)
            ShowAppMissing(title, body, link)
        End If

    End Sub

    ''' <summary>
    ''' Finds the program for a file extension: the per-user FileExts Application value first, then
    ''' the HKEY_CLASSES_ROOT open command. A bare "pdf" is first turned into ".pdf". The result is
    ''' returned through the function-name variable and stays empty when neither lookup yields a
    ''' value.
    ''' </summary>
    Friend Function GetFileExtApp(ByVal Extension As String) As String

        Dim iniStr As String

        If Not (Mid(Extension, 1, 1) = ".") Then Extension = "." & Extension

        GetFileExtApp = String.Empty

        iniStr = RegSoftware & "/Microsoft/Windows/CurrentVersion/Explorer/FileExts/" & Extension
        GetRegistryValue(CType(Microsoft.Win32.RegistryHive.CurrentUser, eRootKey), iniStr, "Application", GetFileExtApp)

        If GetFileExtApp = String.Empty Then
            'If Value does not exist
            GetRegistryValue(eRootKey.HKEY_CLASSES_ROOT, Extension, "", Extension)

            iniStr = Extension & "/Shell/Open/Command"
            GetRegistryValue(CType(Microsoft.Win32.RegistryHive.ClassesRoot, eRootKey), iniStr, "", GetFileExtApp)
        End If
    End Function

    ''' <summary>
    ''' Shows frm_ApplicationMissing modally over this form and makes only the part of TextValue
    ''' equal to Link clickable. For example, TextValue "Get it at X" with Link "X" gives
    ''' LinkArea(10, 1). When Link does not occur, LinkArea(0, 0) leaves no active link.
    ''' </summary>
    Friend Sub ShowAppMissing(ByVal Title As String, ByVal TextValue As String, ByVal Link As String)
        'Der Dialog zeigt den in TextValue übergebenen Text mit mehreren Zeilen.
        'Dieser Dialog wird nicht durch eine Klasse realisiert, da er als reiner Messagebox-Ersatz ein-
        'fach als Instanz erzeugt wird.

        Dim ham As frm_ApplicationMissing
        ham = New frm_ApplicationMissing
        ham.Text = Title
        ham.Owner = Me
        ham.StartPosition = FormStartPosition.CenterParent
        ham.Target = Link
        ham.LinkLabel1.Text = TextValue
        If TextValue.IndexOf(Link) >= 0 Then
            ham.LinkLabel1.LinkArea = New LinkArea(TextValue.IndexOf(Link), Link.Length)
        Else
            ham.LinkLabel1.LinkArea = New LinkArea(0, 0)
        End If

        ham.ShowDialog()
        ham.Dispose()

    End Sub

    ''' <summary>
    ''' Lists the configured data folders that exist, for the user to choose which to delete. The
    ''' Wetterquelle and Diashow keys are not listed, so DeleteData treats their folders only
    ''' through its empty-or-not-data-folder pass.
    ''' </summary>
    Private Sub FillDeleteData()

        lst_DeleteData.Items.Clear()

        AddPath(TSettings.DirBackup)
        AddPath(TSettings.DirLogfiles)
        AddPath(TSettings.DirExportPicture)
        AddPath(TSettings.DirExportAudio)
        AddPath(TSettings.DirExportGoogleEarth)
        AddPath(TSettings.DirImportRemoteFoto)

    End Sub

    ''' <summary>
    ''' Path here is a TSettings key, not a folder. A folder is listed only when Config holds a
    ''' non-empty path that exists. It is pre-checked when it holds no file at any depth, so empty
    ''' folders are selected for deletion by default.
    ''' </summary>
    Private Sub AddPath(ByVal Path As String)

        Dim sPath As String = String.Empty
        Config.GetConfig(cs_Pathnames, Path, sPath)

        If sPath <> String.Empty AndAlso Directory.Exists(sPath) Then
            Dim dir As New DirectoryInfo(sPath)
            Dim files() As System.IO.FileInfo = dir.GetFiles("*.*", SearchOption.AllDirectories)
            Dim noData As Boolean = ((files Is Nothing) OrElse (files.Length = 0))
            lst_DeleteData.Items.Add(sPath, noData)
        End If

    End Sub

    Private Enum eUninstall
        Complete
        DeleteData
    End Enum

    ''' <summary>
    ''' Complete shows the summary page. DeleteData refills the folder list and shows it only when
    ''' there is at least one entry; otherwise the panels stay as they were.
    ''' </summary>
    Private Sub SetUninstallLayout(ByVal Layout As eUninstall)

        Select Case Layout

            Case eUninstall.Complete
                pnl_DeleteData.Visible = False
                pnl_UninstallOverview.Visible = True

            Case eUninstall.DeleteData

                FillDeleteData()
                If (lst_DeleteData.Items.Count > 0) Then
                    pnl_UninstallOverview.Visible = False
                    pnl_DeleteData.Visible = True
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Builds the summary of folders to delete from the checked entries. It is attached to
    ''' btn_DeleteData.Click, as is btn_DeleteData_Click, so both run on that click.
    ''' </summary>
    Private Sub btn_Weiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteData.Click

        With edt_UninstallOverview

            SetUninstallLayout(eUninstall.Complete)

            .Clear()
            .SelectionFont = New System.Drawing.Font(.Font, System.Drawing.FontStyle.Bold)
            .AppendText(TextLookup.GetText(TextLookup.eLabelID.Installer_0023) & vbCrLf)

            .SelectionFont = New System.Drawing.Font(.Font, System.Drawing.FontStyle.Regular)
            .AppendText(vbCrLf)

            Dim value As String
            For Each value In lst_DeleteData.CheckedItems
                .AppendText(String.Format("    - {0}" & vbCrLf, value))
            Next

            .AppendText(vbCrLf)

        End With

    End Sub

    ''' <summary>
    ''' Removes the product key under HKLM. The manufacturer key itself is removed only when its
    ''' RemoveKeyIfEmpty value is above 0 and no subkeys remain. Otherwise just the RemoveKeyIfEmpty
    ''' value is deleted. Errors are logged, not shown.
    ''' </summary>
    Private Sub CleanRegistry()

        Try
            DeleteRegistryKey(eRootKey.HKEY_LOCAL_MACHINE, RegSoftware & "\" & Manufacturer & "\" & ProduktName)
            DeleteRegistryKey(eRootKey.HKEY_LOCAL_MACHINE, KeyPath)

            Dim intValue As Integer = 0
            GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, RegSoftware & "\" & Manufacturer, "RemoveKeyIfEmpty", intValue)
            If intValue > 0 Then
                'Is Manufacturer key empty?
                If GetRegistrySubKeys(Microsoft.Win32.RegistryHive.LocalMachine, RegSoftware & "\" & Manufacturer).Length = 0 Then
                    DeleteRegistryKey(eRootKey.HKEY_LOCAL_MACHINE, RegSoftware & "\" & Manufacturer)
                End If

            Else
                DeleteRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, RegSoftware & "\" & Manufacturer, "RemoveKeyIfEmpty")

            End If

        Catch ex As System.Exception
            LogInfo("CleanRegistry: " & ex.ToString)
        End Try

    End Sub

    Private Sub btn_BackToRemoveData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_BackToUninstallApps.Click

        SetUninstallLayout(eUninstall.DeleteData)

    End Sub

    ''' <summary>
    ''' Uninstall sequence: hide the buttons, remove the network share, then delete data.
    ''' CleanRegistry and closing run in Finally, so the registry is cleaned and the window closes
    ''' even when a deletion step throws.
    ''' </summary>
    Private Sub btn_UninstallComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UninstallComplete.Click

        Panel2.Visible = False
        edt_UninstallOverview.Clear()
        ' Lets the hidden panel and cleared text repaint before the blocking deletion starts.
        System.Windows.Forms.Application.DoEvents()

        Me.Cursor = Cursors.WaitCursor
        Try
            NetShareDelete()

            DeleteData()

            File.Delete(Path.Combine(Environment.SystemDirectory, ""))

        Catch ex As System.Exception

        Finally
            CleanRegistry()
            Me.Cursor = Cursors.Default

            Me.Close()

        End Try

    End Sub

    Private Sub btn_DeleteData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DeleteData.Click

        SetUninstallLayout(eUninstall.Complete)

    End Sub

    ''' <summary>
    ''' Deletes in stages and collects every file that could not be deleted. First come the folders
    ''' the user checked. Next, subfolders of DataDir, then of InstallDir, are removed when they
    ''' hold no listed data folder or contain no files. Files lying directly in both roots go next.
    ''' Finally the manufacturer folder and InstallDir are removed once no file at all is left below
    ''' them.
    ''' </summary>
    Private Sub DeleteData()

        Dim noDeleteFiles As New List(Of String)

        ' alle im DataDir eingetragenen Verzeichnisse (die ausgewählt  wurden) löschen + deren Unterverzeichnisse
        For Each key As String In lst_DeleteData.CheckedItems
            noDeleteFiles.AddRange(DeletePath(key))
        Next

        ' Alle weiteren Verzeichnisse im DataDir löschen, wenn sie keine Daten enthalten + deren Unterverzeichnisse
        ' nur leere Verzeichnisse löschen

        Dim di As New IO.DirectoryInfo(DataDir)
        For Each subDir As DirectoryInfo In di.GetDirectories
            Dim files() As System.IO.FileInfo = subDir.GetFiles("*.*", SearchOption.AllDirectories)
            Dim noData As Boolean = ((files Is Nothing) OrElse (files.Length = 0))

            'logfiles, export, import, backup, (Diashow?) - Unterverzeichnisse aus dem Datenverzeichnis
            If Not IsDatenpfad(subDir.FullName) Or noData Then
                noDeleteFiles.AddRange(DeletePath(subDir.FullName))

                Application.DoEvents()
            End If
        Next

        ' Dateien im DataDir löschen + deren Unterverzeichnisse
        noDeleteFiles.AddRange(DeleteFiles(DataDir))

        Application.DoEvents()

        ' Alle weiteren Verzeichnisse im InstallDir löschen, wenn sie keine Daten enthalten + deren Unterverzeichnisse
        ' nur leere Verzeichnisse löschen

        di = New System.IO.DirectoryInfo(InstallDir)
        For Each subDir As DirectoryInfo In di.GetDirectories
            Dim files() As System.IO.FileInfo = subDir.GetFiles("*.*", SearchOption.AllDirectories)
            Dim noData As Boolean = ((files Is Nothing) OrElse (files.Length = 0))

            If Not IsDatenpfad(subDir.FullName) Or noData Then
                noDeleteFiles.AddRange(DeletePath(subDir.FullName))

                Application.DoEvents()
            End If
        Next

        ' Dateien im InstallDir löschen + deren Unterverzeichnisse
        noDeleteFiles.AddRange(DeleteFiles(InstallDir))

        Application.DoEvents()

        ' LeererOrdner löschen
        Dim allUserDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        allUserDir = Path.Combine(allUserDir, Manufacturer)

        Dim remainingFiles() As String = Directory.GetFiles(allUserDir, "*.*", SearchOption.AllDirectories)
        ' A recursive delete is used, but only after the file count reached 0, so it only removes
        ' empty subfolders.
        If (remainingFiles Is Nothing) OrElse (remainingFiles.Length = 0) Then Directory.Delete(allUserDir, True)

        remainingFiles = Directory.GetFiles(InstallDir, "*.*", SearchOption.AllDirectories)
        If (remainingFiles Is Nothing) OrElse (remainingFiles.Length = 0) Then Directory.Delete(InstallDir, True)

        ' InstallDir may already be gone at this point, in which case LogInfo writes nothing.
        If noDeleteFiles.Count > 0 Then
            LogInfo(String.Format(TextLookup.GetText(TextLookup.eLabelID.Installer_0028), noDeleteFiles.Count, allUserDir))
        End If

    End Sub

    ''' <summary>
    ''' Returns True when any listed data folder starts with Path, which means Path is that folder
    ''' or one of its parents. For example, Path "C:\D\Export" matches the entry
    ''' "C:\D\Export\Images". An empty Path gives False.
    ''' </summary>
    Private Function IsDatenpfad(ByVal Path As String) As Boolean

        Dim value As Boolean = False
        If Path <> String.Empty Then

            For Each key As String In lst_DeleteData.Items
                value = key.StartsWith(Path)
                If value Then Exit For
            Next

        End If

        Return value
    End Function

    ''' <summary>
    ''' Deletes a folder tree bottom-up and returns the files that could not be removed. Every
    ''' subfolder is emptied with DeleteFiles and then removed when nothing failed. The folder
    ''' itself is handled last. If any file stays, the folders above it remain.
    ''' </summary>
    Private Function DeletePath(ByVal Path As String) As List(Of String)

        Dim value As New List(Of String)
        Dim dir As DirectoryInfo = New DirectoryInfo(Path)

        If dir.Exists Then
            Dim unDeleteFiles As List(Of String)
            Dim subDirs As String() = Directory.GetDirectories(Path, "*.*", SearchOption.AllDirectories)
            If (subDirs IsNot Nothing) AndAlso (subDirs.Length > 0) Then
                'Subdirs existing 

                For subDir As Integer = subDirs.Length - 1 To 0 Step -1
                    'walk down the list from detailst element
                    unDeleteFiles = DeleteFiles(subDirs(subDir))

                    'Delete empty directories
                    If unDeleteFiles.Count = 0 Then
                        'No not deleted files exist in the current directory
                        Directory.Delete(subDirs(subDir))
                    Else
                        'not delete files exist in the current directory -> add thos files to the not deleted files
                        value.AddRange(unDeleteFiles)
                    End If
                Next
            End If

            ' Files directly in Path are handled after its subfolders, so the non-recursive delete
            ' below succeeds only when the whole tree is gone.
            unDeleteFiles = DeleteFiles(Path)

            ' Keine nichtgelöschten Dateien = alle enthaltenen Dateien wurden gelöscht
            If unDeleteFiles.Count = 0 Then
                Try
                    Directory.Delete(Path)
                Catch ex As Exception
                    'Das Verzeichnis AllUsers\Microsoft kann nicht gelöscht werden, der Löschvorgang wird übersrungen
                    LogInfo(String.Format("Folgendes Verzeichnis kann nicht gelöscht werden: {0}{1}", vbCrLf, Path))
                End Try

            Else
                ' Einige Dateien konnten nicht gelöscht werden 
                value.AddRange(unDeleteFiles)

            End If

        End If

        Return value

    End Function

    ''' <summary>
    ''' Deletes the files directly in Path, not in subfolders, and returns those that could not be
    ''' deleted. Each file's attributes are reset to Normal first, so read-only files can go too.
    ''' Every call also removes the translation file next to this program.
    ''' </summary>
    Private Function DeleteFiles(ByVal Path As String) As List(Of String)

        Dim unDeleteFiles As New List(Of String)

        'Install-File auch löschen
        Dim uninstall As New IO.FileInfo(IO.Path.Combine(AppPath(False), "ExInstApp-Translation.xml"))
        uninstall.Delete()

        Dim Files() As String = Directory.GetFiles(Path)
        For Each file As String In Files

            Dim fi As New FileInfo(file)
            Try
                fi.Attributes = FileAttributes.Normal
                fi.Delete()
            Catch ex As Exception
                unDeleteFiles.Add(file)
                LogInfo("DeleteFiles: " & ex.Message)
            End Try
        Next

        Return unDeleteFiles

    End Function

    Private Sub btn_BackToPathConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_BackToPathConfig.Click

        pnl_InstallOverview.Visible = False
        pnl_PathConfig.Visible = True

    End Sub

    ''' <summary>
    ''' Shows the folder of the given step and disables Back on the first step, so btn_Back_Click
    ''' never goes below Backup.
    ''' </summary>
    Private Sub ShowPathConfig(ByVal PathConfig As ePathConfig)

        AktPathConfig = PathConfig
        lbl_Path.Text = lst_PathConfig.Item(AktPathConfig).SettingValue
        btn_Back.Enabled = AktPathConfig > ePathConfig.Backup

    End Sub

    Private Sub btn_Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        ShowPathConfig(AktPathConfig - 1)
    End Sub

    ''' <summary>
    ''' After the last real step (Wetterquelle, 7) the next value is Overview (8), which leaves the
    ''' wizard and starts the install.
    ''' </summary>
    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click

        If AktPathConfig + 1 = ePathConfig.Overview Then
            PrepareInstall(False)
        Else
            ShowPathConfig(AktPathConfig + 1)
        End If

    End Sub

    ''' <summary>
    ''' Starts the dialog at the current folder and, on OK, replaces the entry for the current step
    ''' with the chosen folder, keeping its settings key.
    ''' </summary>
    Private Sub btn_ChangePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ChangePath.Click

        Dim fld As New FolderBrowserDialog
        fld.ShowNewFolderButton = True
        fld.SelectedPath = lbl_Path.Text
        If fld.ShowDialog() = Forms.DialogResult.OK Then
            lst_PathConfig.Item(AktPathConfig) = New TPathConfig(lst_PathConfig.Item(AktPathConfig).SettingKey, fld.SelectedPath)
            lbl_Path.Text = fld.SelectedPath
        End If
        fld.Dispose()

    End Sub

    Private Sub btn_Install_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Install.Click
        Install(String.Empty)
    End Sub

    ''' <summary>
    ''' Reads the distributor number from autorun.inf in srcDir and returns 1 when it is absent.
    ''' Only lines commented out with ';' are examined, as key=value. A trailing ';' remark is cut
    ''' off. For example, "; dist = 5 ; shop" splits into "dist" and "5 ; shop", the value trims to
    ''' "5", and 5 is returned. If several dist lines occur, the last numeric one wins.
    ''' </summary>
    Private Function GetHaendlerkennung() As Integer

        Dim value As Integer = 1 'Default-Wert

        Dim autorun As String = Path.Combine(srcDir, "autorun.inf")
        If File.Exists(autorun) Then

            Dim autorunFile As New StreamReader(autorun)

            Do While Not autorunFile.EndOfStream

                Dim s As String = myTrim(autorunFile.ReadLine)
                If Not String.IsNullOrEmpty(s) Then
                    If s.StartsWith(";") Then
                        s = myTrim(s.Substring(1))
                        If Not String.IsNullOrEmpty(s) Then
                            Dim sd() As String = s.Split(New [Char]() {"="c}, System.StringSplitOptions.RemoveEmptyEntries)
                            ' Lines with more than one '=' or an empty side are skipped, because
                            ' RemoveEmptyEntries leaves fewer or more than two parts.
                            If sd.Length = 2 Then
                                sd(0) = LCase(myTrim(sd(0)))
                                sd(1) = myTrim(sd(1).Split(New Char() {";"c}, System.StringSplitOptions.None)(0))
                                If LCase(myTrim(sd(0))) = "dist" AndAlso IsNumeric(sd(1)) Then Integer.TryParse(sd(1), value)
                            End If
                        End If
                    End If
                End If

            Loop

        End If

        Return value

    End Function

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts the first Windows Update program found in the system folder. If there is none, a
    ''' localized message is chosen by the Windows version SysInfo reports. The form is disposed
    ''' afterwards in every case.
    ''' </summary>
    Private Sub lnk_WindowsUpdate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_WindowsUpdate.LinkClicked

        Try

            Dim wuapp As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "wuapp.exe")
            If File.Exists(wuapp) Then
                Process.Start(wuapp)
            Else
                Dim wupdmgr As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "wupdmgr.exe")
                If File.Exists(wupdmgr) Then
                    Process.Start(wupdmgr)
                Else

                    Dim sWindows As String = ""
                    ' Check for WinVista
                    If SysInfo.GetWindowsVersion(sWindows) = SysInfo.TWinVer.WinVista Then
                        MsgBox(TextLookup.GetText(TextLookup.eLabelID.Installer_0029))
                    Else
                        ' Not WinVista
                        sWindows = ""
                        If SysInfo.GetWindowsVersion(sWindows) = SysInfo.TWinVer.WinVista Then
                            MsgBox(TextLookup.GetText(TextLookup.eLabelID.Installer_0030))
                        Else
                            MsgBox(TextLookup.GetText(TextLookup.eLabelID.Installer_0031))
                        End If
                    End If
                End If
            End If

        Finally
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Appends a block to the product log in InstallDir: three blank lines separate runs, followed
    ''' by a timestamp, the quoted executable path and the action verb.
    ''' </summary>
    Private Sub LogAction(ByVal action As String)

        Using sw As New IO.StreamWriter(Path.Combine(InstallDir, Application.ProductName & ".log"), True)
            Dim s As String = String.Format("{0:yyyy.MM.dd HH:mm:ss}|""{1}"" {2}", DateTime.Now, Application.ExecutablePath, action)
            sw.WriteLine()
            sw.WriteLine()
            sw.WriteLine()
            sw.WriteLine(s)
            sw.Flush()
        End Using
    End Sub

    Private Sub LogInfo(ByVal value As String)

        ' The uninstall removes the installation folder and its log once no file is left in it (under Linux
        ' the running program's own files go as well): nothing is logged after that.
        If InstallDir <> String.Empty AndAlso Not Directory.Exists(InstallDir) Then Exit Sub
        ' With an empty InstallDir the check above does not stop the write, and Path.Combine
        ' yields just the file name, so the log lands in the current directory.
        Using sw As New IO.StreamWriter(Path.Combine(InstallDir, Application.ProductName & ".log"), True)
            Dim s As String = String.Format("{0:yyyy.MM.dd HH:mm:ss}|{1}", DateTime.Now, value)
            sw.WriteLine(s)
            sw.Flush()
        End Using
    End Sub

End Class
