Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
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
    Public MobotixStreams As Integer

    Public Sub New()
        Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        Dim webcam As New DC_Camera With {.Name = "Test Camera", .Comment = "Webcam", .Type = eCameraType.WebCam}
        dbc.Camera.Insert(webcam, True)
        Dim mx As New DC_Camera With {.Name = "127.0.0.1", .Comment = "Mobotix", .Type = eCameraType.Mobotix}
        dbc.Camera.Insert(mx, True)
        ' A GoFree plotter's video (MFD Vision): its stream's address, opened through 033 and the RTSP source's stand-in.
        dbc.Camera.Insert(New DC_Camera With {.Name = "rtsp://127.0.0.1:8554/video", .Comment = "MFD Video", .Type = eCameraType.GoFree}, True)
        ' A GoPro (as the camera dialog stores it, under its model's name), found by GoProLib's stand-in at the address
        ' its setting names: the local HTTP peer answers its control page.
        dbc.Camera.Insert(New DC_Camera With {.Name = "HERO5 Black", .Comment = "GoPro", .Type = eCameraType.GoProHero5}, True)
        Environment.SetEnvironmentVariable("GOPRO_ADDRESS", "127.0.0.1")
        dbc.CloseConnection()
        ' The camera's picture: /cgi-bin/image.jpg on port 80 of its address.
        Mobotix.Prefixes.Add("http://127.0.0.1:80/cgi-bin/")
        Mobotix.Prefixes.Add("http://127.0.0.1:80/gp/")
        Mobotix.Prefixes.Add("http://127.0.0.1:80/control/")
        Mobotix.Start()
        Mobotix.BeginGetContext(AddressOf Serve, Nothing)
        ' TripCon's upload thread ends with the TripCon that started it (the harness's Dispose) and stays kept as ended,
        ' so a later TripCon in this process would not start its own: an ended one is cleared, as a fresh program has none.
        Dim uploadThread As Reflection.FieldInfo = GetType(TripCon.th_AutoUpload).GetField("_Thread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim ended As Threading.Thread = CType(uploadThread.GetValue(Nothing), Threading.Thread)
        If ended IsNot Nothing AndAlso ended.Join(5000) Then uploadThread.SetValue(Nothing, Nothing)
        ' Each TripCon started in this process before leaves its main window and upload queue window subscribed to the
        ' upload thread's shared events (nothing lets go of them while the program runs); a fresh program has none, and
        ' an ended TripCon's handlers stopped the thread: they are let go before this TripCon subscribes its own.
        For Each name As String In {"PauseCountdownEvent", "CountChangedEvent", "UploadStateChangedEvent", "StartCountdownEvent", "StopCountdownEvent", "FacebookUploadedEvent"}
            GetType(TripCon.th_AutoUpload).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
        GetType(FTP).GetField("OnTxBytes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        ' TripCon finds the Windows Media runtime (its stand-in) beside itself: started as from bin/ (see ReportsAndExportsFixture).
        ExInstAppFormTests.mono_runtime_set_main_args(1, {Path.Combine(ExInstAppTests.Bin, "TripCon.exe")})
        TC.Start()
        ' A ship and two persons (skipper, helmsman), for the trip whose log entries store the pictures.
        TC.Run(Sub()
                   TripCon.db.DK_Ships.Insert(New DC_Ship With {.ShipName = "Albatros", .Number = "GER 1", .Active = eActive.Active, .TypeOfDrive = eAntriebsArt.Motor})
                   For Each n As String In {"Anna", "Ben"}
                       TripCon.db.DK_Persons.Insert(New DC_Person With {.FirstName = n, .LastName = "Kaul", .Active = eActive.Active, .Birthday = New Date(1980, 1, 1)}, False)
                   Next
                   TripCon.db.Commit()
               End Sub)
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
        ElseIf ctx.Request.Url.PathAndQuery = "/control/faststream.jpg?stream=MxPEG" Then
            ' The camera's MxPEG stream: a few bytes, then the end.
            Dim stream As Byte() = System.Text.Encoding.ASCII.GetBytes("MXPEG-STREAM")
            ctx.Response.OutputStream.Write(stream, 0, stream.Length)
            Threading.Interlocked.Increment(MobotixStreams)
        ElseIf ctx.Request.Url.AbsolutePath = "/gp/gpControl" Then
            Dim info As Byte() = System.Text.Encoding.UTF8.GetBytes("{""info"":{""model_name"":""HERO5 Black""}}")
            ctx.Response.ContentType = "application/json"
            ctx.Response.OutputStream.Write(info, 0, info.Length)
        Else
            ctx.Response.StatusCode = 404
        End If
        ctx.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
        Mobotix.Close()
        Environment.SetEnvironmentVariable("GOPRO_ADDRESS", Nothing)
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

    ''' <summary>Chooses a source from the picture source menu (on TripCon's thread).</summary>
    Private Sub ChooseSource(Source As String)
        TC.Main.clive.gbx_Picture.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = Source).PerformClick()
    End Sub

    ''' <summary>Chooses a source from the menu and takes a snapshot now with the capture button.</summary>
    Private Function SnapshotFrom(Source As String) As Boolean
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                   ChooseSource(Source)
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

    ''' <summary>
    ''' A snapshot in 30 s from the capture button's menu: the source menu goes, the countdown shows on the picture
    ''' frame and no picture is taken yet; when its time has come (brought forward by the test, as the delay is fixed)
    ''' the main window's timer takes it.
    ''' </summary>
    <Fact>
    Public Sub DelayedSnapshotIsArmedFromTheCaptureMenuAndTakenByTheTimer()
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                   ChooseSource("Webcam")
                   TC.Main.clive.btn_CapturePicture.ContextMenuStrip.Items(0).PerformClick()
               End Sub)
        Assert.Null(TC.Run(Function() TC.Main.clive.gbx_Picture.ContextMenuStrip))
        Assert.True(TC.WaitFor(Function() TC.Main.clive.gbx_Picture.Progress > 80, 5))
        Assert.False(TC.Run(Function() TC.Main.clive.btn_TrashPicture.Enabled))
        Dim due As Reflection.FieldInfo = GetType(TripCon.frmMain).GetField("_SnapshotInTime", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Assert.InRange(CDate(due.GetValue(TC.Main)).Subtract(Now).TotalSeconds, 25, 30)
        TC.Run(Sub() due.SetValue(TC.Main, Now))
        Assert.True(TC.WaitFor(Function() TC.Main.clive.btn_TrashPicture.Enabled, 10), String.Join(", ", TC.Seen))
        Assert.NotNull(TC.Run(Function() TC.Main.clive.pic_Image.Image))
        Assert.Equal(Date.MaxValue, CDate(due.GetValue(TC.Main)))
        TC.Run(Sub() TC.Main.clive.btn_TrashPicture.PerformClick())
        Assert.NotNull(TC.Run(Function() TC.Main.clive.gbx_Picture.ContextMenuStrip))
    End Sub


    ''' <summary>
    ''' A picture dialog (frm_AddPicture, as the trip start and ship dialogs open it) tells of an empty clipboard, and
    ''' takes its picture from the camera through frm_Snapshot (webcam stand-in: capture, OK), which gives the dialog
    ''' back and closes it with OK holding the picture. Unlicensed, the camera is refused.
    ''' </summary>
    <Fact>
    Public Sub PictureDialogTakesItsPictureFromTheCameraThroughTheSnapshotDialog()
        TC.Run(Sub() ChooseSource("Webcam"))
        Dim seen As Integer = TC.Seen.Count
        Dim ownerBack As Boolean
        Dim pick As Action(Of Form) =
            Sub(f As Form)
                Dim add As TripCon.uc_AddFoto = CType(f, TripCon.frm_AddPicture).Uc_AddFoto1
                ' Mono's clipboard gives no picture back (GetImage is Nothing even after SetImage in this process).
                Clipboard.Clear()
                add.rb_PicFromClipboard.Checked = True
                add.btn_AddPicture.PerformClick()
                add.rb_PicFromCamera.Checked = True
                add.btn_AddPicture.PerformClick()
                ownerBack = f.Enabled
            End Sub
        TC.Answer(pick, TripConHarness.Result(1), Sub(f As Form)
                                                      Dim snap As TripCon.frm_Snapshot = CType(f, TripCon.frm_Snapshot)
                                                      snap.btn_CapturePic.PerformClick()
                                                      If snap.pic_Snapshot.Image IsNot Nothing Then snap.btn_OK.PerformClick() Else snap.btn_Close.PerformClick()
                                                  End Sub)
        Dim result As DialogResult
        Dim picture As Long
        Licensed(Sub() TC.Run(Sub()
                                  Using frm As New TripCon.frm_AddPicture("Foto")
                                      result = frm.ShowDialog(TC.Main)
                                      picture = frm.Uc_AddFoto1.PictureBinDat.Length
                                  End Using
                              End Sub))
        Assert.True(DialogResult.OK = result, String.Join(" ;; ", TC.Seen.Skip(seen).Concat(TC.Unanswered)))
        Assert.True(picture > 0)
        Assert.True(ownerBack)
        Assert.Equal(3, TC.Seen.Count - seen)
        Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID.frm_EtappenFoto__73501), TC.Seen(seen + 1))
        Assert.StartsWith("frm_Snapshot", TC.Seen.Last())
        ' Unlicensed: the camera is refused with the multimedia notice.
        TC.Answer(Sub(f As Form)
                      Dim add As TripCon.uc_AddFoto = CType(f, TripCon.frm_AddPicture).Uc_AddFoto1
                      add.rb_PicFromCamera.Checked = True
                      add.btn_AddPicture.PerformClick()
                      f.DialogResult = DialogResult.Cancel
                  End Sub, TripConHarness.Close(DialogResult.OK))
        TC.Run(Sub()
                   Using frm As New TripCon.frm_AddPicture("Foto")
                       frm.ShowDialog(TC.Main)
                   End Using
               End Sub)
        Assert.StartsWith("frm_MultiMediaMissing", TC.Seen.Last())
        Assert.True(TC.Run(Function() TC.Main.Enabled))
    End Sub

    ''' <summary>
    ''' A log entry written from the console with a snapshot from the webcam (multimedia licensed) stores the picture
    ''' with its EXIF data (029), e.g. the entry's comment.
    ''' </summary>
    <Fact>
    Public Sub LogEntryStoresTheSnapshotWithItsExifData()
        Dim live As TripconConsole.uc_Console = TC.Main.clive
        Dim trip As Integer = OpenTrip()
        Assert.True(SnapshotFrom("Webcam"))
        Licensed(Sub() TC.Run(Sub()
                                  live.ILLatitude.Value = 54.3
                                  live.ILLongitude.Value = 10.15
                                  live.Comment = "Hafen in Sicht"
                                  Press(live.btn_LiveWriteLogentry)
                              End Sub))
        Dim stored As Byte() = TC.Run(Function()
                                          Dim l As DV_Log = TripCon.db.DK_Log.GetListeLog(trip).OrderBy(Function(x) x.ID).Last()
                                          Return TripCon.db.DK_BinDat.GetListePictures(l.ID).Single().Value.ToArray()
                                      End Function)
        ' Mono's GDI+ reads no EXIF back: the JPEG's EXIF segment (APP1) is read as bytes.
        Dim text As String = System.Text.Encoding.ASCII.GetString(stored)
        Assert.Equal(New Byte() {&HFF, &HD8, &HFF, &HE1}, stored.Take(4).ToArray())
        Assert.StartsWith("Exif", text.Substring(6))
        Assert.Contains("Hafen in Sicht" & ChrW(0), text)
        Assert.NotNull(Image.FromStream(New MemoryStream(stored)))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>The open trip (started from the console with a skipper and a helmsman where none is open).</summary>
    Private Function OpenTrip() As Integer
        If Not TC.Run(Function() TC.Main.TripIsOpen) Then
            TC.Answer(TripConHarness.TripStart("Kiel", "Laboe"))
            TC.Run(Sub()
                       TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                       Press(TC.Main.clive.btn_TripButton)
                   End Sub)
        End If
        Dim trip As Integer = TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.OpenTrip).I)
        Assert.True(trip > 0, String.Join(" ;; ", TC.Seen))
        Return trip
    End Function

    ''' <summary>Switching Twitter on for Live Report first deletes the stored verifier from the registry.</summary>
    <Fact>
    Public Sub TheStoredTwitterVerifierIsDeleted()
        Dim key As String = TripCon.m_Tools.OBLEVIORegPath
        TC.Run(Sub() TripCon.m_Tools.SetRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, key, "TwitterAccessVerifier", "1234"))
        Assert.True(TC.Run(Function() TripCon.m_Tools.DeleteRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, key, "TwitterAccessVerifier")))
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key).GetValue("TwitterAccessVerifier"))
    End Sub

    ''' <summary>
    ''' The upload queue from the main window: an entry whose target can't be reached waits for its next try; removed
    ''' after the question, it leaves the list, and "retry now" wakes the thread, which drops it from the queue.
    ''' </summary>
    <Fact>
    Public Sub UploadQueueListsAWaitingEntryThatIsRemovedAndRetriedNow()
        Dim upload As String = Path.GetTempFileName()
        Dim job As New TripCon.th_AutoUpload.TAutoupload(2, Now, "Unreachable", "Text", TripCon.th_AutoUpload.eUploadTarget.CustomFTP)
        job.AddFile(upload)
        TC.Run(Sub()
                   TripCon.m_Tools.CustomFTPServer = "127.0.0.2"
                   TripCon.m_Tools.CustomFTPAnonymous = True
                   TripCon.LiveReportStuff.SendToCustomFTP = True
                   TripCon.th_AutoUpload.Add(job)
               End Sub)
        Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.WaitingForNextTry, 30))
        TC.Click("btn_TCWebWaitingQueue")
        Dim queue As TripCon.frm_UploadQueue = TC.Run(Function() Application.OpenForms.OfType(Of TripCon.frm_UploadQueue).Single())
        Assert.Equal({"Unreachable"}, TC.Run(Function() queue.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()))
        TC.Answer(TripConHarness.Result(1))
        TC.Run(Sub()
                   queue.lv.Items(0).Selected = True
                   queue.it_remove.PerformClick()
               End Sub)
        Assert.Equal(0, TC.Run(Function() queue.lv.Items.Count))
        TC.Run(Sub() queue.btn_NextTry.PerformClick())
        Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.UploadQueue.Count = 0, 30))
        TC.Run(Sub() queue.btn_Close.PerformClick())
        File.Delete(upload)
    End Sub

    ''' <summary>
    ''' A Twitter post that fails (Twitter's address refuses) is not counted as posted: its entry stays in the queue and
    ''' waits for the next try, unless it is removed.
    ''' </summary>
    <Fact>
    Public Sub AFailedTwitterPostStaysQueuedForTheNextTry()
        Dim job As New TripCon.th_AutoUpload.TAutoupload(3, Now, "Unposted", "Text", TripCon.th_AutoUpload.eUploadTarget.Twitter)
        Dim keys As Action(Of String) = Sub(v As String)
                                            TripCon.m_Tools.SetRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, TripCon.m_Tools.OBLEVIORegPath, "TwitterAccessToken", v)
                                            TripCon.m_Tools.SetRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, TripCon.m_Tools.OBLEVIORegPath, "TwitterAccessTokenSecret", v)
                                        End Sub
        Environment.SetEnvironmentVariable("TWITTER_API_BASE", "http://127.0.0.1:1/")
        Try
            TC.Run(Sub()
                       keys("key")
                       TripCon.th_AutoUpload.Add(job)
                   End Sub)
            Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.WaitingForNextTry AndAlso TripCon.th_AutoUpload.UploadQueue.Contains(job), 30))
            ' Removed as the upload queue window removes it, during the pause, it leaves the queue at the next try.
            TC.Run(Sub()
                       job.UploadState = TripCon.th_AutoUpload.eUploadState.ignore
                       TripCon.th_AutoUpload.StartThread()
                   End Sub)
            Assert.True(TC.WaitFor(Function() Not TripCon.th_AutoUpload.UploadQueue.Contains(job), 30))
        Finally
            TC.Run(Sub() keys(String.Empty))
            Environment.SetEnvironmentVariable("TWITTER_API_BASE", Nothing)
        End Try
        Assert.Empty(TC.Unanswered)
    End Sub

    <Fact>
    Public Sub SnapshotNowFromAGoFreeVideoStreamComesThroughTheRtspControl()
        Assert.Contains("MFD Video", SourceMenu())
        Assert.True(SnapshotFrom("MFD Video"), String.Join(", ", TC.Seen))
        Assert.NotNull(TC.Run(Function() TC.Main.clive.pic_Image.Image))
        TC.Run(Sub() TC.Main.clive.btn_TrashPicture.PerformClick())
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' A GoPro: chosen from the picture source menu, its live stream is opened through the RTSP control; a snapshot now
    ''' comes from that stream; a click on the console's stream opens it in a window of its own (frm_Lifestream), which
    ''' takes the stream control, and Esc gives it back to the console.
    ''' </summary>
    <Fact>
    Public Sub GoProStreamGivesASnapshotAndOpensInItsOwnWindow()
        Assert.True(SnapshotFrom("GoPro"), String.Join(", ", TC.Seen))
        Assert.NotNull(TC.Run(Function() TC.Main.clive.pic_Image.Image))
        TC.Run(Sub() TC.Main.clive.btn_TrashPicture.PerformClick())
        Dim panel As Panel = TC.Run(Function() TC.Main.clive.pnl_RtspStream)
        ' Clicked as before Press checked visibility: after the discard the console keeps the stream panel hidden
        ' (ReviewCamera has no GoPro case), so it is raised on the panel itself.
        TC.Run(Sub() Raise(panel, "OnClick", EventArgs.Empty))
        Dim stream As TripCon.frm_Lifestream = TC.Run(Function() Application.OpenForms.OfType(Of TripCon.frm_Lifestream).Single())
        Assert.True(TC.Run(Function() stream.Visible AndAlso stream.pnl_Stream.Controls.OfType(Of OBLEVIO.RtspMediaControl.RtspMediaControlLib).Any()))
        Assert.Empty(TC.Run(Function() panel.Controls.Cast(Of Control).ToList()))
        TC.Run(Sub() GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(stream, {New KeyEventArgs(Keys.Escape)}))
        Assert.False(TC.Run(Function() stream.Visible))
        Assert.IsType(Of OBLEVIO.RtspMediaControl.RtspMediaControlLib)(TC.Run(Function() panel.Controls(0)))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' The multimedia button with a Mobotix camera records its MxPEG stream (fetched over HTTP) until it is pressed again;
    ''' the recording is then kept in a file and offered for playing, and the trash button discards it.
    ''' </summary>
    <Fact>
    Public Sub MobotixRecordsItsMxpegStreamUntilStoppedAndDiscardsIt()
        Dim live As TripconConsole.uc_Console = TC.Main.clive
        StartRecording("Mobotix")
        Assert.True(TC.WaitFor(Function() F.MobotixStreams > 0, 10))
        Threading.Thread.Sleep(200)
        TC.Run(Sub() Press(live.btn_CaptureMM))
        Assert.Equal(TripCon.m_Translation.TT.GetText(eLabelID.Aufnahmeabspielen), TC.Run(Function() live.btn_CaptureMM.Text))
        Dim recorded As String = MediaFile()
        Assert.EndsWith(".mxg", recorded)
        Assert.Equal("MXPEG-STREAM", File.ReadAllText(recorded))
        TC.Run(Sub() Press(live.btn_TrashMM))
        Assert.False(File.Exists(recorded))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>The recording the multimedia button keeps (its file).</summary>
    Private Function MediaFile() As String
        Return TC.Run(Function() CStr(GetType(TripCon.frmMain).GetField("MediaFilename", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(TC.Main)))
    End Function

    ''' <summary>Chooses a picture source and presses the multimedia button: recording starts.</summary>
    Private Sub StartRecording(Source As String)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                   ChooseSource(Source)
                   Press(TC.Main.clive.btn_CaptureMM)
               End Sub)
        Assert.Equal(TripCon.m_Translation.TT.GetText(eLabelID.Aufnahmebeenden), TC.Run(Function() TC.Main.clive.btn_CaptureMM.Text))
    End Sub

    ''' <summary>
    ''' Sound (a source that records no video, here the plotter's): recorded through winmm's MCI (its stand-in's silent
    ''' microphone) until the button is pressed again, kept as Windows Media audio (the stand-in writes it as a wave) and
    ''' stored with the next log entry (licensed), which then lets the recording go.
    ''' </summary>
    <Fact>
    Public Sub SoundIsRecordedUntilStoppedAndStoredWithTheLogEntry()
        Dim trip As Integer = OpenTrip()
        StartRecording("MFD Video")
        Threading.Thread.Sleep(1000)
        TC.Run(Sub() Press(TC.Main.clive.btn_CaptureMM))
        Assert.Equal(TripCon.m_Translation.TT.GetText(eLabelID.Aufnahmeabspielen), TC.Run(Function() TC.Main.clive.btn_CaptureMM.Text))
        Dim recorded As String = MediaFile()
        Assert.EndsWith(".wma", recorded)
        Dim sound As Byte() = File.ReadAllBytes(recorded)
        ' At least the second recorded, at 11025 one-byte samples a second.
        Dim data As Integer = System.Text.Encoding.ASCII.GetString(sound).IndexOf("data")
        Assert.InRange(BitConverter.ToInt32(sound, data + 4), 11025, 3 * 11025)
        ' With a position, as the other entries of this trip (the web report tests send the last one).
        Licensed(Sub() TC.Run(Sub()
                                  TC.Main.clive.ILLatitude.Value = 54.4
                                  TC.Main.clive.ILLongitude.Value = 10.2
                                  Press(TC.Main.clive.btn_LiveWriteLogentry)
                              End Sub))
        Dim stored As DV_BinDat = TC.Run(Function() TripCon.db.DK_BinDat.GetListeMultimedia(TripCon.db.DK_Log.GetListeLog(trip).Max(Function(l) l.ID)).Single())
        Assert.Equal(eBinType.WAV, stored.BinType)
        Assert.Equal(sound, stored.Value.ToArray())
        Assert.False(File.Exists(recorded))
        Assert.Equal(TripCon.m_Translation.TT.GetText(eLabelID.Multimediadateiaufnehmen), TC.Run(Function() TC.Main.clive.btn_CaptureMM.Text))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' The webcam's video with the microphone chosen in the multimedia box's menu (the choice is kept): recorded through
    ''' 035 until the button is pressed again, kept as a Windows Media video and discarded with the trash button.
    ''' </summary>
    <Fact>
    Public Sub WebcamVideoIsRecordedWithTheChosenMicrophoneAndDiscarded()
        Dim microphone As ToolStripMenuItem = TC.Run(Function()
                                                         ChooseSource("Webcam")
                                                         Return TC.Main.clive.gbx_Multimedia.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single()
                                                     End Function)
        TC.Run(Sub()
                   microphone.PerformClick()
                   microphone.PerformClick()
               End Sub)
        Assert.Equal("Test Microphone", TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.LastMicrophone).S))
        StartRecording("Webcam")
        Threading.Thread.Sleep(500)
        TC.Run(Sub() Press(TC.Main.clive.btn_CaptureMM))
        Assert.True(TC.WaitFor(Function() TC.Main.clive.btn_CaptureMM.Text = TripCon.m_Translation.TT.GetText(eLabelID.Aufnahmeabspielen), 10))
        Dim recorded As String = MediaFile()
        Assert.EndsWith(".wmv", recorded)
        Assert.True(New FileInfo(recorded).Length > 0)
        TC.Run(Sub() Press(TC.Main.clive.btn_TrashMM))
        Assert.False(File.Exists(recorded))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' The web report button of the evaluation tab sends the chosen log entry to the custom FTP target (licensed): its
    ''' files are queued for that target; with no entry chosen it says so.
    ''' </summary>
    <Fact>
    Public Sub WebReportQueuesTheChosenEntryForTheCustomFtpTarget()
        Evaluate()
        TC.Run(Sub()
                   TripCon.m_Tools.CustomFTPServer = "127.0.0.2"
                   TripCon.m_Tools.CustomFTPAnonymous = True
                   TripCon.LiveReportStuff.SendToCustomFTP = True
               End Sub)
        ' No entry chosen: the harmless mistake.
        TC.Answer(TripConHarness.Result(1))
        Licensed(Sub() TC.Click("btn_WebReport"))
        Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID.Msg_NoLogEntrySelected), TC.Seen.Last())
        Dim before As Integer = TC.Run(Function() TripCon.th_AutoUpload.UploadQueue.Count)
        TC.Run(Sub() TC.Main.lv_Logentries.Items(TC.Main.lv_Logentries.Items.Count - 1).Selected = True)
        Licensed(Sub() TC.Click("btn_WebReport"))
        Dim queued As List(Of TripCon.th_AutoUpload.TAutoupload) = TC.Run(Function() TripCon.th_AutoUpload.UploadQueue.ToList())
        Assert.Equal(before + 1, queued.Count)
        Assert.Equal(TripCon.th_AutoUpload.eUploadTarget.CustomFTP, queued.Last().UploadTarget)
        ' Removed as the upload queue window removes it (once its first try has failed), so no later test finds it.
        Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.WaitingForNextTry, 30))
        TC.Run(Sub()
                   queued.Last().UploadState = TripCon.th_AutoUpload.eUploadState.ignore
                   TripCon.th_AutoUpload.StartThread()
               End Sub)
        Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.UploadQueue.Count = before, 30))
        TC.Run(Sub() TripCon.LiveReportStuff.SendToCustomFTP = False)
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' The web report button with the Twitter target: its dialog's message is posted by the upload queue's thread,
    ''' through 034 and TweetSharp's stand-in, to a local HTTP peer in Twitter's place (access keys stored as TripCon
    ''' stores them after the sign-in).
    ''' </summary>
    <Fact>
    Public Sub WebReportPostsTheChosenEntryToTwitterWithItsDialogsMessage()
        Dim port As Integer = 18000 + New Random().Next(1000)
        Dim posted As New Concurrent.ConcurrentQueue(Of String)
        Dim twitter As New HttpListener()
        twitter.Prefixes.Add($"http://127.0.0.1:{port}/1.1/")
        twitter.Start()
        Dim serve As AsyncCallback = Nothing
        serve = Sub(ar As IAsyncResult)
                    Dim ctx As HttpListenerContext
                    Try
                        ctx = twitter.EndGetContext(ar)
                    Catch
                        Return
                    End Try
                    twitter.BeginGetContext(serve, Nothing)
                    Dim answer As String = "{}"
                    Select Case ctx.Request.Url.AbsolutePath
                        Case "/1.1/account/verify_credentials.json"
                            answer = "{""id"":1,""screen_name"":""albatros""}"
                        Case "/1.1/media/upload.json"
                            answer = "{""media_id_string"":""7""}"
                        Case "/1.1/statuses/update.json"
                            Dim form As String = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                            posted.Enqueue(Uri.UnescapeDataString(form.Replace("+", " ")))
                            answer = "{""id"":9,""text"":""""}"
                    End Select
                    Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(answer)
                    ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                    ctx.Response.Close()
                End Sub
        twitter.BeginGetContext(serve, Nothing)
        Environment.SetEnvironmentVariable("TWITTER_API_BASE", $"http://127.0.0.1:{port}/")
        Dim keys As Action(Of String) = Sub(v As String)
                                            TripCon.m_Tools.SetRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, TripCon.m_Tools.OBLEVIORegPath, "TwitterAccessToken", v)
                                            TripCon.m_Tools.SetRegistryValue(TripCon.m_Tools.eRootKey.HKEY_CURRENT_USER, TripCon.m_Tools.OBLEVIORegPath, "TwitterAccessTokenSecret", v)
                                        End Sub
        Try
            Evaluate()
            TC.Run(Sub()
                       keys("key")
                       ' Twitter alone (an earlier test may have left the custom FTP target on).
                       TripCon.LiveReportStuff.SendToCustomFTP = False
                       TripCon.LiveReportStuff.LiveReportSendToTwitter = True
                       TripCon.LiveReportStuff.TwitterShowMessageDialog = True
                       TC.Main.lv_Logentries.Items(TC.Main.lv_Logentries.Items.Count - 1).Selected = True
                   End Sub)
            TC.Answer(Sub(f As Form)
                          Dim frm As TripCon.frm_LiveReportSendToTwitter = CType(f, TripCon.frm_LiveReportSendToTwitter)
                          frm.edt_Message.Text = "Ahoi aus Laboe"
                          frm.btn_SendToTwitter.PerformClick()
                      End Sub)
            Licensed(Sub() TC.Click("btn_WebReport"))
            Assert.True(TC.WaitFor(Function() posted.Count > 0, 30), String.Join(" ;; ", TC.Seen))
            Assert.StartsWith("status=Ahoi aus Laboe", posted.First())
            Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.UploadQueue.Count = 0, 30))
            Assert.StartsWith("frm_LiveReportSendToTwitter", TC.Seen.Last())
            Assert.Empty(TC.Unanswered)
        Finally
            TC.Run(Sub()
                       TripCon.LiveReportStuff.LiveReportSendToTwitter = False
                       keys(String.Empty)
                   End Sub)
            Environment.SetEnvironmentVariable("TWITTER_API_BASE", Nothing)
            twitter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The web report button with the custom e-mail target (licensed): the chosen entry with its snapshot goes as one
    ''' mail to the custom recipient through MAPI, whose stand-in keeps it in its outbox; the entry is marked uploaded.
    ''' </summary>
    <Fact>
    Public Sub WebReportMailsTheChosenEntryToTheCustomRecipient()
        ' The trip is opened as the other tests open it (unlicensed); the entry is written licensed, with its snapshot.
        OpenTrip()
        Assert.True(SnapshotFrom("Webcam"))
        Licensed(Sub() Evaluate())
        Dim entry As DC_LogDetails = Nothing
        Dim mail As MimeKit.MimeMessage = MailWebReport(Function()
                                                            Dim item As ListViewItem = TC.Main.lv_Logentries.Items.Cast(Of ListViewItem).Last(Function(i) CType(i.Tag, DC_LogDetails).Bilder > 0)
                                                            item.Selected = True
                                                            Return CType(item.Tag, DC_LogDetails)
                                                        End Function, entry)
        Assert.Equal("crew@example.org", mail.To.ToString())
        Assert.Equal(TripCon.m_Translation.TT.GetText(72558), mail.Subject)
        Assert.Contains("Albatros", mail.TextBody)
        Assert.Contains(entry.LogEvent, mail.TextBody)
        Assert.Equal(entry.TripDZ.ToString("yyyyMMddHHmmss") & "-1.jpg", mail.Attachments.Single().ContentDisposition.FileName)
        Assert.True(TC.Run(Function() TripCon.db.DK_Log.GetLogDetails(entry.TripID, entry.ID).Uploaded))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' The web report by custom e-mail of all the trip's entries, two of them written with no position (licensed): the
    ''' mail goes out with the entries that have one, and only these are marked uploaded.
    ''' </summary>
    <Fact>
    Public Sub WebReportMailsTheChosenEntriesWhenTwoOfThemHaveNoPosition()
        OpenTrip()
        Licensed(Sub()
                     TC.Run(Sub()
                                TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                                For i As Integer = 1 To 2
                                    TC.Main.clive.ILLatitude.Value = Nothing
                                    TC.Main.clive.ILLongitude.Value = Nothing
                                    Press(TC.Main.clive.btn_LiveWriteLogentry)
                                Next
                            End Sub)
                     Evaluate()
                 End Sub)
        Dim entry As DC_LogDetails = Nothing
        Dim mail As MimeKit.MimeMessage = MailWebReport(Function()
                                                            For Each item As ListViewItem In TC.Main.lv_Logentries.Items
                                                                item.Selected = True
                                                            Next
                                                            Return CType(TC.Main.lv_Logentries.Items(TC.Main.lv_Logentries.Items.Count - 1).Tag, DC_LogDetails)
                                                        End Function, entry)
        Assert.Contains(entry.LogEvent, mail.TextBody)
        Assert.True(TC.Run(Function() TripCon.db.DK_Log.GetLogDetails(entry.TripID, entry.ID).Uploaded))
        Dim unplaced As List(Of DC_LogDetails) = TC.Run(Function() TC.Main.lv_Logentries.Items.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, DC_LogDetails)).Where(Function(l) Not l.Latitude.HasValue).ToList())
        Assert.True(unplaced.Count >= 2)
        Assert.All(unplaced, Sub(l) Assert.False(TC.Run(Function() TripCon.db.DK_Log.GetLogDetails(l.TripID, l.ID).Uploaded)))
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>
    ''' Sends the web report of the entries that Choose selects (on the UI thread) by custom e-mail only, to
    ''' crew@example.org, and returns the mail that the MAPI stand-in kept in its outbox; entry is the one Choose
    ''' returns. The recipients and the e-mail target are put back afterwards.
    ''' </summary>
    Private Function MailWebReport(Choose As Func(Of DC_LogDetails), ByRef entry As DC_LogDetails) As MimeKit.MimeMessage
        Dim outbox As String = Path.Combine(Path.GetTempPath(), "tcmail-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("MAPI_OUTBOX", outbox)
        Dim recipients As String() = TC.Run(Function() TripCon.LiveReportStuff.EMailRecipients.ToArray())
        Try
            entry = TC.Run(Function()
                               TripCon.LiveReportStuff.SendToCustomFTP = False
                               TripCon.LiveReportStuff.EMailRecipients.Clear()
                               TripCon.LiveReportStuff.EMailRecipients.Add("crew@example.org")
                               TripCon.LiveReportStuff.LiveReportSendToCustomEmail = True
                               Return Choose()
                           End Function)
            Licensed(Sub() TC.Click("btn_WebReport"))
            Return MimeKit.MimeMessage.Load(Directory.GetFiles(outbox).Single())
        Finally
            TC.Run(Sub()
                       TripCon.LiveReportStuff.LiveReportSendToCustomEmail = False
                       TripCon.LiveReportStuff.EMailRecipients.Clear()
                       TripCon.LiveReportStuff.EMailRecipients.AddRange(recipients)
                   End Sub)
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", Nothing)
            If Directory.Exists(outbox) Then Directory.Delete(outbox, True)
        End Try
    End Function

    ''' <summary>
    ''' The evaluation tab with the open trip found (a log entry with a position written from the console first) and
    ''' the web report chosen in the report list (the entry that enables its button).
    ''' </summary>
    Private Sub Evaluate()
        Dim trip As Integer = OpenTrip()
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Console
                   TC.Main.clive.ILLatitude.Value = 54.4
                   TC.Main.clive.ILLongitude.Value = 10.2
                   Press(TC.Main.clive.btn_LiveWriteLogentry)
               End Sub)
        TC.Run(Sub()
                   TC.Main.TabControl1.SelectedTab = TC.Main.tab_Auswertung
                   TC.Main.dtp_From.Value = Today.AddDays(-1)
                   TC.Main.dtp_To.Value = Today.AddDays(1)
               End Sub)
        TC.Click("btn_SearchTrips")
        TC.Run(Sub()
                   For Each item As ListViewItem In TC.Main.lv_FoundTrips.Items
                       item.Selected = CType(item.Tag, DV_TripDetails).ID = trip
                   Next
                   TC.Main.lst_Reports.SelectedItem = TC.Main.lst_Reports.Items.Cast(Of DV_ParamValue).First(Function(r) r.LabelID = eLabelID._316)
               End Sub)
        Assert.True(TC.WaitFor(Function() TC.Main.lv_Logentries.Items.Count > 0, 10))
    End Sub

    ''' <summary>The Live Report settings from the main window: the custom FTP target is refused while the licence lacks Live Report.</summary>
    <Fact>
    Public Sub LiveReportConfigKeepsTheLiveReportGate()
        Assert.False(TC.Run(Function() TripCon.m_Tools.lic.AllowLivereport))
        TC.Answer(Sub(f As Form)
                      TripConHarness.Press("btn_ConfigureFTPServer")(f)
                      f.DialogResult = DialogResult.Cancel
                  End Sub, TripConHarness.Close(DialogResult.OK))
        TC.Click("btn_ConfigLivereport")
        Assert.Contains(TC.Seen, Function(s) s.StartsWith("frm_LiveReportConfig"))
        Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID.LicenceDoesNotAllowLiveReport), TC.Seen.Last())
        Assert.DoesNotContain(TC.Seen, Function(s) s.StartsWith("frm_LiveReportCustomFTP"))
    End Sub

    ''' <summary>
    ''' The Live Report settings (licensed): the retry interval is stored; the custom e-mail recipients' dialog refuses an
    ''' address that isn't one and an OK with no recipient ticked, keeps the one added, and switches custom e-mail on.
    ''' </summary>
    <Fact>
    Public Sub LiveReportConfigKeepsTheRetryIntervalAndTheCustomEMailRecipients()
        Dim added As Boolean
        Dim pause As Integer = TripCon.th_AutoUpload.PauseDuration
        TC.Answer(Sub(f As Form)
                      CType(f, TripCon.frm_LiveReportConfig).lst_AutoUploadRetryInterval.SelectedIndex = 2
                      TripConHarness.Press("btn_ConfigureEmailRecipients")(f)
                      TripConHarness.Press("btn_Close")(f)
                  End Sub,
                  Sub(f As Form)
                      Dim mail As TripCon.frm_LiveReportCustomEMail = CType(f, TripCon.frm_LiveReportCustomEMail)
                      mail.edt_Name.Text = "Anna Kaul"
                      mail.edt_Email.Text = "anna at example.org"
                      mail.btn_Add.PerformClick()
                      added = mail.lv_Receiver.Items.Count > 0
                      mail.btn_OK.PerformClick()
                      mail.edt_Email.Text = "anna@example.org"
                      mail.btn_Add.PerformClick()
                      mail.btn_OK.PerformClick()
                  End Sub,
                  TripConHarness.Close(DialogResult.OK))
        Licensed(Sub() TC.Click("btn_ConfigLivereport"))
        Assert.False(added)
        Assert.Contains(TC.Seen, Function(s) s.StartsWith("MessageBox"))
        Assert.Equal(3600, TC.Run(Function() TripCon.db.DK_Config.GetConfig(TConfig.TCWebAutoUpload).F))
        Assert.Equal({"anna@example.org"}, TC.Run(Function() TripCon.LiveReportStuff.EMailRecipients.ToArray()))
        Assert.True(TC.Run(Function() TripCon.LiveReportStuff.LiveReportSendToCustomEmail))
        TC.Run(Sub()
                   TripCon.LiveReportStuff.LiveReportSendToCustomEmail = False
                   TripCon.th_AutoUpload.PauseDuration = pause
               End Sub)
        Assert.Empty(TC.Unanswered)
    End Sub

    ''' <summary>Runs a command and waits for it.</summary>
    Private Shared Sub Shell(File As String, Args As String)
        Using p As Process = Process.Start(New ProcessStartInfo(File, Args) With {.UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' The custom FTP target's dialog, as the Live Report settings open it: its test against an FTPS peer on
    ''' 127.0.0.1 (port 21; its own certificate trusted) writes and removes the lock file; OK keeps the
    ''' address, and the upload queue's thread sends a queued entry there; a wrong address fails the test.
    ''' </summary>
    <Fact>
    Public Sub CustomFtpTargetIsTestedAndUploadedToOnAnFtpsServerAndAWrongAddressFails()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "tcftp-" & Guid.NewGuid().ToString("N"))
        Dim root As String = Path.Combine(dir, "root")
        Directory.CreateDirectory(root)
        Dim key As String = Path.Combine(dir, "key.pem"), crt As String = Path.Combine(dir, "cert.pem")
        Shell("openssl", String.Format("req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=127.0.0.1 -addext subjectAltName=IP:127.0.0.1 -keyout {0} -out {1}", key, crt))
        File.AppendAllText(key, File.ReadAllText(crt))
        Dim cert As New X509Certificate2(crt)
        ' TripCon's own certificate check stays; it trusts the test's own certificate as well (no store to add it to here).
        Dim check As Security.RemoteCertificateValidationCallback = ServicePointManager.ServerCertificateValidationCallback
        ServicePointManager.ServerCertificateValidationCallback = Function(s, c, chain, errors) c.GetCertHashString() = cert.Thumbprint OrElse check(s, c, chain, errors)
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("{0} {1} 21 {2}",
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ftps_server.py"), root, key)) With {.UseShellExecute = False, .RedirectStandardError = True})
        server.BeginErrorReadLine()
        Try
            For i As Integer = 1 To 50
                Try
                    Using c As New TcpClient("127.0.0.1", 21)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim fill As Func(Of String, Action(Of Form)) =
                Function(address) Sub(f As Form)
                                      Dim frm As TripCon.frm_LiveReportCustomFTP = CType(f, TripCon.frm_LiveReportCustomFTP)
                                      With frm.Uc_AskForFTPInformation1
                                          .chk_Anonymous.Checked = False
                                          .edt_IPAddress.Text = address
                                          .edt_Username.Text = "tripcon"
                                          .edt_Password.Text = "secret"
                                          .rb_PassiveMode.Checked = True
                                      End With
                                      If address = "127.0.0.1" Then
                                          frm.btn_OK.PerformClick()
                                      Else
                                          frm.btn_TestFTP.PerformClick()
                                          f.DialogResult = DialogResult.Cancel
                                      End If
                                  End Sub
            Dim result As DialogResult
            TC.Answer(fill("127.0.0.1"))
            TC.Run(Sub()
                       Using frm As New TripCon.frm_LiveReportCustomFTP
                           result = frm.ShowDialog()
                       End Using
                   End Sub)
            Assert.True(DialogResult.OK = result, String.Join(" ;; ", TC.Seen.Skip(1)))
            Assert.Empty(TC.Unanswered)
            Assert.Equal("127.0.0.1", TC.Run(Function() TripCon.m_Tools.CustomFTPServer))
            Assert.Empty(Directory.GetFiles(root))

            ' The upload queue's thread sends a queued entry's files to the custom FTP target under its lock file.
            Dim upload As String = Path.Combine(dir, "entry.xml")
            File.WriteAllText(upload, "<entry/>")
            Dim job As New TripCon.th_AutoUpload.TAutoupload(1, Now, "Event", "Text", TripCon.th_AutoUpload.eUploadTarget.CustomFTP)
            job.AddFile(upload)
            TC.Run(Sub()
                       TripCon.LiveReportStuff.SendToCustomFTP = True
                       TripCon.th_AutoUpload.Add(job)
                   End Sub)
            Assert.True(TC.WaitFor(Function() TripCon.th_AutoUpload.UploadQueue.Count = 0, 30))
            Assert.Equal("<entry/>", File.ReadAllText(Path.Combine(root, "entry.xml")))
            Assert.False(File.Exists(Path.Combine(root, "lock")))

            ' The harmless mistake: an address where no server answers.
            Dim seen As Integer = TC.Seen.Count
            TC.Answer(fill("127.0.0.2"), TripConHarness.Close(DialogResult.OK), TripConHarness.Close(DialogResult.OK))
            TC.Run(Sub()
                       Using frm As New TripCon.frm_LiveReportCustomFTP
                           result = frm.ShowDialog()
                       End Using
                   End Sub)
            Assert.Equal(DialogResult.Cancel, result)
            Assert.Contains(TripCon.m_Translation.TT.GetText(eLabelID.frm_LiveReportCustomFTP_TestFailed_Text), TC.Seen.Last())
            Assert.Equal(3, TC.Seen.Count - seen)
            Assert.Equal("127.0.0.1", TC.Run(Function() TripCon.m_Tools.CustomFTPServer))
        Finally
            TC.Run(Sub() TripCon.LiveReportStuff.SendToCustomFTP = False)
            server.Kill()
            server.WaitForExit()
            ServicePointManager.ServerCertificateValidationCallback = check
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
