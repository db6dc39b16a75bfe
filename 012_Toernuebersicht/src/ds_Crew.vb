' Typed data set ds_Crew: one row per crew member of a trip.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Crew
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Crew")
    Dim t As New DataTable("tbl_Crew")
    t.Columns.Add("Lastname", GetType(String))
    t.Columns.Add("Firstname", GetType(String))
    t.Columns.Add("Job", GetType(String))
    t.Columns.Add("Email", GetType(String))
    t.Columns.Add("ID", GetType(Integer))
    t.Columns.Add("Index", GetType(Integer))
    Tables.Add(t)
  End Sub

End Class
