' Shows a scrolling list of a ship's sails and engines, one row each with a name label and a
' control for its state: a drop-down of reef or engine states or, for roller reefing, a bar the
' user drags to a percentage. The choice lists pBindereffs, pNoneReff and pMotorStatus are copied
' into each drop-down when its row is added, so they must be filled before AddItem and AddMotor
' are called. Each row's control carries its row index in Tag, which the focus and mouse handlers
' use to find the row in pItem. GetSegelStatus and GetMotorStatus read the rows back, the Set
' methods change them afterwards, and Clear empties the list so rows can be rebuilt.
Option Explicit On
Option Strict On
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.CircleComboBox
Imports TripCon.m_Translation
Imports System.Windows.Forms

Namespace Classes
	Public Class LSSegel
		Inherits UserControl
		Public Sub New()
			MyBase.New()
			' Rows are stacked downward without limit, so scrolling is what keeps long sail lists
			' reachable inside the filled parent.
			Me.AutoScroll = True
			Me.Dock = System.Windows.Forms.DockStyle.Fill
			Me.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
			' With an automatic delay of zero, the tooltips holding full sail or engine names
			' appear at once.
			info.AutomaticDelay = 0
		End Sub

		''' <summary>
		''' One row of the list: Status is built for drop-down rows, RollStatus only for roller-reef
		''' rows, and Tag holds the sail or engine the row stands for, which is how the read-back
		''' methods tell the two kinds apart.
		''' </summary>
		Private Class TItem
			Friend Name As Label
			Friend Status As CircleComboBox
			Friend RollStatus As OBLEVIO.fbProgressBar
			Friend Tag As Object
			Friend Segelart As eSegelart
		End Class
		Friend Enum eSegelart
			Ohne_Reff = 0
			Bindereff = 1
			Rollreff = 2
			Motor = 3
		End Enum
		Private Enum eLastSegel
			keines = 0
			Grosssegel = 1
			Vorsegel = 2
		End Enum
		''' <summary>
		''' Width of the name column; every state control starts at w1 + 10, and names are
		''' abbreviated to this width.
		''' </summary>
		Private w1 As Integer = 130
		Private TopDist As Integer = 5
		Private info As New ToolTip
		''' <summary>
		''' A row's position in this list equals the index stored in its controls' Tag, so rows may
		''' only be appended here or cleared together with the controls.
		''' </summary>
		Private pItem As New List(Of TItem)
		Friend pBindereffs As New List(Of CircleComboBox.TPercentObj)
		Friend pNoneReff As New List(Of CircleComboBox.TPercentObj)
		Friend pMotorStatus As New List(Of CircleComboBox.TPercentObj)
		''' <summary>
		''' Counts the extra 20-pixel gaps inserted where the sail list switches between the type-31
		''' and type-32 groups.
		''' </summary>
		Private AddPlatz As Integer = 0
		Private LastSegel As eLastSegel
		Friend ReadOnly Property Count() As Integer
			Get
				Return pItem.Count
			End Get
		End Property

		Private Sub Status_OnEnter(sender As Object, e As EventArgs)
			Dim Index As Integer = CInt(CType(sender, ComboBox).Tag)
			pItem(Index).Name.ForeColor = Color.Red
		End Sub
		Private Sub Status_OnLeave(sender As Object, e As EventArgs)
			Dim Index As Integer = CInt(CType(sender, ComboBox).Tag)
			pItem(Index).Name.ForeColor = SystemColors.WindowText
		End Sub
		Friend Function AddItem(Segel As def.DV_ShipSail,
								Segelart As eSegelart,
								State As Integer,
								Optional pReadOnly As Boolean = False) As Integer
			Dim ret As Integer = -1
			' Gaps appear only at a switch between groups: a type-32 sail directly after a type-31
			' one, or a type-31 sail after a non-31 one. The first sail never gets a gap because
			' LastSegel starts at keines.
			If Segel.SailNameReduced.SailTypeLabelID = 32 And LastSegel = eLastSegel.Grosssegel Then 'Genacker oder Spi bei neuen Segeln nach Grosssegel
				AddPlatz += 1
				LastSegel = eLastSegel.Vorsegel
			ElseIf Segel.SailNameReduced.SailTypeLabelID = 31 And LastSegel = eLastSegel.Vorsegel Then 'Grosssegel bei neuen Segeln nach Genacker oder Spi
				AddPlatz += 1
				LastSegel = eLastSegel.Grosssegel
			ElseIf Segel.SailNameReduced.SailTypeLabelID = 31 Then 'Grosssegel
				LastSegel = eLastSegel.Grosssegel
			Else
				LastSegel = eLastSegel.Vorsegel
			End If
			Dim Index As Integer = pItem.Count
			Dim Item As New TItem
			' Made only so a roller-reef bar can copy a drop-down's default height; the Finally
			' block disposes it on every path.
			Dim CircleComboBox As New CircleComboBox
			Try
				With Item
					.Tag = Segel
					.Name = New Label
					.Name.Text = abbreviateText(Segel.SailNameReduced.Sail, 130)
					If .Name.Text <> Segel.SailNameReduced.Sail Then info.SetToolTip(.Name, Segel.SailNameReduced.Sail)
					.Name.AutoSize = True
					.Name.ForeColor = SystemColors.WindowText
					' Example: row 3 after one group switch lies at 3 * (font height + 10) + 5 +
					' 20 pixels.
					Dim top As Integer = Index * (Font.Height + 10) + TopDist + AddPlatz * 20
					.Name.Location = New Point(10, top)
					Controls.Add(.Name)

					.Segelart = Segelart
					Select Case Segelart
						Case eSegelart.Bindereff
							.Status = New CircleComboBox
							.Status.Enabled = Not pReadOnly
							.Status.Tag = Index
							.Status.Width = 185
							AddHandler .Status.Enter, AddressOf Status_OnEnter
							AddHandler .Status.Leave, AddressOf Status_OnLeave
							' Unless a Bindereff entry's LabelID equals State, the last entry
							' stays selected; if several entries match, the last of them wins.
							Dim SelectedIndex As Integer
							If pBindereffs.Count > 0 Then
								SelectedIndex = pBindereffs.Count - 1
								Dim ind As Integer
								For Each Bindereff As CircleComboBox.TPercentObj In pBindereffs
									ind = .Status.Items.Add(Bindereff)
									If CType(Bindereff.Item, def.DV_ParamValue).LabelID = State Then SelectedIndex = ind
								Next
								.Status.SelectedIndex = SelectedIndex
							End If
							.Status.Location = New Point(w1 + 10, top)
							.Status.DropDownStyle = ComboBoxStyle.DropDownList
							Controls.Add(.Status)
						Case eSegelart.Ohne_Reff
							.Status = New CircleComboBox
							.Status.Tag = Index
							.Status.Enabled = Not pReadOnly
							.Status.Width = 185
							AddHandler .Status.Enter, AddressOf Status_OnEnter
							AddHandler .Status.Leave, AddressOf Status_OnLeave
							Dim SelectedIndex As Integer
							If pNoneReff.Count > 0 Then
								SelectedIndex = pNoneReff.Count - 1
								Dim ind As Integer
								For Each None_Reff As CircleComboBox.TPercentObj In pNoneReff
									ind = .Status.Items.Add(None_Reff)
									If CType(None_Reff.Item, def.DV_ParamValue).LabelID = State Then SelectedIndex = ind
								Next
								.Status.SelectedIndex = SelectedIndex
							End If
							.Status.Location = New Point(w1 + 10, top)
							.Status.DropDownStyle = ComboBoxStyle.DropDownList
							Controls.Add(.Status)
						Case eSegelart.Rollreff
							.RollStatus = New OBLEVIO.fbProgressBar
							.RollStatus.Cursor = System.Windows.Forms.Cursors.NoMoveHoriz
							.RollStatus.Enabled = Not pReadOnly
							.RollStatus.FocusColor = System.Drawing.Color.Red
							.RollStatus.FocusWidth = 1
							.RollStatus.Tag = Index
							.RollStatus.Width = 185
							.RollStatus.Height = CircleComboBox.Height
							.RollStatus.Location = New Point(w1 + 10, top)
							.RollStatus.ProgressLayout = CType(4, OBLEVIO.fbProgressBar.eProgressLayout)
							.RollStatus.FontBackTransparency = 255
							' State is used directly as the starting percentage here, whereas the
							' drop-down rows treat it as a LabelID.
							.RollStatus.Progress = State
							AddHandler .RollStatus.MouseDown, AddressOf RollStatus_OnMouseDown
							AddHandler .RollStatus.MouseMove, AddressOf RollStatus_OnMouseMove
							AddHandler .RollStatus.MouseUp, AddressOf RollStatus_OnMouseUp
							AddHandler .RollStatus.Enter, AddressOf RollStatus_OnEnter
							AddHandler .RollStatus.Leave, AddressOf RollStatus_OnLeave
							Controls.Add(.RollStatus)
					End Select
				End With
				' Only a row that was fully built is added, so the index returned matches Index
				' and the Tag values just assigned.
				pItem.Add(Item)
				ret = pItem.Count - 1
			Catch ex As Exception
				With Item
					If Not IsNothing(.Name) Then .Name.Dispose()
					If Not IsNothing(.Status) Then .Status.Dispose()
				End With
			Finally
				If Not IsNothing(CircleComboBox) Then
					CircleComboBox.Dispose()
					CircleComboBox = Nothing
				End If
			End Try
			Return ret
		End Function
		''' <summary>
		''' One flag for all bars: a press on any bar turns on drag tracking until the next
		''' mouse-up.
		''' </summary>
		Dim pMouseDown As Boolean = False
		Private Sub RollStatus_OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
			pMouseDown = True
			Dim Index As Integer = CInt(CType(CType(sender, fbProgressBar).Tag, Int32))
			Dim Item As TItem = pItem(Index)
			' The click position becomes a whole percentage of the bar's width; example: X = 92 on
			' a 185-pixel bar gives 9200 \ 185 = 49.
			Dim prog As Integer = ((100 * e.X) \ Item.RollStatus.Width)
			Item.RollStatus.Progress = prog
		End Sub
		Private Sub RollStatus_OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
			If pMouseDown Then
				Dim Index As Integer = CInt(CType(CType(sender, fbProgressBar).Tag, Int32))
				Dim Item As TItem = pItem(Index)
				' While dragging past either edge, X lies outside the bar, giving values below 0
				' or above 100, which are passed on as they are.
				Dim prog As Integer = ((100 * e.X) \ Item.RollStatus.Width)
				Item.RollStatus.Progress = prog
			End If
		End Sub
		Private Sub RollStatus_OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
			pMouseDown = False
		End Sub
		''' <summary>
		''' Marks the row's name red while its bar has the focus, like Status_OnEnter does for
		''' drop-downs.
		''' </summary>
		Private Sub RollStatus_OnEnter(sender As Object, e As EventArgs)
			Dim Index As Integer = CInt(CType(CType(sender, fbProgressBar).Tag, Int32))
			pItem(Index).Name.ForeColor = Color.Red
		End Sub
		Private Sub RollStatus_OnLeave(sender As Object, e As EventArgs)
			Dim Index As Integer = CInt(CType(CType(sender, fbProgressBar).Tag, Int32))
			pItem(Index).Name.ForeColor = SystemColors.WindowText
		End Sub
		Friend Function GetSegelStatus() As List(Of TSailDetail)
			Dim ret As New List(Of TSailDetail)
			Dim Valid As Boolean = True
			' Engine rows are skipped because their Tag is a DC_Engine, not a DV_ShipSail.
			For Each Item As TItem In pItem
				If TypeOf Item.Tag Is def.DV_ShipSail Then
					Dim sail As New TSailDetail
					Select Case Item.Segelart
						Case eSegelart.Rollreff
							' Roller reefing reports the percentage only and leaves SailPos unset.
							sail.SailPosPercent = Item.RollStatus.Progress
						Case eSegelart.Bindereff
							Dim SailP As CircleComboBox.TPercentObj = CType(Item.Status.SelectedItem, CircleComboBox.TPercentObj)
							sail.SailPos = CType(SailP.Item, def.DV_ParamValue)
							' The drop-down index is read as the number of reefs taken in, each
							' costing 25 percent: index 2 gives 50. Any index above 4 leaves
							' SailPosPercent unset.
							Select Case Item.Status.SelectedIndex
								Case 0 '0/8 gesetzt
									sail.SailPosPercent = 100
								Case 1 '1/8 gesetzt
									sail.SailPosPercent = 75
								Case 2 '2/8 gesetzt
									sail.SailPosPercent = 50
								Case 3 '3/8 gesetzt
									sail.SailPosPercent = 25
								Case 4 '4/8 gesetzt
									sail.SailPosPercent = 0
							End Select
						Case eSegelart.Ohne_Reff
							Dim SailP As CircleComboBox.TPercentObj = CType(Item.Status.SelectedItem, CircleComboBox.TPercentObj)
							sail.SailPos = CType(SailP.Item, def.DV_ParamValue)
							' Without reefs there are only two positions: index 0 is fully set
							' (100), index 1 is down (0).
							Select Case Item.Status.SelectedIndex
								Case 0 '0/8 gesetzt
									sail.SailPosPercent = 100
								Case 1 '1/8 gesetzt
									sail.SailPosPercent = 0
							End Select
						Case Else
							' Valid is not set back, so once a sail row's Segelart is Motor, that
							' row and every later sail row are left out of the result.
							Valid = False
					End Select
					sail.Sail = CType(Item.Tag, def.DV_ShipSail)
					If Valid Then ret.Add(sail)
				End If
			Next
			Return ret
		End Function

		Friend Function GetMotorStatus(ByRef EngineState As List(Of def.DC_EngineState)) As def.eMotorStatus
			Dim ret As def.eMotorStatus = Nothing
			' The caller's list is reused when given, so its earlier entries are dropped; on
			' return it holds one entry per engine row in row order.
			If EngineState Is Nothing Then EngineState = New List(Of def.DC_EngineState) Else EngineState.Clear()
			For Index As Integer = 0 To pItem.Count - 1
				Dim Item As TItem = DirectCast(pItem(Index), TItem)
				If TypeOf Item.Tag Is def.DC_Engine Then
					Dim MotorStatus As CircleComboBox.TPercentObj = CType(Item.Status.SelectedItem, CircleComboBox.TPercentObj)
					Dim Status As def.eMotorStatus = CType(CType(MotorStatus.Item, def.DV_ParamValue).LabelID, def.eMotorStatus)
					' Once ret holds Maschine_Aus it is no longer overwritten; otherwise each
					' engine row replaces it, so the last engine's status is returned. With no
					' engine rows, ret keeps the enum's default value.
					If ret <> def.eMotorStatus.Maschine_Aus Then ret = Status
					' Each entry is stamped with the current UTC time at the moment of reading.
					Dim es As New def.DC_EngineState With {.Engine = CType(Item.Tag, def.DC_Engine), .CreateDZ = Now.ToUniversalTime, .Power = Status}
					EngineState.Add(es)
				End If
			Next
			Return ret
		End Function
		Friend Function AddMotor(Engine As def.DC_Engine, Status As def.eMotorStatus, Optional pReadOnly As Boolean = False) As Integer
			Dim ret As Integer = -1
			Dim Index As Integer = pItem.Count
			Dim Item As New TItem
			Try
				With Item
					.Tag = Engine
					.Name = New Label
					' Unlike sail rows, engine rows never change AddPlatz or LastSegel.
					.Name.Text = abbreviateText(Engine.Comment, w1)
					If .Name.Text <> Engine.Comment Then info.SetToolTip(.Name, Engine.Comment)
					.Name.AutoSize = True
					.Name.ForeColor = SystemColors.WindowText
					' The extra AddPlatz + 1 adds one more 20-pixel gap, separating engines from
					' the sails above; example: row 5 after one group switch lies at 5 * (font
					' height + 10) + 5 + 40.
					Dim top As Integer = Index * (Font.Height + 10) + TopDist + (AddPlatz + 1) * 20
					.Name.Location = New Point(10, top)
					Controls.Add(.Name)
					.Segelart = eSegelart.Motor
					.Status = New CircleComboBox
					.Status.Enabled = Not pReadOnly
					.Status.Tag = Index
					.Status.Width = 185
					AddHandler .Status.Enter, AddressOf Status_OnEnter
					AddHandler .Status.Leave, AddressOf Status_OnLeave
					' Defaults to 0, so an engine whose status has no matching entry shows the
					' first choice, not the last one as sail rows do.
					Dim SelectedIndex As Integer
					Dim c As Integer
					If pMotorStatus.Count > 0 Then
						For Each MotorStatus As CircleComboBox.TPercentObj In pMotorStatus
							c = .Status.Items.Add(MotorStatus)
							If CType(MotorStatus.Item, def.DV_ParamValue).LabelID = Status Then SelectedIndex = c
						Next
						.Status.SelectedIndex = SelectedIndex
					End If
					.Status.Location = New Point(w1 + 10, top)
					.Status.DropDownStyle = ComboBoxStyle.DropDownList
					Controls.Add(.Status)
				End With
				pItem.Add(Item)
				ret = pItem.Count - 1
			Catch ex As Exception
				With Item
					If Not IsNothing(.Name) Then .Name.Dispose()
					If Not IsNothing(.Status) Then .Status.Dispose()
				End With
			End Try
			Return ret
		End Function

		''' <summary>
		''' Sets the stored state of a sail row: the reef position, by its parameter value ID, or
		''' for roller reefing the percentage set. Rows of other sails are left unchanged.
		''' </summary>
		Friend Sub SetSegelStatus(SailID As Integer, Value As Integer, Segelart As eSegelart)
			' The Segelart argument, not the row's stored one, picks which control is written; the
			' Nothing checks skip a row whose control of that kind was never built. If no entry
			' matches Value, the selection is left as it was.
			For Each Item As TItem In pItem
				If TypeOf Item.Tag Is def.DV_ShipSail AndAlso CType(Item.Tag, def.DV_ShipSail).ID = SailID Then
					Select Case Segelart
						Case eSegelart.Rollreff
							If Item.RollStatus IsNot Nothing Then Item.RollStatus.Progress = Value
						Case eSegelart.Bindereff, eSegelart.Ohne_Reff
							If Item.Status IsNot Nothing Then
								For j As Integer = 0 To Item.Status.Items.Count - 1
									Dim SailPos As CircleComboBox.TPercentObj = CType(Item.Status.Items(j), CircleComboBox.TPercentObj)
									If CType(SailPos.Item, def.DV_ParamValue).ID = Value Then Item.Status.SelectedIndex = j
								Next
							End If
					End Select
				End If
			Next
		End Sub

		Friend Sub SetMotorStatus(EngineID As Integer, Status As def.eMotorStatus)
			With pItem
				For i As Integer = 0 To .Count - 1
					Dim Item As TItem = .Item(i)
					If TypeOf Item.Tag Is def.DC_Engine Then
						If CType(Item.Tag, def.DC_Engine).ID = EngineID Then
							For j As Integer = 0 To Item.Status.Items.Count - 1
								Dim MotorStatus As CircleComboBox.TPercentObj = CType(Item.Status.Items(j), CircleComboBox.TPercentObj)
								' Matches on LabelID, as AddMotor does; if no entry matches, the
								' current selection stays, and the last match wins when several
								' do.
								If CType(MotorStatus.Item, def.DV_ParamValue).LabelID = Status Then
									Item.Status.SelectedIndex = j
								End If
							Next
						End If
					End If
				Next
			End With
		End Sub

		Friend Sub Clear()
			While Controls.Count > 0
				' Disposing a child removes it from Controls, so index 0 always points at the next
				' remaining control and the loop ends when none are left.
				Controls.Item(0).Dispose()
			End While
			pItem.Clear()
			' Resetting the gap counter and group memory makes the next AddItem lay out rows from
			' the top again; the choice lists are kept for reuse.
			AddPlatz = 0
			LastSegel = eLastSegel.keines
		End Sub

		Protected Overrides Sub OnResize(e As System.EventArgs)
			MyBase.OnResize(e)
		End Sub
#Region " IDisposable Support "
		Private disposedValue As Boolean = False        ' To detect redundant calls

		' IDisposable
		Public Overloads Sub Dispose()
			Dispose(True)
		End Sub
		Protected Overloads Sub Dispose(disposing As Boolean)
			' The flag stops the children from being disposed twice, while MyBase.Dispose still
			' runs on every call.
			If Not Me.disposedValue Then
				If disposing Then
					While Controls.Count > 0
						Controls.Item(0).Dispose()
					End While
				End If
			End If
			Me.disposedValue = True

			' Nicht vergessen: Base-Klassen-Member auch freigeben
			MyBase.Dispose(disposing)
		End Sub
#End Region
	End Class
End Namespace
