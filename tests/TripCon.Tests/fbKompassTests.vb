Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class fbKompassTests
    <Fact>
    Public Sub ShowsTheCourseAndNoValue()
        Using form As New Form()
            Dim compass As New fbKompass With {.Size = New Size(150, 150), .AllowNoValue = True,
                .Border = fbKompass.eBorder.airealBevelBorder, .Needle = fbKompass.eNeedle.outerBlack}
            form.Controls.Add(compass)
            form.CreateControl()
            Dim changed As Integer = 0
            AddHandler compass.AngleChanged, Sub(s, e) changed += 1

            compass.Angle = 725
            Assert.Equal(5, compass.Angle)
            Assert.Equal("5°", compass.SubText)
            compass.Angle = 5
            Assert.Equal(1, changed)
            compass.Angle = Nothing
            Assert.Equal(compass.NoValue, compass.SubText)
            Assert.Equal(2, changed)

            For Each border In {fbKompass.eBorder.Iron1_3D, fbKompass.eBorder.Iron2_3D, fbKompass.eBorder.Lava1_3D, fbKompass.eBorder.Univ1_3D, fbKompass.eBorder.Wood1_3D, fbKompass.eBorder.Wood2_3D}
                compass.Border = border
                Paint(compass).Dispose()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LineNeedlePointsToTheCourse()
        Using form As New Form()
            Dim compass As New fbKompass With {.Size = New Size(150, 150), .Needle = fbKompass.eNeedle.outerBlack, .NeedleColor = Color.Red}
            form.Controls.Add(compass)
            form.Show()
            compass.Angle = 90
            Dim east As Integer = 0
            Dim west As Integer = 0
            Using bmp = Paint(compass)
                For x As Integer = 0 To bmp.Width - 1
                    For y As Integer = 0 To bmp.Height - 1
                        Dim c As Color = bmp.GetPixel(x, y)
                        If c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80 Then
                            If x > 75 Then east += 1 Else west += 1
                        End If
                    Next
                Next
            End Using
            Assert.True(east > 0)
            Assert.Equal(0, west)
        End Using
    End Sub
End Class
