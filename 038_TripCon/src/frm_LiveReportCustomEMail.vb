Imports OBLEVIO.DBConnector

''' <summary>
''' The recipients of the custom Live Report e-mail (S014_LiveReportReceiver): add, remove, and
''' tick the ones that get the mail. Changes are written only on OK; Cancel leaves the stored list
''' as it was.
''' </summary>
Public Class frm_LiveReportCustomEMail

    ''' <summary>
    ''' IDs of stored recipients removed in this dialog; they are deleted on OK.
    ''' </summary>
    Private removedIDs As New List(Of Integer)

#Region "Form"
    Private Sub frm_LiveReportCustomEMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateGUI()
        LoadReceivers()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0001)
        Me.lbl_Info.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0002)
        Me.lbl_Name.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0003)
        Me.col_Name.Text = Me.lbl_Name.Text
        Me.lbl_Email.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0004)
        Me.col_Email.Text = Me.lbl_Email.Text
        Me.btn_Add.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0005)
        Me.btn_Remove.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0006)
        Me.btn_OK.Text = m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0007)
        Me.btn_Cancel.Text = m_Translation.TT.GetText(def.eLabelID.Button_Cancel)
    End Sub

    Private Sub frm_LiveReportCustomEMail_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub LoadReceivers()
        Me.lv_Receiver.Items.Clear()
        For Each receiver As def.DC_LiveReportReceiver In db.DK_LiveReportReceiver.GetListeReceiver()
            AddItem(receiver)
        Next
    End Sub

    Private Sub AddItem(receiver As def.DC_LiveReportReceiver)
        Dim item As New ListViewItem(receiver.Name)
        item.SubItems.Add(receiver.Email)
        item.Tag = receiver
        item.Checked = (receiver.Active = def.eActive.active)
        Me.lv_Receiver.Items.Add(item)
    End Sub

    ''' <summary>
    ''' A recipient needs a valid address that is not in the list yet; the name may stay empty.
    ''' </summary>
    Private Sub AddReceiver()
        Dim mail As String = myTrim(Me.edt_Email.Text)
        Err.SetError(Me.edt_Email, String.Empty)
        If Not IsValidEMail(mail) Then
            Err.SetError(Me.edt_Email, m_Translation.TT.GetText(def.eLabelID.LiveReportCustomEMail_0008))
            Exit Sub
        End If
        For Each item As ListViewItem In Me.lv_Receiver.Items
            If String.Compare(CType(item.Tag, def.DC_LiveReportReceiver).Email, mail, True) = 0 Then
                item.Selected = True
                Exit Sub
            End If
        Next
        AddItem(New def.DC_LiveReportReceiver With {.Name = myTrim(Me.edt_Name.Text), .Email = mail, .Active = def.eActive.active})
        Me.edt_Name.Text = String.Empty
        Me.edt_Email.Text = String.Empty
        Me.edt_Name.Focus()
    End Sub

    ''' <summary>
    ''' Writes the list: removed recipients are deleted, new ones inserted (the database adds them
    ''' active) and each tick is stored as active or inactive. The shared recipient list of the
    ''' Live Report is reloaded afterwards.
    ''' </summary>
    Private Sub SaveReceivers()
        For Each id As Integer In removedIDs
            db.DK_LiveReportReceiver.Delete(id)
        Next
        For Each item As ListViewItem In Me.lv_Receiver.Items
            Dim receiver As def.DC_LiveReportReceiver = CType(item.Tag, def.DC_LiveReportReceiver)
            Dim wasActive As Boolean = (receiver.ID > 0 AndAlso receiver.Active = def.eActive.active)
            If receiver.ID <= 0 Then
                db.DK_LiveReportReceiver.Insert(receiver)
                wasActive = True
            End If
            receiver.Active = If(item.Checked, def.eActive.active, def.eActive.inactive)
            If item.Checked <> wasActive Then db.DK_LiveReportReceiver.Update(receiver)
        Next
        db.Commit()
        LiveReportStuff.ReloadEMailRecipients()
    End Sub
#End Region

#Region "Events"
    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        AddReceiver()
    End Sub

    Private Sub edt_Email_KeyPress(sender As Object, e As KeyPressEventArgs) Handles edt_Email.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            AddReceiver()
        End If
    End Sub

    Private Sub btn_Remove_Click(sender As Object, e As EventArgs) Handles btn_Remove.Click
        If Me.lv_Receiver.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = Me.lv_Receiver.SelectedItems(0)
        Dim receiver As def.DC_LiveReportReceiver = CType(item.Tag, def.DC_LiveReportReceiver)
        If receiver.ID > 0 Then removedIDs.Add(receiver.ID)
        Me.lv_Receiver.Items.Remove(item)
    End Sub

    Private Sub lv_Receiver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_Receiver.SelectedIndexChanged
        Me.btn_Remove.Enabled = Me.lv_Receiver.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' OK needs at least one ticked recipient, since the Live Report is sent to custom e-mail
    ''' after it.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        If Me.lv_Receiver.CheckedItems.Count = 0 Then
            MessageBox.Show(Me.lbl_Info.Text, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        SaveReceivers()
        Me.DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
