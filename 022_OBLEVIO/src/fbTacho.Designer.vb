Partial Class fbTacho
    Inherits System.Windows.Forms.Control

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
End Class
