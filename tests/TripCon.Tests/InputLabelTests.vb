Imports System.Globalization
Imports System.Threading
Imports OBLEVIO
Imports Xunit

<Collection("WinForms")>
Public Class InputLabelTests
    <Fact>
    Public Sub TypedDigitsRaiseTempValueChangedAndBecomeTheValue()
        Dim culture = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Using form As New Form()
                Dim label As New InputLabel With {.TempValueArt = InputLabel.TTempValueArt.tva_Litre, .MaxValue = 500, .DecimalCount = 1, .SmallChange = 0.1D, .Unit = "ltr"}
                form.Controls.Add(label)
                form.CreateControl()
                label.Value = 20
                Assert.Equal("20,0 ltr", label.Text)
                Dim temp As New List(Of String)
                Dim changed As Integer = 0
                AddHandler label.TempValueChanged, Sub(s, e) temp.Add(e.NewValue)
                AddHandler label.ValueChanged, Sub(s, e) changed += 1

                For Each c As Char In "42,5"
                    Raise(label, "OnKeyPress", New KeyPressEventArgs(c))
                Next
                Assert.Equal({"4", "42", "42,", "42,5"}, temp)
                Raise(label, "OnLeave", EventArgs.Empty)

                Assert.Equal(42.5, label.Value.Value)
                Assert.Equal("42,5 ltr", label.Text)
                Assert.Equal(1, changed)

                Raise(label, "OnKeyDown", New KeyEventArgs(Keys.PageUp))
                Assert.Equal(52.5, label.Value.Value)
                Raise(label, "OnKeyDown", New KeyEventArgs(Keys.End))
                Assert.Equal(500.0, label.Value.Value)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub DigitsTypedIntoAnUnsetLatitudeBecomeTheValue()
        Using form As New Form()
            Dim label As New InputLabel With {.TempValueArt = InputLabel.TTempValueArt.Latitude, .MaxValue = 5400, .SmallChange = 0.5D}
            form.Controls.Add(label)
            form.CreateControl()
            For Each c As Char In "5230500"
                Raise(label, "OnKeyPress", New KeyPressEventArgs(c))
            Next
            Raise(label, "OnLeave", EventArgs.Empty)
            Assert.Equal(3150.5, label.Value.Value)
        End Using
    End Sub
End Class
