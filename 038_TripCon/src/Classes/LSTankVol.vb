' Builds a scrollable, fill-docked panel of input rows, one per tank and one per engine, stacked
' top to bottom with a shared Y cursor. Callers add headers, separator lines, tanks and engines in
' the order they should appear. Each Add call places its controls at the current Y and then moves
' Y down. A tank's fill level is entered through a five-step colored combo box or a 0–100 percent
' edit, chosen by m_Tools.TankVolumeInputType. Both handlers turn the input into liters stored on
' the row and shown as "liters / capacity". GetTankItems and GetMotorstunden read the results
' back, SetTankItem pushes a liter value in, and Clear resets the panel for reuse.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Namespace Classes
Public Class LSTankVol
    Inherits UserControl


    ''' <summary>
    ''' Platz is both the left margin and the vertical gap added after each row; x1, x2 and x3 are
    ''' the column starts for icon and name, the input control, and the liters label.
    ''' </summary>
    Private ReadOnly Platz As Integer = 10
    Private ReadOnly x1 As Integer = 10
    Private ReadOnly x2 As Integer = 150
    Private ReadOnly x3 As Integer = 220

    Private ReadOnly TopDist As Integer = 35
    ''' <summary>
    ''' Layout cursor holding the top of the next row; it starts at Platz and Clear puts it back
    ''' there.
    ''' </summary>
    Private Y As Integer = Platz

    ''' <summary>
    ''' A row's index in this list is stored as the Tag of its input controls, and the handlers find
    ''' the row through it. Rows must therefore keep their positions until Clear.
    ''' </summary>
    Private pTankItem As New List(Of TTankItem)
    Private pMotorItem As New List(Of TMotorItem)

    ''' <summary>
    ''' One shared tooltip shows the full text of abbreviated names; the constructor sets its delay
    ''' to 0.
    ''' </summary>
    Private info As New ToolTip
    ''' <summary>
    ''' Separator lines are kept here so OnSizeChanged can stretch them to the panel width.
    ''' </summary>
    Private lstLines As New List(Of fbGroupBox)

    Public Sub New()
        AutoScroll = True
        Dock = DockStyle.Fill
        info.AutomaticDelay = 0
    End Sub

    ''' <summary>
    '''     Header
    ''' </summary>
    Friend Sub AddTankHeader()
    End Sub

    ''' <summary>
    '''     Header Motorstunden
    ''' </summary>
    Friend Sub AddMotorHeader()

        ' Header text sits one margin further in than the row icons, then the cursor moves down
        ' one row.
        Dim L As New Label
        L.Location = New Point(x1 + Platz, Y)
        L.Text = m_Translation.TT.GetText(eLabelID.TankVolListe_Motor)
        L.AutoSize = True
        Controls.Add(L)
        AddPlatz()

    End Sub

    Friend Sub AddPlatz()
        ' One row height is the font height plus the gap, e.g. FontHeight 13 and Platz 10 move Y
        ' by 23.
        Y += FontHeight + Platz
    End Sub

    Friend Sub AddLine()
        ' A 1-pixel-high group box serves as a horizontal rule, centered in a row-height slot;
        ' with FontHeight 13 and Platz 10 it sits at Y + 11.
        Dim s As New fbGroupBox
        s.Size = New Size(Width - Platz * 2, 1)
        s.Location = New Point(Platz, Y + (FontHeight + Platz) \ 2)
        s.Anchor = s.Anchor Or AnchorStyles.Right
        lstLines.Add(s)
        Controls.Add(s)

        Y += FontHeight + Platz
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)

        ' Keeps each separator Platz pixels away from both edges after every size change.
        For Each Line As fbGroupBox In lstLines
            Line.Width = Width - Platz * 2
        Next

    End Sub

    Friend Sub TankInhalt_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Tag is the row index that AddTank stored, so it selects the matching TTankItem.
        Dim tag = CType(CType(sender, ColorComboBox).Tag, Integer)
        Dim TI As TTankItem = pTankItem(tag)
        ' Liters follow the chosen step, and the info label is rewritten to "liters / capacity
        ' unit".
        TI.Contents_ltr = CalculateContents(TI)
        TI.Info.Text = $"{TI.Contents_ltr} / {TI.Tank.Capacity} {m_Translation.TT.GetText(eLabelID.unitLiter)}"
    End Sub
    ''' <summary>
    '''   fügt einen Tank in die Liste ein, gibt den Index des Tanks in der Liste zurück
    '''   nötig, wenn noch Motorstunden hinzugefügt werden müssen
    ''' </summary>
    ''' <param name="Tank"></param>
    ''' <param name="pBild"></param>
    ''' <returns></returns>
    Friend Function AddTank(Tank As DV_Reservoir, pBild As Bitmap) As Integer

        ' Index (taken before the Add) and ret (taken after it) both equal the new row's position;
        ' the tags use Index and the caller gets ret.
        Dim ret As Integer = -1
        Dim Index As Integer = pTankItem.Count

        Dim TI As New TTankItem
        ' The row is registered before its controls are built so its index is fixed. On failure
        ' the catch removes it again, and because it is the last item, earlier tags stay valid.
        pTankItem.Add(TI)
        ret = pTankItem.Count - 1

        Try


            With TI
                .Tank = Tank
                .Name = New Label
                .Name.Tag = Index
                .Inhalt_Steps = New ColorComboBox
                ' The handler is attached before FillInhalt sets SelectedIndex, so the default
                ' selection already computes Contents_ltr and fills Info, which is created before
                ' FillInhalt runs.
                AddHandler DirectCast(.Inhalt_Steps, ComboBox).SelectedIndexChanged, AddressOf TankInhalt_SelectedIndexChanged
                .Inhalt_Steps.Width = 60
                .Inhalt_Steps.Tag = Index
                DirectCast(.Inhalt_Steps, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                ' Both input controls are always created at the same position. Only type 1 shows
                ' the steps and only type 2 shows the percent edit.
                .Inhalt_Steps.Visible = (m_Tools.TankVolumeInputType = 1)

                .Inhalt_Percent = New UnitEdit
                .Inhalt_Percent.MinValue = 0
                .Inhalt_Percent.MaxValue = 100
                .Inhalt_Percent.UnitText = "%"
                .Inhalt_Percent.Width = 60
                .Inhalt_Percent.Tag = Index
                .Inhalt_Percent.Visible = (m_Tools.TankVolumeInputType = 2)
                AddHandler .Inhalt_Percent.ValueChanged, AddressOf TankInhalt_ValueChanged
                AddHandler .Inhalt_Percent.Click, AddressOf Handle_TextClick


                .Bild = New PictureBox
                .Bild.Size = New Size(16, 16)
                .Bild.SizeMode = PictureBoxSizeMode.Zoom
                .Bild.Image = pBild

                ' The name is cut with abbreviateText at 140. When the result differs from the
                ' full text, the full text goes into the tooltip.
                .Name.Text = m_Tools.abbreviateText(Tank.ToString, 140)
                If .Name.Text <> Tank.ToString() Then
                    info.SetToolTip(.Name, Tank.ToString)
                End If

                .Name.AutoSize = True
                .Bild.Location = New Point(x1, Y)
                .Name.Location = New Point(x1 + 21, Y)
                .Inhalt_Steps.Location = New Point(x2 + Platz, Y)
                .Inhalt_Percent.Location = New Point(x2 + Platz, Y)
                .Info = New Label
                .Info.AutoSize = True
                ' The info label sits 3 pixels lower than the other controls of the row.
                .Info.Location = New Point(x3 + Platz, Y + 3)

                ' The tank's resource label picks the step colors and the default fill;
                ' unrecognized types get neutral colors.
                Select Case Tank.ResType.LabelID
                    Case eLabelID.hr_Trinkwasser
                        FillInhalt(TI, eTankart.Water)
                    Case eLabelID.hr_Schwarzwasser
                        FillInhalt(TI, eTankart.Feces)
                    Case eLabelID.hr_Treibstoff
                        FillInhalt(TI, eTankart.Fuel)
                    Case Else
                        FillInhalt(TI, eTankart.unknown)
                End Select

                Controls.Add(.Name)
                Controls.Add(.Inhalt_Steps)
                Controls.Add(.Inhalt_Percent)
                Controls.Add(.Info)
                Controls.Add(.Bild)
                ' The cursor advances only after every control was added, so a failed row leaves Y
                ' unchanged.
                AddPlatz()
            End With

            Return ret
        Catch ex As Exception
            ' Cleanup disposes whatever was created before the exception, then drops the row and
            ' reports -1 to the caller.
            With TI
                If Not IsNothing(.Name) Then .Name.Dispose()
                If Not IsNothing(.Inhalt_Steps) Then .Inhalt_Steps.Dispose()
                If Not IsNothing(.Inhalt_Percent) Then
                    RemoveHandler .Inhalt_Percent.Click, AddressOf Handle_TextClick
                    .Inhalt_Percent.Dispose()
                End If
                If Not IsNothing(.Info) Then .Info.Dispose()
                If Not IsNothing(.Bild) Then .Bild.Dispose()

            End With
            pTankItem.RemoveAt(ret)
            Return -1
        End Try
    End Function

    ''' <summary>
    '''   fügt einen Motorstundeneingabe hinzu
    ''' </summary>
    ''' <param name="Engine"></param>
    ''' <param name="pBild"></param>
    ''' <returns></returns>
    Friend Function AddMotor(Engine As DC_Engine, MotorHours As Nullable(Of Decimal), pBild As Bitmap) As Integer

        ' Follows the same pattern as AddTank: register the row first, build its controls, and on
        ' any exception dispose them, remove the row and return -1.
        Dim ret As Integer = -1
        Dim Index As Integer = pMotorItem.Count


        Dim MI As New TMotorItem
        pMotorItem.Add(MI)
        ret = pMotorItem.Count - 1

        Try


            With MI
                .Name = New Label
                ' The engine's Comment is the visible name, abbreviated at 140 with a tooltip like
                ' the tank names.
                .Name.Text = m_Tools.abbreviateText(Engine.Comment, 140)
                If .Name.Text <> Engine.Comment Then
                    info.SetToolTip(.Name, Engine.Comment)
                End If

                .ILMotorHours = New InputLabel
                .ILMotorHours.Font = CType(Me, UserControl).Font
                CType(.ILMotorHours, Label).AutoSize = True
                .Name.Tag = Index
                .ILMotorHours.DecimalCount = 1
                .ILMotorHours.SmallChange = 0.1D
                .ILMotorHours.Unit = m_Translation.TT.GetText(eLabelID.unitHours)
                .ILMotorHours.DecimalCount = 1
                .ILMotorHours.MaxValue = Double.MaxValue
                .ILMotorHours.MinValue = 0
                ' A passed MotorHours value takes priority; without one the engine's own stored
                ' hours are shown.
                If MotorHours.HasValue Then
                    .ILMotorHours.Value = CDbl(MotorHours.Value)
                Else
                    .ILMotorHours.Value = CDbl(Engine.MotorHours)
                End If
                .ILMotorHours.Tag = Index
                .Engine = Engine

                .Bild = New PictureBox
                .Bild.Size = New Size(16, 16)
                .Bild.SizeMode = PictureBoxSizeMode.Zoom
                .Bild.Image = pBild

                .Name.AutoSize = True
                ' Engine rows are drawn 9 pixels lower within their slot than tank rows.
                .Bild.Location = New Point(x1, Y + 9)
                .Name.Location = New Point(x1 + 21, Y + 9)
                .ILMotorHours.Location = New Point(x2 + Platz, Y + 9)

                Controls.Add(.Name)
                Controls.Add(.ILMotorHours)
                Controls.Add(.Bild)
                AddPlatz()
            End With

            Return ret
        Catch ex As Exception
            With MI
                If Not IsNothing(.Name) Then .Name.Dispose()
                If Not IsNothing(.ILMotorHours) Then .ILMotorHours.Dispose()

                If Not IsNothing(.Bild) Then .Bild.Dispose()

            End With
            pMotorItem.RemoveAt(ret)
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Every tank type gets the same five items in the same order: full, 3/4, 1/2, 1/4, empty.
    ''' Indices 0–4 are what CalculateContents and CalculateIndex rely on.
    ''' </summary>
    Private Sub FillInhalt(p As TTankItem, Tankart As eTankart)

        ' For the waste tank the high levels are red. For water and fuel the low levels are red.
        ' Unknown types use the window text color throughout.
        Select Case Tankart
            Case eTankart.Feces
                Dim CO As New ColorComboBox.TColorObj
                CO.Color = Color.Red
                CO.Item = m_Translation.TT.GetText(eLabelID.unitOverflow) '= Voll
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Red
                CO.Item = "3/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = "1/2"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = "1/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = m_Translation.TT.GetText(eLabelID.unitNull) '= Leer
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                ' The waste tank starts empty (index 4, 0 %), whereas the other types start full
                ' (index 0, 100 %).
                DirectCast(p.Inhalt_Steps, ComboBox).SelectedIndex = 4

                p.Inhalt_Percent.Value = 0

            Case eTankart.Water, eTankart.Fuel
                Dim CO As New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = m_Translation.TT.GetText(eLabelID.unitOverflow) ' = Voll
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = "3/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Green
                CO.Item = "1/2"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Red
                CO.Item = "1/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = Color.Red
                CO.Item = m_Translation.TT.GetText(eLabelID.unitNull) '= Leer
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)
                DirectCast(p.Inhalt_Steps, ComboBox).SelectedIndex = 0

                p.Inhalt_Percent.Value = 100

            Case eTankart.unknown
                Dim CO As New ColorComboBox.TColorObj
                CO.Color = SystemColors.WindowText
                CO.Item = m_Translation.TT.GetText(eLabelID.unitOverflow) '= Voll
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = SystemColors.WindowText
                CO.Item = "3/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = SystemColors.WindowText
                CO.Item = "1/2"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = SystemColors.WindowText
                CO.Item = "1/4"
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)

                CO = New ColorComboBox.TColorObj
                CO.Color = SystemColors.WindowText
                CO.Item = m_Translation.TT.GetText(eLabelID.unitNull) '= Leer
                DirectCast(p.Inhalt_Steps, ComboBox).Items.Add(CO)
                DirectCast(p.Inhalt_Steps, ComboBox).SelectedIndex = 0

                p.Inhalt_Percent.Value = 100
        End Select
    End Sub

    ''' <summary>
    ''' Returns one detail per tank in the order they were added, carrying the last computed
    ''' Contents_ltr.
    ''' </summary>
    Friend Function GetTankItems() As List(Of TTankVolDetail)
        Dim ret As New List(Of TTankVolDetail)

        For i = 0 To pTankItem.Count - 1

            Dim TI As TTankItem = pTankItem(i)

            Dim d As TTankVolDetail
            d = New TTankVolDetail
            d.Tank = TI.Tank
            d.Volume = TI.Contents_ltr

            ret.Add(d)
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Writes the entered hours into the Engine reference stored on each row. When the input has no
    ''' value, that engine's existing MotorHours is kept.
    ''' </summary>
    Friend Function GetMotorstunden() As List(Of DC_Engine)
        Dim ret As New List(Of DC_Engine)
        For Each MI As TMotorItem In pMotorItem
            Dim e = MI.Engine
            If MI.ILMotorHours.Value.HasValue Then
                e.MotorHours = CType(MI.ILMotorHours.Value.Value, Decimal)
            End If
            ret.Add(e)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns the hours input of the first engine with the given ID, or Nothing when none matches.
    ''' </summary>
    Friend Function GetMotorstundenControl(EngineID As Integer) As Control
        For Each MI As TMotorItem In pMotorItem
            If MI.Engine.ID = EngineID Then Return MI.ILMotorHours
        Next
        Return Nothing
    End Function

    ''' <summary>
    '''   setzt Inhalt von Tank_ID auf Contents_ltr
    '''   z.B. von ExportSerialisation
    ''' </summary>
    ''' <param name="TankID"></param>
    ''' <param name="Contents_ltr"></param>
    Friend Sub SetTankItem(TankID As Integer, Contents_ltr As Integer)
        ' Does nothing when there are no tank rows yet.
        If IsNothing(pTankItem) OrElse pTankItem.Count = 0 Then Return

        For i = 0 To pTankItem.Count - 1
            Dim TI As TTankItem = pTankItem(i)
            If TI.Tank.ID = TankID Then
                ' Only the first tank with this ID is updated. When the selected step changes, the
                ' SelectedIndexChanged handler recomputes Contents_ltr from that step. For
                ' example, capacity 200 and 120 liters give index 2, which yields 100 liters.
                CType(TI.Inhalt_Steps, ComboBox).SelectedIndex = CalculateIndex(TI.Tank.Capacity, Contents_ltr)
                TI.Inhalt_Percent.Value = CalculatePercent(TI.Tank.Capacity, Contents_ltr)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disposing a child removes it from Controls, so the loop always disposes item 0 until none
    ''' remain. Resetting Y makes the next rows start at the top again.
    ''' </summary>
    Friend Sub Clear()
        pTankItem.Clear()
        pMotorItem.Clear()
        lstLines.Clear()
        While Controls.Count > 0
            Controls.Item(0).Dispose()
        End While
        Y = Platz
    End Sub

    Private Function CalculatePercent(Capacity As Integer, Contents_ltr As Integer) As Integer
        ' For example, 120 liters of 200 gives 100 × 120 / 200 = 60 %.
        Return CInt(100 * Contents_ltr / Capacity)
    End Function

    Private Function CalculateIndex(Capacity As Integer, Contents_ltr As Integer) As Integer

        ' The expression reduces to the fill fraction contents / capacity. Thresholds map above
        ' 0.87 to full, above 0.66 to 3/4, above 0.33 to 1/2 and above 0.16 to 1/4; anything else
        ' is empty. For example, 150/200 = 0.75 gives index 1.
        Dim Proz As Double = 100 * Contents_ltr / Capacity / 100
        Dim ret As Integer = 4

        If Proz > 0.16 Then ret = 3
        If Proz > 0.33 Then ret = 2
        If Proz > 0.66 Then ret = 1
        If Proz > 0.87 Then ret = 0

        Return ret
    End Function

    Private Function CalculateContents(TI As TTankItem) As Integer

        Dim pMenge As Double = 0
        ' Step index maps to a fraction of capacity; index 4 and no selection (-1) give 0. For
        ' example, capacity 150 at index 1 gives 112.5, which CInt rounds to even: 112.
        Select Case DirectCast(TI.Inhalt_Steps, ComboBox).SelectedIndex

            Case 0
                pMenge = TI.Tank.Capacity
            Case 1
                pMenge = TI.Tank.Capacity * 0.75
            Case 2
                pMenge = TI.Tank.Capacity * 0.5
            Case 3
                pMenge = TI.Tank.Capacity * 0.25
            Case Else
                pMenge = 0
        End Select

        Return CInt(pMenge)

    End Function

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    '''   das Focused Objekt kann nur von sich aus den Focus verlieren, oder beim Start
    ''' </summary>
    Private FocusedObject As Object

    ''' <summary>
    ''' Selects all text only on the first click into a given edit. Further clicks on the same edit
    ''' keep the caret where the user clicked until another edit is clicked. The sender must be a
    ''' TextBox at runtime.
    ''' </summary>
    Private Sub Handle_TextClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not sender Is Nothing AndAlso Not sender.Equals(FocusedObject) Then
            CType(sender, TextBox).SelectAll()
            FocusedObject = CObj(sender)
        End If
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Lets repeated Dispose calls skip releasing the children a second time.
    ''' </summary>
    Private disposedValue As Boolean = False        ' So dass Mehrfachaufrufe erkannt werden.

    Public Sub Dispose()
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Removes the click handler from every UnitEdit child before disposing it. Disposing removes
    ''' the child from Controls, which ends the loop. The base Dispose is called on every call.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                While Controls.Count > 0
                    If TypeOf Controls.Item(0) Is UnitEdit Then
                        RemoveHandler Controls.Item(0).Click, AddressOf Handle_TextClick
                    End If
                    Controls.Item(0).Dispose()
                End While
            End If
        End If
        Me.disposedValue = True
        MyBase.Dispose(disposing)
    End Sub

