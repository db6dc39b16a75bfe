' Typed data set ds_Sails: the sails set at a log entry.
' Written from the columns the report programs fill (the designer file was not in the first commit).
Public Class ds_Sails
  Inherits DataSet

  Public Sub New()
    MyBase.New("ds_Sails")
    Dim t As New DataTable("tbl_Sails")
    t.Columns.Add("ID", GetType(Integer))
    t.Columns.Add("SegelStatus", GetType(String))
    t.Columns.Add("Anzeigen", GetType(String))
    Tables.Add(t)
  End Sub

End Class
