' Saves, validates and deletes ships in the ship form, and loads a ship's tanks and batteries into
' two lists. On save, InputError checks the required fields, then the edit fields are copied onto
' the ship selected in lst_Schiffe and stored with db.DK_Ships.Update. After a successful update,
' SaveShipImage and UpdateAntriebAndEquipment write the photo and the propulsion, equipment and
' reservoir lists, and only then is db.Commit reached. The methods share the form fields
' _PicChanged, _Schiffsfoto, _ErrorOnSave, _Changed, _CloseAfterSave and _MarkShip. Each method
' passes a caller-and-name string to StartSubFunction at entry and to StopDauerSubFunction on its
' normal exit.
Imports TripCon.Classes
Imports OBLEVIO
Imports OBLEVIO.DBConnector.def

Partial Public Class frmSchiffe2
    Inherits System.Windows.Forms.Form

#Region "Variablen"

#End Region

#Region "Subs"

#Region "Init"

    ''' <summary>
    ''' Sorts the ship's reservoirs by ResType.LabelID. Waste water, fresh water and diesel labels
    ''' become image items in lst_Tanks, using ButtonPics images 6, 5 and 4. Every other label goes
    ''' into lst_Akkus as the bare DV_Reservoir. UpdateAntriebAndEquipment reads both lists back in
    ''' exactly these shapes.
    ''' </summary>
    Private Sub FillReservoir(ByVal sender As Object, ByVal ShipID As Integer)
        StartSubFunction(String.Format("{0} --> {1}.FillReservoir", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        Dim Reservoir As List(Of DV_Reservoir)
        Dim r As Integer
        Dim imgItem As fbListBox.TImageItem
        ' The lists are cleared before BeginUpdate. The Finally block always calls EndUpdate, so
        ' the lists resume drawing even if the database call throws. In that case
        ' StopDauerSubFunction is not reached.
        lst_Tanks.Items.Clear()
        lst_Akkus.Items.Clear()
        lst_Tanks.BeginUpdate()
        lst_Akkus.BeginUpdate()
        Try
            Reservoir = db.DK_Reservoir.GetListeReservoirByShip(ShipID)
            For r = 0 To Reservoir.Count - 1
                Select Case Reservoir(r).ResType.LabelID
                    Case eLabelID.SchmutzWasserTankLabel
                        imgItem = New fbListBox.TImageItem
                        imgItem.Enabled = True
                        imgItem.Item = Reservoir(r)
                        imgItem.Image = ButtonPics.Images(6)
                        lst_Tanks.Items.Add(imgItem)

                    Case eLabelID.SüsswasserTankLabel
                        imgItem = New fbListBox.TImageItem
                        imgItem.Enabled = True
                        imgItem.Item = Reservoir(r)
                        imgItem.Image = ButtonPics.Images(5)
                        lst_Tanks.Items.Add(imgItem)

                    Case eLabelID.DieselTankLabel
                        imgItem = New fbListBox.TImageItem
                        imgItem.Enabled = True
                        imgItem.Item = Reservoir(r)
                        imgItem.Image = ButtonPics.Images(4)
                        lst_Tanks.Items.Add(imgItem)

                    ' Any label other than the three tank labels lands in the battery list,
                    ' including types not known here.
                    Case Else
                        lst_Akkus.Items.Add(Reservoir(r))
                End Select
            Next
        Finally
            lst_Tanks.EndUpdate()
            lst_Akkus.EndUpdate()
        End Try
        StopDauerSubFunction(String.Format("{0} --> {1}.FillReservoir", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Locks the layout when the given ship is the active one. The ID &gt; 0 test keeps an unsaved
    ''' ship with ID 0 from matching. Example: with pActiveShipID 7, ship 7 gives SetLayout(False,
    ''' True) and message 74207, while ship 8 gives SetLayout(True, True) and no message.
    ''' </summary>
    Private Sub DontChangeActiveShip(ByVal sender As Object, ByVal Ship As DC_Ship)
        StartSubFunction(String.Format("{0} --> {1}.DontChangeActiveShip", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        Dim isActiveShip As Boolean

        isActiveShip = Ship.ID > 0 And Ship.ID = pActiveShipID
        SetLayout(Not isActiveShip, True)
        If isActiveShip = True Then
            DialogBox.Show(m_Translation.TT.GetText(74207), DlgStyle_Close, 0, 0)
        End If
        StopDauerSubFunction(String.Format("{0} --> {1}.DontChangeActiveShip", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

#End Region
#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns True if any required input is missing. The three checks run independently, so all
    ''' problems are collected into one dialog. A field that passes has its error-provider mark
    ''' reset to an empty string, which clears a mark left from an earlier attempt.
    ''' </summary>
    Private Function InputError(ByVal sender As Object) As Boolean
        StartSubFunction(String.Format("{0} --> {1}.InputError", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        Dim Txt As String = String.Empty
        Dim sb As New System.Text.StringBuilder
        Dim bRet As Boolean = False

        If lst_Schiffe.Text = "" Then
            Txt = m_Translation.TT.GetText(74208)
            Err.SetError(lst_Schiffe, Txt)
            sb.AppendLine(Txt)
            bRet = True
        Else
            Err.SetError(lst_Schiffe, "")
        End If
        If edt_ShipNumber.Text = "" Then
            Txt = m_Translation.TT.GetText(74209)
            Err.SetError(edt_ShipNumber, Txt)
            sb.AppendLine(Txt)
            bRet = True
        Else
            Err.SetError(edt_ShipNumber, "")
        End If
        ' The propulsion error is attached to the label lbl_Antrieb, since the check is on the
        ' number of items in lst_Antrieb.
        If lst_Antrieb.Items.Count = 0 Then
            Txt = m_Translation.TT.GetText(74210)
            Err.SetError(lbl_Antrieb, Txt)
            sb.AppendLine(Txt)
            bRet = True
        Else
            Err.SetError(lbl_Antrieb, "")
        End If
        StopDauerSubFunction(String.Format("{0} --> {1}.InputError", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))

        If sb.Length > 0 Then
            DialogBox.Show(sb.ToString, DlgStyle_Close, 0, 0)
        End If
        Return bRet
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Save runs in this order: validate, copy fields onto the selected ship, update the ship row,
    ''' save the photo, sync the lists, reset flags, then close or reload, and finally commit. A
    ''' failure at any of these stages sets _ErrorOnSave and shows message 74211.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim MyName As String = String.Format("{0}.btn_Save_Click", Me.Name)
        Dim SubName As String = String.Format("{0} --> {1}.btn_Save_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        StartSubFunction(SubName)
        Dim Ship As DC_Ship
        Dim ret As Integer

        ' When validation fails, InputError has already shown its detailed dialog, and the Else
        ' branch below adds the general 74211 message as well.
        If InputError(MyName) = False Then

            ' The selected list object itself is edited, so the new values are visible in the list
            ' even before the database update.
            Ship = lst_Schiffe.SelectedItem

            Ship.ShipName = edt_Shipname.Text
            Ship.Number = edt_ShipNumber.Text
            Ship.ShipType = edt_ShipType.Text
            Ship.FlagOf = edt_FlagOf.Text
            Ship.PortOfRegistry = edt_PortOfRegistry.Text
            Ship.CallSign = edt_CallSign.Text
            Ship.MMSI = edt_MMSI.Text
            ' The numeric controls go through CDec for the decimal measurements. Displace,
            ' TransInstDepth and CorrFactLog are assigned directly.
            Ship.LoA = CDec(edt_LoA.Value)
            Ship.WoA = CDec(edt_WoA.Value)
            Ship.PassHeight = CDec(edt_PassHeight.Value)
            Ship.Draft_Max = CDec(edt_DraftMax.Value)
            Ship.Displace = edt_Displace.Value
            ' Saving always marks the ship as active.
            Ship.Active = eActive.activ
            Ship.Keeltype = edt_Keeltype.Text
            Ship.TransInstDepth = edt_TransInstDepth.Value
            Ship.CorrFactLog = edt_CorrFactLog.Value

            ' A return value greater than zero means success. Other values are compared below with
            ' the DK_Ships error constants.
            ret = db.DK_Ships.Update(Ship)

            If ret > 0 Then
                _MarkShip = Ship.ID

                'Bild speichern
                Call SaveShipImage(MyName, Ship)

                'ShipSails bzw. Antrieb und die ShipEngine abspeichern
                Try
                    ' A failure while syncing the lists returns at once, after setting
                    ' _ErrorOnSave. This skips the flag reset, the reload and db.Commit.
                    Call UpdateAntriebAndEquipment(MyName, Ship)
                Catch ex As Exception
                    DialogBox.Show(m_Translation.TT.GetText(74211), DlgStyle_Error, 0, 0)
                    _ErrorOnSave = True
                    StopDauerSubFunction(SubName)
                    Return
                End Try

                _ErrorOnSave = False
                _Changed = False

                SetLayout(True, True)
                ' With _CloseAfterSave set, the form closes. Otherwise the ship data is cleared
                ' and the list is rebuilt and reselected. In both cases db.Commit runs afterwards.
                If _CloseAfterSave Then
                    Me.Close()
                Else
                    Call ClearShipData(MyName)
                    Call InitShips(MyName)
                    Call SelectLastShip(MyName)
                End If
                db.Commit() 'db.Abort() für fehler / db.Commit() -> daten auf DB schreiben

            Else
                Select Case ret
                    Case db.DK_Ships.ERR_SCHIFFSNAME_FEHLT
                        Dim dummy As String = m_Translation.TT.GetText(74208)
                    Case db.DK_Ships.ERR_SCHIFFSNUMMER_FEHLT
                        Dim dummy As String = m_Translation.TT.GetText(74209)
                    Case db.DK_Ships.ERR_SCHIFFSNUMMER_NICHT_EINZIGARTIG
                        Dim dummy As String = m_Translation.TT.GetText(74209)
                End Select
                ' Whatever error code the update returned, the user sees the same general message
                ' 74211.
                DialogBox.Show(m_Translation.TT.GetText(74211), DlgStyle_Error, 0, 0)
                _ErrorOnSave = True
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(74211), DlgStyle_Error, 0, 0)
            _ErrorOnSave = True
        End If
        StopDauerSubFunction(SubName)
    End Sub

    ''' <summary>
    ''' Writes _Schiffsfoto only when _PicChanged is set. The flag is cleared only when UpdateImage
    ''' returns a value greater than zero, so a failed write is tried again on the next save.
    ''' </summary>
    Private Sub SaveShipImage(ByVal sender As Object, ByVal obj As DC_Ship)
        StartSubFunction(String.Format("{0} --> {1}.SaveShipImage", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        Dim ret As Integer

        If _PicChanged = True Then
            ret = db.DK_Ships.UpdateImage(obj.ID, _Schiffsfoto)
            If ret > 0 Then _PicChanged = False
        End If
        StopDauerSubFunction(String.Format("{0} --> {1}.SaveShipImage", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Writes the three list sections to the database by comparing them with the stored rows. Items
    ''' not yet stored are inserted, items already stored are left alone, and stored rows no longer
    ''' in a list are deleted. A failure in the propulsion or equipment section is passed on to the
    ''' caller. The reservoir section has its own empty Catch.
    ''' </summary>
    Private Sub UpdateAntriebAndEquipment(ByVal sender As Object, ByVal Ship As DC_Ship)
        StartSubFunction(String.Format("{0} --> {1}.UpdateAntriebAndEquipment", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        '-- Anfang Antrieb ---------------------------------------------------------------------------------------------------------
        Try
            Dim SailTest As DV_ShipSail
            Dim ItemTest As fbListBox.TImageItem
            Dim EngineTest As DV_ShipEngine
            ' The stored rows are loaded before any change so they can be compared with the list
            ' contents. Engines are requested with 0 as the second argument.
            Dim ShipSailList As List(Of DV_ShipSail) = db.DK_ShipSails.GetListeShipSails(Ship.ID)
            Dim ShipEngineList As List(Of DV_ShipEngine) = db.DK_ShipEngine.GetListeShipEngines(Ship.ID, 0)
            Dim Sail As TInsertItem(Of DV_ShipSail)
            Dim Engine As TInsertItem(Of DV_ShipEngine)
            ' Sails are keyed by SailNameReduced.SailID and engines by Engine.ID. Dictionary.Add
            ' throws on a duplicate key, so two list entries for the same sail or engine make this
            ' section throw to the caller.
            Dim ShipSailDict As New Dictionary(Of Integer, TInsertItem(Of DV_ShipSail))
            Dim ShipEngineDict As New Dictionary(Of Integer, TInsertItem(Of DV_ShipEngine))
            For Each ItemTest In lst_Antrieb.Items
                ' GetType Is checks for the exact type. List items of any other type are neither
                ' inserted nor counted, so a stored row of that kind would be deleted.
                If ItemTest.Item.GetType Is GetType(DV_ShipSail) Then
                    SailTest = ItemTest.Item
                    ' ShipID is written into the objects held by the list, so the list items
                    ' themselves are changed.
                    SailTest.ShipID = Ship.ID
                    Sail = New TInsertItem(Of DV_ShipSail)
                    Sail.Insert = True
                    Sail.Item = SailTest
                    ShipSailDict.Add(SailTest.SailNameReduced.SailID, Sail)
                ElseIf ItemTest.Item.GetType Is GetType(DV_ShipEngine) Then
                    EngineTest = ItemTest.Item
                    EngineTest.ShipID = Ship.ID
                    Engine = New TInsertItem(Of DV_ShipEngine)
                    Engine.Insert = True
                    Engine.Item = EngineTest
                    ShipEngineDict.Add(EngineTest.Engine.ID, Engine)
                End If
            Next
            ' Stored keys are marked as not to be inserted. Example: the list holds sails 3 and 5
            ' and the database holds 5 and 9, so 3 is inserted, 5 is kept and 9 is deleted further
            ' below.
            For Each SailTest In ShipSailList
                If ShipSailDict.ContainsKey(SailTest.SailNameReduced.SailID) Then
                    ShipSailDict(SailTest.SailNameReduced.SailID).Insert = False
                End If
            Next
            For Each EngineTest In ShipEngineList
                If ShipEngineDict.ContainsKey(EngineTest.Engine.ID) Then
                    ShipEngineDict(EngineTest.Engine.ID).Insert = False
                End If
            Next
            ' For each kept entry, the matching stored row is removed from ShipSailList. Exit For
            ' leaves the loop right after Remove, so the enumeration never continues over the
            ' changed list. What remains are only stored rows missing from the list.
            For Each SailPair As KeyValuePair(Of Integer, TInsertItem(Of DV_ShipSail)) In ShipSailDict
                If SailPair.Value.Insert = True Then
                    db.DK_ShipSails.Insert(SailPair.Value.Item)
                Else
                    For Each SailTest In ShipSailList
                        If SailTest.SailNameReduced.SailID = SailPair.Value.Item.SailNameReduced.SailID Then
                            ShipSailList.Remove(SailTest)
                            Exit For
                        End If
                    Next
                End If
            Next
            For Each EnginePair As KeyValuePair(Of Integer, TInsertItem(Of DV_ShipEngine)) In ShipEngineDict
                If EnginePair.Value.Insert = True Then
                    db.DK_ShipEngine.Insert(EnginePair.Value.Item)
                Else
                    For Each EngineTest In ShipEngineList
                        If EngineTest.Engine.ID = EnginePair.Value.Item.Engine.ID Then
                            ShipEngineList.Remove(EngineTest)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Deletes run after all inserts and only touch stored rows left over from the matching
            ' above.
            For Each SailTest In ShipSailList
                db.DK_ShipSails.Delete(SailTest)
            Next
            For Each EngineTest In ShipEngineList
                db.DK_ShipEngine.Delete(EngineTest)
            Next
        Catch ex As Exception
            ' Rethrow keeps the original exception for btn_Save_Click, which reports it and skips
            ' the commit.
            Throw
        End Try
        '-- Ende Antrieb ---------------------------------------------------------------------------------------------------------

        '-- Anfang ShipConfig (Equipment) ---------------------------------------------------------------------------------------------------------
        Try
            Dim ConfigTest As DV_ShipConfig
            Dim ShipConfigList As List(Of DV_ShipConfig) = db.DK_ShipConfig.GetListeShipConfigByShip(Ship.ID)
            Dim Config As TInsertItem(Of DV_ShipConfig)
            Dim ShipConfigDict As New Dictionary(Of Integer, TInsertItem(Of DV_ShipConfig))
            ' Every lst_Equipment item is taken as a TImageItem holding a DV_ShipConfig, keyed by
            ' Equipment.ID. A duplicate equipment ID throws, the same way as for sails.
            For Each ItemTest As fbListBox.TImageItem In lst_Equipment.Items
                ConfigTest = ItemTest.Item
                ConfigTest.ShipID = Ship.ID
                Config = New TInsertItem(Of DV_ShipConfig)
                Config.Insert = True
                Config.Item = ConfigTest
                ShipConfigDict.Add(ConfigTest.Equipment.ID, Config)
            Next
            For Each ConfigTest In ShipConfigList
                If ShipConfigDict.ContainsKey(ConfigTest.Equipment.ID) Then
                    ShipConfigDict(ConfigTest.Equipment.ID).Insert = False
                End If
            Next
            For Each ConfigPair As KeyValuePair(Of Integer, TInsertItem(Of DV_ShipConfig)) In ShipConfigDict
                If ConfigPair.Value.Insert = True Then
                    db.DK_ShipConfig.Insert(ConfigPair.Value.Item)
                Else
                    For Each ConfigTest In ShipConfigList
                        If ConfigTest.Equipment.ID = ConfigPair.Value.Item.Equipment.ID Then
                            ShipConfigList.Remove(ConfigTest)
                            Exit For
                        End If
                    Next
                End If
            Next
            For Each ConfigTest In ShipConfigList
                db.DK_ShipConfig.Delete(ConfigTest)
            Next
        Catch ex As Exception
            Throw
        End Try
        '-- Ende ShipConfig (Equipment) ---------------------------------------------------------------------------------------------------------

        '-- Anfang Reservoir (Tanks und Acuus) ---------------------------------------------------------------------------------------------------------
        Try
            Dim ResItemTest As fbListBox.TImageItem
            Dim ResTest As DV_Reservoir
            Dim ResList As List(Of DV_Reservoir) = db.DK_Reservoir.GetListeReservoirByShip(Ship.ID)
            Dim ResItem As TInsertItem(Of DV_Reservoir)
            ' Keys are the prefix "T" or "A" followed by the ID, so a tank and a battery with the
            ' same ID don't collide.
            Dim ResDict As New Dictionary(Of String, TInsertItem(Of DV_Reservoir))
            ' Unsaved reservoirs (ID 0) get temporary negative IDs so each has its own key. The
            ' counter drops for every item. Example: tanks with IDs 12 and 0, then a battery with
            ' ID 0, give keys T12, T-2 and A-3. The negative ID stays on the object passed to
            ' Insert.
            Dim ID As Integer = -1
            For Each ResItemTest In lst_Tanks.Items
                ResTest = ResItemTest.Item
                ResTest.ShipID = Ship.ID
                ResItem = New TInsertItem(Of DV_Reservoir)
                ResItem.Insert = True
                ResItem.Item = ResTest
                If ResTest.ID = 0 Then
                    ResTest.ID = ID
                End If
                ResDict.Add("T" & ResTest.ID, ResItem)
                ID -= 1
            Next
            For Each ResObj As Object In lst_Akkus.Items
                ResTest = ResObj
                ResTest.ShipID = Ship.ID
                ResItem = New TInsertItem(Of DV_Reservoir)
                ResItem.Insert = True
                ResItem.Item = ResTest
                If ResTest.ID = 0 Then
                    ResTest.ID = ID
                End If
                ResDict.Add("A" & ResTest.ID, ResItem)
                ID -= 1
            Next
            ' A stored row's prefix is chosen by comparing its ResType.Parameter.PName, ignoring
            ' case, with TParameter.Stromversorgung or TParameter.Tanks. This is a different test
            ' from the LabelID split in FillReservoir. A stored row matching neither name is never
            ' marked as kept.
            For Each ResTest In ResList
                Select Case LCase(ResTest.ResType.Parameter.PName)
                    Case LCase(TParameter.Stromversorgung)
                        If ResDict.ContainsKey("A" & ResTest.ID) Then
                            ResDict("A" & ResTest.ID).Insert = False
                        End If
                    Case LCase(TParameter.Tanks)
                        If ResDict.ContainsKey("T" & ResTest.ID) Then
                            ResDict("T" & ResTest.ID).Insert = False
                        End If
                End Select
            Next
            For Each ResPair As KeyValuePair(Of String, TInsertItem(Of DV_Reservoir)) In ResDict
                If ResPair.Value.Insert = True Then
                    db.DK_Reservoir.Insert(ResPair.Value.Item)
                Else
                    For Each ResTest In ResList
                        ' Removal compares only the ID, not the tank or battery prefix.
                        If ResTest.ID = ResPair.Value.Item.ID Then
                            ResList.Remove(ResTest)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Stored rows left in ResList are deleted. The Catch below swallows any error from
            ' this section, so the caller goes on to clear _ErrorOnSave and commit.
            For Each ResTest In ResList
                db.DK_Reservoir.Delete(ResTest)
            Next
        Catch ex As Exception
        End Try
        '-- Ende Reservoir (Tanks und Acuus) ---------------------------------------------------------------------------------------------------------
        StopDauerSubFunction(String.Format("{0} --> {1}.UpdateAntriebAndEquipment", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Closes the form without saving. Any pending changes are left to the form's closing handling.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        StartSubFunction(String.Format("{0} --> {1}.btn_Close_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
        Me.Close()
        StopDauerSubFunction(String.Format("{0} --> {1}.btn_Close_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name))
    End Sub

    ''' <summary>
    ''' Asks for confirmation with message 74213, which contains the ship's ToString text. Only
    ''' DialogResult.OK deletes.
    ''' </summary>
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        Dim MyName As String = String.Format("{0}.btn_Delete_Click", Me.Name)
        Dim SubName As String = String.Format("{0} --> {1}.btn_Delete_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        StartSubFunction(SubName)
        Dim Ship As DC_Ship
        Dim ret As Integer

        Ship = lst_Schiffe.SelectedItem

        ' ret first holds the dialog result and is later reused for the delete result.
        ret = DialogBox.Show(String.Format(m_Translation.TT.GetText(74213), Ship.ToString), DlgStyle_DeleteOrNot, 0, 0)
        If ret = DialogResult.OK Then
            ret = db.DK_Ships.Delete(Ship)
            ' On success the form clears the data, confirms with 74214, then reloads and reselects
            ' the ship list. A failed delete shows 74215 and leaves the list as it is.
            If ret > 0 Then
                Call ClearShipData(MyName)
                DialogBox.Show(m_Translation.TT.GetText(74214), DlgStyle_Close, 0, 0)
                Call InitShips(MyName)
                Call SelectLastShip(MyName)
            Else
                DialogBox.Show(m_Translation.TT.GetText(74215), DlgStyle_Close, 0, 0)
            End If
        End If
        StopDauerSubFunction(SubName)
    End Sub

#End Region

End Class
