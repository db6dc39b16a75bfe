' Shows one column per engine in a scrollable, fill-docked panel: a caption label, a rev counter
' dial and an oil pressure half dial, both fbTacho controls. AddItem creates, lays out and adds
' these controls, then records them in pItem; the list position also goes into each dial's Tag.
' SelectItem pushes values into the dials of one engine ID, GetSelectedItems reads the dial values
' back, and Clear drops the list and disposes every child control. AddItem only appends, so
' reloading needs Clear first.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Namespace Classes
	Public Class LSMotor
		Inherits UserControl

		Private TopDist As Integer = 2
		Private pItem As New List(Of TItem)

		Private Class TItem
			Friend Motor As def.DC_Engine
			Friend Comment As Label
			Friend RevCounter As fbTacho
			Friend OilPressure As fbTacho
			Friend dummy As fbTacho
		End Class

		Friend ReadOnly Property Count As Integer
			Get
				Return pItem.Count
			End Get
		End Property

		#Region "IDisposable Added by VB.NET"

		Private disposedValue As Boolean = False        ' Zur Erkennung redundanter Aufrufe

		' IDisposable
		Protected Overloads Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				If disposing Then
					' Disposing a child control also removes it from Controls, so taking item 0 on
					' each pass empties the collection; a loop over rising indexes would skip
					' controls.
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
		End Sub

		''' <summary>
		''' Converts a value range into degrees of a half dial starting at 180. With maxvalue 10,
		''' from 1 to 2 gives StartAngle 198 and SweepAngle 18. maxvalue must be above 0, as 0 gives
		''' an infinite angle and the Integer conversion throws.
		''' </summary>
		Private Function GetArcColor(color As Color, fromvalue As Double, tovalue As Double, maxvalue As Double) As fbTacho.TArcColor
			Dim StartAngle As Integer = 180 + (180 / maxvalue * fromvalue)
			Dim SweepAngle As Integer = (180 / maxvalue * (tovalue - fromvalue))
			Dim MyArcColor As New fbTacho.TArcColor With {.Color = color, .StartAngle = StartAngle, .SweepAngle = SweepAngle}
			Return MyArcColor
		End Function

		''' <summary>
		''' ClearSweepColor runs first so repeated calls do not stack bands. Red covers 0 to 1,
		''' yellow 1 to 2 and green 2 to MaxValue; with MaxValue 5, green starts at 252 degrees and
		''' sweeps 108.
		''' </summary>
		Private Sub SetColor(tacho As fbTacho)
			tacho.ClearSweepColor()

			Dim maxValue As Double = tacho.MaxValue

			' Farbbereich
			tacho.AddSweepColor(GetArcColor(Color.Red, 0, 1, maxValue))
			tacho.AddSweepColor(GetArcColor(Color.Yellow, 1, 2, maxValue))
			tacho.AddSweepColor(GetArcColor(Color.Green, 2, maxValue, maxValue))
		End Sub

		''' <summary>
		''' Returns the new item's index, or -1 if building any control throws; in that case the
		''' controls created so far are disposed and pItem stays unchanged. Columns sit 171 px apart
		''' (dial width 141 plus 30) from x = 10, so Pos 2 gets Left 352. Center instead puts the
		''' column in the middle of the current width regardless of Pos.
		''' </summary>
		Friend Function AddItem(Motor As def.DC_Engine, Center As Boolean, Optional pReadOnly As Boolean = False) As Integer

			Dim Pos As Integer = pItem.Count
			Dim Item As New TItem

			Dim ItemPos As Integer = -1
			Try
				With Item
					.Motor = Motor
					'Comment
					Dim bWidth = 141
					.Comment = New Label
					.Comment.AutoSize = False
					.Comment.Width = bWidth
					.Comment.TextAlign = ContentAlignment.MiddleCenter
					'Revcounter
					.RevCounter = New fbTacho
					.RevCounter.Size = New Size(bWidth, bWidth)
					.RevCounter.Radius = bWidth \ 2
					.RevCounter.Center = New Point(bWidth \ 2, bWidth \ 2)
					'Oilpressure
					.OilPressure = New fbTacho
					.OilPressure.Size = New Size(bWidth, bWidth \ 2 + 10)
					.OilPressure.Radius = bWidth \ 2
					.OilPressure.Center = New Point(bWidth \ 2, bWidth \ 2)
					.OilPressure.DecimalCount = 1

					.Comment.Text = Motor.Comment

					Dim Top As Integer = Me.TopDist
					Dim Left As Integer = Pos * (.RevCounter.Width + 30) + 10
					If Center Then
						Left = (Me.Width - .RevCounter.Width) \ 2
					End If

					.Comment.Location = New Point(Left, Top)
					Me.Controls.Add(.Comment)

					' Each control starts TopDist (2 px) below the one above it.
					Top += .Comment.Height + Me.TopDist


					.RevCounter.BorderFillColor = Color.White
					' Disabled dials are how pReadOnly keeps the user from changing values.
					.RevCounter.Enabled = Not pReadOnly
					.RevCounter.Tag = Pos
					.RevCounter._Design = fbTacho.eDesign.td_kreisRechtSchwarz
					.RevCounter.MaxValue = Motor.RevCounter.Maxi
					.RevCounter.SmallChange = Motor.RevCounter.Step
					.RevCounter.LargeChange = Motor.RevCounter.Step
					.RevCounter.SkalMainAnz = 5
					.RevCounter.MainText = ""
					.RevCounter.Location = New Point(Left, Top)
					.RevCounter.SubText = m_Translation.TT.GetText(eLabelID.RevCounter)
					Me.Controls.Add(.RevCounter)

					Top += .RevCounter.Height + Me.TopDist
					' The final oil pressure height is Width \ 2 + 5, which is 75 px for width
					' 141, replacing the 80 px set when the control was created.
					.OilPressure.Height = .OilPressure.Width \ 2 + 5
					.OilPressure.BorderFillColor = Color.White
					.OilPressure.Enabled = Not pReadOnly
					.OilPressure.Tag = Pos
					.OilPressure._Design = fbTacho.eDesign.td_JustRandSchwarz
					.OilPressure.MaxValue = Motor.OilPressure.Maxi
					.OilPressure.SmallChange = Motor.OilPressure.Step
					.OilPressure.LargeChange = Motor.OilPressure.Step
					.OilPressure.SkalMainAnz = 5
					.OilPressure.Location = New Point(Left, Top)
					.OilPressure.MainText = String.Format("{0} ({1})", m_Translation.TT.GetText(eLabelID.OilPressure),
						m_Translation.TT.GetText(eLabelID.Bars))
					' SetColor reads MaxValue, so it must run after MaxValue is assigned above;
					' otherwise the bands would be scaled to the old maximum.
					SetColor(.OilPressure)
					Me.Controls.Add(.OilPressure)
				End With

				pItem.Add(Item)

				ItemPos = pItem.Count - 1

			Catch ex As Exception
				With Item
					If Not IsNothing(.Comment) Then .Comment.Dispose()
					If Not IsNothing(.RevCounter) Then .RevCounter.Dispose()
					If Not IsNothing(.OilPressure) Then .OilPressure.Dispose()
				End With
				Item = Nothing
			End Try
			Return ItemPos
		End Function

		''' <summary>
		''' Returns an entry for every item in pItem order, whatever its state, with the current oil
		''' pressure and rev counter values read from the dials.
		''' </summary>
		Friend Function GetSelectedItems() As List(Of TMotorDetail)
			Dim aList As New List(Of TMotorDetail)
			For i As Integer = 0 To pItem.Count - 1
				Dim Item As TItem = pItem(i)

				Dim Index As New TMotorDetail
				With Index
					.Motor = Item.Motor
					.OilPressure = Item.OilPressure.Value
					.RevCount = Item.RevCounter.Value
				End With
				aList.Add(Index)
			Next
			Return aList
		End Function

		''' <summary>
		''' Updates only the first item whose Motor.ID matches; an unknown ID or an empty list
		''' leaves everything unchanged.
		''' </summary>
		Friend Sub SelectItem(EngineID As Integer, OilPressure As Double, RevCount As Integer)
			If IsNothing(pItem) OrElse pItem.Count = 0 Then Exit Sub
			For i As Integer = 0 To pItem.Count - 1
				Dim Item As TItem = pItem(i)
				If Item.Motor.ID = EngineID Then
					Item.OilPressure.Value = OilPressure
					Item.RevCounter.Value = RevCount
					Exit Sub
				End If
			Next
		End Sub


		''' <summary>
		''' Emptying pItem resets the next Pos to 0, so the following AddItem lays out from the
		''' first column again.
		''' </summary>
		Friend Sub Clear()
			pItem.Clear()
			While Me.Controls.Count > 0
				Me.Controls(0).Dispose()
			End While
		End Sub

		Protected Overrides Sub OnResize(e As System.EventArgs)
			MyBase.OnResize(e)
		End Sub

	End Class
End Namespace
