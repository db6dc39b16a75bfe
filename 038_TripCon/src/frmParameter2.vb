' Maintains a fixed set of parameters and their values (DV_ParamValue rows) through the db layer.
' Load runs FillParameter, and selecting a parameter in lst_Parameter runs GetLastPVID, which
' rebuilds lst_PV. Selecting a row in lst_PV runs lst_PV_SelectedIndexChanged. That handler
' records the SelIndex/MinIndex/MaxIndex range that the First/Previous/Next/Last buttons read, and
' for the Antrieb and ShipEquipType parameters it also fills a second list shown in its own group
' box. Every move writes the list position back into each row's Sort field, context menus delete
' or hide entries and then rebuild the affected list, and the New buttons open modal dialogs that
' receive this form as ParamForm.
Imports OBLEVIO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Public Class frmParameter2

#Region "Structures and Enums..."

   ''' <summary>
   ''' One entry of lst_Parameter. ToString returns Name, so the ListBox both shows and sorts the
   ''' entries by their translated text. LayoutStyle tells SetLayout which group box to show for the
   ''' entry.
   ''' </summary>
   Private Structure TParamItem
      Friend Name As String
      Friend LabelID As Integer
      Friend LayoutStyle As eLayoutStyle

      Public Overrides Function ToString() As String
         Return Me.Name
      End Function
   End Structure

   ''' <summary>
   ''' Picks the group box shown beside lst_PV: ValuesOnly shows neither, Antrieb shows gbx_Antrieb,
   ''' Equipment shows gbx_Equipment.
   ''' </summary>
   Private Enum eLayoutStyle
      ValuesOnly
      Antrieb
      Equipment
   End Enum

   ''' <summary>
   ''' Indexes of the ButtonPics images, in the order of their keys.
   ''' </summary>
   Private Enum eButtonPics
      ''' <summary>
      ''' These values are passed straight to ButtonPics.Images(...) as integer indexes. The lists
      ''' use locked for fixed Dienst values, locked_yellow for built-in values and unlocked for
      ''' user-defined values.
      ''' </summary>
      save = 0
      accept = 1
      delete = 2
      Rollreff = 3
      Bindereff = 4
      Normal = 5
      add = 6
      unlocked = 7
      locked_yellow = 8
      locked = 9
      Motor = 10
   End Enum

#End Region

   'Declare dialog styles...
   Private DlgStyle_Close As Classes.DialogStyle
   Private DlgStyle_Error As Classes.DialogStyle
   Private DlgStyle_DelOrNot As Classes.DialogStyle

   ''' <summary>
   ''' Set by GetLastPVID to the ID of the DV_Parameter behind the chosen parameter.
   ''' </summary>
   Private pLastPVID As Integer
   Private pNewEntry As String

   ''' <summary>
   ''' The three context menus are built in code by the Init*Menu methods during Load and attached
   ''' to lst_PV, lst_Antrieb and lst_Equip.
   ''' </summary>
   Private mnu_Param As ContextMenuStrip
   Private it_DelParam As ToolStripMenuItem
   Private it_HideParam As ToolStripMenuItem

   Private mnu_Antrieb As ContextMenuStrip
   Private it_DelAntrieb As ToolStripMenuItem

   Private mnu_Equip As ContextMenuStrip
   Private it_DelEquip As ToolStripMenuItem
   ''' <summary>
   ''' True while the Dienst parameter is chosen. GetLastPVID then puts the Fix values at the top of
   ''' lst_PV.
   ''' </summary>
   Private _DienstSelected As Boolean

   ''' <summary>
   ''' Number of Fix rows at the top of lst_PV for Dienst. lst_PV_SelectedIndexChanged uses it as
   ''' MinIndex so these rows cannot be moved and other rows cannot be moved above them. For
   ''' example, with 3 fixed values, rows 0 to 2 stay put.
   ''' </summary>
   Private _LockedItems As Integer

   '#####################################################################################################
   '### PV (Parameter Values) Lists...
   Private SelIndex As Integer = -1
   ''' <summary>
   ''' The range stays at -1 until lst_PV_SelectedIndexChanged sets it from the current list. The
   ''' move buttons read SelIndex and MinIndex, and SetNewSort loops up to MaxIndex.
   ''' </summary>
   Private MaxIndex As Integer = -1
   Private MinIndex As Integer = -1
   '### Antrieb (DB_Sails table) list...
   Private SelIndex_Antrieb As Integer = -1
   ''' <summary>
   ''' Same role for lst_Antrieb, set in lst_Antrieb_SelectedIndexChanged, where MinIndex_Antrieb is
   ''' always 0.
   ''' </summary>
   Private MaxIndex_Antrieb As Integer = -1
   Private MinIndex_Antrieb As Integer = -1
   '### Equip (Equipment/Device) list...
   Private SelIndex_Equip As Integer = -1
   ''' <summary>
   ''' Same role for lst_Equip, set in lst_Equip_SelectedIndexChanged, where MinIndex_Equip is
   ''' always 0.
   ''' </summary>
   Private MaxIndex_Equip As Integer = -1
   Private MinIndex_Equip As Integer = -1

   ''' <summary>
   ''' The TextBox whose text Handle_TextClick last selected, so that only the first click into a
   ''' box selects all of its text.
   ''' </summary>
   Private FocusedObject As Object

#Region "Method - SetColor"

   ''' <summary>
   ''' Gives both group boxes the ProfessionalColors selection tone. Because the form also calls
   ''' this from SystemColorsChanged, the boxes follow a change of system colours.
   ''' </summary>
   Private Sub SetColor()

      Me.gbx_Antrieb.BackColor = ProfessionalColors.ButtonSelectedGradientMiddle
      Me.gbx_Equipment.BackColor = ProfessionalColors.ButtonSelectedGradientMiddle

      Me.gbx_Antrieb.FocusFillColor = Color.Transparent
      Me.gbx_Equipment.FocusFillColor = Color.Transparent

   End Sub

#End Region
   '#####################################################################################################

#Region "Method - frmParameter2_Load"

#Region "Parameter-Values context-menu"

   ''' <summary>
   ''' Adjusts the value menu just before it opens. Values with a LabelID above
   ''' _StartOfUserDefinedEntries can be deleted. Built-in values can only be hidden or shown again,
   ''' and the item caption quotes the value's Label.
   ''' </summary>
   Private Sub mnu_Param_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

      If Not IsNothing(Me.lst_PV.SelectedItem) Then

         Dim PV As def.DV_ParamValue = CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue)

         If PV.LabelID > eLabelID._StartOfUserDefinedEntries Then
            Me.it_DelParam.Visible = True
            Me.it_DelParam.Enabled = True
            Me.it_HideParam.Visible = False
            Me.it_DelParam.Text = String.Format("'{0}' {1}", PV.Label, TT.GetText(eLabelID._Functions_DeleteThis))
         Else
            Me.it_DelParam.Visible = False
            Me.it_HideParam.Visible = True
            ' The caption reads Hide for an Active value and Show otherwise, matching the toggle
            ' in it_HideParam_Click.
            Select Case PV.Active
               Case def.eActive.Active
                  Me.it_HideParam.Text = String.Format("'{0}' {1}", PV.Label, TT.GetText(eLabelID.Par2_Hide))
               Case Else
                  Me.it_HideParam.Text = String.Format("'{0}' {1}", PV.Label, TT.GetText(eLabelID.Par2_Show))
            End Select
         End If

      Else
         ' With no row selected, for example after a right-click on empty space, the delete item
         ' keeps a generic caption and is disabled.
         Me.it_DelParam.Text = TT.GetText(eLabelID._Functions_Delete)
         Me.it_DelParam.Enabled = False
         Me.it_HideParam.Visible = False
      End If

   End Sub

   ''' <summary>
   ''' Deletes the selected value. It then reruns lst_Parameter_SelectedIndexChanged, which rebuilds
   ''' lst_PV from the database and selects the first row.
   ''' </summary>
   Private Sub it_DelParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      db.DK_ParamValue.Delete(CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue))
      Me.lst_Parameter_SelectedIndexChanged(Me, New EventArgs)
   End Sub

   ''' <summary>
   ''' Toggles a built-in value between Active and Deleted instead of removing it. GetLastPVID also
   ''' lists Deleted values, in grey, so a hidden value can be shown again from the same menu.
   ''' </summary>
   Private Sub it_HideParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim PV As def.DV_ParamValue = CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue)
      Select Case PV.Active
         Case def.eActive.Active
            PV.Active = eActive.Deleted
         Case Else
            PV.Active = eActive.Active
      End Select
      db.DK_ParamValue.Update(PV)
      Me.lst_Parameter_SelectedIndexChanged(Me, New EventArgs)
   End Sub

   ''' <summary>
   ''' Builds the value menu and hooks its Opening event so the captions are set freshly each time
   ''' the menu opens.
   ''' </summary>
   Private Sub InitParamMenu()
      Me.mnu_Param = New ContextMenuStrip
      Me.it_DelParam = New ToolStripMenuItem(TT.GetText(eLabelID._Functions_Delete), Nothing, AddressOf Me.it_DelParam_Click)
      Me.mnu_Param.Items.Add(Me.it_DelParam)
      Me.it_HideParam = New ToolStripMenuItem(TT.GetText(eLabelID.Par2_Hide), Nothing, AddressOf Me.it_HideParam_Click)
      Me.mnu_Param.Items.Add(Me.it_HideParam)
      AddHandler Me.mnu_Param.Opening, AddressOf Me.mnu_Param_Opening
      Me.lst_PV.ContextMenuStrip = Me.mnu_Param
   End Sub

