' Typed data set ds_Wind: the formatted wind range of a trip.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Wind
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Wind")
    Dim t As New DataTable("tbl_Wind")
    t.Columns.Add("Wind", GetType(String))
    Tables.Add(t)
  End Sub

End Class
