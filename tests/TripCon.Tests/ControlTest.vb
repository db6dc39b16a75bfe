Imports System.Reflection

''' <summary>
''' Helpers of the control tests: the mouse and focus reach a control through its own
''' OnMouseDown/OnMouseUp/OnEnter/OnLeave, as Windows Forms calls them.
''' </summary>
Friend Module ControlTest
    Friend Sub Raise(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    Friend Sub Click(c As Control, x As Integer, y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Raise(c, "OnMouseDown", e)
        Raise(c, "OnMouseUp", e)
    End Sub

    ''' <summary>A click as a user gives it, on a control that is shown and enabled (an OfficeButton is pressed with the mouse).</summary>
    Friend Sub Press(c As Control)
        Xunit.Assert.True(c.Visible AndAlso c.Enabled, c.Name & " can't be clicked")
        If TypeOf c Is OBLEVIO.OfficeButton Then
            Click(c, 2, 2)
        Else
            Raise(c, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Friend Function Paint(c As Control) As Bitmap
        Dim bmp As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
        Return bmp
    End Function

    Friend Function Near(a As Color, b As Color) As Boolean
        Return Math.Abs(CInt(a.R) - b.R) < 8 AndAlso Math.Abs(CInt(a.G) - b.G) < 8 AndAlso Math.Abs(CInt(a.B) - b.B) < 8
    End Function
End Module