#End Region

#Region "Propulsion-Values context-menu"

   ''' <summary>
   ''' Each lst_Antrieb row holds either a DC_SailReduced or a DC_Engine. The caption uses Sail for
   ''' the first and ToString for the second, and the delete item is enabled whenever a row is
   ''' selected.
   ''' </summary>
   Private Sub mnu_Antrieb_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

      If Not IsNothing(Me.lst_Antrieb.SelectedItem) Then

         Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
         Dim ItemName As String = String.Empty

         If TypeOf (Item.Item) Is def.DC_SailReduced Then
            Dim SailLabelID As Integer = CType(Item.Item, def.DC_SailReduced).SailLabelID
            ItemName = CType(Item.Item, def.DC_SailReduced).Sail
         ElseIf TypeOf (Item.Item) Is def.DC_Engine Then
            ItemName = CType(Item.Item, def.DC_Engine).ToString
         End If
         Me.it_DelAntrieb.Enabled = True
         Me.it_DelAntrieb.Text = String.Format("'{0}' {1}", ItemName, TT.GetText(eLabelID._Functions_DeleteThis))

      Else
         Me.it_DelAntrieb.Text = TT.GetText(eLabelID._Functions_Delete)
         Me.it_DelAntrieb.Enabled = False
      End If

   End Sub

   ''' <summary>
   ''' Deletes by SailID or by ID depending on the row type. It then calls
   ''' lst_PV_SelectedIndexChanged, which for the Antrieb parameter refills lst_Antrieb through
   ''' FillAntrieb.
   ''' </summary>
   Private Sub it_DelAntrieb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
      If TypeOf (Item.Item) Is def.DC_SailReduced Then
         db.DK_Sails.Delete(CType(Item.Item, def.DC_SailReduced).SailID)
      ElseIf TypeOf (Item.Item) Is def.DC_Engine Then
         db.DK_Engine.Delete(CType(Item.Item, def.DC_Engine).ID)
      End If
      Me.lst_PV_SelectedIndexChanged(Me, New EventArgs)
   End Sub

   Private Sub InitAntriebMenu()
      Me.mnu_Antrieb = New ContextMenuStrip
      Me.it_DelAntrieb = New ToolStripMenuItem(TT.GetText(eLabelID._Functions_Delete), Nothing, AddressOf Me.it_DelAntrieb_Click)
      Me.mnu_Antrieb.Items.Add(Me.it_DelAntrieb)
      AddHandler Me.mnu_Antrieb.Opening, AddressOf Me.mnu_Antrieb_Opening
      Me.lst_Antrieb.ContextMenuStrip = Me.mnu_Antrieb
   End Sub

#End Region

#Region "Equipment context menu"

   ''' <summary>
   ''' The equipment delete item is enabled only for user-defined entries, meaning a LabelID above
   ''' _StartOfUserDefinedEntries. Built-in entries show the caption but stay disabled.
   ''' </summary>
   Private Sub mnu_Equip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

      If Not IsNothing(Me.lst_Equip.SelectedItem) Then

         Dim Item As def.DV_ParamValue = CType(CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue)
         Me.it_DelEquip.Enabled = (Item.LabelID > eLabelID._StartOfUserDefinedEntries)
         Me.it_DelEquip.Text = String.Format("'{0}' {1}", Item.Label, TT.GetText(eLabelID._Functions_DeleteThis))

      Else
         Me.it_DelEquip.Text = TT.GetText(eLabelID._Functions_Delete)
         Me.it_DelEquip.Enabled = False
      End If

   End Sub

   ''' <summary>
   ''' After the delete, lst_PV_SelectedIndexChanged reloads lst_Equip through FillEquip for the
   ''' still-selected value.
   ''' </summary>
   Private Sub it_DelEquip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      db.DK_ParamValue.Delete(CType(CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue))
      Me.lst_PV_SelectedIndexChanged(Me, New EventArgs)
   End Sub

   Private Sub InitEquipMenu()
      Me.mnu_Equip = New ContextMenuStrip
      Me.it_DelEquip = New ToolStripMenuItem(TT.GetText(eLabelID._Functions_Delete), Nothing, AddressOf Me.it_DelEquip_Click)
      Me.mnu_Equip.Items.Add(Me.it_DelEquip)
      AddHandler Me.mnu_Equip.Opening, AddressOf Me.mnu_Equip_Opening
      Me.lst_Equip.ContextMenuStrip = Me.mnu_Equip
   End Sub

