' Manages the crew person list and the settings for printing a crew list, all in one window. Edit,
' delete and check/uncheck actions from the person list control come back here as events, and each
' one writes its change to the database through db.DK_Persons. It also keeps the skipper combo box
' in step with which persons are active. The skipper, ship and language combos are filled once, in
' the constructor. After that, every selection change is saved to the config table, but only once
' SavePreSelect has been set. The report button checks the input, saves all four choices and then
' starts the external CrewReport program.
Imports OBLEVIO.DBConnector.def
Imports TripCon.frm_AddPerson

Public Class frmPersons

#Region "Privat"

    Private DlgStyle_Close As New Classes.DialogStyle(Me)
    Private DlgStyle_Error As New Classes.DialogStyle(Me)
    Private DlgStyle_DelOrNot As New Classes.DialogStyle(Me)

    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Private SelectID As Integer = 0
    ''' <summary>
    ''' Stays False while the constructor fills the combos, so the SelectedIndex assignments made
    ''' there fire the change handlers without writing anything back to the config.
    ''' </summary>
    Private SavePreSelect As Boolean

    ''' <summary>
    ''' Asks for confirmation, then either removes the row or only marks it as deleted. In both
    ''' cases it takes the person out of the list control and out of the skipper combo.
    ''' </summary>
    Private Sub DeletePerson(ByVal person As OBLEVIO.DBConnector.def.DC_Person)
        Dim dlg As DialogResult
        dlg = Classes.DialogBox.Show(String.Format(TT.GetText(74403), person.ToString), DlgStyle_DelOrNot, 0, 0)

        If dlg = DialogResult.OK Then
            ' A person who was never used can be removed for good; anyone else is kept in the
            ' table with the Deleted state.
            If person.Unused Then
                ' nimm aus Liste raus
                db.DK_Persons.Delete(person.ID)
            Else
                ' tue so, als wäre es gelöscht
                person.Active = eActive.Deleted
                db.DK_Persons.Update(person, False)
            End If

            ' entferne aus aktueller Übersicht
            Me.UcPersonListe1.removePerson(person)
            RemoveSkipper(person)
        End If

    End Sub

    ''' <summary>
    ''' The dialog edits the passed object itself; on OK only that one row of the list control is
    ''' redrawn, and no full reload is done.
    ''' </summary>
    Private Sub EditPerson(ByVal person As OBLEVIO.DBConnector.def.DC_Person)
        Using dlg As New frm_AddPerson
            dlg.Text = TT.GetText(74402) '"Personendaten ändern"
            dlg.Owner = Me
            dlg.PersonForm = Me
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.Person = person

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.UcPersonListe1.updatePerson(person)
            End If
        End Using
    End Sub

#End Region
#Region "Click-Events"

    ''' <summary>
    ''' A new person can show up anywhere in the sorted list, so on OK the whole list is reloaded
    ''' instead of one row being added.
    ''' </summary>
    Private Sub btn_AddPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddPerson.Click
        Dim frmPerson As New frm_AddPerson
        frmPerson.Owner = Me
        frmPerson.PersonForm = Me
        frmPerson.StartPosition = FormStartPosition.CenterParent
        If frmPerson.ShowDialog = Windows.Forms.DialogResult.OK Then
            RefreshPersons()
        End If
        ' This dialog is not in a Using block, so it is released here through the main module.
        m_main1.DisposeObject(frmPerson)
    End Sub

#End Region
#Region "Form-Events"

    ''' <summary>
    ''' Filling the combos before SavePreSelect becomes True keeps those initial selections from
    ''' being written to the config.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitCrewlistendruck()
        Me.SavePreSelect = True
    End Sub

    Private Sub InitBackColor()
        Dim col_FormColor As Color = ProfessionalColors.ImageMarginGradientMiddle

        Me.gbx_Crewliste.BackColor = col_FormColor
        Me.gbx_Crewliste.FocusFillColor = col_FormColor
    End Sub

    Private Sub frmPersons_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        InitBackColor()
    End Sub


    Private Sub frmPersons_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the form, so this instance and its combo contents live on, and the
        ' constructor's setup runs once.
        ' A modal close goes ahead (it keeps the instance as well), so the windows ShowDialog disabled
        ' are enabled again.
        e.Cancel = Not Modal
        Me.Hide()
    End Sub

    Private Sub frmPersons_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Hilfefunktion
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    ''' <summary>
    ''' Handles Shown, not Load, so the styles, colours, texts and person list are refreshed every
    ''' time the hidden form is shown again. The combo contents from the constructor are not
    ''' refreshed.
    ''' </summary>
    Private Sub frmAddPerson_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Cursor = Cursors.WaitCursor

        ' These replace the styles built in the field initialisers with the ones provided by the
        ' main form.
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
        DlgStyle_Error = MainForm.Get_DlgStyle_Error(Me)
        DlgStyle_DelOrNot = MainForm.Get_DlgStyle_DelOrNot(Me)

        InitBackColor()
        TranslateGUI()

        RefreshPersons()

        Me.Cursor = Cursors.Default

    End Sub

