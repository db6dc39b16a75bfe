Imports OBLEVIO.DBConnector.def

Namespace Classes
	''' <summary>
	''' Sorts weather reports by ReportDZ, newest first. CreateDZ decides only between equal report
	''' times, and whichever comparison decides is negated for descending order.
	''' </summary>
	Public Class SortWeatherDownByDate
		Implements IComparer(Of DC_Weather)
		Private OrderOfSort As SortOrder = SortOrder.Descending
		Private ObjectCompare As New CaseInsensitiveComparer()
		Friend Function Compare(x As DC_Weather, y As DC_Weather) As Integer Implements IComparer(Of DC_Weather).Compare

			Dim Date1, Date2 As Integer

			Date1 = ObjectCompare.Compare(x.ReportDZ, y.ReportDZ)
			Date2 = ObjectCompare.Compare(x.CreateDZ, y.CreateDZ)

			' Das Ergebnis in Abhängigkeit von der Sortierreihenfolge (auf- oder
			' absteigend) zurückgeben.
			If OrderOfSort = SortOrder.Ascending Then
				Compare = m_Tools.IIf(Date1 = 0, Date2, Date1)
			ElseIf OrderOfSort = SortOrder.Descending Then
				' Umkehrwert zurückgeben, da es als absteigende Liste angezeigt werden soll (-)
				Compare = m_Tools.IIf(Date1 = 0, -Date2, -Date1)
			Else
				' Null zurückgeben, um keine Auswirkung auf die Sortierposition zu bewirken
				Compare = 0
			End If

		End Function
	End Class

End Namespace