#End Region

   ''' <summary>
   ''' Calls five Init methods on the main form, each passed this method's name. The calls sit
   ''' between StartSubFunction and StopDauerSubFunction, keyed by a SubName that records the
   ''' sender's text or a placeholder when sender is Nothing.
   ''' </summary>
   Private Sub frmParameter2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Dim sMethodeName As String = String.Format("{0}.frmParameter2_FormClosed", Me.Name)
      Dim SubName As String = String.Format("{0} --> {1}.frmParameter2_FormClosed", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
      m_Tools.StartSubFunction(SubName)
      m_Tools.MainForm.InitBewoelkung(sMethodeName)
      m_Tools.MainForm.InitNiederschlag(sMethodeName)
      m_Tools.MainForm.InitSicht(sMethodeName)
      m_Tools.MainForm.InitLogEvent(sMethodeName)
      m_Tools.MainForm.InitBesegelung(sMethodeName)
      m_Tools.StopDauerSubFunction(SubName)
   End Sub


   Private Sub frmParameter2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      ' F1 opens the help file at its first page.
      If e.KeyCode = System.Windows.Forms.Keys.F1 Then
         m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
      End If
   End Sub

   ''' <summary>
   ''' The order matters here. Texts are translated first and the move buttons are disabled until a
   ''' row is selected. Both group boxes are hidden before FillParameter selects the first
   ''' parameter, which in turn loads lst_PV and, where needed, a dependent list. The context menus
   ''' are attached last.
   ''' </summary>
   Private Sub frmParameter2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

      Me.TranslateGUI()

      Me.btn_First.Enabled = False
      Me.btn_Previous.Enabled = False
      Me.btn_Next.Enabled = False
      Me.btn_Last.Enabled = False

      'Init dialog styles...
      Me.DlgStyle_Close = m_Tools.MainForm.Get_DlgStyle_Close(Me)
      Me.DlgStyle_Error = m_Tools.MainForm.Get_DlgStyle_Error(Me)
      Me.DlgStyle_DelOrNot = m_Tools.MainForm.Get_DlgStyle_DelOrNot(Me)

      Me.SetLayout(frmParameter2.eLayoutStyle.ValuesOnly)

      Me.SetColor()

      ' Both group boxes share one spot 8 pixels right of Panel1. SetLayout shows at most one of
      ' them at a time.
      Dim Pos As New Point(Me.Panel1.Left + Me.Panel1.Width + 8, Me.Panel1.Top)
      Me.gbx_Antrieb.Location = Pos
      Me.gbx_Equipment.Location = Pos

      Me.FillParameter()

      Me.InitParamMenu()
      Me.InitAntriebMenu()
      Me.InitEquipMenu()
   End Sub

#End Region

#Region "Method - TranslateGUI"

   ''' <summary>
   ''' Sets every caption from TT.GetText. The Antrieb and Equip groups get their own copies of the
   ''' Add/First/Previous/Next/Last captions.
   ''' </summary>
   Private Sub TranslateGUI()

      Me.btn_First.Text = TT.GetText(eLabelID._Functions_First)
      Me.btn_Previous.Text = TT.GetText(eLabelID._Functions_Previous)
      Me.btn_Next.Text = TT.GetText(eLabelID._Functions_Next)
      Me.btn_Last.Text = TT.GetText(eLabelID._Functions_Last)

      Me.lbl_Parameter.Text = TT.GetText(eLabelID.Par2_Parameter)

      Me.gbx_Equipment.Text = TT.GetText(eLabelID.Par_Ausstattung)
      Me.btn_NewEquip.Text = TT.GetText(eLabelID._Auto_Hinzufuegen)
      Me.btn_EquipFirst.Text = TT.GetText(eLabelID._Functions_First)
      Me.btn_EquipPrevious.Text = TT.GetText(eLabelID._Functions_Previous)
      Me.btn_EquipNext.Text = TT.GetText(eLabelID._Functions_Next)
      Me.btn_EquipLast.Text = TT.GetText(eLabelID._Functions_Last)

      Me.gbx_Antrieb.Text = TT.GetText(eLabelID.Par_Antrieb)
      Me.btn_NewAntrieb.Text = TT.GetText(eLabelID._Auto_Hinzufuegen)
      Me.btn_AntriebFirst.Text = TT.GetText(eLabelID._Functions_First)
      Me.btn_AntriebPrevious.Text = TT.GetText(eLabelID._Functions_Previous)
      Me.btn_AntriebNext.Text = TT.GetText(eLabelID._Functions_Next)
      Me.btn_AntriebLast.Text = TT.GetText(eLabelID._Functions_Last)

      Me.btn_NewParam.Text = TT.GetText(eLabelID._Auto_Hinzufuegen)

      Me.btn_Close.Text = TT.GetText(eLabelID._Common_OK)

      ' Only the tooltip title is set here. FillAntrieb sets the tooltip text when a sail list is
      ' shown and clears it for engines.
      Me.TTip.ToolTipTitle = TT.GetText(eLabelID._Tooltip_Reffarten)
      Me.Text = TT.GetText(eLabelID.Par2_Parameter)

   End Sub

#End Region

#Region "Method - frmParameter2_SystemColorsChanged"

   Private Sub frmParameter2_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
      Me.SetColor()
   End Sub

#End Region

#Region "Method - FillParameter"

   ''' <summary>
   ''' Builds the fixed parameter list. Sorted stays off while the nine entries are added and is
   ''' switched on once at the end, so the list is sorted a single time by translated Name. The
   ''' first row afterwards is whichever name sorts first, not necessarily the first one added.
   ''' </summary>
   Private Sub FillParameter()

      Dim LP As New TParamItem

      Me.lst_Parameter.Items.Clear()
      Me.lst_Parameter.BeginUpdate()
      Me.lst_Parameter.Sorted = False

      ' LP is a Structure, so Items.Add stores a boxed copy. Reusing LP for the next entry does
      ' not change entries already added.
      With LP
         .LabelID = eLabelID._Par_Antrieb
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.Antrieb
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._neu_Par_Bewoelkung
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._Par_LogEvent
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._Par_Binnenrevier
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._Par_Seerevier
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._Par_Dienst
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._neu_Par_Niederschlag
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._Par_ShipEquipType
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.Equipment
         Me.lst_Parameter.Items.Add(LP)
      End With

      With LP
         .LabelID = eLabelID._neu_Par_Sicht
         .Name = TT.GetText(.LabelID)
         .LayoutStyle = eLayoutStyle.ValuesOnly
         Me.lst_Parameter.Items.Add(LP)
      End With

      ' Turning Sorted on reorders the existing items by their ToString text, which is the Name
      ' field.
      Me.lst_Parameter.Sorted = True
      Me.lst_Parameter.EndUpdate()

      ' Selecting index 0 raises lst_Parameter_SelectedIndexChanged, which fills lst_PV for that
      ' parameter.
      Me.lst_Parameter.SelectedIndex = 0
   End Sub

#End Region

