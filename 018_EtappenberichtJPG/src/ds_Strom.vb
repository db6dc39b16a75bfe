' Typed data set ds_Strom: one row per power supply of the ship.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Strom
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Strom")
    Dim t As New DataTable("tbl_Strom")
    t.Columns.Add("Strom", GetType(String))
    Tables.Add(t)
  End Sub

End Class