#End Region
#Region "Crewliste drucken"

    ''' <summary>
    ''' Fills the language, skipper and ship combos and picks their starting selections from the
    ''' config, the current job selection and the last trip.
    ''' </summary>
    Private Sub InitCrewlistendruck()
        Dim I As Integer
        Dim pv As DV_ParamValue

        lst_MainLanguage.Items.Clear()
        lst_SubLanguage.Items.Clear()

        ' The sub-language combo gets an empty first entry, so selInd2 = 0 means no sub-language
        ' is chosen. The main-language combo has no such entry, so 0 there means the first
        ' language.
        pv = New DV_ParamValue
        pv.Label = String.Empty
        lst_SubLanguage.Items.Add(pv)
        lst_SubLanguage.SelectedIndex = 0


        lst_Ship.Items.Clear()
        lst_Skipper.Items.Clear()

        ' Liste der möglichen Sprachen
        Dim selectedLangSp1 As Integer = db.DK_Config.GetConfig(TConfig.CrewReportMainLanguage).I
        Dim selectedLangSp2 As Integer = db.DK_Config.GetConfig(TConfig.CrewReportSubLanguage).I
        Dim selInd1 As Integer = 0
        Dim selInd2 As Integer = 0

        Dim liste As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.isActive, TParameter.Sprache)
        For Each lang As DV_ParamValue In liste
            I = lst_MainLanguage.Items.Add(lang)
            If lang.ID = selectedLangSp1 Then
                selInd1 = I
            End If
            I = lst_SubLanguage.Items.Add(lang)
            If lang.ID = selectedLangSp2 Then
                selInd2 = I
            End If
        Next

        ' Falls zuletzt ein Skipper benutzt wurde
        Dim lastskipper As Integer = db.DK_Config.GetConfig(TConfig.LastSkipper).I

        ' schaue mal in der Personentabelle nach ob dort ein Skipper angeklickt ist
        Dim tmp As List(Of Classes.TPersonDetail) = SharedVar.JobInfo.GetSelectedItems

        ' A skipper checked in the current job selection overrides the stored last skipper. If
        ' several are checked, the last one in the list wins: with LastSkipper = 7 and checked
        ' skipper 12, the result is 12.
        For Each p As Classes.TPersonDetail In tmp
            If p.IsSkipper Then
                lastskipper = p.Person.ID
            End If
        Next

        ' Only when neither the config nor the selection gives a skipper does the skipper of the
        ' last trip count.
        If lastskipper = 0 Then
            Dim lastTrip As DV_Trip = db.DK_Trips.GetLastTrip
            If Not lastTrip.Skipper Is Nothing Then
                lastskipper = lastTrip.Skipper.ID
            End If
        End If


        ' If the chosen ID is not among the active persons, index 0 stays, so the first active
        ' person is preselected.
        Dim selIndexSkipper As Integer = 0
        Dim persliste As List(Of DC_Person) = db.DK_Persons.GetListePersons(eActive.isActive)
        For Each p As DC_Person In persliste
            I = lst_Skipper.Items.Add(p)
            If p.ID = lastskipper Then
                selIndexSkipper = I
            End If
        Next

        lst_Ship.Items.Clear()
        lst_Ship.Items.AddRange(db.DK_Ships.GetListeShips.ToArray)

        If lst_MainLanguage.Items.Count > 0 Then
            lst_MainLanguage.SelectedIndex = selInd1
        End If

        If lst_SubLanguage.Items.Count > 0 Then
            lst_SubLanguage.SelectedIndex = selInd2
        End If


        If lst_Skipper.Items.Count > 0 Then
            lst_Skipper.SelectedIndex = selIndexSkipper
        End If

        If lst_Ship.Items.Count > 0 Then
            ' The ship always starts at the first entry; a caller can pick another one afterwards
            ' through ShipID.
            lst_Ship.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Selects the ship with the given ID. If the ID is not in the combo, the current selection
    ''' stays as it is.
    ''' </summary>
    Friend WriteOnly Property ShipID() As Integer
        Set(value As Integer)
            Dim i As Integer
            For i = 0 To lst_Ship.Items.Count - 1
                If CType(lst_Ship.Items.Item(i), DC_Ship).ID = value Then
                    lst_Ship.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set

    End Property

