' Part of the main form that takes still snapshots from the selected camera kind, records and
' plays one multimedia attachment for a new logbook entry, shows a stored log entry and fills the
' trip search list. Recording is a three-state cycle kept in MultimediaStyle: CaptureMultimedia
' picks MediaType and a timestamp filename stem, and SetMediaRecording starts the stopwatch and
' the 20-second timer. StopCaptureMultimedia then ends the recording per MediaType. Audio finishes
' inside ForceStopCaptureAudio; the video kinds finish in VideoRecordingStopped once their
' recorder reports the file. MediaFilename, MediaType, MultimediaStyle, _WithMultimedia,
' sw_Multimedia and the MCI alias "capture" are shared across these methods, so they must run in
' that order. DiscardMultimedia is the one path back to the Capture state.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.m_Translation
Imports TripCon.m_main
Imports TripCon.m_Tools
Imports OBLEVIO.Common
Imports OBLEVIO.VideoCaptureLib
Imports System.Threading.Thread
Imports TripCon.m_Tools.ConverterEvents
Imports System.ComponentModel
Imports OBLEVIO.fbListBox
Imports OBLEVIO.fbListBox.def
Imports DirectShowLib
Imports System.Net
Imports System.DirectoryServices
Imports OBLEVIO.DBConnector.def.eErrorID
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.IO
Imports WindowsMediaFormat
Imports TripCon.Classes
Imports TripconConsole

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors what the multimedia button currently does: Capture starts a recording, StopCapture
    ''' ends the running one, and Play opens the finished file.
    ''' </summary>
    Enum eMultimediaStyle
        Capture
        StopCapture
        Play
    End Enum

    ''' <summary>
    ''' Fills Image with a size-limited copy of a frame from the selected camera and returns False
    ''' on an unknown camera type or any exception. The method leaves the picture controls disabled
    ''' or hidden and restores them through ReviewCamera only when it fails. If the HTTP camera does
    ''' not answer the ping, or a camera yields no bitmap, Image stays Nothing while True is still
    ''' returned.
    ''' </summary>
    Friend Function CreateSnapshot(ByRef Image As System.IO.MemoryStream, ShowImage As Boolean) As Boolean
        Dim i As Long
        Dim bReturn As Boolean = True

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        clive.btn_CapturePicture.Enabled = False
        clive.lbl_InfoPicture.Visible = True
        clive.pic_Image.Visible = False
        clive.pnl_Lifestream.Visible = False
        clive.pnl_Mobotix.Visible = False

        ' The caller's previous stream is disposed and cleared first, so a failed capture never
        ' leaves an old image behind in the ByRef argument.
        DisposeObject(Image)
        Image = Nothing
        Try
            Dim camType As eCameraType

            camType = Me.getSelectedCameraType()
            Select Case camType
                Case eCameraType.Mobotix
                    Dim HostName As String

                    Dim bmp As Bitmap
                    HostName = SelectedCamera.Name
                    ' The host for the HTTP still-image request is the selected camera's Name. A
                    ' failed ping skips the request entirely and leaves Image as Nothing.
                    If Ping(HostName) Then
                        bmp = CType(GetImageFromStream(WebRequest.Create(
                                   $"http://{HostName}/cgi-bin/image.jpg").GetResponse().GetResponseStream()), Bitmap)
                        If bmp IsNot Nothing Then
                            ' The stream for storage comes from ShrinkImage under the DBMaxSize_kb
                            ' limit, while the full-size bitmap goes to the preview or is
                            ' disposed. The preview therefore shows the unshrunk frame.
                            Image = ShrinkImage(bmp, DBMaxSize_kb)
                            If ShowImage Then
                                DisposeObject(clive.pic_Image.Image)
                                clive.pic_Image.Image = bmp
                            Else
                                DisposeObject(bmp)
                            End If
                        End If
                    End If
                Case eCameraType.Webcam
                    If Not IsNothing(Webcam) Then
                        ' m_ip holds the COM task-memory buffer from the previous Webcam.Click. It
                        ' is freed before the next click so every snapshot releases the one before
                        ' it.
                        If m_ip <> IntPtr.Zero Then
                            Marshal.FreeCoTaskMem(m_ip)
                            m_ip = IntPtr.Zero
                        End If
                        m_ip = Webcam.Click(i)
                        Dim bmp = Webcam.GetSnapshot(m_ip)
                        If bmp IsNot Nothing Then
                            ' Rotate180FlipX is the same as a plain vertical flip. It is applied
                            ' before shrinking, so the stored and the shown image have the same
                            ' orientation.
                            bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                            Image = ShrinkImage(bmp, DBMaxSize_kb)
                            If ShowImage Then
                                DisposeObject(clive.pic_Image.Image)
                                clive.pic_Image.Image = bmp
                            Else
                                DisposeObject(bmp)
                            End If
                        End If
                    End If
                Case eCameraType.GoFree
                    ' The Using block disposes the grabbed bitmap, so the preview below is rebuilt
                    ' from the shrunk stream. For these camera kinds the preview shows the stored,
                    ' reduced image.
                    Using snap As Bitmap = ax_GoFree.getSnapshot()
                        Image = ShrinkImage(snap, DBMaxSize_kb)
                    End Using
                    If ShowImage Then
                        DisposeObject(clive.pic_Image.Image)
                        clive.pic_Image.Image = GetImageFromStream(Image)
                    End If
                Case eCameraType.RTSP
                    Using snap As Bitmap = ax_RTSP.getSnapshot()
                        Image = ShrinkImage(snap, DBMaxSize_kb)
                    End Using
                    If ShowImage Then
                        DisposeObject(clive.pic_Image.Image)
                        clive.pic_Image.Image = GetImageFromStream(Image)
                    End If
                Case Else
                    bReturn = False
            End Select
        Catch ex As WebException
            ' The error response is closed so the HTTP connection it holds is released before the
            ' failure is reported.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            bReturn = False
        Catch ex As Exception
            bReturn = False
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        ' Only on failure is the picture area rebuilt. On success the disabled capture button and
        ' hidden panels stay as set above.
        If Not bReturn Then
            ReviewCamera()
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Reverses SetWithMultimedia: the write button moves back to where the 16-pixel icon sat and
    ''' regains the 18 pixels it lost. The move only happens while _WithMultimedia is True, so a
    ''' second call does not widen the button again.
    ''' </summary>
    Private Sub UnSetWithMultimedia()
        If pic_WithMultimedia IsNot Nothing Then
            If _WithMultimedia Then
                clive.btn_LiveWriteLogentry.Location = New Point(pic_WithMultimedia.Left, pic_WithMultimedia.Top)
                clive.btn_LiveWriteLogentry.Width += 18
            End If
        End If

        DisposeObject(pic_WithMultimedia)
        pic_WithMultimedia = Nothing
        _WithMultimedia = False

        clive.ShowAudioContextMenu()

        clive.gbx_Multimedia.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.DefaultColor
    End Sub

    Private Sub btn_ScrapMultimedia_Click(sender As System.Object, e As System.EventArgs)
        DiscardMultimedia()
    End Sub

    ''' <summary>
    ''' Removes the temporary media file and returns every multimedia control to the Capture state.
    ''' File.Delete errors are swallowed and retried up to five times per loop, with DoEvents
    ''' between tries. This gives a player or recorder that still holds the file a chance to let go.
    ''' A loop stops as soon as the file no longer exists.
    ''' </summary>
    Private Sub DiscardMultimedia()
        UnSetWithMultimedia()
        If MediaFilename <> String.Empty Then
            For count As Integer = 1 To 5
                If m_Tools.FileExists(MediaFilename) Then
                    Application.DoEvents()
                    Try
                        System.IO.File.Delete(MediaFilename)
                    Catch ex As Exception
                    End Try
                Else
                    Exit For
                End If
            Next
            For count As Integer = 1 To 5
                If m_Tools.FileExists(MediaFilename) Then
                    Application.DoEvents()
                    Try
                        System.IO.File.Delete(MediaFilename)
                    Catch ex As Exception
                    End Try
                Else
                    Exit For
                End If
            Next
        End If

        ' The reset runs whether or not the file could be deleted. After this, MediaFilename is
        ' empty and the next capture builds a new timestamp stem.
        MediaFilename = String.Empty
        MediaType = eBinType.None
        MultimediaStyle = eMultimediaStyle.Capture
        clive.btn_CaptureMM.Text = TT.GetText(eLabelID.Multimediadateiaufnehmen)
        clive.ImageKeyCaptureMultimedia = "recordaudio"
        clive.btn_TrashMM.Enabled = False
        clive.btn_CaptureMM.Focus()
    End Sub

    ''' <summary>
    ''' Shows a 16×16 icon in front of the write button to mark that a recording is attached. It
    ''' shifts the button 18 pixels right and narrows it by the same amount, leaving a 2-pixel gap.
    ''' The _WithMultimedia guard keeps repeated calls from shifting the button twice.
    ''' </summary>
    Private Sub SetWithMultimedia()
        If Not (_WithMultimedia) Then
            pic_WithMultimedia = New PictureBox
            With pic_WithMultimedia
                .Size = New Size(16, 16)
                Select Case MediaType
                    ' Only PWEBM, MXG and MP4 get the video icon. Every other type, including WAV,
                    ' shows the sound icon.
                    Case eBinType.PWEBM, eBinType.MXG, eBinType.MP4
                        .Image = ButtonPics.Images("video")
                    Case Else
                        .Image = ButtonPics.Images("sound")
                End Select
                .Location = New Point(clive.btn_LiveWriteLogentry.Left, clive.btn_LiveWriteLogentry.Top)
            End With
            clive.btn_LiveWriteLogentry.Location = New Point(clive.btn_LiveWriteLogentry.Left + 18, clive.btn_LiveWriteLogentry.Top)
            clive.btn_LiveWriteLogentry.Width -= 18
            clive.gbx_WriteLogentry.Controls.Add(pic_WithMultimedia)
            _WithMultimedia = True
        End If

    End Sub


    ''' <summary>
    ''' Expects MediaFilename to hold only the timestamp stem set by CaptureMultimedia, and turns it
    ''' into a full .wav path. Recording goes through the MCI alias "capture", which
    ''' ForceStopCaptureAudio later stops, saves and closes.
    ''' </summary>
    Private Sub CaptureAudio()
        ' The short form of the temp folder is used because ForceStopCaptureAudio concatenates
        ' this path unquoted into the MCI "save capture" command string, where spaces would
        ' separate arguments.
        MediaFilename = Path.Combine(m_Tools.GetShortPathName(System.IO.Path.GetTempPath), $"{MediaFilename}.wav")
        If File.Exists(MediaFilename) Then
            File.Delete(MediaFilename)
        End If
        ' A 128-character buffer is allocated to match the length argument passed with every MCI
        ' call. mciSendStringA returns 0 on success.
        _ReturnString = New String(CType(" ", Char), 128)
        If API.mciSendStringA("open new type waveaudio alias capture", _ReturnString, 128, _CallBack) = 0 Then
            If API.mciSendStringA("record capture", _ReturnString, 128, _CallBack) = 0 Then
                SetMediaRecording()
            Else
                ' The device was opened but recording failed, so the alias is closed here;
                ' otherwise the next "open … alias capture" would find the alias still in use.
                API.mciSendStringA("close capture", _ReturnString, 128, _CallBack)
                DialogBox.Show(TT.GetText(eLabelID.Konntekeinentonaufgezeichnetwerden), DlgStyle_Close, 0, 0)
            End If
        Else
            DialogBox.Show(TT.GetText(eLabelID.Konntekeinentonaufgezeichnetwerden), DlgStyle_Close, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Enters the StopCapture state: the button now stops the recording, deleting is blocked and
    ''' the stopwatch and progress timer start from zero. Every recorder calls this only after its
    ''' start succeeded.
    ''' </summary>
    Private Sub SetMediaRecording()
        MultimediaStyle = eMultimediaStyle.StopCapture
        clive.btn_CaptureMM.Text = TT.GetText(eLabelID.Aufnahmebeenden)
        clive.ImageKeyCaptureMultimedia = "stopaudio"
        clive.btn_TrashMM.Enabled = False
        clive.HideAudioContextMenu()
        sw_Multimedia = New Stopwatch
        sw_Multimedia.Start()
        tmr_CaptureMultimedia.Start()
    End Sub

    ''' <summary>
    ''' Rebuilds the picture area for the selected camera after a failed snapshot or a finished
    ''' recording. When a manual snapshot is held, the archive view and its delete button win, and
    ''' only a webcam is reattached to the live panel. Otherwise the live context menu returns and
    ''' capture is enabled for the four known camera kinds; other kinds change nothing beyond the
    ''' menu.
    ''' </summary>
    Private Sub ReviewCamera()
        If pWithManSnapshot Then
            clive.PictureStyle = uc_Console.ePictureStyle.Archiv
            clive.btn_TrashPicture.Enabled = True
            If getSelectedCameraType() = eCameraType.Webcam Then
                SetWebcam(clive.pnl_Lifestream)
            End If
        Else
            clive.gbx_Picture.ContextMenuStrip = mnu_LifeBild
            Select Case getSelectedCameraType()
                Case eCameraType.Webcam
                    SetWebcam(clive.pnl_Lifestream)
                    clive.PictureStyle = uc_Console.ePictureStyle.Webcam
                    clive.btn_CapturePicture.Enabled = True
                Case eCameraType.Mobotix
                    clive.PictureStyle = uc_Console.ePictureStyle.Mobotix
                    clive.btn_CapturePicture.Enabled = True
                Case eCameraType.GoFree
                    clive.PictureStyle = uc_Console.ePictureStyle.GoFree
                    clive.btn_CapturePicture.Enabled = True
                Case eCameraType.RTSP
                    clive.PictureStyle = uc_Console.ePictureStyle.RTSP
                    clive.btn_CapturePicture.Enabled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enters the Play state and re-enables deleting and writing the log entry. It is also called
    ''' on error paths just before DiscardMultimedia, which then overrides the state back to
    ''' Capture.
    ''' </summary>
    Private Sub SetMediaRecordingStopped()
        MultimediaStyle = eMultimediaStyle.Play
        clive.btn_CaptureMM.Text = TT.GetText(eLabelID.Aufnahmeabspielen)
        clive.ImageKeyCaptureMultimedia = "playaudio"
        clive.btn_TrashMM.Enabled = True
        clive.btn_LiveWriteLogentry.Enabled = True
        ReviewCamera()

    End Sub


    ''' <summary>
    ''' Maps elapsed time onto a 20-second progress bar, highlights the last 5 seconds and stops the
    ''' recording just past 20 seconds. For 7,600 ms, CInt(7.6) gives 8 seconds and Floor(800 / 20)
    ''' gives 40 percent. Math.Min caps the value at 100 for the final ticks before the stop.
    ''' </summary>
    Private Sub tmr_CaptureMultimedia_Tick(sender As System.Object, e As System.EventArgs) Handles tmr_CaptureMultimedia.Tick
        Dim Seconds As Integer
        Dim procent As Integer
        Seconds = CInt(sw_Multimedia.ElapsedMilliseconds / 1000)
        procent = Math.Floor((100 * Seconds) / 20)
        clive.gbx_Multimedia.Progress = Math.Min(procent, 100)
        If sw_Multimedia.ElapsedMilliseconds > 15000 Then
            clive.gbx_Multimedia.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Strong
        End If


        ' The 300 ms beyond the 20 seconds lets the bar show 100 percent for at least one tick
        ' before StopCaptureMultimedia stops the timer.
        If sw_Multimedia.ElapsedMilliseconds > 20300 Then
            StopCaptureMultimedia()
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the current MultimediaStyle, so one button starts, stops and plays in turn.
    ''' </summary>
    Private Sub btn_RecordAudio_Click(sender As System.Object, e As System.EventArgs)
        Select Case MultimediaStyle
            Case eMultimediaStyle.StopCapture
                StopCaptureMultimedia()
            Case eMultimediaStyle.Capture
                ' While recording, snapshot capture, snapshot deletion and writing the log entry
                ' are locked. They come back through SetMediaRecordingStopped and ReviewCamera.
                clive.gbx_Picture.ContextMenuStrip = Nothing
                clive.btn_CapturePicture.Enabled = False
                clive.btn_TrashPicture.Enabled = False
                _SnapshotSeconds = 0
                _SnapshotInTime = DateTime.MaxValue
                clive.btn_LiveWriteLogentry.Enabled = False
                CaptureMultimedia()
            Case eMultimediaStyle.Play
                PlayMedia(MediaFilename)
        End Select
    End Sub

    ''' <summary>
    ''' Both the audio and the webcam video path need Windows Media Format, so nothing starts
    ''' without it. Only WAV and PWEBM are handled here; any other MediaType does nothing.
    ''' </summary>
    Private Sub ForceCaptureDirectshow()
        If WmfIsInstalled() Then
            Select Case MediaType
                Case eBinType.WAV
                    CaptureAudio()
                Case eBinType.PWEBM
                    CaptureVideo()
            End Select
        Else
            DialogBox.Show(TT.GetText(eLabelID.WmfnichtinstalliertVideoAudio), DlgStyle_Close, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Records the selected webcam with DirectShow into a .wmv file in the temp folder. Completion
    ''' arrives through the CaptureCompleted handler, which is VideoRecordingStopped. The audio
    ''' device chosen in the console is used only if IsValidAudioFilter accepts it; otherwise
    ''' Nothing is passed as the audio device.
    ''' </summary>
    Private Sub CaptureVideo()
        Dim CamName As String
        Dim VideoDevice As DsDevice
        Dim AudioDevice As DsDevice


        ' The webcam reference is cleared, and the panel switched to webcam style, before the
        ' VideoCapture is built on pnl_Lifestream.
        Webcam = Nothing
        clive.PictureStyle = uc_Console.ePictureStyle.Webcam
        CamName = SelectedCamera.Name

        AudioDevice = Nothing
        If clive.AudioDevice IsNot Nothing Then
            AudioDevice = clive.AudioDevice
        End If

        MediaFilename = Path.Combine(System.IO.Path.GetTempPath, MediaFilename & ".wmv")
        If Not IsValidAudioFilter(AudioDevice) Then
            AudioDevice = Nothing
        End If
        Try
            VideoDevice = VideoCapture.GetVideoDeviceByName(CamName)
            _captureVid = New VideoCapture(VideoDevice, AudioDevice, clive.pnl_Lifestream, MediaFilename)
            AddHandler _captureVid.CaptureCompleted, AddressOf VideoRecordingStopped
            If _captureVid.startRecord() Then
                SetMediaRecording()
            End If

        Catch ex As Exception
            If _captureVid IsNot Nothing Then
                _captureVid.Dispose()
                _captureVid = Nothing
            End If
            ' SetMediaRecordingStopped runs before DiscardMultimedia, so the discard's reset to
            ' Capture is the state that remains.
            SetMediaRecordingStopped()
            DiscardMultimedia()
            DialogBox.Show(TT.GetText(eLabelID.Fehlerbeimversuchdasmultimediaobjektaufzuzeichnen), DlgStyle_Error, 0, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the recorder and MediaType from the camera type and gives MediaFilename a timestamp
    ''' stem; the recorder adds the folder and extension. Webcams record PWEBM video and HTTP
    ''' cameras an MXG stream. RTSP cameras record MP4, and every other camera type, GoFree
    ''' included, falls back to WAV audio from the sound card.
    ''' </summary>
    Private Sub CaptureMultimedia()
        Dim CamType As eCameraType
        Dim Camname As String
        Dim Url As String
        CamType = getSelectedCameraType()
        Select Case CamType
            Case eCameraType.Webcam
                MediaFilename = Strings.Format(Now, "yyyyMMdd-HHmmss")
                MediaType = eBinType.PWEBM
                ForceCaptureDirectshow()
            Case eCameraType.Mobotix
                MediaFilename = Strings.Format(Now, "yyyyMMdd-HHmmss")
                MediaType = eBinType.MXG

                Camname = SelectedCamera.Name
                Url = $"http://{Camname}/control/faststream.jpg?stream=MxPEG"
                clive.PictureStyle = uc_Console.ePictureStyle.Mobotix
                ' The stream opens asynchronously, and its bytes come back through
                ' Handle_DataRecorded after the stream is closed in StopCaptureMultimedia.
                AsyncWebResponse.Open(Url)

                SetMediaRecording()
            Case eCameraType.RTSP
                MediaFilename = Strings.Format(Now, "yyyyMMdd-HHmmss")

                MediaType = eBinType.MP4
                ax_RTSP.startRecord(30)
                SetMediaRecording()
            Case Else
                MediaFilename = Strings.Format(Now, "yyyyMMdd-HHmmss")
                MediaType = eBinType.WAV

                ForceCaptureDirectshow()
        End Select
    End Sub


    ''' <summary>
    ''' Writes the recorded RTSP data to a temp file and finishes the recording. The extension is
    ''' the enum name, so MP4 gives "&lt;stem&gt;.MP4". FileMode.Create overwrites any earlier file
    ''' of the same name.
    ''' </summary>
    Private Sub Handle_RtspVideoRecordingCompleted(ByVal sender As Object, ByVal e As OBLEVIO.VideoDataEventArgs)
        Dim Filename As String

        Filename = Path.Combine(System.IO.Path.GetTempPath, $"{MediaFilename}.{CType(MediaType, eBinType).ToString()}")

        Using s As New IO.FileStream(Filename, IO.FileMode.Create)
            e.data.CopyTo(s)
        End Using

        VideoRecordingStopped(New CaptureCompletedEventArgs(Filename))
    End Sub

    Private Sub Handle_RtspVideoRecordingTimerElapsed(sender As Object, e As OBLEVIO.VideoRecordTimerElapsedEventArgs)
    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so a call from a worker thread blocks until the UI thread has written
    ''' the file and updated the controls.
    ''' </summary>
    Private Sub Handle_DataRecorded(e As AsyncWebResponse.DataReceivedEventArgs)
        Dim sw As StreamWriter
        Dim bw As BinaryWriter
        Dim Filename As String

        If Me.InvokeRequired Then
            Dim d As New DataRecorded_Delegate(AddressOf Handle_DataRecorded)
            Me.Invoke(d, New Object() {e})
        Else
            Filename = Path.Combine(System.IO.Path.GetTempPath, $"{MediaFilename}.mxg")
            ' The StreamWriter only opens the file with append set to False, so an existing file
            ' is overwritten. The BinaryWriter writes the raw bytes to its base stream, and
            ' disposing sw closes that stream before the file is handed on.
            sw = New StreamWriter(Filename, False)
            bw = New BinaryWriter(sw.BaseStream)
            bw.Write(e.Data)
            DisposeObject(sw) : sw = Nothing
            VideoRecordingStopped(New CaptureCompletedEventArgs(Filename))
        End If

    End Sub


    ''' <summary>
    ''' Stops the timer and asks the active recorder to finish. Only the WAV path completes
    ''' synchronously and returns at once. MXG and MP4 finish later, when their data arrives through
    ''' Handle_DataRecorded or Handle_RtspVideoRecordingCompleted.
    ''' </summary>
    Private Sub StopCaptureMultimedia()
        If sw_Multimedia IsNot Nothing Then
            sw_Multimedia.Stop()
        End If

        tmr_CaptureMultimedia.Stop()
        Select Case MediaType
            Case eBinType.PWEBM
                Try
                    If _captureVid IsNot Nothing Then
                        _captureVid.stopRecord()
                        ' The handler is removed only after stopRecord returns, so a
                        ' CaptureCompleted raised during stopRecord still reaches
                        ' VideoRecordingStopped.
                        RemoveHandler _captureVid.CaptureCompleted, AddressOf VideoRecordingStopped
                        _captureVid = Nothing
                    End If


                Catch ex As Exception
                    SetMediaRecordingStopped()
                    DiscardMultimedia()
                    DialogBox.Show(TT.GetText(eLabelID.Fehlerbeimversuchdasmultimediaobjektaufzuzeichnen), DlgStyle_Error, 0, 0)
                End Try
            Case eBinType.MXG
                AsyncWebResponse.Close()
            Case eBinType.WAV
                ForceStopCaptureAudio()
                Return
            Case eBinType.MP4
                ax_RTSP.stopRecord()
        End Select

    End Sub

    ''' <summary>
    ''' Common end of the video recorders: it stores the full path reported by the recorder, which
    ''' replaces the stem, enters the Play state and shows the attachment icon.
    ''' </summary>
    Private Sub VideoRecordingStopped(ByVal e As CaptureCompletedEventArgs)
        MediaFilename = e.Filename
        SetMediaRecordingStopped()
        SetWithMultimedia()
    End Sub

    ''' <summary>
    ''' The MCI commands must run in the order stop, save, close on the same alias; saving after
    ''' close would find no open device. After a 200 ms pause the WAV file is converted with
    ''' WavToWma using the metadata from GettMediaAttributes. A failed conversion shows the error
    ''' and discards the recording.
    ''' </summary>
    Private Sub ForceStopCaptureAudio()
        Dim Options As WMFSdk.WM_Attr()
        If sw_Multimedia IsNot Nothing Then
            sw_Multimedia.Stop()
        End If

        _ReturnString = New String(CType(" ", Char), 128)
        API.mciSendStringA("stop capture", _ReturnString, 128, _CallBack)
        API.mciSendStringA("save capture " & MediaFilename, _ReturnString, 128, _CallBack)
        API.mciSendStringA("close capture", _ReturnString, 128, _CallBack)

        tmr_CaptureMultimedia.Stop()
        Sleep(200)


        Try
            Options = GettMediaAttributes()
            WavToWma(MediaFilename, Options)
        Catch ex As Exception
            DialogBox.Show(ex.Message, DlgStyle_Error, 0, 0)
            SetMediaRecordingStopped()
            btn_ScrapMultimedia_Click(Me, New System.EventArgs)
            Return
        End Try
        SetMediaRecordingStopped()
        SetWithMultimedia()
    End Sub

    Private Function GettMediaAttributes() As WMFSdk.WM_Attr()
        Dim WM_Copyright As WMFSdk.WM_Attr
        Dim WM_CopyrightURL As WMFSdk.WM_Attr
        Dim WM_Author As WMFSdk.WM_Attr
        Dim WM_Description As WMFSdk.WM_Attr
        Dim WM_Title As WMFSdk.WM_Attr

        WM_Copyright = New WMFSdk.WM_Attr("Copyright", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, "OBLEVIO GmbH")
        WM_CopyrightURL = New WMFSdk.WM_Attr("CopyrightURL", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, "OBLEVIO GmbH")
        If Not IsNothing(clive.lst_LivePersons.SelectedItem) Then
            WM_Author = New WMFSdk.WM_Attr("Author", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, clive.lst_LivePersons.SelectedItem.ToString)
        Else
            WM_Author = New WMFSdk.WM_Attr("Author", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, "OBLEVIO GmbH")
        End If
        WM_Description = New WMFSdk.WM_Attr("Description", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, TT.GetText(eLabelID.WMFAufzeichnungsdatum) & vbCrLf & FormatDateTime(Now(), DateFormat.GeneralDate))
        WM_Title = New WMFSdk.WM_Attr("Title", WMFSdk.WMT_ATTR_DATATYPE.WMT_TYPE_STRING, clive.TripInfo)
        Return New WMFSdk.WM_Attr() {WM_Copyright, WM_CopyrightURL, WM_Author, WM_Description, WM_Title}
    End Function

    ''' <summary>
    ''' Does nothing for a missing or empty stream. Otherwise it writes the data to a temp file with
    ''' a GUID name and the enum name as extension, so the shell picks the associated player, and
    ''' then opens it.
    ''' </summary>
    Private Sub PlayMultimedia(ByVal AudioData As IO.MemoryStream, ByVal MultimediaType As eBinType)
        Dim WavFileName As String
        Dim WavFileStream As FileStream

        If AudioData IsNot Nothing AndAlso AudioData.Length > 0 Then
            WavFileName = String.Empty
            WavFileName = Path.Combine(System.IO.Path.GetTempPath, $"{Guid.NewGuid.ToString}.{MultimediaType.ToString}")
            WavFileStream = New FileStream(WavFileName, IO.FileMode.Create)
            If Not IsNothing(WavFileStream) Then
                Try
                    AudioData.WriteTo(WavFileStream)
                Finally
                    DisposeObject(WavFileStream) : WavFileStream = Nothing
                End Try
            End If
            PlayMedia(WavFileName)
        End If

    End Sub

    ''' <summary>
    ''' Opens the file with its associated program through the shell. A missing file removes the
    ''' attachment icon instead. Process.Start can return Nothing when the shell hands the file to
    ''' an already running program, so the window placement is skipped then. Any failure while
    ''' placing the window is ignored.
    ''' </summary>
    Private Sub PlayMedia(ByVal Filename As String)
        Dim MediaProcess As Process

        If IO.File.Exists(Filename) Then
            MediaProcess = Process.Start(New ProcessStartInfo(Filename) With {
                       .UseShellExecute = True})

            If MediaProcess IsNot Nothing Then
                ' WaitForInputIdle waits until the player can take input, which is needed before
                ' MainWindowHandle is read.
                If MediaProcess IsNot Nothing Then MediaProcess.WaitForInputIdle()
                Try
                    If MediaProcess.ProcessName = "wmplayer" Then
                        ' Centers a 500×400 window on this form. For a form at X = 100 with width
                        ' 1200, l = 100 + (1200 − 500) \ 2 = 450. The values also go to the
                        ' player's stored preferences, so it opens at the same place next time.
                        Dim w As Integer = 500
                        Dim h As Integer = 400
                        Dim l As Integer = Me.Location.X + (Me.Size.Width - w) \ 2
                        Dim t As Integer = Me.Location.Y + (Me.Size.Height - h) \ 2

                        SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Height", h)
                        SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Width", w)
                        SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "X", l)
                        SetRegistryValue(eRootKey.HKEY_CURRENT_USER, "Software\Microsoft\MediaPlayer\Preferences", "Y", t)
                        API.SetWindowPos(MediaProcess.MainWindowHandle, IntPtr.Zero, l, t, w, h, 0)
                    End If

                Catch ex As Exception
                End Try
            End If
        Else
            UnSetWithMultimedia()
        End If

    End Sub


    ''' <summary>
    ''' When the newest log is an automatic one, the manual entry written before it is merged in, so
    ''' the caller gets one combined entry.
    ''' </summary>
    Private Function GetLastLogEntry() As DV_Log
        Dim oReturnEntry As DV_Log
        Dim oManualLog As DV_Log
        oReturnEntry = db.DK_Log.GetLastLog

        If TT.IsAutolog(oReturnEntry.Status) Then
            oManualLog = Nothing
            oManualLog = db.DK_Log.GetManuallyLogBeforeAutolog(oReturnEntry.ID, True)
            oReturnEntry = oReturnEntry.Merge(oManualLog)
        End If
        Return oReturnEntry
    End Function


    ''' <summary>
    ''' Colors the leg label by trip status: Aktiv in chocolate, Gesperrt in red, everything else in
    ''' the normal window text color.
    ''' </summary>
    Friend Sub SetTripColor(ByVal sts As OBLEVIO.DBConnector.def.eStatus)
        Select Case DirectCast(sts, OBLEVIO.DBConnector.def.eStatus)
            Case OBLEVIO.DBConnector.def.eStatus.Normal
                ViewConsole.lbl_InfoEtappe.ForeColor = SystemColors.WindowText
            Case OBLEVIO.DBConnector.def.eStatus.Aktiv
                ViewConsole.lbl_InfoEtappe.ForeColor = Color.Chocolate
            Case OBLEVIO.DBConnector.def.eStatus.Gesperrt
                ViewConsole.lbl_InfoEtappe.ForeColor = Color.Red
            Case Else
                ViewConsole.lbl_InfoEtappe.ForeColor = SystemColors.WindowText
        End Select
    End Sub

    ''' <summary>
    ''' An entry with ID 0 counts as no entry: only the focus frame is cleared, and the remaining
    ''' console fields keep their values.
    ''' </summary>
    Friend Sub ReviewEntry(ByVal oLog As OBLEVIO.DBConnector.def.DV_Log)
        If oLog.ID = 0 Then
            ViewConsole.gbx_ViewLogEntry.FocusWidth = 0
            Exit Sub
        Else
            ViewConsole.gbx_ViewLogEntry.FocusWidth = 2
        End If
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' Assigned first because every following line reads the entry through _ViewLogentry.
            _ViewLogentry = oLog

            ' Entries whose event label is a Dienstwechsel cannot be deleted from the view.
            ViewConsole.btn_DeleteLogEntry.Enabled = Not (TT.IsDienstwechsel(_ViewLogentry.LogEvent.LabelID))

            Dim baseImage As Image = Nothing
            Dim Status As String = String.Empty
            EntryState(_ViewLogentry.Status, baseImage, Status)
            ViewConsole.LogStatus = Status
            ViewConsole.LogStatusImage = baseImage
            Select Case _ViewLogentry.Trip.Ship.TypeOfDrive
                Case eAntriebsArt.Motorvessel
                    ViewConsole.ShipInfo = TT.GetText(eLabelID.Motorschiff) & "     " & _ViewLogentry.Trip.Ship.ShipName
                Case eAntriebsArt.Sailvessel
                    ViewConsole.ShipInfo = TT.GetText(eLabelID.Segelschiff) & "     " & _ViewLogentry.Trip.Ship.ShipName
                Case Else
                    ViewConsole.ShipInfo = _ViewLogentry.Trip.Ship.ShipName
            End Select
            ViewConsole.TripInfo = CType(_ViewLogentry.Trip.FromLocation & " - " & _ViewLogentry.Trip.ToLocation, String)
            SetTripColor(_ViewLogentry.Trip.Status)

            ViewTripTime()
            ViewLogEvent()
            ViewTripLog()
            ViewSpeed()
            ViewPosition()
            ViewKurs()
            ViewImage()
            ViewAntrieb()
            ViewSeegang()
            ViewWassertiefe()
            ViewWassertemperatur()
            ViewLuftdruck()
            ViewLufttemperatur()
            ViewBewoelkung()
            ViewNiederschlag()
            ViewSicht()
            ViewLogWriter()
            ViewWind()
            ViewComment()
            ViewMultimedia()
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the found-trips list for the date range between the two pickers. BeginUpdate and
    ''' EndUpdate bracket the inserts so the list view redraws once. CanAutoRefresh is set to False
    ''' here and is not set back in this method.
    ''' </summary>
    Private Sub btn_SearchTrips_Click(sender As System.Object, e As System.EventArgs) Handles btn_SearchTrips.Click
        Dim Sender_Name As String
        Dim func_name As String
        Dim ListeTrips As List(Of DV_TripDetails)
        Sender_Name = $"{Me.Name}.btn_SearchTrips_Click"

        func_name = $"{If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]")} --> {Me.Name}.btn_SearchTrips_Click"
        StartSubFunction(func_name)
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            CanAutoRefresh = False

            ListeTrips = db.DK_Trips.GetListeTrips(dtp_From.Value, dtp_To.Value)
            ClearFoundTrips()
            lv_FoundTrips.BeginUpdate()
            For i As Integer = 0 To ListeTrips.Count - 1 Step 1
                InsertFoundTrip(ListeTrips(i), False)
            Next i
        Finally
            lv_FoundTrips.EndUpdate()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        StopDauerSubFunction(func_name)
    End Sub


    ''' <summary>
    ''' The list is always cleared. Only a trip with a positive ID is added, in the group "Group1"
    ''' shown under sGroupName, and then selected.
    ''' </summary>
    Private Sub GetTripDet(ByVal TripID As Integer, ByVal sGroupName As String)
        Dim TripDet As DV_TripDetails

        TripDet = db.DK_Trips.GetTripDetails(TripID)
        ClearFoundTrips()
        If TripDet.ID > 0 Then
            lv_FoundTrips.Groups.Add("Group1", sGroupName)
            InsertFoundTrip(TripDet, True)
            SelectFirstTrip()
        End If
    End Sub

    ''' <summary>
    ''' The first column shows the converted start date, and the trip itself goes into Tag for later
    ''' use. IntoGroup1 expects the "Group1" group to exist, as GetTripDet creates it. The distance
    ''' is shown in sea miles when UnitDistance is sm_Unit and is otherwise converted with NmToKm.
    ''' Both use two decimals, so 7.5 becomes "7.50" followed by the unit text.
    ''' </summary>
    Friend Function InsertFoundTrip(ByVal TripDet As DV_TripDetails, Optional IntoGroup1 As Boolean = False) As ListViewItem
        Dim diff As TimeSpan
        Dim dtLastTransUTC As DateTime
        Dim AddItem As ListViewItem
        Dim SubItems(4) As String

        AddItem = New ListViewItem(TT.convertDateTime(TripDet.StartDZ).ToShortDateString)
        AddItem.Tag = TripDet

        If IntoGroup1 Then
            AddItem.Group = lv_FoundTrips.Groups("Group1")
        End If
        SubItems(0) = TripDet.ShipName
        SubItems(1) = TripDet.Revier
        SubItems(2) = TripDet.FromLocation
        SubItems(3) = TripDet.ToLocation
        If UnitDistance = eLabelID.sm_Unit Then
            SubItems(4) = $"{TripDet.TripDistance:0.00} {TT.GetText(eLabelID.sm_Unit)}"
        Else
            SubItems(4) = $"{(TripDet.TripDistance * NmToKm):0.00} {TT.GetText(eLabelID.km_Unit)}"
        End If

        AddItem.SubItems.AddRange(SubItems)
        lv_FoundTrips.Items.Add(AddItem)
        Return AddItem
    End Function
End Class
