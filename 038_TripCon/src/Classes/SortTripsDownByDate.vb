' Compares two ListView rows by StartDZ for ListView sorting. OrderOfSort starts as Descending,
' which puts the latest start first. Each Tag must hold a DV_TripDetails, or the CType fails.
Namespace Classes
Partial Public Class SortTripsDownByDate
    Implements IComparer
    Private OrderOfSort As SortOrder = SortOrder.Descending
    Private ObjectCompare As New CaseInsensitiveComparer()

    ''' <summary>
    ''' Orders ListView rows by StartDZ of the DV_TripDetails in each Tag.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim Trip1 As OBLEVIO.DBConnector.def.DV_TripDetails = CType(DirectCast(x, ListViewItem).Tag, OBLEVIO.DBConnector.def.DV_TripDetails)
        Dim Trip2 As OBLEVIO.DBConnector.def.DV_TripDetails = CType(DirectCast(y, ListViewItem).Tag, OBLEVIO.DBConnector.def.DV_TripDetails)

        Dim CompVal As Integer = ObjectCompare.Compare(Trip1.StartDZ, Trip2.StartDZ)
        If OrderOfSort = SortOrder.Ascending Then
            Return CompVal
        ElseIf OrderOfSort = SortOrder.Descending Then
            ' Negating the comparer result reverses the order; any other order value treats all
            ' rows as equal.
            Return -CompVal
        Else
            Return 0
        End If
    End Function

End Class

End Namespace