#End Region


    ''' <summary>
    ''' A positive percent becomes liters of capacity, e.g. 35 % of 200 gives 70. Zero or below
    ''' gives 0 liters.
    ''' </summary>
    Private Sub TankInhalt_ValueChanged(sender As Object, e As EventArgs)
        Dim e1 As UnitEdit = DirectCast(sender, UnitEdit)
        Dim tag = CType(CType(e1, Control).Tag, Integer)
        Dim TI As TTankItem = pTankItem(tag)

        If e1.Value > 0 Then
            TI.Contents_ltr = CInt(TI.Tank.Capacity * e1.Value / 100)
        Else
            TI.Contents_ltr = 0
        End If
        TI.Info.Text = $"{TI.Contents_ltr} / {TI.Tank.Capacity} {m_Translation.TT.GetText(eLabelID.unitLiter)}"
    End Sub

    ''' <summary>
    ''' Holds one tank row: its controls, the reservoir it describes, and the liters currently
    ''' entered.
    ''' </summary>
    Private Class TTankItem
        Friend Name As Label
        Friend Inhalt_Steps As ColorComboBox
        Friend Inhalt_Percent As UnitEdit
        Friend Tank As DV_Reservoir
        Friend Info As Label
        Friend Bild As PictureBox
        ''' <summary>
        ''' Set by the two input handlers and read by GetTankItems.
        ''' </summary>
        Friend Contents_ltr As Integer
    End Class

    ''' <summary>
    ''' Holds one engine row: its controls and the engine whose hours GetMotorstunden writes back.
    ''' </summary>
    Private Class TMotorItem
        Friend Name As Label
        Friend ILMotorHours As InputLabel
        Friend Bild As PictureBox
        Friend Engine As DC_Engine
    End Class

    ''' <summary>
    ''' Selects the color scheme and default fill that FillInhalt applies to a tank row.
    ''' </summary>
    Private Enum eTankart
        Water
        Fuel
        Feces
        unknown
    End Enum

End Class
End Namespace
