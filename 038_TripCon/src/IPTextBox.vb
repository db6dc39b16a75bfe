Imports System.ComponentModel

Namespace Global.iptb

    ''' <summary>
    ''' Input box for an IPv4 address: four fields of up to three digits, separated by dots. Text
    ''' gives and takes the address as "a.b.c.d"; with all fields empty it is "...".
    ''' </summary>
    Public Class IPTextBox

        Private ReadOnly Parts() As TextBox
        Private _ToolTipText As String = String.Empty

        Public Sub New()
            InitializeComponent()
            Parts = New TextBox() {edt_Part1, edt_Part2, edt_Part3, edt_Part4}
            For Each part As TextBox In Parts
                AddHandler part.KeyPress, AddressOf Handle_PartKeyPress
                AddHandler part.KeyDown, AddressOf Handle_PartKeyDown
                AddHandler part.TextChanged, AddressOf Handle_PartTextChanged
            Next
            ArrangeParts()
        End Sub

        ''' <summary>
        ''' The address as "a.b.c.d". Setting splits at the dots; characters other than digits are
        ''' dropped and each field keeps at most three digits.
        ''' </summary>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                If Parts Is Nothing Then Return MyBase.Text
                Return String.Join(".", Parts.Select(Function(p) p.Text))
            End Get
            Set(value As String)
                If Parts Is Nothing Then
                    MyBase.Text = value
                    Exit Property
                End If
                Dim pieces() As String = If(value, String.Empty).Trim.Split("."c)
                For i As Integer = 0 To Parts.Length - 1
                    Dim digits As String = String.Empty
                    If i < pieces.Length Then
                        digits = New String(pieces(i).Where(Function(c) Char.IsDigit(c)).ToArray)
                        If digits.Length > 3 Then digits = digits.Substring(0, 3)
                    End If
                    Parts(i).Text = digits
                Next
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Shown when the mouse rests on any of the four fields.
        ''' </summary>
        <Browsable(True), DefaultValue("")>
        Public Property ToolTipText As String
            Get
                Return _ToolTipText
            End Get
            Set(value As String)
                _ToolTipText = If(value, String.Empty)
                For Each part As TextBox In Parts
                    ToolTip1.SetToolTip(part, _ToolTipText)
                Next
                ToolTip1.SetToolTip(pnl_Frame, _ToolTipText)
            End Set
        End Property

        Private Sub ArrangeParts()
            Dim inner As Size = pnl_Frame.ClientSize
            Dim dotWidth As Integer = 8
            Dim partWidth As Integer = Math.Max(10, (inner.Width - 3 * dotWidth) \ 4)
            Dim partTop As Integer = Math.Max(0, (inner.Height - edt_Part1.PreferredHeight) \ 2)
            Dim dots() As Label = {lbl_Dot1, lbl_Dot2, lbl_Dot3}
            Dim x As Integer = 0
            For i As Integer = 0 To Parts.Length - 1
                Parts(i).SetBounds(x, partTop, partWidth, edt_Part1.PreferredHeight)
                x += partWidth
                If i < dots.Length Then
                    dots(i).SetBounds(x, 0, dotWidth, Math.Max(1, inner.Height - 2))
                    x += dotWidth
                End If
            Next
        End Sub

        Private Sub pnl_Frame_Resize(sender As Object, e As EventArgs) Handles pnl_Frame.Resize
            If Parts IsNot Nothing Then ArrangeParts()
        End Sub

        Private Sub Handle_PartKeyPress(sender As Object, e As KeyPressEventArgs)
            Dim part As TextBox = CType(sender, TextBox)
            If e.KeyChar = "."c OrElse e.KeyChar = ","c OrElse e.KeyChar = " "c Then
                ' A separator jumps to the next field, once the current one holds a number.
                e.Handled = True
                If part.TextLength > 0 AndAlso part.SelectionLength = 0 Then FocusPart(Array.IndexOf(Parts, part) + 1, True)
            ElseIf Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            End If
        End Sub

        Private Sub Handle_PartKeyDown(sender As Object, e As KeyEventArgs)
            Dim part As TextBox = CType(sender, TextBox)
            Dim index As Integer = Array.IndexOf(Parts, part)
            Select Case e.KeyCode
                Case Keys.Left, Keys.Back
                    If part.SelectionStart = 0 AndAlso part.SelectionLength = 0 AndAlso index > 0 Then
                        e.Handled = True
                        FocusPart(index - 1, False)
                    End If
                Case Keys.Right
                    If part.SelectionStart = part.TextLength AndAlso index < Parts.Length - 1 Then
                        e.Handled = True
                        FocusPart(index + 1, False)
                    End If
            End Select
        End Sub

        Private Sub Handle_PartTextChanged(sender As Object, e As EventArgs)
            Dim part As TextBox = CType(sender, TextBox)
            Dim number As Integer
            If Integer.TryParse(part.Text, number) AndAlso number > 255 Then
                part.Text = "255"
                part.SelectionStart = part.TextLength
            End If
            ' Three typed digits complete a field, so typing goes on in the next one.
            If part.Focused AndAlso part.TextLength = 3 AndAlso part.SelectionStart = 3 Then
                FocusPart(Array.IndexOf(Parts, part) + 1, True)
            End If
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub FocusPart(index As Integer, selectAll As Boolean)
            If index < 0 OrElse index >= Parts.Length Then Exit Sub
            Dim part As TextBox = Parts(index)
            part.Focus()
            If selectAll Then
                part.SelectAll()
            Else
                part.SelectionStart = part.TextLength
                part.SelectionLength = 0
            End If
        End Sub

    End Class

End Namespace
