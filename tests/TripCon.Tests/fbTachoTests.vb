Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class fbTachoTests
    <Fact>
    Public Sub ValueTurnsTheNeedleWithinTheScale()
        Using form As New Form()
            Dim tacho As New fbTacho With {.Size = New Size(141, 141), .Radius = 70, .Center = New Point(70, 70)}
            tacho._Design = fbTacho.eDesign.td_kreisRechtSchwarz
            tacho.MaxValue = 4000
            form.Controls.Add(tacho)
            form.CreateControl()

            tacho.Value = 2000
            Assert.Equal(tacho.AngleStart + tacho.AngleSweep \ 2, tacho.Angle)
            tacho.Value = 5000
            Assert.Equal(4000.0, tacho.Value)
            Assert.Equal(tacho.AngleStart + tacho.AngleSweep, tacho.Angle)
            Paint(tacho).Dispose()
        End Using
    End Sub
End Class
