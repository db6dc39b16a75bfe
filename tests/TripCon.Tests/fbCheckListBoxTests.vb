Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class fbCheckListBoxTests
    Private Class CheckList
        Inherits fbCheckListBox
        Sub Draw(e As DrawItemEventArgs)
            OnDrawItem(e)
        End Sub
    End Class

    <Fact>
    Public Sub ChecksItemsAndDrawsTheirBoxAndImage()
        Using form As New Form()
            Dim list As New CheckList With {.Size = New Size(200, 100), .FocusWidth = 0}
            form.Controls.Add(list)
            form.CreateControl()
            Dim image As New Bitmap(10, 10)
            Using g = Graphics.FromImage(image)
                g.Clear(Color.Red)
            End Using
            list.Items.Add(New ObjImageItem("Genua"))
            list.Items.Add(New ImageItem(Of String)("Fock", image))
            list.SetItemChecked(1, True)

            Assert.Equal(1, list.CheckedItems.Count)
            Assert.Equal("Fock", list.CheckedItems(0).ToString())
            Assert.Equal("Fock", CType(list.Items(1), ImageItem(Of String)).Item)

            Dim h As Integer = list.ItemHeight
            Using unchecked As New Bitmap(200, h), checkedBmp As New Bitmap(200, h)
                For Each pair In {Tuple.Create(0, unchecked), Tuple.Create(1, checkedBmp)}
                    Using g = Graphics.FromImage(pair.Item2)
                        g.Clear(Color.White)
                        list.Draw(New DrawItemEventArgs(g, list.Font, New Rectangle(0, 0, 200, h), pair.Item1, DrawItemState.None))
                    End Using
                Next
                Assert.True(Near(Color.Red, checkedBmp.GetPixel(2, 1 + (h - 10) \ 2 + 2)))
                Assert.True(DarkPixels(checkedBmp, 10, 10 + list.Font.Height + 4) > DarkPixels(unchecked, 0, list.Font.Height))
            End Using
        End Using
    End Sub

    Private Function DarkPixels(bmp As Bitmap, x0 As Integer, x1 As Integer) As Integer
        Dim n As Integer = 0
        For x As Integer = x0 To Math.Min(x1, bmp.Width - 1)
            For y As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).R < 100 Then n += 1
            Next
        Next
        Return n
    End Function
End Class
