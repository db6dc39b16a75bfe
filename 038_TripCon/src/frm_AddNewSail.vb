' Provides a dialog for adding sails of the sail type in _SailType, each with a name and a reef
' type. The reef type is picked from the active values of the Reffart parameter. On load, the
' labels are translated and the reef type list is filled, with icons for three known reef types.
' Each save inserts the sail and then asks ParamForm to reload its drive data. The name box cuts
' off text that grows wider than a fixed measured width.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Imports OBLEVIO.Common
Public Class frm_AddNewSail
    Friend ExitAfterSave As Boolean = False
    Friend _SailType As DV_ParamValue
    Friend ParamForm As Form

    Private Sub frm_AddNewSail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the form, so the instance can be reused.
        ' A modal close goes ahead (it keeps the instance as well), so the windows ShowDialog disabled
        ' are enabled again.
        e.Cancel = Not Modal : Me.Hide()
    End Sub

    Private Sub frm_AddNewSail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)

    End Sub
    Private Sub frm_AddNewSail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TranslateGUI()
        ' Load runs only on the first showing, and closing only hides the form, so the list is
        ' filled once per instance even though items are appended without clearing.
        FillReffart(String.Format("{0}.frm_AddNewSail_Load", Me.Name))
    End Sub
    Private Sub TranslateGUI()
        lbl_ReffArt.Text = TT.GetText(eLabelID.ReffArt)
        lbl_SailBezeichnung.Text = TT.GetText(eLabelID.SailBezeichnung)
        btn_Save.Text = TT.GetText(eLabelID.lbl_Speichern)
        btn_Close.Text = TT.GetText(eLabelID.Abbrechen)

    End Sub
    ''' <summary>
    ''' Each combo item wraps the DV_ParamValue itself, so Save can read its ID back; reef types
    ''' other than the three matched label IDs get no image.
    ''' </summary>
    Private Sub FillReffart(ByVal sender As Object)
        Dim Reffs As List(Of DV_ParamValue)
        Reffs = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Reffart)

        For i As Integer = 0 To Reffs.Count - 1
            Dim Item As New fbComboBox.TImgItem
            Item.Item = Reffs.Item(i)
            Select Case Reffs.Item(i).LabelID
                Case eLabelID.Murkel
                    Item.Image = ButtonPics.Images(2)
                Case eLabelID.halbe
                    Item.Image = ButtonPics.Images(3)
                Case eLabelID.keine
                    Item.Image = ButtonPics.Images(4)
            End Select

            lst_ReefType.Items.Add(Item)
        Next
        ' Preselecting the first entry meets the Save condition by default; with no active reef
        ' types, nothing is selected and Save does nothing.
        If lst_ReefType.Items.Count > 0 Then
            lst_ReefType.SelectedIndex = 0
        End If
    End Sub
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If myTrim(edt_SailBezeichnung.Text) <> "" AndAlso lst_ReefType.SelectedItem IsNot Nothing Then
            Dim tmp As New DV_SailAdd
            tmp.Name = edt_SailBezeichnung.Text
            ' A reef type must be selected (checked above) and _SailType must be set, since it is
            ' used without a check.
            tmp.ReefType = CType(CType(lst_ReefType.SelectedItem, fbComboBox.TImgItem).Item, DV_ParamValue).ID
            tmp.SailType = _SailType.ID
            db.DK_Sails.Insert(tmp, True)
            ' The reef type selection is kept and focus goes back to it, so the next sail can be
            ' entered right away.
            edt_SailBezeichnung.Text = ""
            lst_ReefType.Focus()
            If TypeOf ParamForm Is frmParameter2 Then
                ' frmParameter2 is refreshed by the sail type's LabelID, while frmSchiffe2 reloads
                ' its whole drive section.
                CType(ParamForm, frmParameter2).FillAntrieb(_SailType.LabelID)
            ElseIf TypeOf ParamForm Is frmSchiffe2 Then
                CType(ParamForm, frmSchiffe2).InitAntrieb("frm_AddNewSail")
            End If
            If ExitAfterSave Then Me.Close()
        End If
    End Sub

    Private Sub edt_SailBezeichnung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edt_SailBezeichnung.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same path as the Save button; the field is cleared afterwards whether
            ' or not a sail was saved.
            btn_Save.PerformClick()
            edt_SailBezeichnung.Text = ""
            lst_ReefType.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Set while this form itself rewrites the name text, so the TextChanged handler does not
    ''' measure its own change again.
    ''' </summary>
    Private pInnerChange As Boolean
    ''' <summary>
    ''' The text is measured in Arial 10 with the form's Graphics, not the text box's own font,
    ''' against a limit of 125 units.
    ''' </summary>
    Private Sub edt_SailBezeichnung_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edt_SailBezeichnung.TextChanged
        If Not pInnerChange Then
            Dim fnt As New Font("Arial", 10)
            Dim Text As String = edt_SailBezeichnung.Text
            Dim grfx As Graphics = Me.CreateGraphics
            If Text <> String.Empty Then
                If grfx.MeasureString(Text, fnt).Width > 125 Then
                    ' Characters are removed from the end one at a time, so pasted text that is
                    ' too long is cut to the longest prefix that fits; the caret then moves to the
                    ' end and a beep signals the cut.
                    Do Until grfx.MeasureString(Text, fnt).Width <= 125 OrElse Text = String.Empty
                        Text = Mid$(Text, 1, Text.Length - 1)
                    Loop
                    pInnerChange = True : edt_SailBezeichnung.Text = Text : edt_SailBezeichnung.SelectionStart = Text.Length : pInnerChange = False : Console.Beep()
                End If

            End If
            ' Both objects are disposed on every pass, whether or not the text was shortened.
            grfx.Dispose() : fnt.Dispose()

        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

#Region "Select Text of TextBox on Click"
    ''' <summary>
    ''' Text box that has already had its text selected by a click; it is cleared on Leave so that
    ''' the next entry into the box selects everything again.
    ''' </summary>
    Private FocusedObject As Object
    Private Sub Handle_TextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_SailBezeichnung.Click
        If Not sender Is Nothing AndAlso Not sender.Equals(FocusedObject) Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub
    Private Sub Handle_TextLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_SailBezeichnung.Leave
        FocusedObject = Nothing
    End Sub

#End Region
End Class
