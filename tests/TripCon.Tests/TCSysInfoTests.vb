Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 017 TCSysInfo: its window, driven in this process (it takes no arguments).
''' </summary>
<Collection("CommonAppData")>
Public Class TCSysInfoTests
    Implements IDisposable

    Private ReadOnly Company As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBLEVIO GmbH")
    Private ReadOnly Aside As String = Company & "-" & Guid.NewGuid().ToString("N")
    Private ReadOnly Main As New TCSysInfo.frm_Main

    Public Sub New()
        If Directory.Exists(Company) Then Directory.Move(Company, Aside)
    End Sub

    Private Function Find(Of T As Control)(Name As String) As T
        Return CType(Main.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub ReportsTheSystemTheDataFoldersAndTheLog()
        Dim logfiles As String = Path.Combine(Company, "TripCon", "Logfiles")
        Directory.CreateDirectory(logfiles)
        File.WriteAllText(Path.Combine(logfiles, "TripCon.txt"), "last log line")

        Main.Show()
        Dim txt As TextBoxBase = Find(Of TextBoxBase)("txt")
        For i As Integer = 1 To 100
            Application.DoEvents()
            If txt.Text.Contains("last log line") Then Exit For
            Threading.Thread.Sleep(50)
        Next

        Dim report As String = txt.Text
        Assert.Contains("TotalPhysicalMemory (MB): ", report)
        Assert.Contains("DriveFormat: ", report)
        Assert.Contains("Logfiles --> Exists: True", report)
        Assert.Contains("Backup --> Exists: False", report)
        Assert.Contains("Inhalt von '" & Application.StartupPath & "'", report)
        Assert.EndsWith("last log line", report)
    End Sub

    <Fact>
    Public Sub SetsFolderRightsOnTheChosenFolder()
        Main.Show()
        Application.DoEvents()
        Dim folder As Label = Find(Of Label)("Label1")
        Dim result As Label = Find(Of Label)("Label2")

        folder.Text = Path.GetTempPath()
        Find(Of Button)("btn_SetFacl").PerformClick()
        Assert.Equal("Standard-Benutzer hat Schreibzugriff", result.Text)

        folder.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Find(Of Button)("btn_SetFacl").PerformClick()
        Assert.Equal("Standard-Benutzer hat keinen Schreibzugriff", result.Text)
    End Sub

    <Fact>
    Public Sub CopiesTheWholeReportToTheClipboard()
        Main.Show()
        Dim txt As TextBoxBase = Find(Of TextBoxBase)("txt")
        For i As Integer = 1 To 100
            Application.DoEvents()
            If txt.Text.Contains("TotalPhysicalMemory") Then Exit For
            Threading.Thread.Sleep(50)
        Next

        Find(Of Button)("btn_CopyToClipboard").PerformClick()
        Assert.Equal(txt.Text.Replace(vbCrLf, vbLf), Clipboard.GetText().Replace(vbCrLf, vbLf))
        Assert.Equal(0, txt.SelectionLength)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        If Directory.Exists(Company) Then Directory.Delete(Company, True)
        If Directory.Exists(Aside) Then Directory.Move(Aside, Company)
    End Sub

End Class
