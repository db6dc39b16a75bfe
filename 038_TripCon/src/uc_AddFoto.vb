' Provides a picture picker that takes an image from a file, a camera snapshot dialog or the
' clipboard, keeps it as a MemoryStream and previews it in pic_Foto. Each source ends by assigning
' pPictureBinDat, which raises PicChanged. It then usually calls ShowFoto, which rebuilds the
' preview and enables the delete button from the stream length. The host reads or replaces the
' bytes through PictureBinDat, and replacing them also refreshes the preview. While the file
' dialog is open, a flag lets WndProc send one command to that dialog to switch it to thumbnail
' view.
Imports System.IO
Imports OBLEVIO.Common
Imports OBLEVIO.Common.m_Translation
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

''' <summary>
''' Typischer Weise kann hier per Browse die Datei ausgesucht werden
''' </summary>
Public Class uc_AddFoto

    ''' <summary>
    ''' Stream wird hier zwischengespeichert, 
    ''' and der aufrufenden Routine wird das DB-Binary serviert
    ''' </summary>
    ''' <remarks></remarks>
    Dim _pPictureBinDat As MemoryStream
    ''' <summary>
    ''' Raised only when the clipboard source is selected and licensed and Clipboard.GetImage
    ''' returns Nothing; the control shows no message itself, so the host must react.
    ''' </summary>
    Public Event NoPicInClipboard(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised by the pPictureBinDat setter on every assignment, including clearing and reassigning
    ''' the same stream, before the preview is refreshed.
    ''' </summary>
    Public Event PicChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Kept separately from the buttons so that FontChanged can apply the same size again.
    ''' </summary>
    Private _ButtonSize As New Size(140, 25)

    Public Property SplitterDistance() As Integer
        Get
            Return (SplitContainer1.SplitterDistance)
        End Get
        Set(ByVal value As Integer)
            ' Assigning only a differing value avoids a needless relayout of the split container.
            If value <> SplitterDistance Then SplitContainer1.SplitterDistance = value
        End Set
    End Property

    Public Property ButtonSize() As Size
        Get
            Return (Me._ButtonSize)
        End Get
        Set(ByVal value As System.Drawing.Size)
            Me._ButtonSize = value
            Me.btn_AddPicture.Size = value
            Me.btn_DeletePicture.Size = value
            ' Stacks both buttons against the picture's bottom edge, e.g. Bottom 200 and height 25
            ' give delete Top 176 and add Top 145, leaving 6 pixels between them.
            Me.btn_DeletePicture.Top = Me.pic_Foto.Bottom - value.Height + 1
            Me.btn_AddPicture.Top = Me.pic_Foto.Bottom - (2 * value.Height) - 5
        End Set

    End Property
    ''' <summary>
    ''' Shadows hides UserControl.Text so the caption goes to lbl_Foto, and the attribute keeps the
    ''' property visible in editor lists.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    Public Shadows Property Text() As String
        Get
            Return (Me.lbl_Foto.Text)
        End Get
        Set(ByVal value As String)
            If value <> Me.Text Then
                Me.lbl_Foto.Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Versucht ein Bild einer vorgebenen Datei dem Bild in der Datenbank zuzuweisen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub btn_AddPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddPicture.Click
        If Me.rb_PicFromFile.Checked Then
            ' The flag is True only while GetFilename runs, so WndProc intervenes only while this
            ' control's file dialog is open.
            HandleMsg = True
            Dim strDateiname As String = GetFilename(Me)
            HandleMsg = False
            ' GetFilename returns an empty string on cancel, so this test also skips the cancel
            ' case.
            If System.IO.File.Exists(strDateiname) Then
                ' Lets the form repaint after the dialog closes, before the possibly slow shrink.
                System.Windows.Forms.Application.DoEvents()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' Finally restores the cursor even if ShrinkImage throws; the exception still
                ' propagates to the caller.
                Try
                    Me.pPictureBinDat = m_Tools.ShrinkImage(strDateiname, m_Tools.DBMaxSize_kb)
                Finally
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
                ShowFoto()
            End If

        ElseIf rb_PicFromCamera.Checked Then
            ' Camera and clipboard sources both depend on the multimedia licence; without it
            ' MainForm shows its notice instead.
            If m_Tools.lic.AllowMultimedia Then
                Dim neueAufnahme As New frm_Snapshot()
                neueAufnahme.StartPosition = FormStartPosition.CenterParent
                neueAufnahme.ShowDialog(Me)
                If neueAufnahme.Image IsNot Nothing Then
                    Me.pPictureBinDat = neueAufnahme.Image
                    ' Inside frm_AddPicture (the photo dialog, once frm_EtappenFoto) the snapshot closes
                    ' the host dialog with OK instead of being previewed here.
                    If String.Compare(Me.ParentForm.Name, "frm_AddPicture", True) = 0 Then
                        Me.ParentForm.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        ShowFoto()
                    End If
                End If
                ' The snapshot dialog is disposed whether or not an image was taken.
                neueAufnahme.Dispose()

            Else
                m_Tools.MainForm.ShowMultiMediaMissing(Me.ParentForm)
            End If

        ElseIf rb_PicFromClipboard.Checked Then
            If m_Tools.lic.AllowMultimedia Then
                Dim bmp As System.Drawing.Image = System.Windows.Forms.Clipboard.GetImage
                If bmp Is Nothing Then
                    RaiseEvent NoPicInClipboard(Me, New System.EventArgs)
                Else
                    ' The clipboard image is passed as a Bitmap with -1 instead of the kilobyte
                    ' limit used for files, and the source bitmap is disposed because only the
                    ' stream is kept.
                    Me.pPictureBinDat = m_Tools.ShrinkImage(CType(bmp, Drawing.Bitmap), -1)
                    bmp.Dispose()
                    ShowFoto()
                End If
            Else
                m_Tools.MainForm.ShowMultiMediaMissing(Me.ParentForm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lässt per Dialog eine Bilddatei auswählen
    ''' </summary>
    ''' <param name="Owner">Parentform</param>
    ''' <returns>Dateiname</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFilename(ByVal owner As System.Windows.Forms.IWin32Window) As String
        Dim strDateiname As String = String.Empty
        Dim dateiSuchen As System.Windows.Forms.OpenFileDialog = New OpenFileDialog
        dateiSuchen.CheckFileExists = True
        ' A single filter entry with the translated label, covering jpg, bmp and png.
        dateiSuchen.Filter = String.Format("{0}|*.jpg; *.bmp; *.png", m_Translation.TT.GetText(eLabelID.Picture))
        dateiSuchen.InitialDirectory = m_Tools.LastPicturePath
        If dateiSuchen.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
            Dim tFileInfo As FileInfo = New FileInfo(dateiSuchen.FileName)

            If Not IsNothing(tFileInfo) Then
                ' The registry is written only when the folder changes, so picking repeatedly from
                ' one folder stores nothing new.
                If m_Tools.LastPicturePath <> tFileInfo.DirectoryName Then
                    m_Tools.LastPicturePath = tFileInfo.DirectoryName
                    m_Tools.SetRegistryValue(m_Tools.eRootKey.HKEY_CURRENT_USER, m_Tools.OBLEVIORegPath, db.TSettings.LastPicturePath, m_Tools.LastPicturePath)
                End If
            End If
            strDateiname = dateiSuchen.FileName
        End If
        dateiSuchen.Dispose()
        dateiSuchen = Nothing
        Return (strDateiname)

    End Function

    ''' <summary>
    ''' Remembers the dialog window already switched, so the command is not sent to it again.
    ''' </summary>
    Dim m_lastDialogHandle As IntPtr


    Private HandleMsg As Boolean
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Base processing runs first, so the message is handled normally before the extra command.
        MyBase.WndProc(m)

        ' LParam carries the dialog window handle; comparing it with the last handle limits the
        ' command to one per dialog window, although this message repeats.
        If HandleMsg AndAlso m.Msg = 289 AndAlso m.LParam <> Me.m_lastDialogHandle Then
            ' Get a handle to the opening dialog
            Dim x As IntPtr = m_Tools.FindWindowEx(m.LParam, IntPtr.Zero, "SHELLDLL_DefView", "")
            ' Post a message to it. Note 28717 is the accelerator
            ' keyboard code to show thumbnails. 
            m_Tools.SendMessage(x, &H111, New IntPtr(28717), IntPtr.Zero)
            ' Set the last dialog handle so that you only use the message once
            Me.m_lastDialogHandle = m.LParam
        End If
    End Sub

    Private Property pPictureBinDat As MemoryStream
        Get
            ' Lazily creates an empty stream, so the getter never returns Nothing; after a delete
            ' the stream is empty rather than null.
            If _pPictureBinDat Is Nothing Then _pPictureBinDat = New MemoryStream
            Return _pPictureBinDat
        End Get
        Set(ByVal value As MemoryStream)
            _pPictureBinDat = value
            RaiseEvent PicChanged(Me, New System.EventArgs)
        End Set
    End Property

    Friend Property PictureBinDat() As System.IO.MemoryStream
        Get
            Return (Me.pPictureBinDat)
        End Get
        Set(ByVal value As System.IO.MemoryStream)
            Me.pPictureBinDat = value
            ShowFoto()
        End Set
    End Property

    ''' <summary>
    ''' Zeigt das im Memorystream vorliegende Bild
    ''' und aktiviert den Knopf bei Nachfrage
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowFoto()
        ' The previous image is disposed before replacement to release its bitmap.
        If Me.pic_Foto.Image IsNot Nothing Then
            Me.pic_Foto.Image.Dispose()
            Me.pic_Foto.Image = Nothing
        End If

        ' Trace for delete: PictureBinDat = Nothing clears the field and raises PicChanged, then
        ' the getter here supplies a new empty stream, Length 0 fails the test, and the delete
        ' button is disabled.
        If Me.pPictureBinDat IsNot Nothing AndAlso Me.pPictureBinDat.Length > 0 Then
            Me.pic_Foto.Image = m_Tools.GetImageFromStream(Me.pPictureBinDat)
            Me.btn_DeletePicture.Enabled = True

        Else
            Me.btn_DeletePicture.Enabled = False
        End If
    End Sub

    Private Sub btn_DeletePicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DeletePicture.Click
        Me.PictureBinDat = Nothing
    End Sub

    Private Sub pic_Foto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_Foto.Click
        If Not IsNothing(Me.pic_Foto.Image) Then
            ' A temp name is reserved, its extension is changed to the translated JPEG label, and
            ' the empty file created under the original name is removed before saving under the
            ' new name.
            Dim strLeereDatei As String = My.Computer.FileSystem.GetTempFileName()
            Dim strTempName As String = m_Tools.ChangeFileExt(strLeereDatei, $".{TT.GetText(eLabelID.JPEG)}")
            File.Delete(strLeereDatei)
            Me.pic_Foto.Image.Save(strTempName)
            ' Opens the file with its shell-associated program; Process.Start can return Nothing
            ' when no new process is started, hence the check before waiting for the viewer to
            ' become idle.
            Dim Fotoviewer As Process = Process.Start(strTempName)
            If Not Fotoviewer Is Nothing Then Fotoviewer.WaitForInputIdle()
        End If
    End Sub
    ''' <summary>
    ''' Runs only from Load, so captions reflect the language active when the control is first
    ''' shown.
    ''' </summary>
    Private Sub TranslateGUI()
        Me.lbl_Foto.Text = m_Translation.TT.GetText(eLabelID.Foto)
        Me.btn_DeletePicture.Text = m_Translation.TT.GetText(eLabelID.EntfernenKnopfText)
        Me.btn_AddPicture.Text = m_Translation.TT.GetText(eLabelID.HinzufügenKnopfText)
        Me.rb_PicFromCamera.Text = m_Translation.TT.GetText(eLabelID.FromCamera)
        Me.rb_PicFromFile.Text = m_Translation.TT.GetText(eLabelID.FromFile)
        Me.rb_PicFromClipboard.Text = m_Translation.TT.GetText(eLabelID.FromClipboard)
    End Sub

    Private Sub uc_AddFoto_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TranslateGUI()
    End Sub

    Private Sub SplitContainer1_FontChanged(sender As Object, e As EventArgs) Handles SplitContainer1.FontChanged
        ' Reassigning the stored size reruns the setter, which repositions both buttons after a
        ' font change.
        Me.ButtonSize = Me._ButtonSize
    End Sub

End Class
