' Lists DV_ParamValue entries in a scrollable, fill-docked panel, one row per entry with a name
' label and a NumericUpDown count under two translated headings. pItem keeps the rows in display
' order, and each row's controls carry their index in Tag. A count change is routed through
' Anzahl_ValueChanged to the ValueChanged event with the row's entry and count. DelItem removes a
' row and calls RePosition so positions and Tags close the gap; GetItems and SetItem read and
' write counts.
Imports OBLEVIO.DBConnector.def

Namespace Classes
	Public Class LSStrom
		Inherits UserControl

		Private w1 As Integer = 150
		Private TopDist As Integer = 35
		Private pItem As New List(Of TItem)

		Private Class TItem
			Friend Name As Label
			Friend Anzahl As NumericUpDown
			Friend Strom As DV_ParamValue
		End Class

		Friend Class LSStromEventArgs
			Inherits EventArgs
			Private pStrom As DV_ParamValue
			Private pAnzahl As Integer
			Public Sub New(mStrom As DV_ParamValue, mAnzahl As Integer)
				pStrom = mStrom
				pAnzahl = mAnzahl
			End Sub
			Public ReadOnly Property Strom As DV_ParamValue
				Get
					Return pStrom
				End Get
			End Property
			Public ReadOnly Property Anzahl As Integer
				Get
					Return pAnzahl
				End Get
			End Property
		End Class

		Friend Event ValueChanged(sender As Object, e As LSStromEventArgs)

		#Region "IDisposable Added by VB.NET"

		Private disposedValue As Boolean = False        ' Zur Erkennung redundanter Aufrufe

		' IDisposable
		Protected Overloads Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				If disposing Then
					While Me.Controls.Count > 0
						Me.Controls(0).Dispose()
					End While
				End If
			End If
			Me.disposedValue = True
			MyBase.Dispose(disposing)
		End Sub

		' Dieser Code wurde von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
		Public Overloads Sub Dispose()
			' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in der obigen Dispose(disposing As Boolean)-Überlebestellung ein.
			Dispose(True)
		End Sub

		#End Region

		Public Sub New()
			Me.AutoScroll = True
			Me.Dock = DockStyle.Fill

			Dim TextLbl As Label
			TextLbl = New Label
			TextLbl.Location = New Point(10, 10)
			TextLbl.Text = m_Translation.TT.GetText(eLabelID.Strom)
			TextLbl.AutoSize = True
			Me.Controls.Add(TextLbl)

			TextLbl = New Label
			TextLbl.Location = New Point(w1 + 10, 10)
			TextLbl.Text = m_Translation.TT.GetText(eLabelID.Anzahl)
			TextLbl.AutoSize = True
			Me.Controls.Add(TextLbl)
		End Sub

		Private Sub Anzahl_ValueChanged(sender As Object, e As EventArgs)
			' Tag holds the row position, set in AddItem and RePosition, and indexes pItem.
			Dim Tag As Integer = DirectCast(sender, NumericUpDown).Tag
			Dim Item As TItem = pItem(Tag)
			' Value is a Decimal and is narrowed to Integer for LSStromEventArgs.
			RaiseEvent ValueChanged(Me, New LSStromEventArgs(Item.Strom, Item.Anzahl.Value))
		End Sub

		''' <summary>
		''' Returns the new row index, or -1 after disposing the partly built controls. Row Y is Pos
		''' * (Font.Height + 10) + TopDist; with a font height of 13, row 2 lands at 2 * 23 + 35 =
		''' 81, leaving the first 35 px for the headings.
		''' </summary>
		Friend Function AddItem(Strom As DV_ParamValue) As Integer

			Dim Pos As Integer = pItem.Count
			Dim Item As New TItem

			Try
				With Item
					.Strom = Strom
					.Name = New Label
					.Name.Tag = Pos

					.Anzahl = New NumericUpDown
					.Anzahl.Width = 50
					.Anzahl.Tag = Pos
					.Anzahl.Value = 1
					.Anzahl.Minimum = 1
					' The handler is hooked up after the initial Value is set, so creating a row
					' raises no ValueChanged. Maximum stays at the NumericUpDown default of 100.
					AddHandler .Anzahl.ValueChanged, AddressOf Anzahl_ValueChanged

					.Name.Text = Strom.ToString
					.Name.AutoSize = True

					Dim Y As Integer = (Pos * (Me.Font.Height + 10)) + TopDist
					.Name.Location = New Point(10, Y)
					.Anzahl.Location = New Point(w1 + 10, Y)

					Me.Controls.Add(.Name)
					Me.Controls.Add(.Anzahl)
				End With

				pItem.Add(Item)

				Return pItem.Count - 1

			Catch ex As Exception
				With Item
					If Not IsNothing(.Name) Then .Name.Dispose()
					If Not IsNothing(.Anzahl) Then .Anzahl.Dispose()
				End With
				Item = Nothing
				Return -1
			End Try

		End Function

		''' <summary>
		''' IDs of 0 or below are ignored. Only the first matching row is removed, and the method
		''' returns right away because RemoveAt shifts the remaining rows under the running loop.
		''' </summary>
		Friend Sub DelItem(StromID As Integer)
			If StromID > 0 Then
				For i As Integer = 0 To pItem.Count - 1
					Dim Item As TItem = pItem(i)
					If Item.Strom.ID = StromID Then
						Item.Anzahl.Dispose()
						Item.Name.Dispose()
						pItem.RemoveAt(i)
						RePosition()
						Return
					End If
				Next
			End If
		End Sub

		Private Sub RePosition()
			' Scroll is reset to the origin so the Y values computed below are applied in
			' unscrolled coordinates.
			Me.AutoScrollPosition = New Point(0, 0)
			For i As Integer = 0 To pItem.Count - 1
				Dim Y As Integer = (i * (Me.Font.Height + 10)) + TopDist
				Dim Item As TItem = pItem(i)
				Item.Name.Location = New Point(10, Y)
				Item.Anzahl.Location = New Point(w1 + 10, Y)
				Item.Name.Tag = i
				Item.Anzahl.Tag = i
			Next
		End Sub

		''' <summary>
		''' ausser is a row index to leave out, not an ID; the default -1 matches no row.
		''' </summary>
		Friend Function GetItems(Optional ausser As Integer = -1) As List(Of TStromDetail)

			Dim aList As New List(Of TStromDetail)
			For i As Integer = 0 To pItem.Count - 1
				If i <> ausser Then
					Dim Item As TItem = pItem(i)
					Dim aItem As New TStromDetail
					aItem.Strom = Item.Strom
					aItem.Anz = Item.Anzahl.Value
					aList.Add(aItem)
				End If
			Next

			Return aList

		End Function

		''' <summary>
		''' Setting Value raises ValueChanged through Anzahl_ValueChanged, so listeners hear about
		''' changes made from code too. The count must lie between 1 and 100 or the control throws.
		''' </summary>
		Friend Sub SetItem(StromID As Integer, Anzahl As Integer)
			If IsNothing(pItem) OrElse pItem.Count = 0 Then Exit Sub
			For i As Integer = 0 To pItem.Count - 1
				Dim Item As TItem = pItem(i)
				If Item.Strom.ID = StromID Then
					Item.Anzahl.Value = Anzahl
					Exit Sub
				End If
			Next
		End Sub


		''' <summary>
		''' The dispose loop also removes the two heading labels, so they are rebuilt as in the
		''' constructor.
		''' </summary>
		Friend Sub Clear()
			pItem.Clear()
			While Me.Controls.Count > 0
				Me.Controls(0).Dispose()
			End While

			Dim TextLbl As Label
			TextLbl = New Label
			TextLbl.Location = New Point(10, 10)
			TextLbl.Text = m_Translation.TT.GetText(eLabelID.Strom)
			TextLbl.AutoSize = True
			Me.Controls.Add(TextLbl)

			TextLbl = New Label
			TextLbl.Location = New Point(w1 + 10, 10)
			TextLbl.Text = m_Translation.TT.GetText(eLabelID.Anzahl)
			TextLbl.AutoSize = True
			Me.Controls.Add(TextLbl)
		End Sub

		Protected Overrides Sub OnResize(e As System.EventArgs)
			MyBase.OnResize(e)
		End Sub

	End Class
End Namespace
