Imports OBLEVIO.DBConnector.def
Public Class frm_AddPersonLanguageSkills

    Private Class UnselectableButton
        Inherits Button

        Public Sub New()

        End Sub
        Public Sub MakeUnselectable()
            Me.SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class


    Private items As List(Of OBLEVIO.DBConnector.def.DV_ParamValue)
    Private selected_items As List(Of Integer)

    Private color1 As Color = SystemColors.WindowText
    Private color2 As Color = SystemColors.ControlDark

    Private Sub frm_AddPersonLanguageSkills_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text = m_Translation.TT.GetText(eLabelID.LanguageSkill)
    End Sub

    ''' <summary>
    ''' The caller's list is kept, not copied, and clicks add and remove IDs in it directly.
    ''' </summary>
    Public Sub initLanguageSkills(lstSelectedItems As List(Of Integer))
        selected_items = lstSelectedItems
        Dim f As New Font(Me.Font.FontFamily, 11)
        items = db.DK_ParamValue.GetListeParamValue(eActive.IS_ACTIVE, TParameter.Sprachkenntnisse)
        For Each parValue In items
            Dim btn As New UnselectableButton()
            btn.Font = f
            panel1.Controls.Add(btn)
            btn.Text = parValue.ToString
            btn.TextAlign = ContentAlignment.MiddleLeft
            btn.Tag = parValue
            btn.Height = 50
            btn.Width = 250
            AddHandler btn.Click, AddressOf btn_Click
            If selected_items.Contains(parValue.ID) Then
                btn.ForeColor = color1
            Else
                btn.ForeColor = color2
            End If
            ' In a FlowLayoutPanel the child index sets the display order. BringToFront puts each
            ' new button at index 0, which reverses the list, so unsort restores the items order
            ' before sort runs.
            btn.BringToFront()
        Next
        unsort()
        sort()

    End Sub


    ''' <summary>
    ''' This sets child indices 0..n-1 to the items order. Sort then lifts chosen buttons to the
    ''' front and keeps their relative order; for example, A,B,C with C chosen shows C,A,B.
    ''' </summary>
    Private Sub unsort()

        Dim btn As Control
        Dim indexBtn As Integer = 0

        'all selected items get updated
        For Each param As DV_ParamValue In items
            For Each control As Control In panel1.Controls

                If param.Equals(control.Tag) Then
                    btn = control
                    panel1.Controls.SetChildIndex(btn, indexBtn)
                    indexBtn += 1
                    ' Leaving right after SetChildIndex avoids enumerating the collection after it
                    ' was reordered.
                    Exit For
                End If

            Next
        Next

    End Sub

    Private Sub sort()

        Dim btn As Control
        Dim indexBtn As Integer = 0

        'all selected items get updated
        For Each param As DV_ParamValue In items
            For Each control As Control In panel1.Controls

                If param.Equals(control.Tag) Then
                    btn = control
                    ' ForeColor is the selection marker read here, so color1 and color2 must
                    ' differ and must match selected_items.
                    If btn.ForeColor.Equals(color1) Then
                        panel1.Controls.SetChildIndex(btn, indexBtn)
                        indexBtn += 1
                    End If
                    Exit For
                End If

            Next
        Next

        For Each cont As Control In panel1.Controls
            ' Tab order follows the display order.
            cont.TabIndex = panel1.Controls.IndexOf(cont)
        Next
    End Sub

    Private Sub btn_Click(sender As Object, e As EventArgs)
        If TypeOf sender Is Button Then
            Dim btn As Button = CType(sender, Button)
            Dim param As DV_ParamValue = CType(btn.Tag, DV_ParamValue)

            ' The events fire after selected_items is updated, so handlers see the new state.
            If selected_items.Contains(param.ID) Then
                btn.ForeColor = color2
                selected_items.Remove(param.ID)
                RaiseEvent LanguageSkillRemoved(param)
            Else
                btn.ForeColor = color1
                selected_items.Add(param.ID)
                RaiseEvent LanguageSkillAdded(param)
            End If


            ' Layout is suspended so the panel lays out once, after all index changes.
            panel1.SuspendLayout()
            unsort()
            sort()
            panel1.ResumeLayout()
        End If
    End Sub

    Private Sub frm_AddPersonLanguageSkills_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' The picker closes as soon as it loses focus.
        Me.Close()
    End Sub

    Public Event LanguageSkillAdded(ByVal language As OBLEVIO.DBConnector.def.DV_ParamValue)
    Public Event LanguageSkillRemoved(ByVal language As OBLEVIO.DBConnector.def.DV_ParamValue)

End Class
