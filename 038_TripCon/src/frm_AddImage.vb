' Lets the user pick one image through the embedded photo control and hands its stream to the
' caller in _Result, with ImageAdded flagging that one was taken. On first load the last picture
' folder comes from the registry, or from the startup folder if none is stored.
Imports System.IO
Imports System.Windows.Forms
Imports OBLEVIO

Public Class frm_AddImage


    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_AddImage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The caller still reads ImageAdded and _Result afterwards: a close only hides the form, and a
        ' modal close goes ahead (it keeps the instance as well), so the windows ShowDialog disabled are
        ' enabled again.
        e.Cancel = Not Modal
        Me.Hide()

    End Sub

    Private Sub frm_AddImage_Load(sender As Object, e As EventArgs) Handles Me.Load
        Uc_AddFoto1.lbl_Foto.Text = String.Empty

        ' Read only while still empty, so a folder set earlier is kept.
        If (LastPicturePath = String.Empty) Then
            Dim result As String = String.Empty

            GetRegistryValue(eRootKey.HKEY_CURRENT_USER, OBLEVIORegPath, db.TSettings.LastPicturePath, result)
            If (result = String.Empty) Then
                LastPicturePath = System.Windows.Forms.Application.StartupPath
            Else
                LastPicturePath = result
            End If
        End If

        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        btn_AddImage.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_TRANSFER)
        btn_Close.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_CANCEL)
        Me.Text = TT.GetText(DBConnector.def.eLabelID.FORM_ADD_IMAGE_CAPTION)
    End Sub

    Friend ImageAdded As Boolean = False
    ''' <summary>
    ''' Nothing here clears the list, so it grows by one stream per transfer for as long as the
    ''' instance is kept.
    ''' </summary>
    Friend _Result As New List(Of MemoryStream)
    Private Sub btn_AddImage_Click(sender As Object, e As EventArgs) Handles btn_AddImage.Click

        ' An empty or missing picture closes the form without touching ImageAdded or _Result.
        If (Not IsNothing(Uc_AddFoto1.PictureBinDat)) AndAlso (Uc_AddFoto1.PictureBinDat.Length > 0) Then
            _Result.Add(Uc_AddFoto1.PictureBinDat)
            ImageAdded = True
            Me.Close()

        Else
            Me.Close()

        End If

    End Sub

    Private Sub frm_AddImage_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If (e.KeyCode = Keys.F1) Then
            OpenHelpFile(eHelpContext.FirstPage)

        End If

    End Sub
End Class
