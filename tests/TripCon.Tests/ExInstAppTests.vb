Imports System.Diagnostics
Imports System.IO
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
    End Sub

    <Fact>
    Public Sub InstallWithoutPdfReaderShowsTheApplicationMissingDialog()
        Start("i")
        Assert.True(Within(60, Function() File.Exists(Path.Combine(DataDir, "Settings.xml"))))
        Assert.False(App.WaitForExit(3000), "the dialog waits for its OK")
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
