' Lets the user edit a ship's drives, equipment, tanks and batteries on this form by moving
' entries between list boxes. Drives and equipment each use a type list, a catalogue list filled
' from the database for the chosen type, and the ship's list. A catalogue entry is disabled while
' the ship's list already holds the same sail, engine or equipment ID, and enabled again when that
' entry is removed. Selecting a ship entry switches the type list to its type, which rebuilds the
' catalogue. Tanks and batteries are built from a type and a capacity, with no catalogue and no
' duplicate check.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Partial Public Class frmSchiffe2
    Inherits System.Windows.Forms.Form

#Region "Interner Code"
#End Region

    ''' <summary>
    ''' Rebuilds the drive catalogue for the selected drive type. Each entry's Enabled flag is
    ''' worked out again from lst_Antrieb, so the catalogue always matches the ship's current
    ''' drives, whatever was added or removed while another type was shown.
    ''' </summary>
    Private Sub lst_AntriebType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_AntriebType.SelectedIndexChanged
        ' Logs entry to the handler. The text is built from the sender, or a placeholder when it
        ' is Nothing, and from the form name. The StopDauerSubFunction call at the end uses the
        ' same text so the two calls pair up.
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_AntriebType_SelectedIndexChanged", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        ' Old entries are cleared first so that a type with no matches, or no selected type,
        ' leaves the catalogue empty.
        lst_AddAntrieb.Items.Clear()

        lst_AddAntrieb.BeginUpdate()
        Try
            ' With no entry selected in lst_AntriebType the catalogue stays empty. The Finally block still closes
            ' the update block if building the list throws.
            Dim x As DV_ParamValue = CType(lst_AntriebType.SelectedItem, DV_ParamValue)
            If x IsNot Nothing Then
                Select Case x.LabelID
                    ' Both sail types share one branch. The sail list is fetched by the type's own
                    ' label ID, so each type gets only its own sails.
                    Case def.eLabelID.SailType_Wing, def.eLabelID.SailType_Genna
                        '---------------------------------------------------------------
                        ' Boot hat nur Segel
                        '---------------------------------------------------------------
                        TTip.SetToolTip(lst_Antrieb, """R ""- Rollreff" & vbCrLf & """B"" - Bindereff" & vbCrLf & """-"" - kein Reff")
                        ' The tooltips explain the reef letters shown next to sails in both lists.
                        ' The motor branch clears them again.
                        TTip.SetToolTip(lst_AddAntrieb, """R ""- Rollreff" & vbCrLf & """B"" - Bindereff" & vbCrLf & """-"" - kein Reff")

                        Dim l_listeSegel As List(Of DC_SailReduced) = db.DK_Sails.GetListeSegel(CInt(x.LabelID))
                        For i As Integer = 0 To l_listeSegel.Count - 1
                            Dim y As New fbListBox.TImageItem
                            y.Item = l_listeSegel.Item(i)
                            y.Enabled = True

                            ' A catalogue sail is disabled when the ship already carries a
                            ' DV_ShipSail with the same SailID. GetType Is GetType matches only
                            ' that exact type, so engine entries are skipped here.
                            For j As Integer = 0 To lst_Antrieb.Items.Count - 1
                                Dim z As fbListBox.TImageItem = CType(lst_Antrieb.Items.Item(j), fbListBox.TImageItem)
                                If CType(z.Item, Object).GetType Is GetType(DV_ShipSail) Then
                                    If CType(CType(z.Item, Object), DV_ShipSail).SailNameReduced.SailID = l_listeSegel.Item(i).SailID Then
                                        y.Enabled = False
                                    End If
                                End If
                            Next

                            ' Reff-Button
                            Select Case l_listeSegel.Item(i).ReefTypeLabelID
                                ' The reef type picks the ButtonPics image used as the entry's
                                ' reef button. Any other reef type leaves the entry without an
                                ' image.
                                Case def.eLabelID.Reff_NoRoller
                                    y.Image = CType(ButtonPics.Images(7), Bitmap)
                                Case def.eLabelID.Reff_SailLuff
                                    y.Image = CType(ButtonPics.Images(8), Bitmap)
                                Case def.eLabelID.Reff_InnerForstay
                                    y.Image = CType(ButtonPics.Images(9), Bitmap)
                            End Select

                            lst_AddAntrieb.Items.Add(y)
                        Next


                    ' Engines are not filtered by type: every engine from the database is listed,
                    ' and each one gets ButtonPics image 16.
                    Case def.eLabelID.SailType_Motor
                        '---------------------------------------------------------------
                        ' Boot hat nur Motoren
                        '---------------------------------------------------------------
                        TTip.SetToolTip(lst_Antrieb, "")
                        TTip.SetToolTip(lst_AddAntrieb, "")

                        Dim l_listeMotor As List(Of DC_Engine) = db.DK_Engine.GetListeEngine
                        For i As Integer = 0 To l_listeMotor.Count - 1
                            Dim y As New fbListBox.TImageItem
                            y.Item = l_listeMotor.Item(i)
                            y.Enabled = True

                            For j As Integer = 0 To lst_Antrieb.Items.Count - 1
                                Dim z As fbListBox.TImageItem = CType(lst_Antrieb.Items.Item(j), fbListBox.TImageItem)
                                If CType(z.Item, Object).GetType Is GetType(DV_ShipEngine) Then
                                    ' Engines are matched on Engine.ID, in the same way that sails
                                    ' are matched on SailID.
                                    If CType(CType(z.Item, Object), DV_ShipEngine).Engine.ID = l_listeMotor.Item(i).ID Then
                                        y.Enabled = False
                                    End If
                                End If
                            Next

                            y.Image = CType(ButtonPics.Images(16), Bitmap)

                            lst_AddAntrieb.Items.Add(y)
                        Next
                End Select
            End If
        Finally
            lst_AddAntrieb.EndUpdate()
        End Try

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_AntriebType_SelectedIndexChanged", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    ''' <summary>
    ''' Keeps the type list in step with the ship's drive list. Choosing a sail or engine selects
    ''' its type, and that change rebuilds the catalogue through
    ''' lst_AntriebType_SelectedIndexChanged.
    ''' </summary>
    Private Sub lst_Antrieb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Antrieb.SelectedIndexChanged
        If lst_Antrieb.SelectedItem IsNot Nothing Then
            Dim l_selectedAntrieb As fbListBox.TImageItem = CType(lst_Antrieb.SelectedItem, fbListBox.TImageItem)

            Dim l_searchSailTypeLabel As Integer = -1
            If CType(l_selectedAntrieb.Item, Object).GetType Is GetType(DV_ShipSail) Then
                l_searchSailTypeLabel = CType(l_selectedAntrieb.Item, DV_ShipSail).SailNameReduced.SailTypeLabelID
            ElseIf CType(l_selectedAntrieb.Item, Object).GetType Is GetType(DV_ShipEngine) Then
                ' Engines carry no sail type of their own, so they are mapped to the Motor entry
                ' of the type list.
                l_searchSailTypeLabel = def.eLabelID.SailType_Motor
            End If

            Dim l_searchIndex As Integer = -1
            ' The loop has no Exit For, so with duplicate label IDs the last match wins. If
            ' nothing matches, the index stays -1, which clears the type selection and empties the
            ' catalogue.
            For i As Integer = 0 To lst_AntriebType.Items.Count - 1
                If CType(lst_AntriebType.Items(i), DV_ParamValue).LabelID = l_searchSailTypeLabel Then l_searchIndex = i
            Next

            ' The index is only assigned when it differs, so the catalogue is not rebuilt when the
            ' user picks another drive of the same type.
            If l_searchIndex <> lst_AntriebType.SelectedIndex Then
                lst_AntriebType.SelectedIndex = l_searchIndex
            End If
        End If

        SetAntriebButtonState()

    End Sub
    ''' <summary>
    ''' A double-click removes the selected drives only when the remove button would allow it, so
    ''' the click handler's rules apply here too.
    ''' </summary>
    Private Sub lst_Antrieb_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Antrieb.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_Sails_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        If btn_AntriebRemove.Enabled Then btn_RemoveAntrieb_Click(sender, New System.EventArgs)

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_Sails_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Copies each enabled, selected catalogue entry into the ship's drive list, wrapped as an
    ''' active DV_ShipSail or DV_ShipEngine. The catalogue entry is disabled so it cannot be added
    ''' twice. Catalogue items are never removed here, so the SelectedItems indexes stay valid
    ''' during the loop.
    ''' </summary>
    Private Sub btn_AddAntrieb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AntriebAdd.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_AddAntrieb_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' Ausgewählte Elemente suchen und in die neue Liste eintragen
        For i As Integer = 0 To lst_AddAntrieb.SelectedItems.Count - 1
            Dim x As fbListBox.TImageItem = CType(lst_AddAntrieb.SelectedItems(i), fbListBox.TImageItem)

            If x.Enabled Then
                ' The flag is cleared on the catalogue item before x is pointed at the new ship
                ' item.
                x.Enabled = False
                If TypeOf x.Item Is DC_SailReduced Then
                    Dim o_segel As New DV_ShipSail
                    o_segel.Active = eActive.True
                    o_segel.SailNameReduced = CType(x.Item, DC_SailReduced)
                    x = New fbListBox.TImageItem
                    x.Item = o_segel
                ElseIf TypeOf x.Item Is DC_Engine Then
                    Dim o_engine As New DV_ShipEngine
                    o_engine.Active = eActive.True
                    o_engine.Engine = CType(x.Item, DC_Engine)
                    x = New fbListBox.TImageItem
                    x.Item = o_engine
                End If
                x.Enabled = True
                ' The image is read back from the catalogue selection, because x now refers to the
                ' new item, which has no image yet.
                x.Image = CType(lst_AddAntrieb.SelectedItems(i), fbListBox.TImageItem).Image

                lst_Antrieb.Items.Add(x)
            End If
        Next

        ' Repaints the catalogue so that the entries just disabled are drawn in their new state.
        lst_AddAntrieb.Invalidate()
        SetAntriebButtonState()

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_AddAntrieb_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    ''' <summary>
    ''' Like the ship list's double-click, this adds only when btn_AntriebAdd is enabled.
    ''' </summary>
    Private Sub lst_AddAntrieb_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_AddAntrieb.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_AddAntrieb_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        If btn_AntriebAdd.Enabled Then btn_AddAntrieb_Click(sender, New EventArgs())
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_AddAntrieb_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    ''' <summary>
    ''' Removes every selected ship drive and re-enables the matching catalogue entry, if the
    ''' catalogue currently shows that drive's type. If it shows another type, the next rebuild of
    ''' the catalogue enables the entry anyway, because the drive is no longer in lst_Antrieb.
    ''' </summary>
    Private Sub btn_RemoveAntrieb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AntriebRemove.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_RemoveAntrieb_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        ' As in btn_RemoveEquip_Click, entry 0 is taken until no selected entry is left.
        While lst_Antrieb.SelectedItems.Count > 0
            Dim x As fbListBox.TImageItem = CType(lst_Antrieb.SelectedItems(0), fbListBox.TImageItem)
            lst_Antrieb.Items.Remove(x)

            ' The catalogue entry of the removed sail or engine can be added again.
            For i As Integer = 0 To lst_AddAntrieb.Items.Count - 1
                Dim y As fbListBox.TImageItem = CType(lst_AddAntrieb.Items(i), fbListBox.TImageItem)
                ' A ship item is compared only with catalogue items of its own kind, so a SailID
                ' is never compared with an engine ID. Exit For stops at the first match.
                If TypeOf x.Item Is DV_ShipSail AndAlso TypeOf y.Item Is DC_SailReduced Then
                    If CType(y.Item, DC_SailReduced).SailID = CType(x.Item, DV_ShipSail).SailNameReduced.SailID Then
                        y.Enabled = True
                        Exit For
                    End If
                ElseIf TypeOf x.Item Is DV_ShipEngine AndAlso TypeOf y.Item Is DC_Engine Then
                    If CType(y.Item, DC_Engine).ID = CType(x.Item, DV_ShipEngine).Engine.ID Then
                        y.Enabled = True
                        Exit For
                    End If
                End If
            Next
        End While
        lst_AddAntrieb.Invalidate()
        SetAntriebButtonState()
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_RemoveAntrieb_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub lst_AddAntrieb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_AddAntrieb.SelectedIndexChanged
        SetAntriebButtonState()
    End Sub
    ''' <summary>
    ''' Add is enabled when at least one selected catalogue entry is still enabled, that is, not yet
    ''' on the ship. Remove is enabled when at least one selected ship entry is enabled. Every ship
    ''' entry created in this code is enabled.
    ''' </summary>
    Private Sub SetAntriebButtonState()
        Dim x As Boolean = False
        If lst_AddAntrieb.SelectedItems.Count > 0 Then
            For i As Integer = 0 To lst_AddAntrieb.SelectedItems.Count - 1
                If CType(lst_AddAntrieb.SelectedItems.Item(i), fbListBox.TImageItem).Enabled = True Then x = True : Exit For
            Next
        End If
        btn_AntriebAdd.Enabled = x

        x = False
        If lst_Antrieb.SelectedItems.Count > 0 Then
            For i As Integer = 0 To lst_Antrieb.SelectedItems.Count - 1
                If CType(lst_Antrieb.SelectedItems.Item(i), fbListBox.TImageItem).Enabled = True Then x = True : Exit For
            Next
        End If
        btn_AntriebRemove.Enabled = x

    End Sub
    ''' <summary>
    ''' Fills the equipment catalogue with the active equipment names whose parameter belongs to the
    ''' selected equipment type. As with drives, entries whose ID is already in lst_Equipment are
    ''' disabled.
    ''' </summary>
    Private Sub lst_EquipType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_EquipType.SelectedIndexChanged
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_EquipType_SelectedIndexChanged", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        lst_AddEquip.Items.Clear()

        lst_AddEquip.BeginUpdate()
        Try
            Dim l_equipType As DV_ParamValue = CType(lst_EquipType.SelectedItem, DV_ParamValue)

            If l_equipType IsNot Nothing Then
                For Each x As DV_ParamValue In db.DK_ParamValue.GetListeParamValue(eActive.True, TParameter.ShipEquipName, l_equipType.ID)
                    Dim y As New fbListBox.TImageItem
                    y.Item = x
                    y.Enabled = True

                    For j As Integer = 0 To lst_Equipment.Items.Count - 1
                        ' Every entry in lst_Equipment is expected to wrap a DV_ShipConfig. The
                        ' comparison is on Equipment.ID only.
                        Dim z As DV_ShipConfig = CType(CType(lst_Equipment.Items.Item(j), fbListBox.TImageItem).Item, DV_ShipConfig)
                        If z.Equipment.ID = x.ID Then
                            y.Enabled = False
                        End If
                    Next

                    lst_AddEquip.Items.Add(y)
                Next
            End If
        Finally
            lst_AddEquip.EndUpdate()
        End Try

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_EquipType_SelectedIndexChanged", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    ''' <summary>
    ''' Selects the equipment type of the chosen ship equipment. This triggers a rebuild of the
    ''' equipment catalogue whenever the type index changes.
    ''' </summary>
    Private Sub lst_Equipment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Equipment.SelectedIndexChanged
        If lst_Equipment.SelectedItem IsNot Nothing Then
            Dim l_selectedEquipment As DV_ShipConfig = CType(CType(lst_Equipment.SelectedItem, fbListBox.TImageItem).Item, DV_ShipConfig)

            ' The type is matched by the LabelID of the stored EquipType, not by the object, so
            ' any list entry with the same label is found.
            Dim l_searchEquipTypeLabel As Integer = l_selectedEquipment.EquipType.LabelID

            Dim l_searchIndex As Integer = -1
            For i As Integer = 0 To lst_EquipType.Items.Count - 1
                ' As with drives, the last matching index wins. With no match, -1 clears the type
                ' selection.
                If CType(lst_EquipType.Items(i), DV_ParamValue).LabelID = l_searchEquipTypeLabel Then l_searchIndex = i
            Next

            If l_searchIndex <> lst_EquipType.SelectedIndex Then
                lst_EquipType.SelectedIndex = l_searchIndex
            End If
        End If

        SetEquipButtonState()

    End Sub
    Private Sub lst_Equipment_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Equipment.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_Equipment_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        If btn_EquipRemove.Enabled Then btn_RemoveEquip_Click(sender, New EventArgs())
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_Equipment_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Turns each enabled, selected equipment name into an active DV_ShipConfig on the ship's list
    ''' and disables the catalogue entry. Unlike drives, the new list item gets no image.
    ''' </summary>
    Private Sub btn_AddEquip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EquipAdd.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_AddEquip_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' Ausgewählte Elemente suchen und in die neue Liste eintragen
        For i As Integer = 0 To lst_AddEquip.SelectedItems.Count - 1
            Dim l_equipment As fbListBox.TImageItem = CType(lst_AddEquip.SelectedItems(i), fbListBox.TImageItem)

            If l_equipment.Enabled Then
                Dim l_equip As DV_ParamValue = CType(l_equipment.Item, DV_ParamValue)

                Dim o As New DV_ShipConfig
                o.Equipment = l_equip

                ' The type is taken from the current type selection. This is the type that filled
                ' the catalogue, because the selection cannot change during this loop.
                o.EquipType = CType(lst_EquipType.SelectedItem, DV_ParamValue)

                o.Active = eActive.True
                ' The catalogue item is disabled before l_equipment is reassigned to the new ship
                ' item.
                l_equipment.Enabled = False
                l_equipment = New fbListBox.TImageItem
                l_equipment.Enabled = True
                l_equipment.Item = o

                lst_Equipment.Items.Add(l_equipment)
            End If
        Next
        lst_AddEquip.Invalidate()
        SetEquipButtonState()

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_AddEquip_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub lst_AddEquip_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_AddEquip.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_AddEquip_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        If btn_EquipAdd.Enabled Then btn_AddEquip_Click(sender, New EventArgs())
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_AddEquip_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub lst_AddEquip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_AddEquip.SelectedIndexChanged
        SetEquipButtonState()
    End Sub
    ''' <summary>
    ''' Removes the selected ship equipment and re-enables the catalogue entries with the same
    ''' equipment ID.
    ''' </summary>
    Private Sub btn_RemoveEquip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EquipRemove.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_RemoveEquip_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        ' Removing an item also drops it from SelectedItems, so index 0 always points at the next
        ' remaining selection. A For loop over the indexes would skip every second entry.
        While lst_Equipment.SelectedItems.Count > 0
            Dim x As fbListBox.TImageItem = CType(lst_Equipment.SelectedItems(0), fbListBox.TImageItem)
            lst_Equipment.Items.Remove(x)

            ' Alle Elemente aus der Such Liste durchlaufen und ggf. enabled setzen
            For i As Integer = 0 To lst_AddEquip.Items.Count - 1
                Dim y As fbListBox.TImageItem = CType(lst_AddEquip.Items(i), fbListBox.TImageItem)
                ' Every catalogue item is cast to DV_ParamValue, as filled by
                ' lst_EquipType_SelectedIndexChanged. A match exists only while the catalogue
                ' shows the removed item's type.
                If CType(y.Item, DV_ParamValue).ID = CType(x.Item, DV_ShipConfig).Equipment.ID Then
                    y.Enabled = True
                    Exit For
                End If
            Next
        End While
        lst_AddEquip.Invalidate()
        SetEquipButtonState()
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_RemoveEquip_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    ''' <summary>
    ''' Uses the same rule as SetAntriebButtonState, applied to the equipment lists.
    ''' </summary>
    Private Sub SetEquipButtonState()
        Dim x As Boolean = False
        If lst_AddEquip.SelectedItems.Count > 0 Then
            For i As Integer = 0 To lst_AddEquip.SelectedItems.Count - 1
                If CType(lst_AddEquip.SelectedItems.Item(i), fbListBox.TImageItem).Enabled = True Then x = True : Exit For
            Next
        End If
        btn_EquipAdd.Enabled = x

        x = False
        If lst_Equipment.SelectedItems.Count > 0 Then
            For i As Integer = 0 To lst_Equipment.SelectedItems.Count - 1
                If CType(lst_Equipment.SelectedItems.Item(i), fbListBox.TImageItem).Enabled = True Then x = True : Exit For
            Next
        End If
        btn_EquipRemove.Enabled = x
    End Sub

    ''' <summary>
    ''' Adds one active DV_Reservoir to the tank list when a tank type is chosen and the volume is
    ''' positive. Identical tanks may be added more than once.
    ''' </summary>
    Private Sub btn_AddTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TankAdd.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_AddTank_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        ' If Value holds a fraction, CInt rounds it to the nearest whole number, with ties going
        ' to even. So 2.5 becomes 2, and 0.4 becomes 0 and is rejected, even though
        ' SetTankButtonState enabled the button.
        If Not IsNothing(lst_TankType.SelectedItem) AndAlso CInt(edt_TankVol.Value) > 0 Then
            Dim l_new As New DV_Reservoir
            l_new.Active = eActive.True
            l_new.Capacity = CInt(edt_TankVol.Value)
            ' The tank type combo holds TImgItem wrappers, so the DV_ParamValue is taken from the
            ' wrapper's Item.
            l_new.ResType = CType(CType(lst_TankType.SelectedItem, fbComboBox.TImgItem).Item, DV_ParamValue)
            ' The display name joins the type label and the capacity. For example, label Water
            ' with 200 gives "Water (200 ltr)".
            l_new.Name = String.Format("{0} ({1} ltr)", l_new.ResType.Label, l_new.Capacity)

            Dim l_add As New fbListBox.TImageItem
            l_add.Enabled = True
            l_add.Item = l_new
            ' The tank list entry uses the same image as the chosen type in the combo box.
            l_add.Image = CType(lst_TankType.SelectedItem, fbComboBox.TImgItem).Image

            lst_Tanks.Items.Add(l_add)
        End If

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_AddTank_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub lst_Tanks_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Tanks.MouseDoubleClick
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.lst_Tanks_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        If btn_TankRemove.Enabled Then btn_RemoveTank_Click(sender, New EventArgs())
        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.lst_Tanks_MouseDoubleClick", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub lst_Tanks_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Antrieb.MouseMove, lst_Equipment.MouseMove, lst_Tanks.MouseMove, lst_Akkus.MouseMove

    End Sub
    Private Sub lst_Tanks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Tanks.SelectedIndexChanged
        SetTankButtonState()
    End Sub
    ''' <summary>
    ''' Removes all selected tanks in the same index 0 way as the equipment removal. There is no
    ''' catalogue to update.
    ''' </summary>
    Private Sub btn_RemoveTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TankRemove.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_RemoveTank_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        While lst_Tanks.SelectedItems.Count > 0
            lst_Tanks.Items.Remove(lst_Tanks.SelectedItems.Item(0))
        End While

        SetTankButtonState()

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_RemoveTank_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub
    Private Sub edt_TankVol_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edt_TankVol.ValueChanged
        SetTankButtonState()
    End Sub
    ''' <summary>
    ''' Add depends only on a positive volume; the tank-type check happens in btn_AddTank_Click.
    ''' Remove is enabled whenever a tank is selected.
    ''' </summary>
    Private Sub SetTankButtonState()
        btn_TankAdd.Enabled = edt_TankVol.Value > 0
        btn_TankRemove.Enabled = lst_Tanks.SelectedItem IsNot Nothing
    End Sub

    ''' <summary>
    ''' Builds a battery reservoir in the same way as a tank. The difference is that the type combo
    ''' holds DV_ParamValue directly, and lst_Akkus receives the DV_Reservoir itself rather than an
    ''' image item.
    ''' </summary>
    Private Sub btn_AddAkku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AkkuAdd.Click
        m_Tools.StartSubFunction(String.Format("{0} --> {1}.btn_AddAkku_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        If Not IsNothing(lst_AkkuType.SelectedItem) AndAlso CInt(edt_AkkuVol.Value) > 0 Then
            Dim l_new As New DV_Reservoir
            l_new.Active = eActive.True
            l_new.Capacity = CInt(edt_AkkuVol.Value)
            l_new.ResType = CType(lst_AkkuType.SelectedItem, DV_ParamValue)
            ' The unit comes from the volume field. For example, capacity 100 gives "Label (100 "
            ' followed by UnitText and ")".
            l_new.Name = String.Format("{0} ({1} {2})", l_new.ResType.Label, l_new.Capacity, edt_AkkuVol.UnitText)

            lst_Akkus.Items.Add(l_new)
        End If

        m_Tools.StopDauerSubFunction(String.Format("{0} --> {1}.btn_AddAkku_Click", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

End Class
