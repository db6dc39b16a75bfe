Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class fbProgressBarTests
    <Fact>
    Public Sub ShowsTheProgressInEachLayout()
        Using form As New Form()
            Dim bar As New fbProgressBar With {.Size = New Size(200, 20), .BackColor = Color.White, .ShowText = False}
            form.Controls.Add(bar)
            form.CreateControl()
            Dim changed As Integer = 0
            AddHandler bar.ProgressChanged, Sub(s, e) changed += 1
            bar.Progress = 50
            bar.Progress = 150
            Assert.Equal(100, bar.Progress)
            Raise(bar, "OnKeyPress", New KeyPressEventArgs("5"c))
            Assert.Equal(50, bar.Progress)
            Assert.Equal(3, changed)

            For Each style In {fbProgressBar.eProgressLayout.Lava, fbProgressBar.eProgressLayout.Ornament, fbProgressBar.eProgressLayout.Water1, fbProgressBar.eProgressLayout.Water2}
                bar.ProgressLayout = style
                Using bmp = Paint(bar)
                    Assert.True(Near(Color.Gray, bmp.GetPixel(50, 10)), style.ToString())
                    Assert.True(Near(Color.White, bmp.GetPixel(150, 10)), style.ToString())
                End Using
            Next
        End Using
    End Sub
End Class
