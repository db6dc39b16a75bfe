' Typed data set ds_Tanks: one row per tank of the ship.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Tanks
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Tanks")
    Dim t As New DataTable("tbl_Tanks")
    t.Columns.Add("Tanks", GetType(String))
    Tables.Add(t)
  End Sub

End Class
