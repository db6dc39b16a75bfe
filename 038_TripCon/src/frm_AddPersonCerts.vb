Imports OBLEVIO.DBConnector.def

Public Class frm_AddPersonCerts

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

    Private Sub frm_AddPersonCerts_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text = m_Translation.TT.GetText(eLabelID.Certification)
    End Sub

    Public Sub initCertifications(lstSelectedItems As List(Of Integer))
        selected_items = lstSelectedItems
        Dim f As New Font(Me.Font.FontFamily, 11)
        Dim maxHeightForm As Integer = 100
        items = db.DK_ParamValue.GetListeParamValue(eActive.IS_ACTIVE, TParameter.Zertifizierungen)

        For Each parValue In items
            Dim btn As New UnselectableButton()
            btn.Font = f
            panel1.Controls.Add(btn)
            btn.Text = parValue.ToString
            btn.TextAlign = ContentAlignment.MiddleLeft
            btn.Tag = parValue
            ' With Dock Top, the control at the highest child index sits at the top. BringToFront
            ' puts each new button at index 0, below the earlier ones, so the buttons appear in
            ' items order.
            btn.Dock = DockStyle.Top
            btn.Height = 50
            AddHandler btn.Click, AddressOf btn_Click
            If selected_items.Contains(parValue.ID) Then
                btn.ForeColor = color1
            Else
                btn.ForeColor = color2
            End If
            btn.BringToFront()
            ' The last button added is the lowest one, so its Bottom gives the stack height.
            maxHeightForm = btn.Bottom
        Next
        ' With no items the height stays at 100 + 45 = 145.
        Me.Height = maxHeightForm + 45
        ' The loop already left the buttons in items order, so no unsort is needed before the
        ' first sort.
        sort()

    End Sub

    ''' <summary>
    ''' Because of this docking order, items(0) gets index Count - 1 and each following item one
    ''' less. This assumes the panel holds exactly one button per item.
    ''' </summary>
    Private Sub unsort()

        Dim btn As Control
        Dim indexBtn As Integer = items.Count - 1

        'all selected items get updated
        For Each param As DV_ParamValue In items
            For Each control As Control In panel1.Controls

                If param.Equals(control.Tag) Then
                    btn = control
                    panel1.Controls.SetChildIndex(btn, indexBtn)
                    indexBtn -= 1
                    Exit For
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Chosen buttons take the highest indices, so they stack at the top in items order; for
    ''' example, A,B,C with C chosen shows C,A,B.
    ''' </summary>
    Private Sub sort()

        Dim btn As Control
        Dim indexBtn As Integer = items.Count - 1

        'all selected items get updated
        For Each param As DV_ParamValue In items
            For Each control As Control In panel1.Controls

                If param.Equals(control.Tag) Then
                    btn = control
                    If btn.ForeColor.Equals(color1) Then
                        panel1.Controls.SetChildIndex(btn, indexBtn)
                        indexBtn -= 1
                    End If
                    Exit For
                End If

            Next
        Next

        For Each cont As Control In panel1.Controls
            ' Child indices run bottom to top, so TabIndex is reversed to tab from the top down.
            cont.TabIndex = panel1.Controls.Count - 1 - panel1.Controls.IndexOf(cont)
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
                RaiseEvent CertificationRemoved(param)
            Else
                btn.ForeColor = color1
                selected_items.Add(param.ID)
                RaiseEvent CertificationAdded(param)
            End If


            panel1.SuspendLayout()
            unsort()
            sort()
            panel1.ResumeLayout()
        End If
    End Sub

    Private Sub frm_AddPersonCerts_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.Close()
    End Sub

    Public Event CertificationAdded(ByVal language As OBLEVIO.DBConnector.def.DV_ParamValue)
    Public Event CertificationRemoved(ByVal language As OBLEVIO.DBConnector.def.DV_ParamValue)

End Class
