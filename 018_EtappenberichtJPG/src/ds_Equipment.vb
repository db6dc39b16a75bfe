' Typed data set ds_Equipment: the ship's equipment joined in one row.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Equipment
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Equipment")
    Dim t As New DataTable("tbl_Equipment")
    t.Columns.Add("Equipment", GetType(String))
    Tables.Add(t)
  End Sub

End Class
