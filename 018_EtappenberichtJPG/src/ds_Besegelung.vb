' Typed data set ds_Besegelung: one row per sail of the ship.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Besegelung
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Besegelung")
    Dim t As New DataTable("tbl_Besegelung")
    t.Columns.Add("Segel", GetType(String))
    Tables.Add(t)
  End Sub

End Class
