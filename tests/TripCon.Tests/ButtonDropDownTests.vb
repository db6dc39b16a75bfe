Imports System.Reflection
Imports OBLEVIO.ButtonDropDown
Imports Xunit

<Collection("WinForms")>
Public Class ButtonDropDownTests
    ''' <summary>A button of 100 x 30 with a one-item menu, shown on the form.</summary>
    Private Shared Function ShowButton(form As Form, menu As ContextMenuStrip) As ButtonDropDown
        Dim button As New ButtonDropDown With {.Size = New Size(100, 30)}
        menu.Items.Add("Audio")
        button.ContextMenuStrip = menu
        form.Controls.Add(button)
        form.Show()
        Return button
    End Function

    <Fact>
    Public Sub ArrowAreaOpensTheDropDownAndTheButtonAreaClicks()
        Using form As New Form()
            Dim menu As New ContextMenuStrip()
            Dim button As ButtonDropDown = ShowButton(form, menu)
            Dim clicks As Integer = 0
            AddHandler button.ButtonClick, Sub(s, e) clicks += 1
            Paint(button).Dispose()

            Click(button, 10, 15)
            Assert.Equal(1, clicks)
            Assert.False(menu.Visible)

            Click(button, 90, 15)
            Assert.True(menu.Visible)
            Assert.Equal(1, clicks)
            menu.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RightSideRoundedPathEnclosesTheArrowArea()
        Using p = ShapeCreator.GetRightSideRoundedRectanglePath(New Rectangle(80, 2, 18, 26), New Size(9, 9))
            Assert.Equal(New RectangleF(80, 2, 17, 25), p.GetBounds())
            Assert.True(p.IsVisible(88, 15))
            Assert.False(p.IsVisible(97, 3))
        End Using
    End Sub

    <Fact>
    Public Sub APressOnTheOpenMenuIsLeftToTheMenu()
        Using form As New Form()
            Dim menu As New ContextMenuStrip()
            Dim button As ButtonDropDown = ShowButton(form, menu)
            Paint(button).Dispose()
            Click(button, 90, 15)
            Assert.True(menu.Visible)

            ' The press on the item passes the filter that opening the menu installed.
            Dim listener = DirectCast(GetType(ButtonDropDown).GetField("MListener", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(button), IMessageFilter)
            ' The pointer is put back at once: later tests answer questions with keys, which go to the window under it.
            Dim pointer As Point = Cursor.Position
            Cursor.Position = New Point(menu.Left + 10, menu.Top + 10)
            Dim passed As Boolean = listener.PreFilterMessage(Message.Create(menu.Handle, Global.OBLEVIO.ButtonDropDown.WinApi.WM_LBUTTONDOWN, IntPtr.Zero, IntPtr.Zero))
            Cursor.Position = pointer
            Assert.False(passed)
            Application.DoEvents()
            Assert.True(menu.Visible)
            menu.Close()
        End Using
    End Sub
End Class
