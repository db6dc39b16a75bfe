' Typed data set ds_Clouds: one row per cloud label of a trip.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Clouds
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Clouds")
    Dim t As New DataTable("tbl_Clouds")
    t.Columns.Add("Bewoelkung", GetType(String))
    Tables.Add(t)
  End Sub

End Class
