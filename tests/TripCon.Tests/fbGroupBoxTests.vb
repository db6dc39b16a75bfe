Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class fbGroupBoxTests
    <Fact>
    Public Sub HeaderShowsProgressAndOpensTheMenu()
        Using form As New Form()
            Dim box As New fbGroupBox With {.Text = "Multimedia", .Size = New Size(200, 100), .BackColor = Color.White}
            Dim menu As New ContextMenuStrip()
            menu.Items.Add("Audio")
            box.ContextMenuStrip = menu
            form.Controls.Add(box)
            form.Show()
            box.ProgressColorStyle = fbGroupBox.eColorStyle.DefaultColor
            box.UnProgressColorStyle = fbGroupBox.eColorStyle.Flat
            box.Progress = 50
            Using bmp = Paint(box)
                Assert.True(Near(SystemColors.Highlight, bmp.GetPixel(40, box.HeaderRect.Height - 3)))
                Assert.False(Near(SystemColors.Highlight, bmp.GetPixel(140, box.HeaderRect.Height - 3)))
            End Using
            box.ProgressColorStyle = fbGroupBox.eColorStyle.Strong
            Using bmp = Paint(box)
                Assert.True(bmp.GetPixel(40, box.HeaderRect.Height * 3 \ 10).R > 200 AndAlso bmp.GetPixel(40, box.HeaderRect.Height * 3 \ 10).G < 60)
            End Using

            Dim headerClicks As Integer = 0
            AddHandler box.HeaderClick, Sub(s, e) headerClicks += 1
            Click(box, 10, 50)
            Assert.Equal(0, headerClicks)
            Click(box, 10, 3)
            Assert.Equal(1, headerClicks)
            Assert.True(menu.Visible)
            menu.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FocusFillsTheBodyAndFramesIt()
        Using form As New Form()
            Dim box As New fbGroupBox With {.Text = "Kurs", .Size = New Size(200, 100), .BackColor = Color.White,
                .FocusBlink = False, .FocusFillColor = Color.Yellow, .FocusColor = Color.Blue}
            box.Controls.Add(New TextBox With {.Location = New Point(10, 40)})
            form.Controls.Add(box)
            form.Show()

            Raise(box, "OnEnter", EventArgs.Empty)
            Using bmp = Paint(box)
                Assert.True(Near(Color.Yellow, bmp.GetPixel(100, 90)))
                Assert.True(Near(Color.Blue, bmp.GetPixel(100, 99)))
            End Using
            Raise(box, "OnLeave", EventArgs.Empty)
            Using bmp = Paint(box)
                Assert.True(Near(Color.White, bmp.GetPixel(100, 90)))
            End Using
        End Using
    End Sub
End Class
