Partial Class InputLabel
    Inherits System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
