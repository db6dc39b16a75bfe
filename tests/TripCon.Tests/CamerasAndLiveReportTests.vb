Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports OBLEVIO.DBConnector.def
Imports Xunit

''' <summary>
''' TripCon started once with two cameras stored in its database, as the camera dialog stores them: the webcam of
''' the DirectShow stand-in ("Test Camera") and a Mobotix IP camera whose address is a local HTTP peer on 127.0.0.1.
''' </summary>
Public Class CamerasFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Public ReadOnly Mobotix As New HttpListener()
    Public MobotixRequests As Integer

    Public Sub New()
        Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        Dim webcam As New DC_Camera With {.Name = "Test Camera", .Comment = "Webcam", .Type = eCameraType.WebCam}
        dbc.Camera.Insert(webcam, True)
        Dim mx As New DC_Camera With {.Name = "127.0.0.1", .Comment = "Mobotix", .Type = eCameraType.Mobotix}
        dbc.Camera.Insert(mx, True)
        dbc.CloseConnection()
        ' The camera's picture: /cgi-bin/image.jpg on port 80 of its address.
        Mobotix.Prefixes.Add("http://127.0.0.1:80/cgi-bin/")
        Mobotix.Start()
        Mobotix.BeginGetContext(AddressOf Serve, Nothing)
        TC.Start()
    End Sub

    Private Sub Serve(ar As IAsyncResult)
        Dim ctx As HttpListenerContext
        Try
            ctx = Mobotix.EndGetContext(ar)
        Catch
            Return
        End Try
        Mobotix.BeginGetContext(AddressOf Serve, Nothing)
        If ctx.Request.Url.AbsolutePath = "/cgi-bin/image.jpg" Then
            Threading.Interlocked.Increment(MobotixRequests)
            Using bmp As New Bitmap(64, 48), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream()
                g.Clear(Color.SteelBlue)
                bmp.Save(ms, Imaging.ImageFormat.Jpeg)
                ctx.Response.ContentType = "image/jpeg"
                ctx.Response.OutputStream.Write(ms.ToArray(), 0, CInt(ms.Length))
            End Using
        Else
            ctx.Response.StatusCode = 404
        End If
        ctx.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
        Mobotix.Close()
    End Sub
End Class

''' <summary>
''' 038 TripCon cameras, snapshots and the Live Report uploads (issue 14).
''' </summary>
<Collection("CommonAppData")>
Public Class CamerasAndLiveReportTests
    Implements IClassFixture(Of CamerasFixture)

    Private ReadOnly F As CamerasFixture
    Private ReadOnly TC As TripConHarness

    Public Sub New(Fixture As CamerasFixture)
        F = Fixture
        TC = Fixture.TC
    End Sub

    ''' <summary>The picture source menu of the console (the picture box's context menu): its item texts.</summary>
    Private Function SourceMenu() As List(Of String)
        Return TC.Run(Function() TC.Main.clive.gbx_Picture.ContextMenuStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Available).Select(Function(i) i.Text).ToList())
    End Function

    ''' <summary>Chooses a source from the menu and takes a snapshot now with the capture button.</summary>
    Private Function SnapshotFrom(Source As String) As Boolean
        TC.Run(Sub()
                   Dim item As ToolStripItem = TC.Main.clive.gbx_Picture.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = Source)
                   item.PerformClick()
                   ControlTest.Click(TC.Main.clive.btn_CapturePicture, 10, 15)
               End Sub)
        Return TC.WaitFor(Function() TC.Main.clive.btn_TrashPicture.Enabled, 20)
    End Function

    <Fact>
    Public Sub PictureSourceMenuListsTheCamerasAndTheClipboardScreenshot()
        Dim items As List(Of String) = SourceMenu()
        Assert.Contains("Webcam", items)
        Assert.Contains("Mobotix", items)
        ' The screenshot item shows while the clipboard holds a picture (the menu checks as it opens).
        Dim shot As Boolean = TC.Run(Function()
                                         ' Mono's clipboard reads the picture when asked for it: it stays undisposed.
                                         Clipboard.SetImage(New Bitmap(8, 8))
                                         Dim menu As ContextMenuStrip = TC.Main.clive.gbx_Picture.ContextMenuStrip
                                         menu.Show(TC.Main, New Point(0, 0))
                                         Dim visible As Boolean = menu.Items.Cast(Of ToolStripItem).Last().Available
                                         menu.Close()
                                         Return visible
                                     End Function)
        Assert.True(shot)
    End Sub

    <Fact>
    Public Sub SnapshotNowFromTheWebcamShowsOnTheConsoleAndIsDiscarded()
        Assert.True(SnapshotFrom("Webcam"), String.Join(", ", TC.Seen))
        Assert.NotNull(TC.Run(Function() TC.Main.clive.pic_Image.Image))
        ' Discarded with the trash button: the source menu is back and no snapshot is pending.
        TC.Run(Sub() TC.Main.clive.btn_TrashPicture.PerformClick())
        Assert.False(TC.Run(Function() TC.Main.clive.btn_TrashPicture.Enabled))
        Assert.NotNull(TC.Run(Function() TC.Main.clive.gbx_Picture.ContextMenuStrip))
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SnapshotNowFromTheMobotixCameraFetchesItsImageOverHttp()
        Dim before As Integer = F.MobotixRequests
        Assert.True(SnapshotFrom("Mobotix"), String.Join(", ", TC.Seen))
        Assert.True(F.MobotixRequests > before)
        Assert.Equal(64, TC.Run(Function() TC.Main.clive.pic_Image.Image.Width))
        TC.Run(Sub() TC.Main.clive.btn_TrashPicture.PerformClick())
    End Sub
End Class