#Region "Method - lst_Parameter_SelectedIndexChanged"

   ''' <summary>
   ''' Reloads everything for the chosen parameter. It shows the matching group box, rebuilds lst_PV
   ''' through GetLastPVID, and selects the first value so lst_PV_SelectedIndexChanged sets the move
   ''' range and fills any dependent list. The delete and hide handlers also call it to refresh
   ''' after a change.
   ''' </summary>
   Friend Sub lst_Parameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Parameter.SelectedIndexChanged

      If Not IsNothing(Me.lst_Parameter.SelectedItem) Then
         Dim LP As TParamItem = CType(Me.lst_Parameter.SelectedItem, TParamItem)

         Me.SetLayout(LP.LayoutStyle)

         Me.GetLastPVID(LP)
         If Me.lst_PV.Items.Count > 0 Then
            Me.lst_PV.SelectedIndex = 0
         Else
            Me.lst_PV.SelectedIndex = -1
         End If
      Else
         ' With no parameter selected, both group boxes are hidden.
         Me.InvisibleGBX()
      End If
   End Sub

#End Region

#Region "Method - GetParameter"

   ''' <summary>
   ''' Maps a TParamItem LabelID to its DV_Parameter through m_Tools.GetParameter. Any LabelID not
   ''' listed returns Nothing. btn_NewParam_Click uses it to tell the dialog which parameter gets
   ''' the new value.
   ''' </summary>
   Private Function GetParameter(ByVal LabelID As Integer) As def.DV_Parameter
      Dim DV_Param As def.DV_Parameter = Nothing
      With DV_Param

         Select Case LabelID
            Case eLabelID._Par_Antrieb
               DV_Param = m_Tools.GetParameter(def.TParameter.Antrieb)
            Case eLabelID._neu_Par_Bewoelkung
               DV_Param = m_Tools.GetParameter(def.TParameter.Bewoelkung)
            Case eLabelID._Par_Dienst
               DV_Param = m_Tools.GetParameter(def.TParameter.Dienst)
            Case eLabelID._neu_Par_Niederschlag
               DV_Param = m_Tools.GetParameter(def.TParameter.Niederschlag)
            Case eLabelID._Par_ShipEquipType
               DV_Param = m_Tools.GetParameter(def.TParameter.ShipEquipType)
            Case eLabelID._neu_Par_Sicht
               DV_Param = m_Tools.GetParameter(def.TParameter.Sicht)

            Case eLabelID._Par_LogEvent
               DV_Param = m_Tools.GetParameter(def.TParameter.LogEvent)
            Case eLabelID._Par_Binnenrevier
               DV_Param = m_Tools.GetParameter(def.TParameter.Binnenrevier)
            Case eLabelID._Par_Seerevier
               DV_Param = m_Tools.GetParameter(def.TParameter.Seerevier)
            Case eLabelID._Par_Stromversorgung
               DV_Param = m_Tools.GetParameter(def.TParameter.Stromversorgung)
            Case eLabelID._Par_Tanks
               DV_Param = m_Tools.GetParameter(def.TParameter.Tanks)
         End Select

      End With

      Return DV_Param
   End Function

#End Region

#Region "Method - GetLastPVID"

   ''' <summary>
   ''' Clears and refills lst_PV for the parameter in p, and also sets pLastPVID and
   ''' btn_NewParam.Enabled. Rows are added in this order: Fix values (Dienst only), then Active
   ''' values, then Deleted values. For example, Dienst with 2 Fix, 4 Active and 1 Deleted value
   ''' gives 7 rows, with the hidden one last.
   ''' </summary>
   Private Sub GetLastPVID(ByVal p As TParamItem)

      'Clear List of Parameter Values...
      Me.lst_PV.Items.Clear()

      Dim ParamItem As TParamItem = p
      Dim ParamName As String = ""
      Dim Item As fbListBox.TImageItem

      Me._DienstSelected = (ParamItem.LabelID = eLabelID._Par_Dienst)

      Select Case ParamItem.LabelID
         Case eLabelID._Par_Antrieb
            ParamName = def.TParameter.Antrieb
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Antrieb).ID
            ' Adding is disabled only for Antrieb. Values for that parameter come through
            ' btn_NewAntrieb in gbx_Antrieb instead.
            Me.btn_NewParam.Enabled = False

         Case eLabelID._neu_Par_Bewoelkung
            ParamName = def.TParameter.Bewoelkung
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Bewoelkung).ID
            Me.btn_NewParam.Enabled = True

         Case eLabelID._Par_Dienst
            ParamName = def.TParameter.Dienst
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Dienst).ID
            Me.btn_NewParam.Enabled = True

         Case eLabelID._neu_Par_Niederschlag
            ParamName = def.TParameter.Niederschlag
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Niederschlag).ID
            Me.btn_NewParam.Enabled = True

         Case eLabelID._Par_ShipEquipType
            ParamName = def.TParameter.ShipEquipType
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.ShipEquipType).ID
            Me.btn_NewParam.Enabled = True

         Case eLabelID._neu_Par_Sicht
            ParamName = def.TParameter.Sicht
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Sicht).ID
            Me.btn_NewParam.Enabled = True

            '####################################################################################
         Case eLabelID._Par_Tanks
            ParamName = def.TParameter.Tanks
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Tanks).ID
            Me.btn_NewParam.Enabled = True
         Case eLabelID._Par_Stromversorgung
            ParamName = def.TParameter.Stromversorgung
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Stromversorgung).ID
            Me.btn_NewParam.Enabled = True
         Case eLabelID._Par_LogEvent
            ParamName = def.TParameter.LogEvent
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.LogEvent).ID
            Me.btn_NewParam.Enabled = True
         Case eLabelID._Par_Binnenrevier
            ParamName = def.TParameter.Binnenrevier
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Binnenrevier).ID
            Me.btn_NewParam.Enabled = True
         Case eLabelID._Par_Seerevier
            ParamName = def.TParameter.Seerevier
            Me.pLastPVID = m_Tools.GetParameter(def.TParameter.Seerevier).ID
            Me.btn_NewParam.Enabled = True
      End Select

      ' ParamName stays empty when no case matched the LabelID, and lst_PV is then left empty.
      If ParamName <> "" Then

         '######################################################################################
         '#### Dienst-Values under fixedValues...
         If Me._DienstSelected Then
            ' The Fix values get the locked icon and are counted into _LockedItems, which fixes
            ' them at the top during reordering.
            Dim DV As List(Of def.DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Fix, ParamName)
            Me._LockedItems = DV.Count
            For n As Integer = 0 To DV.Count - 1
               Item = New fbListBox.TImageItem
               Item.Item = DV.Item(n)
               Item.Image = CType(ButtonPics.Images(eButtonPics.locked), Bitmap)
               Item.Enabled = True
               Me.lst_PV.Items.Add(Item)
            Next
         End If

         '######################################################################################
         '#### Values
         Dim Params As List(Of def.DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, ParamName)
         ' Deleted values are appended after the Active ones, so hidden entries collect at the
         ' bottom of the list.
         Params.AddRange(db.DK_ParamValue.GetListeParamValue(eActive.Deleted, ParamName))
         For n As Integer = 0 To Params.Count - 1
            Item = New fbListBox.TImageItem
            Item.Item = Params.Item(n)
            ' User-defined values (LabelID at or above _StartOfUserDefinedEntries) get the
            ' unlocked icon. Built-in values get locked_yellow and are drawn grey (ControlDark)
            ' when Deleted.
            If Params.Item(n).LabelID >= eLabelID._StartOfUserDefinedEntries Then
               Item.Image = CType(ButtonPics.Images(eButtonPics.unlocked), Bitmap)
            Else
               Item.Image = CType(ButtonPics.Images(eButtonPics.locked_yellow), Bitmap)
               Select Case Params.Item(n).Active
                  Case eActive.Active
                     Item.ForeColor = SystemColors.WindowText
                  Case eActive.Deleted
                     Item.ForeColor = SystemColors.ControlDark
               End Select
            End If
            Item.Enabled = True
            Me.lst_PV.Items.Add(Item)
         Next

      End If
   End Sub

#End Region

#Region "Method - SetLayout..."

   ''' <summary>
   ''' Always hides both boxes first, so switching between parameters never leaves two boxes
   ''' visible. ValuesOnly, or any other style, shows none.
   ''' </summary>
   Private Sub SetLayout(ByVal Style As eLayoutStyle)
      Me.InvisibleGBX()
      Select Case Style
         Case eLayoutStyle.Antrieb
            Me.gbx_Antrieb.Visible = True
         Case eLayoutStyle.Equipment
            Me.gbx_Equipment.Visible = True
      End Select
   End Sub

   '03.04.09 Eigene Methode für diesen Qucode...
   Private Sub InvisibleGBX()
      ' Also called directly when lst_Parameter has no selection.
      Me.gbx_Antrieb.Visible = False
      Me.gbx_Equipment.Visible = False
   End Sub

#End Region

#Region "Method - btn_Close_Click"


   Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
      ' Closing raises FormClosed, which calls the main form's Init methods.
      Me.Close()
   End Sub

#End Region

#Region "Method - FillEquip"

   ''' <summary>
   ''' Lists the Active ShipEquipName values that belong to the value pv, passing pv.ID as the
   ''' filter. Icons follow the same user-defined/built-in rule as lst_PV. When values exist, the
   ''' first is selected so lst_Equip_SelectedIndexChanged sets the Equip move buttons.
   ''' </summary>
   Friend Sub FillEquip(ByVal pv As def.DV_ParamValue)
      Me.lst_Equip.Items.Clear()

      Dim DV As List(Of def.DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, def.TParameter.ShipEquipName, pv.ID)
      If DV.Count > 0 Then
         Dim ImgItem As fbListBox.TImageItem
         For n As Integer = 0 To DV.Count - 1
            ImgItem = New fbListBox.TImageItem
            ImgItem.Item = DV.Item(n)
            If DV.Item(n).LabelID >= eLabelID._StartOfUserDefinedEntries Then
               ImgItem.Image = CType(ButtonPics.Images(eButtonPics.unlocked), Bitmap)
            Else
               ImgItem.Image = CType(ButtonPics.Images(eButtonPics.locked_yellow), Bitmap)
            End If
            ImgItem.Enabled = True
            Me.lst_Equip.Items.Add(ImgItem)
         Next
         Me.lst_Equip.SelectedIndex = 0
      End If
   End Sub

