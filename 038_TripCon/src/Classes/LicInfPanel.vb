' Two scrolling panels built from child controls. LicInfPanel lays out one row per serial number,
' with a serial label, an option label, and either a state picture or an expiry date label. It
' keeps a list of row records, which its lookup, update and export methods scan by option or
' serial text. ViewCommentPanel shows one comment in a label whose height comes from measuring how
' its text wraps in a temporary multiline TextBox. Clear on either panel disposes the children it
' created, so later adds start from an empty panel.
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.GoFreeLibrary.Common
Imports OBLEVIO.ResouceManager
Imports OBLEVIO.WinFormControls

Namespace Classes
    Public Class LicInfPanel
        Inherits UserControl

        ''' <summary>
        ''' w1, w2 and w3 are the x positions of the serial, option and state columns. Every row
        ''' uses the same three values, so the columns line up.
        ''' </summary>
        Private w1 As Integer = 3
        Private w2 As Integer = 265
        Private w3 As Integer = 490
        Private Err As ErrorProvider
        ''' <summary>
        ''' Vertical offset of the first row. Each later row adds one font height plus 10 pixels to
        ''' it.
        ''' </summary>
        Private TopDist As Integer = 5

        Public Sub New()
            Me.AutoScroll = True
            Me.Dock = DockStyle.Fill
            Me.BackColor = ProfessionalColors.ImageMarginGradientMiddle
        End Sub
        Friend Sub Clear()
            ' Rows are removed from the last index down, so RemoveAt never shifts an entry that is
            ' still to be processed. Each control is taken out of Controls before it is disposed
            ' and its field is set to Nothing.
            If Not IsNothing(pItem) Then
                While pItem.Count > 0
                    Dim i As Integer = pItem.Count - 1
                    If Not IsNothing(pItem(i).SerialNumber) Then
                        Controls.Remove(pItem(i).SerialNumber)
                        pItem(i).SerialNumber.Dispose()
                        pItem(i).SerialNumber = Nothing
                    End If
                    If Not IsNothing(pItem(i).Option) Then
                        Controls.Remove(pItem(i).Option)
                        pItem(i).Option.Dispose()
                        pItem(i).Option = Nothing
                    End If
                    If Not IsNothing(pItem(i).State) Then
                        Controls.Remove(pItem(i).State)
                        pItem(i).State.Dispose()
                        pItem(i).State = Nothing
                    End If
                    pItem.RemoveAt(i)
                End While
            End If
        End Sub
        ''' <summary>
        ''' Returns the new row's index, which equals the Tag set on its three controls, or -1 if
        ''' building the row threw. In that case the controls made so far are disposed and pItem is
        ''' left unchanged.
        ''' </summary>
        Friend Function AddItem(SerialNumber As DV_SerialNumber, StateImage As Image) As Integer
            Dim Idx As Integer = pItem.Count
            Dim t As New TItem
            Try
                With t
                    .SN = SerialNumber
                    'Create SerialNumber
                    .SerialNumber = New Label()
                    .SerialNumber.Tag = Idx
                    .SerialNumber.Text = SerialNumber.ToString
                    .SerialNumber.AutoSize = False
                    .SerialNumber.Size = New Size(240, 16)
                    .SerialNumber.TextAlign = ContentAlignment.MiddleCenter
                    'Create Option
                    .Option = New Label()
                    .Option.Tag = Idx
                    .Option.Text = SerialNumber.getOptionText()
                    .Option.AutoSize = False
                    .Option.Size = New Size(200, 16)
                    .Option.TextAlign = ContentAlignment.MiddleCenter

                    'Create State
                    Dim ExpDiff As Integer = 0
                    ' Enterprise12 and Enterprise24 rows show the licence expiry date as text
                    ' instead of a state image, but only when the licence reports Enterprise.
                    If (SerialNumber.Option = eOption.Enterprise12 Or SerialNumber.Option = eOption.Enterprise24) AndAlso m_Tools.lic.Enterprise Then
                        Dim Exp As New Label
                        Exp.Tag = Idx
                        Exp.AutoSize = True
                        Exp.Text = m_Tools.lic.ExpirationDate.ToShortDateString
                        .State = Exp
                        ' The auto-sized date label is wider than the 16-pixel image, so its x
                        ' position is moved 20 pixels left of w3.
                        ExpDiff = 20
                    Else
                        Dim State As New PictureBox
                        State.Tag = Idx
                        State.Size = New Size(16, 16)
                        State.Image = StateImage
                        .State = State
                    End If

                    'Finaly position the control and add them to the panel
                    Dim yPos As Integer = (Idx) * (Me.Font.Height + 10) + TopDist
                    .SerialNumber.Location = New Point(w1, yPos)
                    .Option.Location = New Point(w2, yPos)
                    .State.Location = New Point(w3 - ExpDiff, yPos)
                    ' AutoScroll is off while the three controls are added and is turned back on
                    ' afterwards.
                    Me.AutoScroll = False
                    If pItem.Count > 0 Then Me.ScrollToControl(pItem(0).SerialNumber)
                    Me.Controls.AddRange(New Control() {.SerialNumber, .Option, .State})
                    Me.AutoScroll = True
                End With
                pItem.Add(t)
                Return pItem.Count - 1
            Catch ex As Exception
                With t
                    If Not IsNothing(.SerialNumber) Then .SerialNumber.Dispose()
                    If Not IsNothing(.Option) Then .Option.Dispose()
                    If Not IsNothing(.State) Then .State.Dispose()
                End With
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Matches on option only, not serial text, so any second serial of an option already shown
        ''' counts as known.
        ''' </summary>
        Friend Function AlreadyKnown(SN As DV_SerialNumber) As Boolean
            For Each i In pItem
                If i.SN.Option = SN.Option Then Return True
            Next
            Return False
        End Function
        Friend Function ContainsSerialNumber(SerialNumber As String) As Boolean
            For Each i In pItem
                If i.SN.SerialNumber.Equals(SerialNumber) Then Return True
            Next
            Return False
        End Function
        ''' <summary>
        ''' Only the first row with the same option is updated, both in its stored record and in its
        ''' visible label. If no row matches, nothing changes.
        ''' </summary>
        Friend Sub ChangeSerialNumber(SN As DV_SerialNumber)
            For Each i In pItem
                If i.SN.Option = SN.Option Then
                    i.SN.SerialNumber = SN.SerialNumber
                    i.SerialNumber.Text = SN.SerialNumber
                    Exit Sub
                End If
            Next
        End Sub
        ''' <summary>
        ''' Builds a map from option to serial number, in row order.
        ''' </summary>
        Friend Function GetItems() As Dictionary(Of eOption, String)
            Dim res As New Dictionary(Of eOption, String)
            For Each i In pItem
                ' One serial per option: of the serials this version can't read (listed as "???", all
                ' of one option) the first is taken.
                If Not res.ContainsKey(i.SN.Option) Then res.Add(i.SN.Option, i.SN.SerialNumber)
            Next
            Return res
        End Function

#Region "Events"
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
        End Sub
#End Region

#Region "TItem"
        ''' <summary>
        ''' Row record holding the three child controls of one row and the serial object they
        ''' display.
        ''' </summary>
        Private Class TItem
            Friend SerialNumber As Label
            Friend [Option] As Label
            Friend State As Control
            Friend SN As DV_SerialNumber
        End Class
        Private pItem As New List(Of LicInfPanel.TItem)
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ' IDisposable
        Public Overloads Sub Dispose()
            Me.Dispose(True)
        End Sub
        ''' <summary>
        ''' Disposing a child removes it from Controls, so the loop ends once every child is gone.
        ''' disposedValue makes repeated calls skip the cleanup.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    While Controls.Count > 0
                        Controls(0).Dispose()
                    End While
                    If Err IsNot Nothing Then Err.Dispose()
                End If
            End If
            Me.disposedValue = True
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class
    Public Class ViewCommentPanel
        Inherits UserControl

        ''' <summary>
        ''' The comment label is placed at x 10 and this y.
        ''' </summary>
        Private TopDist As Integer = 15
        Public Sub New()
            Me.AutoScroll = True
            Me.Dock = DockStyle.Fill
        End Sub
        ''' <summary>
        ''' The TextBox has the label's font and width, so its text wraps as the label's would. The
        ''' text is read between the two messages sent to the box's handle. CR characters are then
        ''' dropped and the result is split on LF. The box is disposed before returning. A missing
        ''' label gives an empty array.
        ''' </summary>
        Private Function GetLines(lbl As Label) As String()
            If IsNothing(lbl) Then Return {}
            Dim t As New TextBox
            With t
                .Font = lbl.Font
                .Multiline = True
                .Width = lbl.Width
                .Text = lbl.Text
            End With
            Call OBLEVIO.Common.API.SendMessageA(t.Handle, &HC8, 1, 0)
            Dim res As String = t.Text.ToString
            Call OBLEVIO.Common.API.SendMessageA(t.Handle, &HC8, 0, 0)
            res = res.Replace(vbCr, "")
            DisposeObject(t)
            Return res.Split(vbLf.ToCharArray()(0))
        End Function
        Private Function InitLabel(Text As String) As Label
            Dim res As New Label
            With res
                .BackColor = Color.Transparent
                .AutoSize = False
                ' The label is 30 pixels narrower than the panel. Its height is one line more than
                ' the measured count. For example, 3 lines at font height 13 give 4 * 15 + 10 =
                ' 70. Empty text still splits into one piece, which gives 40.
                .Width = Me.Width - 30
                .Text = Text
                Dim Lines() As String = GetLines(res)
                Dim l As Integer = 1
                If Not IsNothing(Lines) Then l = Lines.Length
                .Height = (l + 1) * (.Font.Height + 2) + 10

            End With
            Return res
        End Function
        ''' <summary>
        ''' The panel holds a single TItem, so each call overwrites the stored comment and label. It
        ''' returns 1 on success and -1 after disposing any label it created.
        ''' </summary>
        Friend Function AddItem(Comment As DV_Comment) As Integer
            Try
                With Me.pItem
                    .Comment = Comment
                    .lbl_Comment = InitLabel(Comment.Comment)
                    .lbl_Comment.Location = New Point(10, TopDist)
                    Me.Controls.Add(.lbl_Comment)
                End With
                Return 1
            Catch ex As Exception
                With Me.pItem
                    If Not IsNothing(.lbl_Comment) Then .lbl_Comment.Dispose()
                End With
                Return -1
            End Try
        End Function
        Friend Sub Clear()
            ' TItem is a Structure, so assigning Nothing resets both fields to their defaults
            ' rather than leaving a null reference. AddItem can then use pItem again.
            pItem = Nothing
            While Me.Controls.Count > 0
                Controls(0).Dispose()
            End While
        End Sub
        Friend pItem As New TItem
        Friend Structure TItem
            Friend Comment As DV_Comment
            Friend lbl_Comment As Label
        End Structure


    End Class
End Namespace
