Namespace Classes
Partial Public Class SortTripsDownByDate
    Implements IComparer
    ''' <summary>
    ''' Defaults to descending, newest first, like the other date sorters.
    ''' </summary>
    Private OrderOfSort As SortOrder = SortOrder.Descending
    Private ObjectCompare As New CaseInsensitiveComparer()

End Class

End Namespace