#End Region

    Private Sub TranslateGUI()
        Me.Label1.Text = TT.GetText(74406)
        Me.Label2.Text = TT.GetText(74407)
        ' Buttons
        Me.btn_AddPerson.Text = TT.GetText(74408)

        ' Fenstertitel
        Me.Text = TT.GetText(74409)

        Me.gbx_Crewliste.Text = TT.GetText(74410)
        Me.lbl_Skipper.Text = TT.GetText(74411)

        Me.lbl_Ship.Text = TT.GetText(74412)
        Me.lbl_LangLarge.Text = TT.GetText(74413)
        Me.lbl_LangSmall.Text = TT.GetText(74414)
        Me.btn_CreateReport.Text = TT.GetText(74415)

    End Sub

    ''' <summary>
    ''' Loads the active persons first and then the inactive ones, and passes only the active IDs as
    ''' the checked set. The list shows both groups, with only the active persons checked.
    ''' </summary>
    Private Sub RefreshPersons()
        ' Lets pending window messages be handled, for example the wait cursor set by the caller,
        ' before the database reads.
        Application.DoEvents()

        Dim list As List(Of DC_Person) = db.DK_Persons.GetListePersons(eActive.isActive)
        list.AddRange(db.DK_Persons.GetListePersons(eActive.isInactive))
        Dim selectList As New List(Of Integer)
        For Each item As DC_Person In list
            If item.Active = eActive.isActive Then
                selectList.Add(item.ID)
            End If
        Next

        UcPersonListe1.initItems(list, selectList)
    End Sub

    ''' <summary>
    ''' Removes the first combo entry with a matching ID. If nothing is selected afterwards and
    ''' entries remain, the first one is selected, which saves it as the last skipper once
    ''' SavePreSelect is True.
    ''' </summary>
    Private Sub RemoveSkipper(ByVal person As DC_Person)
        For i As Integer = 0 To lst_Skipper.Items.Count - 1
            If CType(lst_Skipper.Items(i), DC_Person).ID = person.ID Then
                lst_Skipper.Items.RemoveAt(i)
                Exit For
            End If
        Next
        If lst_Skipper.SelectedItem Is Nothing AndAlso lst_Skipper.Items.Count > 0 Then
            lst_Skipper.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Both the selected and the unselected event come here. Which way the state flips depends on
    ''' the person's current Active value, not on which event fired.
    ''' </summary>
    Private Sub SelectUnselectPerson(ByVal person As DC_Person)
        If person.Active = eActive.isActive Then
            person.Active = eActive.isInactive
            RemoveSkipper(person)
        Else
            person.Active = eActive.isActive
            ' A newly activated person goes to the end of the skipper combo, unsorted. It is only
            ' auto-selected when it is the only entry.
            lst_Skipper.Items.Add(person)
            If lst_Skipper.Items.Count = 1 Then
                lst_Skipper.SelectedIndex = 0
            End If
        End If
        ' The new state is written to the database immediately, whichever way it changed.
        db.DK_Persons.Update(person, False)
    End Sub

    Private Sub lst_Skipper_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Skipper.SelectedIndexChanged
        ' This guard is shared by all four selection handlers: nothing is saved during
        ' construction, or while no item is selected, for example just after a removal.
        If Me.SavePreSelect And Not lst_Skipper.SelectedItem Is Nothing Then
            SaveLastSkipper()
        End If
    End Sub

    Private Sub lst_Ship_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Ship.SelectedIndexChanged
        If Me.SavePreSelect And Not lst_Ship.SelectedItem Is Nothing Then
            SaveLastShip()
        End If
    End Sub

    Private Sub lst_LangLarge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_MainLanguage.SelectedIndexChanged
        If Me.SavePreSelect And Not lst_MainLanguage.SelectedItem Is Nothing Then
            SaveMainLanguage()
        End If
    End Sub

    Private Sub lst_LangSmall_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SubLanguage.SelectedIndexChanged
        If Me.SavePreSelect And Not lst_SubLanguage.SelectedItem Is Nothing Then
            SaveSubLanguage()
        End If
    End Sub

    ''' <summary>
    ''' Reads the config row, overwrites its integer value and writes it back. The caller must make
    ''' sure an item is selected, or the cast fails.
    ''' </summary>
    Private Sub SaveLastSkipper()
        ' merke den zuletzt ausgewählten Skipper für das nächste mal
        Dim v As DV_Config = db.DK_Config.GetConfig(TConfig.LastSkipper)
        v.I = CType(lst_Skipper.SelectedItem, DC_Person).ID
        db.DK_Config.Update(v)
    End Sub

    Private Sub SaveLastShip()
        ' merke das zuletzt ausgewählte Schiff für das nächste mal
        Dim v As DV_Config = db.DK_Config.GetConfig(TConfig.LastShip)
        v.I = CType(lst_Ship.SelectedItem, DC_Ship).ID
        db.DK_Config.Update(v)
    End Sub

    Private Sub SaveMainLanguage()
        Dim v As DV_Config
        v = db.DK_Config.GetConfig(TConfig.CrewReportMainLanguage)
        If lst_MainLanguage.SelectedItem IsNot Nothing Then
            v.I = CType(lst_MainLanguage.SelectedItem, DV_ParamValue).ID
            db.DK_Config.Update(v)
        End If
    End Sub

    ''' <summary>
    ''' Unlike SaveMainLanguage there is no null check here, so this relies on a sub-language being
    ''' selected; the empty first entry normally covers that.
    ''' </summary>
    Private Sub SaveSubLanguage()
        Dim v As DV_Config
        v = db.DK_Config.GetConfig(TConfig.CrewReportSubLanguage)
        v.I = CType(lst_SubLanguage.SelectedItem, DV_ParamValue).ID
        db.DK_Config.Update(v)
    End Sub

    ''' <summary>
    ''' The choices are saved again just before the report starts, so the external program reads the
    ''' current values from the config.
    ''' </summary>
    Private Sub btn_CreateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CreateReport.Click
        If Inputerror() Then Exit Sub
        SaveLastShip()
        SaveLastSkipper()
        SaveMainLanguage()
        SaveSubLanguage()
        Report_CrewReport()
    End Sub

    ''' <summary>
    ''' Both combos are checked before returning, so all messages are collected into one dialog.
    ''' Each combo is narrowed to 160 while its error is shown and set back to 179 once it is valid.
    ''' </summary>
    Private Function Inputerror() As Boolean
        Inputerror = False
        Dim errmsg As String = String.Empty
        Dim sbMsg As New Text.StringBuilder
        If Me.lst_Ship.SelectedIndex < 0 Then
            errmsg = TT.GetText(74000) 'Bitte wählen Sie ein Schiff
            Me.Err.SetError(Me.lst_Ship, errmsg)
            sbMsg.AppendLine(errmsg)
            Inputerror = True
            Me.lst_Ship.Width = 160

        Else
            ' Err zurücksetzen
            Me.Err.SetError(Me.lst_Ship, "")
            Me.lst_Ship.Width = 179
        End If

        If Me.lst_Skipper.SelectedIndex < 0 Then
            errmsg = TT.GetText(59009) 'Bitte wählen Sie einen Skipper
            Me.Err.SetError(Me.lst_Skipper, errmsg)
            sbMsg.AppendLine(errmsg)
            Inputerror = True
            Me.lst_Skipper.Width = 160
        Else
            ' Err zurücksetzen
            Me.Err.SetError(Me.lst_Skipper, "")
            Me.lst_Skipper.Width = 179
        End If

        If sbMsg.Length > 0 Then
            Classes.DialogBox.Show(sbMsg.ToString, DlgStyle_Close, 0, 0)
        End If

    End Function

    ''' <summary>
    ''' Looks for CrewReport.exe in the application folder. If it is missing, a translated message
    ''' with the full path is shown and nothing starts.
    ''' </summary>
    Private Sub Report_CrewReport()
        Dim ProgName As String = "CrewReport.exe"
        ' The {0} placeholder is left unfilled here; this template is passed on to
        ' frm_CreateReport as it is.
        Dim args As String = "-Sender {0} -OpenPDF 1"
        Dim fi As New IO.FileInfo(IO.Path.Combine(m_Tools.AppPath(False), ProgName))
        If Not fi.Exists Then
            MsgBox(String.Format(m_Translation.TT.GetText(10700), vbNewLine, fi.FullName))
            Exit Sub
        End If

        Dim exe As String = fi.FullName
        Dim dlg As New frm_CreateReport(74409, 10750, exe, args, True, True)

        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = m_Tools.GetLocationToCenterForm(dlg)
        ' Shown without blocking and owned by the main form, so this window stays usable while the
        ' report is built.
        dlg.Show(MainForm)
        dlg.Refresh()
    End Sub

    Private Sub btn_ChangePerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcPersonListe1.EditPersonClicked
        ' The person list control passes the affected person as sender, not the control itself;
        ' the same holds for the three handlers below.
        EditPerson(CType(sender, DC_Person))
    End Sub

    Private Sub btn_DeletePerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcPersonListe1.RemovePersonClicked
        DeletePerson(CType(sender, DC_Person))
    End Sub

    Private Sub UcPersonListe1_PersonSelected(sender As Object, e As EventArgs) Handles UcPersonListe1.PersonSelected
        SelectUnselectPerson(CType(sender, DC_Person))
    End Sub

    Private Sub UcPersonListe1_PersonUnselected(sender As Object, e As EventArgs) Handles UcPersonListe1.PersonUnselected
        SelectUnselectPerson(CType(sender, DC_Person))
    End Sub

End Class
