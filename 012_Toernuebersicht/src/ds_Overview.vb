' Typed data set ds_Overview: the overview image of the trips.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Overview
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Overview")
    Dim t As New DataTable("tbl_Overview")
    t.Columns.Add("Image", GetType(Byte()))
    Tables.Add(t)
  End Sub

End Class
