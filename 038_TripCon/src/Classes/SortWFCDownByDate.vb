' Orders ListView rows by a timestamp built from their first two columns. Column 0 is parsed as a
' date and taken as an OLE Automation day count, and m_Tools.StrToDbl of column 1 divided by 10000
' is added to it, so 5000 there adds half a day. Rows with an empty column 0 go after all others.
Imports OBLEVIO.DBConnector.def

Namespace Classes
	Public Class SortWFCDownByDate
		Implements IComparer
		Private OrderOfSort As SortOrder = SortOrder.Descending
		Private ObjectCompare As New CaseInsensitiveComparer()
		Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
			Dim CompVal As Integer
			Dim itemX As ListViewItem = DirectCast(x, ListViewItem)
			Dim itemY As ListViewItem = DirectCast(y, ListViewItem)

			' This check runs before the order flip, so empty rows stay last in either direction
			' and compare equal to each other.
			If itemX.SubItems(0).Text = String.Empty Then Return If(itemY.SubItems(0).Text = String.Empty, 0, 1)
			If itemY.SubItems(0).Text = String.Empty Then Return -1

			Dim WFC1 As DV_WFC_Content_Details = itemX.Tag
			Dim WFC2 As DV_WFC_Content_Details = itemY.Tag

			Dim sTime As String = String.Empty

			Try

				sTime = itemX.SubItems(0).Text
				Dim WfcDate1 As Double
				WfcDate1 = DateTime.Parse(sTime).ToOADate

				sTime = itemX.SubItems(1).Text
				WfcDate1 += m_Tools.StrToDbl(sTime) / 10000

				sTime = itemY.SubItems(0).Text
				Dim WfcDate2 As Double
				WfcDate2 = DateTime.Parse(sTime).ToOADate

				sTime = itemY.SubItems(1).Text
				WfcDate2 += m_Tools.StrToDbl(sTime) / 10000

				' Das Ergebnis in Abhängigkeit von der Sortierreihenfolge (auf- oder
				' absteigend) zurückgeben.
				CompVal = ObjectCompare.Compare(WfcDate1, WfcDate2)

				If OrderOfSort = SortOrder.Ascending Then
					Compare = CompVal
				ElseIf OrderOfSort = SortOrder.Descending Then
					' Umkehrwert zurückgeben, da es als absteigende Liste angezeigt werden soll (-)
					Compare = -CompVal
				Else
					' Null zurückgeben, um keine Auswirkung auf die Sortierposition zu bewirken
					Compare = 0
				End If
			Catch ex As Exception
				' On a parse error the failing text is shown and CompVal, still 0, is returned, so
				' the pair counts as equal.
				DialogBox.Show(sTime & vbNewLine & ex.ToString, m_Tools.MainForm.DlgStyle_Error, 0, 0)
				Return CompVal
			End Try
		End Function
	End Class
End Namespace
