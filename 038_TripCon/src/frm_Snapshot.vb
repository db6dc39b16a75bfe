' A dialog captures a still image from the camera chosen in MainForm, shows it, lets the user
' discard and retake it, and hands the result to the caller through Image. Load picks the preview
' panel from the camera type, the capture button fills pImage through MainForm.CreateSnapshot, and
' scrapping clears it again. OK closes with pImage kept, while the close button clears it first.
' Clicking the picture opens a temporary copy in an external viewer, and those copies are deleted
' when the form is disposed.
Imports OBLEVIO.DBConnector.def
Imports System.IO

Public Class frm_Snapshot

    ''' <summary>
    ''' Style for the capture-error dialog; it is only set in Load when MainForm exists.
    ''' </summary>
    Private DlgStyle_Close As Classes.DialogStyle

    ''' <summary>
    ''' Stays Nothing until a capture succeeds, and is reset by scrapping or by the close button.
    ''' </summary>
    Private pImage As MemoryStream

    ''' <summary>
    ''' True when Load moved the webcam preview into this dialog, so FormClosing returns it to the
    ''' main form's live panel.
    ''' </summary>
    Private ReinitWebcamOnClose As Boolean

    ''' <summary>
    ''' Each temporary copy opened from the picture is listed here so it can be deleted on Disposed.
    ''' </summary>
    Private TmpImageFiles As New System.Collections.Generic.List(Of String)


    Friend ReadOnly Property Image() As MemoryStream
        Get
            Return pImage
        End Get
    End Property

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Clearing first makes Image return Nothing, so the caller can treat this button as a
        ' cancel, unlike btn_OK.
        pImage = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form only hidden, so the instance and pImage stay readable by
    ''' the caller after the dialog ends; a modal close goes ahead (it keeps the instance as well), so
    ''' the windows ShowDialog disabled are enabled again.
    ''' </summary>
    Private Sub frm_Snapshot_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not Modal
        Me.Hide()

        If ReinitWebcamOnClose Then MainForm.SetWebcam(MainForm.clive.pnl_Lifestream)
    End Sub


    Private Function SetWithoutCamera() As String
        btn_CapturePic.Enabled = False
        btn_ScrapPic.Enabled = False

        Return TT.GetText(63001)
    End Function


    Private Sub frm_Snapshot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TranslateGUI()

        If MainForm Is Nothing Then
            SetWithoutCamera()
            Exit Sub
        End If

        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)

        ' Only the webcam, mobotixV2 and networkCam types move the live preview into pnl_LifePic
        ' and mark it for return on close.
        Select Case MainForm.getSelectedCameraType
          Case eCameraType.none
            SetWithoutCamera()
            pnl_LifePic.Visible = False
            pnl_MxPEG.Visible = False
            SetWithoutCamera()
          Case eCameraType.webcam
            pnl_LifePic.Visible = True
            pnl_MxPEG.Visible = False

            MainForm.SetWebcam(pnl_LifePic)
            ReinitWebcamOnClose = True
          Case eCameraType.mobotix
            pnl_LifePic.Visible = False
            pnl_MxPEG.Visible = True

            ' The MxPEG panel streams from the address held in the camera's Name.
            pnl_MxPEG.IP = MainForm.SelectedCamera.Name
          Case eCameraType.mobotixV2, eCameraType.networkCam
            pnl_LifePic.Visible = True
            pnl_MxPEG.Visible = False

            MainForm.SetWebcam(pnl_LifePic)
            ReinitWebcamOnClose = True
        End Select
    End Sub

    Private Sub TranslateGUI()
        btn_ScrapPic.Text = TT.GetText(63004)
        btn_CapturePic.Text = TT.GetText(63005)
        btn_OK.Text = TT.GetText(63006)
        btn_Close.Text = TT.GetText(10003)

        lbl_InfoPic.Text = TT.GetText(63008)

        Me.Text = TT.GetText(63009)
    End Sub

    Private Sub btn_CapturePic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CapturePic.Click
        btn_CapturePic.Enabled = False

        Dim blnSuccess As Boolean = CreateSnapshot()

        ' On success capture is disabled and scrap and OK are enabled; on failure only capture is
        ' enabled again.
        btn_CapturePic.Enabled = Not blnSuccess
        btn_ScrapPic.Enabled = blnSuccess
        btn_OK.Enabled = blnSuccess
    End Sub

    Private Function CreateSnapshot() As Boolean
        CreateSnapshot = False

        btn_CapturePic.Enabled = False

        lbl_InfoPic.Visible = True
        lbl_InfoPic.Text = TT.GetText(63002)
        ' Lets the label repaint before the capture call blocks the UI thread.
        Application.DoEvents()

        ' The ByRef overload writes the captured stream straight into pImage.
        If CreateSnapshot(pImage) Then
            pic_Snapshot.Image = GetImageFromStream(pImage)

            lbl_InfoPic.Text = ""

            btn_ScrapPic.Enabled = True
            btn_ScrapPic.Focus()

            CreateSnapshot = True
        Else
            ' A failed capture clears any earlier image and resets the buttons before the error is
            ' shown.
            ScrapSnapshot()

            Classes.DialogBox.Show(String.Format(TT.GetText(63003), vbCrLf), DlgStyle_Close, 0, 0)
        End If
    End Function

    Private Function CreateSnapshot(ByRef Image As MemoryStream) As Boolean
        Dim result As Boolean = False

        Cursor = Cursors.WaitCursor

        Try
            result = MainForm.CreateSnapshot(Image, False)
        Finally
            ' Finally restores the cursor even if the capture throws.
            Cursor = Cursors.Default
        End Try

        Return result
    End Function

    Private Sub btn_ScrapPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ScrapPic.Click
        ScrapSnapshot()
    End Sub

    Private Sub ScrapSnapshot()
        pImage = Nothing

        ' The old bitmap is disposed before its reference is dropped, so its resources are freed.
        DisposeObject(pic_Snapshot.Image)
        pic_Snapshot.Image = Nothing

        btn_CapturePic.Enabled = True
        btn_ScrapPic.Enabled = False
        btn_OK.Enabled = False
    End Sub

    Private Sub pic_Snapshot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pic_Snapshot.Click
        If Not IsNothing(pic_Snapshot.Image) Then
            Dim TmpBase As String = My.Computer.FileSystem.GetTempFileName
            ' GetTempFileName creates an empty file, so the copy gets a new extension for the
            ' shell, and the base file is deleted.
            Dim TmpFile As String = ChangeFileExt(TmpBase, "." & TT.GetText(49900))
            File.Delete(TmpBase)
            pic_Snapshot.Image.Save(TmpFile)
            TmpImageFiles.Add(TmpFile)

            ' Starting a file path opens it with its associated program; the result can be
            ' Nothing, hence the check.
            Dim Process1 As Process = Process.Start(TmpFile)
            If Not Process1 Is Nothing Then
                Process1.WaitForInputIdle()
            End If
        End If
    End Sub

    Private Sub frm_Snapshot_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        For Each f As String In TmpImageFiles
            Try
                ' Delete errors are ignored, so a file still held open by a viewer is left behind.
                File.Delete(f)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub

    Private Sub frm_Snapshot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then OpenHelpFile(eHelpContext.FirstPage)
    End Sub

End Class
