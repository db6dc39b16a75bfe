Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Threading
Imports Xunit

''' <summary>
''' Tests that use the shared data folder (CommonApplicationData\OBLEVIO GmbH, /usr/share under Mono)
''' run one after the other; a folder found there is put aside for the time of a test.
''' </summary>
<CollectionDefinition("CommonAppData")>
Public Class CommonAppDataCollection
End Class

''' <summary>
''' 021 ExInstApp, started with its argument as the installer starts it, from an installation folder
''' of its own (uninstall deletes the files beside it).
''' </summary>
<Collection("CommonAppData")>
Public Class ExInstAppTests
    Implements IDisposable

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "tc-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Company As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBLEVIO GmbH")
    Private ReadOnly DataDir As String = Path.Combine(Company, "TripCon")
    Private ReadOnly Aside As String = Company & "-" & Guid.NewGuid().ToString("N")
    Private App As Process

    Private ReadOnly Property Inst As String
        Get
            Return Path.Combine(Root, "inst")
        End Get
    End Property

    Friend Shared ReadOnly Property Bin As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until File.Exists(Path.Combine(dir, "TripCon.sln"))
                dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Return Path.Combine(dir, "bin")
        End Get
    End Property

    Public Sub New()
        If Directory.Exists(Company) Then Directory.Move(Company, Aside)
        Directory.CreateDirectory(Inst)
        For Each f As String In {"ExInstApp.exe", "ExInstApp.exe.config", "ExInstApp-Translation.xml", "libOBLEVIOWin32.so", "net.exe"}
            File.Copy(Path.Combine(Bin, f), Path.Combine(Inst, f))
        Next
        Dim src As String = Path.Combine(Root, "src")
        Directory.CreateDirectory(src)
        File.WriteAllText(Path.Combine(src, "autorun.inf"), "[autorun]" & vbLf & "open=setup.exe" & vbLf & "; dist = 42 ; dealer" & vbLf)
        File.WriteAllText(Path.Combine(src, "manual-de.pdf"), "manual-de")
        WriteValues(Path.Combine("LocalMachine", "software", "oblevio gmbh", "tripcon"),
                    "<value name=""InstallDir"" type=""string"">" & Inst & "</value>" &
                    "<value name=""SetupDir"" type=""string"">" & src & "</value>" &
                    "<value name=""AppLangID"" type=""int"">7</value>")
    End Sub

    Private Sub WriteValues(Key As String, Values As String)
        Dim dir As String = Path.Combine(Root, "reg", Key)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "values.xml"), "<values>" & Values & "</values>")
    End Sub

    Private Sub RegisterPdfReader()
        WriteValues(Path.Combine("ClassesRoot", ".pdf"), "<value name="""" type=""string"">pdffile</value>")
        WriteValues(Path.Combine("ClassesRoot", "pdffile", "shell", "open", "command"), "<value name="""" type=""string"">reader %1</value>")
    End Sub

    Private Sub Start(Args As String)
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Inst, "ExInstApp.exe") & """ " & Args)
        info.UseShellExecute = False
        info.WorkingDirectory = Inst
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Root, "reg")
        info.EnvironmentVariables("MONO_PATH") = Bin
        info.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(Root, "local")
        App = Process.Start(info)
    End Sub

    Private Shared Function Within(Seconds As Integer, Condition As Func(Of Boolean)) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until Condition() OrElse sw.Elapsed.TotalSeconds > Seconds
            Thread.Sleep(200)
        Loop
        Return Condition()
    End Function

    Private ReadOnly Property RemoteFoto As String
        Get
            Return Path.Combine(DataDir, "Import", "RemoteFoto")
        End Get
    End Property

    <Fact>
    Public Sub InstallCreatesTheDataFoldersAndTheirSettings()
        RegisterPdfReader()
        Start("i")
        Assert.True(App.WaitForExit(60000))

        For Each folder As String In {"Backup", "Logfiles", "Export/Images", "Export/Audio & Video", "Export/GoogleEarth", "Export/Diashow", "Import/RemoteFoto", "Import/Weather"}
            Assert.True(Directory.Exists(Path.Combine(DataDir, folder)), folder)
        Next
        Assert.Contains("<DirImportRemoteFoto>" & RemoteFoto & "</DirImportRemoteFoto>", File.ReadAllText(Path.Combine(DataDir, "Settings.xml")))
        Assert.Contains("<value name=""Distributor""" & vbLf & "type=""int"">42</value>", File.ReadAllText(Path.Combine(Root, "reg", "LocalMachine", "software", "oblevio gmbh", "tripcon", "values.xml")))
        Assert.Equal("manual-de", File.ReadAllText(Path.Combine(Inst, "manual.pdf")))
        Assert.Equal("TripCon=" & RemoteFoto, File.ReadAllText(Path.Combine(Inst, "net-shares.txt")).Trim())
        Assert.Contains("/GRANT:BUILTIN\Administrators,FULL", File.ReadAllText(Path.Combine(Inst, "TripCon.log")))
    End Sub

    <Fact>
    Public Sub Update3MovesOldDataAndCopiesMissingFiles()
        Dim oldData As String = Path.Combine(Root, "local", "OBLEVIO GmbH")
        Directory.CreateDirectory(oldData)
        File.WriteAllText(Path.Combine(oldData, "old.tcr"), "old")
        Dim remote As String = Path.Combine(Root, "remote")
        File.WriteAllText(Path.Combine(Inst, "TripCon.tcr"), "tcr")
        File.WriteAllText(Path.Combine(Inst, "TripCon.tcdb"), "tcdb")
        File.WriteAllText(Path.Combine(Inst, "TripCon.exe.settings"), "<Config><Pathnames><DirImportRemoteFoto>" & remote & "</DirImportRemoteFoto></Pathnames></Config>")
        Start("update3")
        Assert.True(App.WaitForExit(60000))

        Assert.Equal("old", File.ReadAllText(Path.Combine(DataDir, "old.tcr")))
        Assert.False(Directory.Exists(oldData))
        Assert.Equal("tcr", File.ReadAllText(Path.Combine(DataDir, "TripCon.tcr")))
        Assert.Equal("tcdb", File.ReadAllText(Path.Combine(DataDir, "TripCon.tcdb")))
        Assert.Contains(remote, File.ReadAllText(Path.Combine(DataDir, "Settings.xml")))
        Assert.Equal("TripCon=" & remote, File.ReadAllText(Path.Combine(Inst, "net-shares.txt")).Trim())
    End Sub

    <Fact>
    Public Sub Upgrade4MovesOldLicencesAndDatabasesAndCopiesOnlyMissingFiles()
        Dim oldData As String = Path.Combine(Root, "local", "TripCon")
        Directory.CreateDirectory(oldData)
        File.WriteAllText(Path.Combine(oldData, "old.tcr"), "old licence")
        Directory.CreateDirectory(Path.Combine(Inst, "Data"))
        File.WriteAllText(Path.Combine(Inst, "Data", "old.tcdb"), "old database")
        File.WriteAllText(Path.Combine(Inst, "TripCon.tcr"), "tcr")
        File.WriteAllText(Path.Combine(Inst, "TripCon.exe.settings"), "<Config />")
        Dim remote As String = Path.Combine(Root, "remote")
        Directory.CreateDirectory(DataDir)
        File.WriteAllText(Path.Combine(DataDir, "Settings.xml"), "<Config><Pathnames><DirImportRemoteFoto>" & remote & "</DirImportRemoteFoto></Pathnames></Config>")
        Start("upgrade4")
        Assert.True(App.WaitForExit(60000))

        Assert.Equal("old licence", File.ReadAllText(Path.Combine(DataDir, "old.tcr")))
        Assert.False(Directory.Exists(oldData))
        Assert.Equal("old database", File.ReadAllText(Path.Combine(DataDir, "old.tcdb")))
        Assert.Equal("tcr", File.ReadAllText(Path.Combine(DataDir, "TripCon.tcr")))
        Assert.Contains(remote, File.ReadAllText(Path.Combine(DataDir, "Settings.xml")))
        Assert.Equal("TripCon=" & remote, File.ReadAllText(Path.Combine(Inst, "net-shares.txt")).Trim())
    End Sub

    <Fact>
    Public Sub WithoutArgumentNothingIsInstalled()
        Start("")
        Assert.False(App.WaitForExit(5000), "the window stays open")
        Assert.False(File.Exists(Path.Combine(DataDir, "Settings.xml")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If App IsNot Nothing AndAlso Not App.HasExited Then App.Kill() : App.WaitForExit()
        If Directory.Exists(Company) Then Directory.Delete(Company, True)
        If Directory.Exists(Aside) Then Directory.Move(Aside, Company)
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

End Class

''' <summary>
''' 021 ExInstApp's window driven in this process on an STA thread, for the jobs that wait for a click. The
''' program's argument is set as this process's command line, which Form1 reads (Mono's embedding call
''' mono_runtime_set_main_args), as if it ran from an installation folder of its own; that folder is the
''' current folder, from which net.exe (the share stand-in) runs. The installer's registry key is written
''' to the registry; values found there are put back afterwards.
''' </summary>
<Collection("CommonAppData")>
Public Class ExInstAppFormTests
    Implements IDisposable

    Private Const Manufacturer As String = "SOFTWARE\OBLEVIO GmbH"
    Private Const KeyPath As String = Manufacturer & "\TripCon"
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "tc-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Company As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBLEVIO GmbH")
    Private ReadOnly DataDir As String = Path.Combine(Company, "TripCon")
    Private ReadOnly Aside As String = Company & "-" & Guid.NewGuid().ToString("N")
    Private ReadOnly Inst As String = Path.Combine(Root, "inst")
    Private ReadOnly Args() As String = Environment.GetCommandLineArgs()
    Private ReadOnly CurrentDir As String = Environment.CurrentDirectory
    Private ReadOnly SavedValues As New List(Of Tuple(Of String, Object, RegistryValueKind))
    Private ReadOnly HadManufacturer As Boolean

    <DllImport("__Internal")>
    Friend Shared Function mono_runtime_set_main_args(argc As Integer, argv() As String) As Integer
    End Function

    Public Sub New()
        If Directory.Exists(Company) Then Directory.Move(Company, Aside)
        Directory.CreateDirectory(Inst)
        For Each f As String In {"ExInstApp-Translation.xml", "net.exe"}
            File.Copy(Path.Combine(ExInstAppTests.Bin, f), Path.Combine(Inst, f))
        Next
        Environment.CurrentDirectory = Inst
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyPath)
            If key IsNot Nothing Then
                For Each name As String In key.GetValueNames()
                    SavedValues.Add(Tuple.Create(name, key.GetValue(name), key.GetValueKind(name)))
                Next
            End If
        End Using
        HadManufacturer = Registry.LocalMachine.OpenSubKey(Manufacturer) IsNot Nothing
        Registry.LocalMachine.DeleteSubKeyTree(KeyPath, False)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(KeyPath)
            key.SetValue("InstallDir", Inst)
            key.SetValue("SetupDir", Root)
            key.SetValue("AppLangID", 7)
        End Using
    End Sub

    ''' <summary>Runs Body on an STA thread and hands on what it throws.</summary>
    Private Shared Sub OnSta(Body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    Body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(60000), "the window is done within a minute")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Sub Pump(Condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until Condition() OrElse sw.Elapsed.TotalSeconds > 20
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Starts Form1 as "ExInstApp.exe Arg" starts it and waits until it has been shown.</summary>
    Private Function Open(Arg As String, Shown As Func(Of Form, Boolean)) As Form
        mono_runtime_set_main_args(2, {Path.Combine(Inst, "ExInstApp.exe"), Arg})
        Dim form As New ExInstApp.Form1
        form.Show()
        Pump(Function() form.IsDisposed OrElse Shown(form))
        Return form
    End Function

    Private Shared Function Find(Of T As Control)(Form As Form, Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub UninstallDeletesTheChosenFoldersTheDataAndProgramFilesAndTheRegistryKey()
        Dim backup As String = Path.Combine(DataDir, "Backup")
        Dim logfiles As String = Path.Combine(DataDir, "Logfiles")
        Dim images As String = Path.Combine(DataDir, "Export", "Images")
        For Each folder As String In {backup, logfiles, images, Path.Combine(Inst, "Temp")}
            Directory.CreateDirectory(folder)
        Next
        File.WriteAllText(Path.Combine(backup, "TripCon.bak"), "backup")
        File.WriteAllText(Path.Combine(images, "photo.jpg"), "photo")
        File.WriteAllText(Path.Combine(DataDir, "TripCon.tcdb"), "tcdb")
        File.WriteAllText(Path.Combine(Inst, "TripCon.exe"), "program")
        File.WriteAllText(Path.Combine(DataDir, "Settings.xml"), "<Config><Pathnames><DirBackup>" & backup & "</DirBackup><DirLogfiles>" & logfiles &
                          "</DirLogfiles><DirExportPicture>" & images & "</DirExportPicture></Pathnames></Config>")

        OnSta(Sub()
                  Dim form As Form = Open("x", Function(f) Find(Of CheckedListBox)(f, "lst_DeleteData").Items.Count > 0)
                  Dim lst As CheckedListBox = Find(Of CheckedListBox)(form, "lst_DeleteData")
                  ' Folders without data are chosen; the user chooses the backups as well.
                  Assert.Equal({logfiles}, lst.CheckedItems.Cast(Of String)())
                  lst.SetItemChecked(0, True)
                  Find(Of Button)(form, "btn_DeleteData").PerformClick()
                  Assert.Contains("    - " & backup, Find(Of RichTextBox)(form, "edt_UninstallOverview").Text)
                  Find(Of Button)(form, "btn_UninstallComplete").PerformClick()
                  Assert.True(form.IsDisposed)
              End Sub)

        Assert.False(Directory.Exists(backup))
        Assert.False(Directory.Exists(logfiles))
        Assert.Equal("photo", File.ReadAllText(Path.Combine(images, "photo.jpg")))
        Assert.Equal({Path.Combine(images, "photo.jpg")}, Directory.GetFiles(Company, "*", SearchOption.AllDirectories))
        Assert.False(Directory.Exists(Inst))
        Assert.Null(Registry.LocalMachine.OpenSubKey(KeyPath))
    End Sub

    ''' <summary>
    ''' Answers the dialogs the window opens: a timer of this thread (it runs inside their modal loop) hands each
    ''' on to Answer, which closes it, until the window is gone; their titles are returned.
    ''' </summary>
    Private Shared Function Dialogs(Answer As Action(Of Form)) As List(Of String)
        Dim titles As New List(Of String)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not TypeOf dialog Is ExInstApp.Form1 AndAlso dialog.Visible Then titles.Add(dialog.Text) : Answer(dialog)
                                   Next
                                   If Not Application.OpenForms.OfType(Of ExInstApp.Form1)().Any() Then timer.Dispose()
                               End Sub
        timer.Start()
        Return titles
    End Function

    <Fact>
    Public Sub Update1And2ShowTheWindowsUpdateHint()
        Dim titles As List(Of String) = Nothing
        OnSta(Sub()
                  For Each arg As String In {"update1", "update2"}
                      Dim form As Form = Open(arg, Function(f) Find(Of Panel)(f, "pnl_Update").Visible)
                      Assert.False(Find(Of Panel)(form, "pnl_Install").Visible)
                      Assert.Equal("Installer_0055", Find(Of LinkLabel)(form, "lnk_WindowsUpdate").Text)
                      Assert.Equal(arg = "update1", Find(Of RichTextBox)(form, "edt_Update").Text.Contains("Installer_0003"))
                      Find(Of Button)(form, "btn_Close").PerformClick()
                      Assert.True(form.IsDisposed)
                  Next

                  ' The link: there is no Windows Update program here, a message says so and the window closes.
                  titles = Dialogs(Sub(d) d.Close())
                  Dim update As Form = Open("update2", Function(f) Find(Of Panel)(f, "pnl_Update").Visible)
                  Dim link As LinkLabel = Find(Of LinkLabel)(update, "lnk_WindowsUpdate")
                  GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                  Assert.True(update.IsDisposed)
              End Sub)
        Assert.Equal(1, titles.Count)
    End Sub

    <Fact>
    Public Sub InstallWithoutPdfReaderAsksForOneAndGoesOnOnceClosed()
        Dim titles As List(Of String) = Nothing
        Dim links As New List(Of String)
        OnSta(Sub()
                  titles = Dialogs(Sub(d)
                                       links.Add(Find(Of LinkLabel)(d, "LinkLabel1").Text)
                                       Find(Of Button)(d, "btn_Close").PerformClick()
                                   End Sub)
                  Dim form As Form = Open("i", Function(f) False)
                  Assert.True(form.IsDisposed)
              End Sub)
        Assert.Equal({"Installer_0021"}, titles)
        Assert.Equal({"Installer_0020"}, links)
        Assert.True(File.Exists(Path.Combine(DataDir, "Settings.xml")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mono_runtime_set_main_args(Args.Length, Args)
        Environment.CurrentDirectory = CurrentDir
        Registry.LocalMachine.DeleteSubKeyTree(If(HadManufacturer, KeyPath, Manufacturer), False)
        If SavedValues.Count > 0 Then
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(KeyPath)
                For Each value As Tuple(Of String, Object, RegistryValueKind) In SavedValues
                    key.SetValue(value.Item1, value.Item2, value.Item3)
                Next
            End Using
        End If
        If Directory.Exists(Company) Then Directory.Delete(Company, True)
        If Directory.Exists(Aside) Then Directory.Move(Aside, Company)
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

End Class