#End Region

#Region "Method - lst_PV_MouseDown"

   Private Sub lst_PV_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_PV.MouseDown
      ' A right-click selects the row under the cursor before the context menu's Opening runs, so
      ' the menu acts on that row. On empty space IndexFromPoint returns -1, which clears the
      ' selection, and the menu then shows its disabled delete item.
      If e.Button = Windows.Forms.MouseButtons.Right Then
         Dim idx As Integer = Me.lst_PV.IndexFromPoint(New Point(e.X, e.Y))
         Me.lst_PV.SelectedIndex = idx
      End If
   End Sub

#End Region

#Region "Method - lst_PV_SelectedIndexChanged"

   ''' <summary>
   ''' Recomputes the move range for lst_PV and refreshes dependent lists. First/Previous are
   ''' enabled when SelIndex &gt; MinIndex, and Next/Last when MinIndex &lt;= SelIndex &lt;
   ''' MaxIndex. For example, Dienst with 2 fixed rows out of 5 gives MinIndex 2 and MaxIndex 4: row
   ''' 1 enables nothing, row 2 enables only Next/Last, and row 4 enables only First/Previous.
   ''' </summary>
   Private Sub lst_PV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_PV.SelectedIndexChanged
      If Not IsNothing(Me.lst_PV.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem)
         Dim ParamValue As def.DV_ParamValue = CType(Item.Item, def.DV_ParamValue)

         Me.MinIndex = 0
         Me.MaxIndex = Me.lst_PV.Items.Count - 1
         Me.SelIndex = Me.lst_PV.SelectedIndex

         ' The cast assumes a parameter is selected, which holds whenever lst_PV has rows because
         ' those rows come from that parameter. For Antrieb the value's LabelID chooses what
         ' FillAntrieb loads, and for ShipEquipType the value itself is the master for FillEquip.
         Select Case CType(Me.lst_Parameter.SelectedItem, TParamItem).LabelID
            Case eLabelID._Par_Antrieb
               Me.gbx_Antrieb.Text = ParamValue.Label
               Me.FillAntrieb(ParamValue.LabelID)
            Case eLabelID._Par_Dienst
               Me.MinIndex = Me._LockedItems
            Case eLabelID._Par_ShipEquipType
               Me.gbx_Equipment.Text = ParamValue.Label
               Me.FillEquip(ParamValue)
         End Select

         Me.btn_First.Enabled = (Me.SelIndex > Me.MinIndex)
         Me.btn_Previous.Enabled = (Me.SelIndex > Me.MinIndex)
         Me.btn_Next.Enabled = (Me.SelIndex < Me.MaxIndex And (Me.SelIndex >= Me.MinIndex))
         Me.btn_Last.Enabled = (Me.SelIndex < Me.MaxIndex And (Me.SelIndex >= Me.MinIndex))
      Else
         Me.btn_First.Enabled = False
         Me.btn_Previous.Enabled = False
         Me.btn_Next.Enabled = False
         Me.btn_Last.Enabled = False
      End If
   End Sub

#End Region

