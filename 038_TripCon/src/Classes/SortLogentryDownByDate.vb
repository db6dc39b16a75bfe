Imports OBLEVIO.DBConnector.def

Namespace Classes
	''' <summary>
	''' Orders ListView rows by TripDZ of the DC_LogDetails in each Tag, newest first.
	''' </summary>
	Public Class SortLogentryDownByDate
		Implements IComparer
		''' <summary>
		''' Never reassigned in this class, so the order is always descending.
		''' </summary>
		Private OrderOfSort As SortOrder = SortOrder.Descending
		Private ObjectCompare As New CaseInsensitiveComparer()
		Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
			Dim itemX As ListViewItem = DirectCast(x, ListViewItem)
			Dim itemY As ListViewItem = DirectCast(y, ListViewItem)

			Dim Trip1 As DC_LogDetails = itemX.Tag
			Dim Trip2 As DC_LogDetails = itemY.Tag

			Dim Date1 As Date = Trip1.TripDZ
			Dim Date2 As Date = Trip2.TripDZ

			' Das Ergebnis in Abhängigkeit von der Sortierreihenfolge (auf- oder
			' absteigend) zurückgeben.
			Dim CompVal As Integer = ObjectCompare.Compare(Date1, Date2)
			If OrderOfSort = SortOrder.Ascending Then
				Compare = CompVal
			ElseIf OrderOfSort = SortOrder.Descending Then
				' Umkehrwert zurückgeben, da es als absteigende Liste angezeigt werden soll (-)
				Compare = - CompVal
			Else
				' Null zurückgeben, um keine Auswirkung auf die Sortierposition zu bewirken
				Compare = 0
			End If
		End Function
	End Class
End Namespace
