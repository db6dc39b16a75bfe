' Typed data set ds_Luftdruck: the formatted air pressure range of a trip.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Luftdruck
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Luftdruck")
    Dim t As New DataTable("tbl_Luftdruck")
    t.Columns.Add("Luftdruck", GetType(String))
    Tables.Add(t)
  End Sub

End Class
