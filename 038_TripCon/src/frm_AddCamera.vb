' Lets the user register one camera in the database, chosen by radio button as a local capture
' device, an IP address, or a GoPro queried when its button is checked. Shown fills the device
' list with capture devices not yet stored, Load translates the captions, and the radio handlers
' switch which input is visible. GetCamera builds the record from the checked kind plus the
' comment, and SaveAndClose checks IP entries, inserts the record and sets DialogResult. The Save
' button and Enter in the comment box both lead to SaveAndClose.
Imports System.Linq
Imports System.Collections.Generic


Imports System.Windows.Forms
Imports OBLEVIO

Public Class frm_AddCamera


    Private Sub frm_AddCamera_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        FillKameras()

    End Sub

    ''' <summary>
    ''' Lists only devices whose name matches no stored camera, compared case-insensitively: with a
    ''' stored "USB Cam", a device named "usb cam" is skipped while "USB Cam 2" is listed.
    ''' </summary>
    Private Sub FillKameras()
        Dim l As List(Of DBConnector.def.DC_Camera) = db.DK_Camera.GetListeCamera()

        Me.lst_Webcam.Items.Clear()

        Dim devices() As DirectShowLib.DsDevice = OBLEVIO.VideoCaptureLib.CameraPreviewCaptureSnapshot.getVideoDevices

        For Each dev As DirectShowLib.DsDevice In devices
            Dim addDev As Boolean = True
            For Each cam As DBConnector.def.DC_Camera In l
                If (String.Compare(cam.Name, dev.Name, True) = 0) Then
                    addDev = False
                    Exit For
                End If
            Next

            If (addDev) Then
                Me.lst_Webcam.Items.Add(dev.Name)
            End If
        Next

        ' Preselecting the first entry makes lst_Webcam.Text non-empty, so GetCamera has a name
        ' without the user clicking; with no free device the text stays empty and no record is
        ' built.
        If (Me.lst_Webcam.Items.Count > 0) Then
            Me.lst_Webcam.SelectedIndex = 0
        End If

    End Sub

    Private Sub frm_AddCamera_Load(sender As Object, e As EventArgs) Handles Me.Load
        TranslateGUI()

    End Sub


    Private Sub TranslateGUI()
        Me.Text = TT.GetText(DBConnector.def.eLabelID.FORM_ADD_CAMERA_CAPTION)

        rbtn_Webcam.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_CAMERA_ADD_USB)
        rbtn_Mobotix.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_CAMERA_ADD_IP)
        lbl_Comment.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_CAMERA_ADD_COMMENT)

        btn_Save.Text = TT.GetText(DBConnector.def.eLabelID.LABEL_SAVE)
    End Sub


    Private Sub frm_AddCamera_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If (e.KeyCode = Keys.F1) Then
            m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub


    ''' <summary>
    ''' The IP box is shown for both the IP and the GoPro choice, since the GoPro handler writes the
    ''' queried address into it.
    ''' </summary>
    Private Sub rbtn_Webcam_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_Webcam.CheckedChanged
        If (rbtn_Webcam.Checked) Then
            edt_IPAddress.Visible = False
            lst_Webcam.Visible = True
        Else
            edt_IPAddress.Visible = True
            lst_Webcam.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Prefills the comment from the current source only while it is blank, so a typed comment is
    ''' not overwritten; for example, a blank box with webcam "Cam A" selected becomes "Cam A".
    ''' </summary>
    Private Sub edt_Comment_Enter(sender As Object, e As EventArgs) Handles edt_Comment.Enter
        If (Trim(edt_Comment.Text) = String.Empty) Then
            If (rbtn_Webcam.Checked) Then
                edt_Comment.Text = lst_Webcam.Text
            ElseIf (rbtn_Mobotix.Checked) Then
                edt_Comment.Text = edt_IPAddress.Text
            ElseIf (rbtn_GoProHero5.Checked) Then
                edt_Comment.Text = rbtn_GoProHero5.Text
            End If
        End If
    End Sub
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        SaveAndClose()
    End Sub
    Private Sub SaveAndClose()
        ' GetCamera returns Nothing for an empty name, and then nothing is inserted. An invalid IP
        ' shows an error and keeps the dialog open.
        Dim c As DBConnector.def.DC_Camera = GetCamera()
        If (Not c Is Nothing) Then
            If ((c.Type = DBConnector.def.eCameraType.MobotixIP) And Not IsValidIPAddress(c.Name)) Then
                Dim obj As TripCon.Classes.DialogStyle = MainForm.Get_DlgStyle_Close(Me)
                TripCon.Classes.DialogBox.Show(TT.GetText(DBConnector.def.eLabelID.ERR_INVALID_IP), obj, 0, 0)
                Return
            Else
                db.DK_Camera.Insert(c)
            End If
        End If

        ' Reached both for a stored camera and when no camera was built; setting DialogResult
        ' closes the modal dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function GetCamera() As DBConnector.def.DC_Camera
        Dim c As DBConnector.def.DC_Camera = Nothing

        Dim txt As String

        If (rbtn_Webcam.Checked) Then
            txt = myTrim(lst_Webcam.Text)
            If (Not String.IsNullOrEmpty(txt)) Then
                c = New DBConnector.def.DC_Camera
                c.Name = txt
                c.Type = DBConnector.def.eCameraType.VideoCaptureDevice
            End If
        ElseIf (rbtn_Mobotix.Checked) Then
            txt = Trim(edt_IPAddress.Text)
            If (Not String.IsNullOrEmpty(txt)) Then
                c = New DBConnector.def.DC_Camera
                c.Name = txt
                c.Type = DBConnector.def.eCameraType.MobotixIP
            End If
        ElseIf rbtn_GoProHero5.Checked Then
            txt = myTrim(edt_Comment.Text)
            If (Not String.IsNullOrEmpty(txt)) Then
                c = New DBConnector.def.DC_Camera
                c.Name = txt
                c.Type = DBConnector.def.eCameraType.GoProHero5
            End If
        End If


        ' The comment is read for every kind; for a GoPro it is also the name, so both fields get
        ' the same text.
        txt = myTrim(edt_Comment.Text)
        If (Not c Is Nothing AndAlso Not String.IsNullOrEmpty(txt)) Then
            c.Comment = txt
        End If


        Return c
    End Function

    Private FocusedObject As Object
    ''' <summary>
    ''' Selects the whole text on the first click after the box gains focus; later clicks place the
    ''' caret normally until Leave clears FocusedObject.
    ''' </summary>
    Private Sub Handle_TextClick(sender As Object, e As System.EventArgs) Handles edt_Comment.Click
        If ((Not sender Is Nothing) AndAlso (Not sender.Equals(FocusedObject))) Then
            Dim obj As System.Windows.Forms.TextBox = DirectCast(sender, TextBox)
            obj.SelectAll()
            FocusedObject = sender
        End If
    End Sub
    Private Sub edt_Comment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edt_Comment.KeyPress

        Select Case e.KeyChar
            ' Handled stops the Enter key from reaching the text box, and the dialog is saved as
            ' if Save were pressed.
            Case Microsoft.VisualBasic.ChrW(Keys.Enter)
                e.Handled = True
                SaveAndClose()

        End Select
    End Sub

    Private Sub edt_Comment_Leave(sender As Object, e As EventArgs) Handles edt_Comment.Leave
        FocusedObject = Nothing
    End Sub

    Private Sub rbtn_GoProHero5_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_GoProHero5.CheckedChanged
        If (rbtn_GoProHero5.Checked) Then
            setEnabledState(False)
            Me.Cursor = Cursors.WaitCursor

            ' Controls stay disabled while the device is queried, and Finally re-enables them even
            ' if a query throws.
            Try
                edt_IPAddress.Text = GoProHero5.getIpAddress
                edt_Comment.Text = GoProHero5.getModelName
                If Not GoProHero5.isAvailable Then
                    ' Unchecking raises CheckedChanged again with Checked False, so this handler
                    ' does nothing more; the queried address and model stay in the fields.
                    rbtn_GoProHero5.Checked = False
                    MessageBox.Show(TT.GetText(DBConnector.def.eLabelID.ERR_NO_VALID_DEV_AVAILABLE))
                End If

            Finally
                setEnabledState(True)
                Me.Cursor = Cursors.Default

            End Try

        End If
    End Sub

    Private Sub setEnabledState(enabled As Boolean)
        rbtn_Mobotix.Enabled = enabled
        rbtn_Webcam.Enabled = enabled
        rbtn_GoProHero5.Enabled = enabled
        edt_Comment.Enabled = enabled
        edt_IPAddress.Enabled = enabled
        btn_Save.Enabled = enabled
    End Sub
End Class
