Imports OBLEVIO.DBConnector.def
Imports TripCon.m_Tools
Imports TripCon.m_Translation

Namespace Global.UCPersonInfo

    ''' <summary>
    ''' The person list of frmPersons: one row per person, ticked while the person is active. The
    ''' four events pass the row's DC_Person as sender; the owner stores the change and calls
    ''' removePerson or updatePerson to bring the list in line.
    ''' </summary>
    Public Class UCPersonListe

        Public Event EditPersonClicked As EventHandler
        Public Event RemovePersonClicked As EventHandler
        Public Event PersonSelected As EventHandler
        Public Event PersonUnselected As EventHandler

        ''' <summary>
        ''' Set while rows are filled or changed from code, so ticks set there raise no event.
        ''' </summary>
        Private filling As Boolean = False

        Private Sub UCPersonListe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            TranslateGUI()
        End Sub

        Private Sub TranslateGUI()
            ' The designer shows the control without a database, so texts are read at run time only.
            If DesignMode Then Exit Sub
            Me.col_LastName.Text = TT.GetText(eLabelID.frm_AddPerson_1001)
            Me.col_FirstName.Text = TT.GetText(eLabelID.frm_AddPerson_1002)
            Me.col_Email.Text = TT.GetText(eLabelID.frm_AddPerson_1003)
            Me.col_Nationality.Text = TT.GetText(eLabelID.frm_AddPerson_1006)
            Me.col_City.Text = TT.GetText(eLabelID.frm_AddPerson_1010)
            Me.col_Birthday.Text = TT.GetText(eLabelID.frm_AddPerson_1012)
            Me.col_Certifications.Text = TT.GetText(eLabelID.Certification)
            Me.col_LanguageSkills.Text = TT.GetText(eLabelID.LanguageSkill)
            Me.btn_EditPerson.Text = TT.GetText(eLabelID.frmPersons_0002)
            Me.btn_RemovePerson.Text = TT.GetText(eLabelID.Button_Delete)
        End Sub

        ''' <summary>
        ''' Shows the persons in the given order; those whose ID is in selectList are ticked.
        ''' </summary>
        Public Sub initItems(ByVal list As List(Of DC_Person), ByVal selectList As List(Of Integer))
            filling = True
            Me.lv_Persons.BeginUpdate()
            Try
                Me.lv_Persons.Items.Clear()
                For Each person As DC_Person In list
                    Dim item As New ListViewItem
                    FillItem(item, person)
                    item.Checked = selectList IsNot Nothing AndAlso selectList.Contains(person.ID)
                    Me.lv_Persons.Items.Add(item)
                Next
            Finally
                Me.lv_Persons.EndUpdate()
                filling = False
            End Try
            SetButtonState()
        End Sub

        Public Sub removePerson(ByVal person As DC_Person)
            Dim item As ListViewItem = FindItem(person)
            If item IsNot Nothing Then
                filling = True
                Try
                    Me.lv_Persons.Items.Remove(item)
                Finally
                    filling = False
                End Try
            End If
            SetButtonState()
        End Sub

        ''' <summary>
        ''' Shows the person's current data in its row; the tick follows the person's Active state.
        ''' </summary>
        Public Sub updatePerson(ByVal person As DC_Person)
            Dim item As ListViewItem = FindItem(person)
            If item IsNot Nothing Then
                filling = True
                Try
                    FillItem(item, person)
                    item.Checked = (person.Active = eActive.active)
                Finally
                    filling = False
                End Try
            End If
        End Sub

        Private Function FindItem(ByVal person As DC_Person) As ListViewItem
            If person Is Nothing Then Return Nothing
            For Each item As ListViewItem In Me.lv_Persons.Items
                If CType(item.Tag, DC_Person).ID = person.ID Then Return item
            Next
            Return Nothing
        End Function

        Private Sub FillItem(ByVal item As ListViewItem, ByVal person As DC_Person)
            item.Tag = person
            item.SubItems.Clear()
            item.Text = myTrim(person.LastName)
            item.SubItems.Add(myTrim(person.FirstName))
            item.SubItems.Add(myTrim(person.Email))
            item.SubItems.Add(myTrim(person.Nationality))
            item.SubItems.Add(myTrim(person.City))
            ' The database gives no birthday as a date in 1900 or earlier.
            item.SubItems.Add(If(person.Birthday.Year > 1900, person.Birthday.ToShortDateString, String.Empty))
            item.SubItems.Add(String.Join(", ", person.certifications.Select(Function(p) p.ToString)))
            item.SubItems.Add(String.Join(", ", person.languageSkills.Select(Function(p) p.ToString)))
        End Sub

        Private ReadOnly Property SelectedPerson As DC_Person
            Get
                If Me.lv_Persons.SelectedItems.Count = 0 Then Return Nothing
                Return CType(Me.lv_Persons.SelectedItems(0).Tag, DC_Person)
            End Get
        End Property

        Private Sub SetButtonState()
            Dim hasSelection As Boolean = SelectedPerson IsNot Nothing
            Me.btn_EditPerson.Enabled = hasSelection
            Me.btn_RemovePerson.Enabled = hasSelection
        End Sub

        Private Sub lv_Persons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_Persons.SelectedIndexChanged
            SetButtonState()
        End Sub

        Private Sub lv_Persons_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lv_Persons.ItemChecked
            If filling Then Exit Sub
            Dim person As DC_Person = CType(e.Item.Tag, DC_Person)
            If e.Item.Checked Then
                RaiseEvent PersonSelected(person, EventArgs.Empty)
            Else
                RaiseEvent PersonUnselected(person, EventArgs.Empty)
            End If
        End Sub

        Private Sub EditSelectedPerson()
            Dim person As DC_Person = SelectedPerson
            If person IsNot Nothing Then RaiseEvent EditPersonClicked(person, EventArgs.Empty)
        End Sub

        Private Sub RemoveSelectedPerson()
            Dim person As DC_Person = SelectedPerson
            If person IsNot Nothing Then RaiseEvent RemovePersonClicked(person, EventArgs.Empty)
        End Sub

        Private Sub btn_EditPerson_Click(sender As Object, e As EventArgs) Handles btn_EditPerson.Click
            EditSelectedPerson()
        End Sub

        Private Sub lv_Persons_DoubleClick(sender As Object, e As EventArgs) Handles lv_Persons.DoubleClick
            EditSelectedPerson()
        End Sub

        Private Sub btn_RemovePerson_Click(sender As Object, e As EventArgs) Handles btn_RemovePerson.Click
            RemoveSelectedPerson()
        End Sub

        Private Sub lv_Persons_KeyDown(sender As Object, e As KeyEventArgs) Handles lv_Persons.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    EditSelectedPerson()
                Case Keys.Delete
                    e.Handled = True
                    RemoveSelectedPerson()
            End Select
        End Sub

    End Class

End Namespace