#Region "Method - Fill_Antrieb"

   ''' <summary>
   ''' Fills lst_Antrieb according to LabelID. The two sail LabelIDs load
   ''' DK_Sails.GetListeSegel(LabelID) with a reef-type icon and the reef tooltip. Motor loads every
   ''' engine with the Motor icon and an empty tooltip. Any other LabelID leaves the list empty.
   ''' Try/Finally makes sure EndUpdate runs even if a database call throws.
   ''' </summary>
   Friend Sub FillAntrieb(ByVal LabelID As Integer)
      Me.lst_Antrieb.Items.Clear()
      Me.lst_Antrieb.BeginUpdate()
      Try

         Select Case LabelID
            Case eLabelID._Dim_Names_Besegelung, eLabelID._Dim_Names_Segel
               Me.TTip.SetToolTip(Me.lst_Antrieb, """R ""- Rollreff" & vbNewLine & """B"" - Bindereff" & vbNewLine & """-"" - kein Reff")

               Dim sList As List(Of def.DC_SailReduced) = db.DK_Sails.GetListeSegel(LabelID)

               Dim Item As fbListBox.TImageItem

               For n As Integer = 0 To sList.Count - 1
                  Item = New fbListBox.TImageItem
                  Item.Item = sList.Item(n)
                  Item.Enabled = True
                  ' A reef type outside the three handled LabelIDs leaves the row without an
                  ' image.
                  Select Case sList.Item(n).ReefTypeLabelID
                     Case eLabelID._Dim_Names_Rollreff
                        Item.Image = CType(Me.ButtonPics.Images(eButtonPics.Rollreff), Bitmap)
                     Case eLabelID._Dim_Names_Bindereff
                        Item.Image = CType(Me.ButtonPics.Images(eButtonPics.Bindereff), Bitmap)
                     Case eLabelID._Dim_Names_Normal
                        Item.Image = CType(Me.ButtonPics.Images(eButtonPics.Normal), Bitmap)
                  End Select
                  Me.lst_Antrieb.Items.Add(Item)
               Next

            Case eLabelID._Dim_Names_Motor
               Me.TTip.SetToolTip(Me.lst_Antrieb, "")

               Dim sList As List(Of def.DC_Engine) = db.DK_Engine.GetListeEngine()

               Dim Item As fbListBox.TImageItem

               For n As Integer = 0 To sList.Count - 1
                  Item = New fbListBox.TImageItem
                  Item.Item = sList.Item(n)
                  Item.Enabled = True
                  Item.Image = CType(Me.ButtonPics.Images(eButtonPics.Motor), Bitmap)
                  Me.lst_Antrieb.Items.Add(Item)
               Next

         End Select

         ' Selecting row 0 raises lst_Antrieb_SelectedIndexChanged, which sets the Antrieb move
         ' buttons. An empty list gets no selection.
         If Me.lst_Antrieb.Items.Count > 0 Then
            Me.lst_Antrieb.SelectedIndex = 0
         Else
            Me.lst_Antrieb.SelectedItem = Nothing
         End If

      Finally
         Me.lst_Antrieb.EndUpdate()
      End Try
   End Sub

#End Region

#Region "Method - btn_First_Pressed"

   ''' <summary>
   ''' Moves the selected value to MinIndex, which is row 0 or the first non-fixed Dienst row, then
   ''' stores the new order. For example, rows A,B,C,D with C selected become C,A,B,D, with Sort
   ''' values 0 to 3. Reselecting the item reruns lst_PV_SelectedIndexChanged, so SelIndex and the
   ''' buttons match the new position.
   ''' </summary>
   Private Sub btn_First_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_First.OB_Pressed
      If Not IsNothing(Me.lst_PV) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.MinIndex
         Me.lst_PV.Items.Remove(Item)
         Me.lst_PV.Items.Insert(AlterIndex, Item)
         Me.lst_PV.SelectedItem = Item

         Me.SetNewSort()
      End If
   End Sub

#End Region

#Region "Method - btn_Last_Pressed"

   ''' <summary>
   ''' Moves the selected value to the end of the list and rewrites every Sort value.
   ''' </summary>
   Private Sub btn_Last_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_Last.OB_Pressed
      If Not IsNothing(Me.lst_PV) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem)
         Me.lst_PV.Items.Remove(Item)
         Me.lst_PV.Items.Add(Item)
         Me.lst_PV.SelectedItem = Item

         Me.SetNewSort()
      End If
   End Sub

#End Region

#Region "Method - btn_Previous_Pressed"

   ''' <summary>
   ''' Moves the selected value up one place, using the SelIndex recorded by the selection handler.
   ''' The button is enabled only while SelIndex &gt; MinIndex, so a Dienst value never moves into
   ''' the fixed rows.
   ''' </summary>
   Private Sub btn_Previous_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_Previous.OB_Pressed
      If Not IsNothing(Me.lst_PV) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.SelIndex - 1
         If AlterIndex >= 0 Then
            Me.lst_PV.Items.Remove(Item)
            Me.lst_PV.Items.Insert(AlterIndex, Item)
            Me.lst_PV.SelectedItem = Item

            Me.SetNewSort()
         End If
      End If
   End Sub

#End Region

#Region "Method - btn_Next_Pressed"

   ''' <summary>
   ''' Moves the selected value down one place. The button is enabled only while SelIndex &lt;
   ''' MaxIndex, so after the Remove, SelIndex + 1 is at most the new count. For example, with 4
   ''' rows and SelIndex 2, the item is reinserted at 3, the last position.
   ''' </summary>
   Private Sub btn_Next_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_Next.OB_Pressed
      If Not IsNothing(Me.lst_PV) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem)
         Dim NewIndex As Integer = Me.SelIndex + 1
         Me.lst_PV.Items.Remove(Item)
         Me.lst_PV.Items.Insert(NewIndex, Item)
         Me.lst_PV.SelectedItem = Item

         Me.SetNewSort()
      End If
   End Sub

#End Region

#Region "Method - SetNewSort"

   ''' <summary>
   ''' Writes each row's current position into its Sort field and saves every row, from 0 to
   ''' MaxIndex. For Dienst this includes the fixed rows, which keep their positions. MaxIndex still
   ''' equals the row count minus 1 because a move never changes the count.
   ''' </summary>
   Private Sub SetNewSort()
      For n As Integer = 0 To Me.MaxIndex
         Dim PV As def.DV_ParamValue = CType(CType(Me.lst_PV.Items(n), fbListBox.TImageItem).Item, def.DV_ParamValue)
         PV.Sort = n
         db.DK_ParamValue.Update(PV)
      Next
   End Sub

#End Region

#Region "Method - (Antrieb) btn_First_Pressed"

   ''' <summary>
   ''' Same move as btn_First_Pressed but for lst_Antrieb, where MinIndex_Antrieb is 0, so the row
   ''' goes to the top.
   ''' </summary>
   Private Sub btn_AntriebFirst_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_AntriebFirst.OB_Pressed
      If Not IsNothing(Me.lst_Antrieb.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.MinIndex_Antrieb
         Me.lst_Antrieb.Items.Remove(Item)
         Me.lst_Antrieb.Items.Insert(AlterIndex, Item)
         Me.lst_Antrieb.SelectedItem = Item

         Me.SetNewAntriebSort()
      End If
   End Sub

#End Region

#Region "Method - (Antrieb) btn_Last_Pressed"

   ''' <summary>
   ''' Moves the selected lst_Antrieb row to the end and rewrites every Sort value.
   ''' </summary>
   Private Sub btn_AntriebLast_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_AntriebLast.OB_Pressed
      If Not IsNothing(Me.lst_Antrieb.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
         Me.lst_Antrieb.Items.Remove(Item)
         Me.lst_Antrieb.Items.Add(Item)
         Me.lst_Antrieb.SelectedItem = Item

         Me.SetNewAntriebSort()
      End If
   End Sub

#End Region

#Region "Method - (Antrieb) btn_Previous_Pressed"

   ''' <summary>
   ''' Moves the lst_Antrieb row up one place, using SelIndex_Antrieb set by
   ''' lst_Antrieb_SelectedIndexChanged.
   ''' </summary>
   Private Sub btn_AntriebPrevious_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_AntriebPrevious.OB_Pressed
      If Not IsNothing(Me.lst_Antrieb.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.SelIndex_Antrieb - 1
         If AlterIndex >= 0 Then
            Me.lst_Antrieb.Items.Remove(Item)
            Me.lst_Antrieb.Items.Insert(AlterIndex, Item)
            Me.lst_Antrieb.SelectedItem = Item

            Me.SetNewAntriebSort()
         End If
      End If
   End Sub

#End Region

#Region "Method - (Antrieb) btn_Next_Pressed"

   ''' <summary>
   ''' Moves the lst_Antrieb row down one place. The Next button is enabled only below the last row.
   ''' </summary>
   Private Sub btn_AntriebNext_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_AntriebNext.OB_Pressed
      If Not IsNothing(Me.lst_Antrieb.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Antrieb.SelectedItem, fbListBox.TImageItem)
         Dim NewIndex As Integer = Me.SelIndex_Antrieb + 1
         Me.lst_Antrieb.Items.Remove(Item)
         Me.lst_Antrieb.Items.Insert(NewIndex, Item)
         Me.lst_Antrieb.SelectedItem = Item

         Me.SetNewAntriebSort()
      End If
   End Sub

#End Region

#Region "Method - (Antrieb) SetNewSort"

   ''' <summary>
   ''' Saves the list position as Sort for each lst_Antrieb row. Each row goes through DK_Sails or
   ''' DK_Engine according to its type, since the list holds one kind or the other depending on the
   ''' chosen value.
   ''' </summary>
   Private Sub SetNewAntriebSort()
      Dim Item As fbListBox.TImageItem
      For n As Integer = 0 To Me.lst_Antrieb.Items.Count - 1
         Item = CType(Me.lst_Antrieb.Items.Item(n), fbListBox.TImageItem)
         If TypeOf (Item.Item) Is def.DC_SailReduced Then
            Dim sr As def.DC_SailReduced = CType(Item.Item, def.DC_SailReduced)
            sr.Sort = n
            db.DK_Sails.Update(sr)
         ElseIf TypeOf (Item.Item) Is def.DC_Engine Then
            Dim sr As def.DC_Engine = CType(Item.Item, def.DC_Engine)
            sr.Sort = n
            db.DK_Engine.Update(sr)
         End If
      Next
   End Sub

#End Region

#Region "Method - (Equip) btn_First_Pressed"

   ''' <summary>
   ''' Same move as btn_First_Pressed but for lst_Equip, whose minimum index is always 0.
   ''' </summary>
   Private Sub btn_EquipFirst_OfficeButtonPressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_EquipFirst.OB_Pressed
      If Not IsNothing(Me.lst_Equip.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.MinIndex_Equip
         Me.lst_Equip.Items.Remove(Item)
         Me.lst_Equip.Items.Insert(AlterIndex, Item)
         Me.lst_Equip.SelectedItem = Item

         Me.SetNewEquipSort()
      End If
   End Sub

#End Region

#Region "Method - (Equip) btn_Last_Pressed"

   ''' <summary>
   ''' Moves the selected equipment entry to the end and rewrites every Sort value.
   ''' </summary>
   Private Sub btn_EquipLast_OfficeButtonPressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_EquipLast.OB_Pressed
      If Not IsNothing(Me.lst_Equip.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem)
         Me.lst_Equip.Items.Remove(Item)
         Me.lst_Equip.Items.Add(Item)
         Me.lst_Equip.SelectedItem = Item

         Me.SetNewEquipSort()
      End If
   End Sub

#End Region

#Region "Method - (Equip) btn_Previous_Pressed"

   ''' <summary>
   ''' Moves the equipment entry up one place, using SelIndex_Equip set by
   ''' lst_Equip_SelectedIndexChanged.
   ''' </summary>
   Private Sub btn_EquipPrevious_OfficeButtonPressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_EquipPrevious.OB_Pressed
      If Not IsNothing(Me.lst_Equip.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem)
         Dim AlterIndex As Integer = Me.SelIndex_Equip - 1
         If AlterIndex >= 0 Then
            Me.lst_Equip.Items.Remove(Item)
            Me.lst_Equip.Items.Insert(AlterIndex, Item)
            Me.lst_Equip.SelectedItem = Item

            Me.SetNewEquipSort()
         End If
      End If
   End Sub

#End Region

#Region "Method - (Equip) btn_Next_Pressed"

   ''' <summary>
   ''' Moves the equipment entry down one place. The button is enabled only below the last row.
   ''' </summary>
   Private Sub btn_EquipNext_OfficeButtonPressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_EquipNext.OB_Pressed
      If Not IsNothing(Me.lst_Equip.SelectedItem) Then
         Dim Item As fbListBox.TImageItem = CType(Me.lst_Equip.SelectedItem, fbListBox.TImageItem)
         Dim NewIndex As Integer = Me.SelIndex_Equip + 1
         Me.lst_Equip.Items.Remove(Item)
         Me.lst_Equip.Items.Insert(NewIndex, Item)
         Me.lst_Equip.SelectedItem = Item

         Me.SetNewEquipSort()
      End If
   End Sub

#End Region

#Region "Method - (Equip) SetNewSort"

   ''' <summary>
   ''' Writes the position of every lst_Equip row into its Sort field and saves each row.
   ''' </summary>
   Private Sub SetNewEquipSort()
      For n As Integer = 0 To Me.lst_Equip.Items.Count - 1
         Dim PV As def.DV_ParamValue = CType(CType(Me.lst_Equip.Items.Item(n), fbListBox.TImageItem).Item, def.DV_ParamValue)
         PV.Sort = n
         db.DK_ParamValue.Update(PV)
      Next
   End Sub

#End Region

#Region "Method - Add new RawText"

   ''' <summary>
   ''' Opens frm_AddNewParam modally for the chosen parameter with no master value, then disposes it
   ''' through m_main1.DisposeObject. The dialog gets this form as ParamForm and the DV_Parameter
   ''' from GetParameter, and its title is the parameter name followed by the new-value text.
   ''' </summary>
   Private Sub btn_NewParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewParam.Click
      Dim f As New frm_AddNewParam
      With f
         .Owner = Me
         .ParamForm = Me
         .StartPosition = FormStartPosition.CenterParent
         ._Master = Nothing
         ._Parameter = Me.GetParameter(CType(Me.lst_Parameter.SelectedItem, TParamItem).LabelID)
         .Text = CType(Me.lst_Parameter.SelectedItem, TParamItem).Name & " " & TT.GetText(eLabelID._NewValue)
         .ShowDialog()
         m_main1.DisposeObject(f)
      End With
   End Sub

#End Region

#Region "Method - Add new Equip"

   ''' <summary>
   ''' Adds an equipment name under the selected ShipEquipType value, which is passed as _Master
   ''' with the ShipEquipName parameter. The title puts that value's Label in parentheses. Nothing
   ''' happens when no value is selected.
   ''' </summary>
   Private Sub btn_NewEquip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewEquip.Click
      If Not IsNothing(Me.lst_PV.SelectedItem) Then
         Dim MasterPV As def.DV_ParamValue = CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue)
         Dim f As New frm_AddNewParam
         With f
            .Owner = Me
            .ParamForm = Me
            .StartPosition = FormStartPosition.CenterParent
            ._Master = MasterPV
            ._Parameter = m_Tools.GetParameter(def.TParameter.ShipEquipName)
            .Text = CType(Me.lst_Parameter.SelectedItem, TParamItem).Name & String.Format(" ({0}) " & TT.GetText(eLabelID._NewValue), CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue).Label)
            .ShowDialog()
            m_main1.DisposeObject(f)
         End With
      End If
   End Sub

#End Region

#Region "Method - Add new Sail"

   ''' <summary>
   ''' The dialog depends on the selected value's LabelID. A sail LabelID opens frm_AddNewSail with
   ''' the value as _SailType, and Motor opens frm_AddNewEngine. f is assigned only in these two
   ''' cases, and both dialogs get this form as ParamForm.
   ''' </summary>
   Private Sub btn_NewSail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewAntrieb.Click
      If Not IsNothing(Me.lst_PV.SelectedItem) Then
         Dim MasterPV As def.DV_ParamValue = CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue)
         Dim f As Form = Nothing

         Select Case MasterPV.LabelID
            Case eLabelID._Dim_Names_Besegelung, eLabelID._Dim_Names_Segel
               f = New frm_AddNewSail
               CType(f, frm_AddNewSail)._SailType = MasterPV
               CType(f, frm_AddNewSail).ParamForm = Me

            Case eLabelID._Dim_Names_Motor
               f = New frm_AddNewEngine
               CType(f, frm_AddNewEngine).ParamForm = Me
         End Select

         With f
            .Owner = Me
            .StartPosition = FormStartPosition.CenterParent
            .Text = CType(Me.lst_Parameter.SelectedItem, TParamItem).Name & String.Format(" ({0}) " & TT.GetText(eLabelID._NewValue), CType(CType(Me.lst_PV.SelectedItem, fbListBox.TImageItem).Item, def.DV_ParamValue).Label)
            .ShowDialog()
            m_main1.DisposeObject(f)
            f = Nothing
         End With

      End If
   End Sub

#End Region


#Region "Method - lst_Equip_MouseDown"

   Private Sub lst_Equip_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Equip.MouseDown
      ' A right-click selects the equipment row under the cursor before mnu_Equip opens, and empty
      ' space clears the selection.
      If e.Button = Windows.Forms.MouseButtons.Right Then
         Dim idx As Integer = Me.lst_Equip.IndexFromPoint(New Point(e.X, e.Y))
         Me.lst_Equip.SelectedIndex = idx
      End If
   End Sub

#End Region

#Region "Method - lst_Antrieb_MouseDown"

   Private Sub lst_Sails_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Antrieb.MouseDown
      ' A right-click selects the lst_Antrieb row under the cursor before mnu_Antrieb opens, and
      ' empty space clears the selection.
      If e.Button = Windows.Forms.MouseButtons.Right Then
         Dim idx As Integer = Me.lst_Antrieb.IndexFromPoint(New Point(e.X, e.Y))
         Me.lst_Antrieb.SelectedIndex = idx
      End If
   End Sub

#End Region

   ''' <summary>
   ''' Selects all text the first time a TextBox is clicked. Further clicks in the same box leave
   ''' the caret where it lands, because FocusedObject still holds that box. The cast requires
   ''' sender to be a TextBox.
   ''' </summary>
   Private Sub Handle_TextClick(ByVal sender As Object, ByVal e As EventArgs)
      If sender IsNot Nothing Then
         If Not sender.Equals(Me.FocusedObject) Then
            CType(sender, TextBox).SelectAll()
            Me.FocusedObject = sender
         End If
      End If
   End Sub

   '####################################################################################################################
   Private Sub lst_Antrieb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Antrieb.SelectedIndexChanged
      ' Records the range for the Antrieb move buttons, with the same enabling rules as lst_PV but
      ' a minimum index of 0. With no selection all four buttons are disabled.
      If Me.lst_Antrieb.SelectedItem IsNot Nothing Then
         Me.MinIndex_Antrieb = 0
         Me.MaxIndex_Antrieb = Me.lst_Antrieb.Items.Count - 1
         Me.SelIndex_Antrieb = Me.lst_Antrieb.SelectedIndex

         Me.btn_AntriebFirst.Enabled = (Me.SelIndex_Antrieb > Me.MinIndex_Antrieb)
         Me.btn_AntriebPrevious.Enabled = (Me.SelIndex_Antrieb > Me.MinIndex_Antrieb)
         Me.btn_AntriebNext.Enabled = (Me.SelIndex_Antrieb < Me.MaxIndex_Antrieb And (Me.SelIndex_Antrieb >= Me.MinIndex_Antrieb))
         Me.btn_AntriebLast.Enabled = (Me.SelIndex_Antrieb < Me.MaxIndex_Antrieb And (Me.SelIndex_Antrieb >= Me.MinIndex_Antrieb))
      Else
         Me.btn_AntriebFirst.Enabled = False
         Me.btn_AntriebPrevious.Enabled = False
         Me.btn_AntriebNext.Enabled = False
         Me.btn_AntriebLast.Enabled = False
      End If
   End Sub

   Private Sub lst_Equip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Equip.SelectedIndexChanged
      ' Records the range for the Equip move buttons, with a minimum index of 0. Every rebuild in
      ' FillEquip that selects row 0 passes through here.
      If Me.lst_Equip.SelectedItem IsNot Nothing Then
         Me.MinIndex_Equip = 0
         Me.MaxIndex_Equip = Me.lst_Equip.Items.Count - 1
         Me.SelIndex_Equip = Me.lst_Equip.SelectedIndex

         Me.btn_EquipFirst.Enabled = (Me.SelIndex_Equip > Me.MinIndex_Equip)
         Me.btn_EquipPrevious.Enabled = (Me.SelIndex_Equip > Me.MinIndex_Equip)
         Me.btn_EquipNext.Enabled = (Me.SelIndex_Equip < Me.MaxIndex_Equip And (Me.SelIndex_Equip >= Me.MinIndex_Equip))
         Me.btn_EquipLast.Enabled = (Me.SelIndex_Equip < Me.MaxIndex_Equip And (Me.SelIndex_Equip >= Me.MinIndex_Equip))
      Else
         Me.btn_EquipFirst.Enabled = False
         Me.btn_EquipPrevious.Enabled = False
         Me.btn_EquipNext.Enabled = False
         Me.btn_EquipLast.Enabled = False
      End If
   End Sub


End Class
