' Shows one row per person, each with a name label, a job drop-down and two radio buttons for
' skipper and helmsman, laid out in fixed columns and stacked downward. LoadJobs must fill Jobs
' before rows are created, because AddItem copies Jobs into each new drop-down. LoadPersons builds
' rows from a trip's crew or from all active persons and reuses existing rows by person ID.
' SelectItem then applies stored values and records them as the row's initial state.
' GetSelectedItems, CheckCrew and InputError read the rows back against that state. A struck-out
' name font marks a row as deleted and disables its inputs.
Imports OBLEVIO.DBConnector.def

Namespace Classes
''' <summary>
''' Result row produced by GetSelectedItems: Delete mirrors a struck-out name, and Job holds
''' JobHelmsman instead of the drop-down selection when IsHelmsman is set.
''' </summary>
Friend Class TPersonDetail
    Friend Person As DC_Person
    Friend Job As DV_ParamValue
    Friend IsSkipper As Boolean
    Friend IsHelmsman As Boolean
    Friend Delete As Boolean
    Friend MemberID As Integer
    Friend JobInfoID As Integer
End Class

Public Class CrewPanel
    Inherits UserControl

    ''' <summary>
    ''' Left edges of the job, skipper and helmsman columns; header labels and row controls each add
    ''' their own small offsets to these values.
    ''' </summary>
    Private w1 As Integer = 150
    Private w2 As Integer = 290
    Private w3 As Integer = 340
    Private w4 As Integer = 410

    Dim Err As ErrorProvider
    ''' <summary>
    ''' Y position of the first row; row i sits at i * (Font.Height + 10) + TopDist, so with a font
    ''' height of 13, row 2 lands at 2 * 23 + 35 = 81.
    ''' </summary>
    Dim TopDist As Integer = 35

    Private _CanEditJobs As Boolean
    ''' <summary>
    ''' The setter reapplies enabled states with each row's current font style, so struck-out rows
    ''' remain disabled after the change.
    ''' </summary>
    Public Property CanEditJobs As Boolean
        Get
            Return _CanEditJobs
        End Get
        Set(value As Boolean)
            _CanEditJobs = value
            For Each it As TItem In pItem
                SetEnabledState(it, it.Name.Font.Style)
            Next
        End Set
    End Property

    Private _CanEditMember As Boolean
    ''' <summary>
    ''' Besides the rows, this also switches the add-person button, which Init enables from the
    ''' field's initial False value.
    ''' </summary>
    Public Property CanEditMember As Boolean
        Get
            Return _CanEditMember
        End Get
        Set(value As Boolean)
            _CanEditMember = value
            btn_AddPerson.Enabled = _CanEditMember
            For Each it As TItem In pItem
                SetEnabledState(it, it.Name.Font.Style)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Reads True only when both member and job editing are off; setting it drives both flags to
    ''' the same opposite value.
    ''' </summary>
    Friend Property [ReadOnly] As Boolean
        Get
            Return Not (CanEditMember Or CanEditJobs)
        End Get
        Set(value As Boolean)
            CanEditMember = Not value
            CanEditJobs = Not value
        End Set
    End Property

    Private _Changed As Boolean = False
    ''' <summary>
    ''' Sticky flag: GetSelectedItems and CheckCrew can only set it to True, and only ResetChanged
    ''' or InitProperties clear it.
    ''' </summary>
    Friend ReadOnly Property Changed As Boolean
        Get
            Return _Changed
        End Get
    End Property

    Friend Sub ResetChanged()
        _Changed = False
    End Sub

    Private _Members As Integer
    ''' <summary>
    ''' Holds whatever the last GetSelectedItems or CheckCrew run computed; GetSelectedItems counts
    ''' every row including struck-out ones, while CheckCrew counts only rows that are not struck
    ''' out.
    ''' </summary>
    Friend ReadOnly Property MemberCount As Integer
        Get
            Return _Members
        End Get
    End Property

    Private _Skipper As Boolean
    Friend ReadOnly Property SkipperChecked As Boolean
        Get
            Return _Skipper
        End Get
    End Property

    Private _Helmsman As Boolean
    Friend ReadOnly Property HelmsmanChecked As Boolean
        Get
            Return _Helmsman
        End Get
    End Property

    ''' <summary>
    ''' Decides in LoadPersons whether rows whose person is no longer listed stay visible struck out
    ''' or are disposed.
    ''' </summary>
    Friend RemoveDeletedPerson As Boolean

    ''' <summary>
    ''' Default label font captured once in the constructor; every row font is rebuilt from it, and
    ''' SetEnabledState never disposes it.
    ''' </summary>
    Private TmpFont As Font

#Region "Item-Verwaltung"
    ''' <summary>
    ''' One displayed row; being a class, changes made through pItem(i) affect the stored instance
    ''' directly.
    ''' </summary>
    Private Class TItem
        Friend Name As Label
        Friend Job As ComboBox
        Friend Skipper As RadioButton
        Friend Person As DC_Person
        Friend Helmsman As RadioButton
        Friend InitState As TInitState
        Friend JobInfoID As Integer
        Friend MemberID As Integer
    End Class
    ''' <summary>
    ''' Values applied by SelectItem; comparing them with the current controls is how Changed
    ''' becomes True.
    ''' </summary>
    Private Structure TInitState
        Friend IsMember As Boolean
        Friend JobID As Integer
        Friend IsSkipper As Boolean
        Friend IsHelmsman As Boolean
    End Structure
#End Region

    Public Event PersonAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
    Friend Event CrewChanged(ByVal sender As Object, ByVal e As CrewEventArgs)
    ''' <summary>
    ''' Event data carrying a list of persons for CrewChanged subscribers.
    ''' </summary>
    Friend Class CrewEventArgs
        Inherits EventArgs
        Private _lstCrew As List(Of DC_Person)
        Friend Sub New(lst As List(Of DC_Person))
            _lstCrew = lst
        End Sub
        Public ReadOnly Property lstCrew() As List(Of DC_Person)
            Get
                Return _lstCrew
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Updates the first row whose person matches; removing and reinserting at the same index keeps
    ''' the row's position and its Tag index unchanged.
    ''' </summary>
    Friend Sub UpdateMemberID(PersonID As Integer, MemberID As Integer)
        For i As Integer = 0 To pItem.Count - 1
            If pItem(i).Person.ID = PersonID Then
                Dim it As TItem = pItem(i)
                pItem.RemoveAt(i)
                it.MemberID = MemberID
                pItem.Insert(i, it)
                Exit For
            End If
        Next
    End Sub

    Friend Enum TErrControl
        Name
        Skipper
        Helmsman
    End Enum

    ''' <summary>
    ''' Jobs is created before Init so AddItem can read it, and TmpFont is taken from a throwaway
    ''' label so rows use a label's default font rather than the panel's.
    ''' </summary>
    Sub New()
        AutoScroll = True
        Jobs = New List(Of DV_ParamValue)
        Me.Dock = DockStyle.Fill
        Me.BackColor = ProfessionalColors.ImageMarginGradientMiddle
        Init()
        Using lbl As New Label
            TmpFont = lbl.Font
        End Using
    End Sub

    Private lbl_Name As Label
    Private lbl_Skipper As Label
    Private lbl_Helmsman As Label
    Dim pItem As New List(Of TItem)
    Public btn_AddPerson As Button
    ''' <summary>
    ''' Creates the column headers at y = 10 and the add-person button positioned where the first
    ''' row would end; rows added later move the button down.
    ''' </summary>
    Sub Init()
        lbl_Name = New Label
        lbl_Name.Location = New Point(10, 10)
        lbl_Name.Text = TT.GetText(eLabelID._59003_Teilnehmer)
        Controls.Add(lbl_Name)
        Dim Jobs As New Label
        Jobs.Location = New Point(w1 + 10 - 3, 10)
        Jobs.Text = TT.GetText(eLabelID._59004_Job)
        Controls.Add(Jobs)
        lbl_Skipper = New Label
        lbl_Skipper.Location = New Point(w2 - 10, 10)
        lbl_Skipper.Text = TT.GetText(eLabelID._59005_Crew)
        lbl_Skipper.AutoSize = True
        Controls.Add(lbl_Skipper)
        lbl_Helmsman = New Label
        lbl_Helmsman.Location = New Point(w3 - 10, 10)
        lbl_Helmsman.Text = TT.GetText(eLabelID._59006_Steuermann)
        lbl_Helmsman.AutoSize = True
        Controls.Add(lbl_Helmsman)

        btn_AddPerson = New Button
        btn_AddPerson.Size = New Size(w1 - 10, 25)
        ' Same vertical formula AddItem and RePosition use for the row below the last one, here
        ' with row 0.
        btn_AddPerson.Location = New Point(10, TopDist + Me.FontHeight + 6)
        btn_AddPerson.Text = TT.GetText(eLabelID._59007_NewPerson_Btn)
        btn_AddPerson.ImageIndex = 25
        btn_AddPerson.ImageAlign = ContentAlignment.MiddleLeft
        btn_AddPerson.UseVisualStyleBackColor = True
        btn_AddPerson.Enabled = CanEditMember
        AddHandler btn_AddPerson.Click, AddressOf Handle_AddPerson_Click
        Controls.Add(btn_AddPerson)

        ' Err must exist before InitProperties runs, because SetNoError writes to it.
        Err = New ErrorProvider

        InitProperties()
    End Sub

    ''' <summary>
    ''' Resets the flags and error icons but leaves the rows in place.
    ''' </summary>
    Friend Sub InitProperties()
        _Changed = False
        _Members = 0
        _Skipper = False
        _Helmsman = False
        SetNoError()
    End Sub

    ''' <summary>
    ''' Error icons hang on the column header labels; an empty text removes the icon from that
    ''' header.
    ''' </summary>
    Friend Sub SetError(ErrControl As TErrControl, ErrorText As String)
        Select Case ErrControl
            Case TErrControl.Name
                Err.SetError(lbl_Name, ErrorText)
            Case TErrControl.Helmsman
                Err.SetError(lbl_Helmsman, ErrorText)
            Case TErrControl.Skipper
                Err.SetError(lbl_Skipper, ErrorText)
        End Select
    End Sub

    ''' <summary>
    ''' Removes rows from the last index backward, taking each control out of the panel before
    ''' disposing it, then resets the flags and errors.
    ''' </summary>
    Friend Sub Clear()
        If Not IsNothing(pItem) Then
            While pItem.Count > 0
                Dim idx As Integer = pItem.Count - 1
                If Not IsNothing(pItem(idx).Name) Then
                    Me.Controls.Remove(pItem(idx).Name)
                    DisposeObject(pItem(idx).Name)
                    pItem(idx).Name = Nothing
                End If
                If Not IsNothing(pItem(idx).Job) Then
                    Me.Controls.Remove(pItem(idx).Job)
                    DisposeObject(pItem(idx).Job)
                    pItem(idx).Job = Nothing
                End If
                If Not IsNothing(pItem(idx).Skipper) Then
                    Me.Controls.Remove(pItem(idx).Skipper)
                    DisposeObject(pItem(idx).Skipper)
                    pItem(idx).Skipper = Nothing
                End If
                If Not IsNothing(pItem(idx).Helmsman) Then
                    Me.Controls.Remove(pItem(idx).Helmsman)
                    DisposeObject(pItem(idx).Helmsman)
                    pItem(idx).Helmsman = Nothing
                End If
                pItem.RemoveAt(idx)
            End While
        End If
        InitProperties()
    End Sub

    Private Sub Handle_AddPerson_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PersonAdd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The style argument is the row's state: Strikeout means deleted. The name gets a new font
    ''' built from TmpFont, and the old font is disposed unless it is the shared TmpFont or the
    ''' panel font. A checked radio button stays enabled even without edit rights. A struck-out
    ''' helmsman is unchecked and the helmsman flag cleared.
    ''' </summary>
    Private Sub SetEnabledState(it As TItem, Style As FontStyle)
        Dim old As Font = it.Name.Font
        Dim f As New Font(TmpFont, Style)
        it.Name.Font = f
        If old IsNot Nothing AndAlso old IsNot TmpFont AndAlso old IsNot Me.Font Then old.Dispose()
        ' Example: editing allowed, helmsman unchecked and a regular font gives an enabled
        ' drop-down; checking helmsman disables it, since that row's job is fixed to JobHelmsman.
        it.Job.Enabled = CanEditJobs And Not it.Helmsman.Checked And Not f.Strikeout
        it.Skipper.Enabled = (CanEditJobs Or it.Skipper.Checked) And Not f.Strikeout
        it.Helmsman.Enabled = (CanEditJobs Or it.Helmsman.Checked) And Not f.Strikeout
        If it.Helmsman.Checked And f.Strikeout Then
            it.Helmsman.Checked = False
            it.Job.Enabled = False
            _Helmsman = False
        End If
    End Sub

    ''' <summary>
    ''' Tag holds the row index, which must equal the row's position in pItem; AddItem and
    ''' RePosition keep that true. Exactly one skipper is checked afterward.
    ''' </summary>
    Private Sub Skipper_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim idx As Integer = CInt(DirectCast(sender, RadioButton).Tag)
        For i As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(i)
            If i = idx Then
                it.Skipper.Checked = True
                'It will be saved at once to avoid database-crash
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.LastSkipper)
                tmp.I = it.Person.ID
                db.DK_Config.Update(tmp)
            Else
                it.Skipper.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Manual exclusive selection across all rows; the CheckedChanged handler then updates each
    ''' affected row's job drop-down.
    ''' </summary>
    Private Sub Helmsman_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim idx As Integer = CInt(DirectCast(sender, RadioButton).Tag)
        For i As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(i)
            If i = idx Then
                it.Helmsman.Checked = True
            Else
                it.Helmsman.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Also fires when Checked is set from code, as SelectItem and LoadPersons do; the bounds check
    ''' ignores a Tag that no longer matches a row.
    ''' </summary>
    Private Sub Helmsman_CheckedChanged(sender As Object, e As EventArgs)
        'get selected helmsman
        Dim idx As Integer = CInt(DirectCast(sender, RadioButton).Tag)
        If idx >= 0 And idx <= pItem.Count - 1 Then
            Dim it As TItem = pItem(idx)
            If CanEditJobs Then
                If it.Helmsman.Checked Then
                    it.Job.Enabled = False
                Else
                    it.Job.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the new row's index, or -1 if building it failed, in which case its controls are
    ''' disposed and nothing is added to pItem. The index is the current count, so Tags match list
    ''' positions.
    ''' </summary>
    Friend Function AddItem(Person As DC_Person) As Integer
        Dim idx As Integer = pItem.Count
        Dim it As New TItem
        Try
            With it
                .Person = Person
                .Name = New Label
                .Name.Tag = idx
                .Name.Text = Person.ToString
                .Name.AutoSize = True

                .Job = New ComboBox
                .Job.DropDownStyle = ComboBoxStyle.DropDownList
                ' With no jobs loaded the drop-down has no selection, and GetSelectedItems then
                ' reports Nothing as the job for a non-helmsman row.
                If Jobs.Count > 0 Then
                    For j = 0 To Jobs.Count - 1
                        .Job.Items.Add(Jobs(j))
                    Next
                    .Job.SelectedIndex = 0
                End If
                ' Provisional value; SetEnabledState after the With block sets the final enabled
                ' states.
                .Job.Enabled = Not [ReadOnly]

                .Skipper = New RadioButton
                .Skipper.Enabled = Not [ReadOnly]
                .Skipper.Text = ""
                .Skipper.AutoSize = True
                ' Mono keeps a radio button's default size despite AutoSize: without a text it would cover the next column.
                .Skipper.Size = .Skipper.PreferredSize
                ' With AutoCheck on, WinForms would group every radio button in the panel, making
                ' skipper and helmsman exclude each other across columns; the click handlers
                ' enforce per-column exclusivity instead.
                .Skipper.AutoCheck = False
                .Skipper.Tag = idx
                AddHandler .Skipper.Click, AddressOf Skipper_Click

                .Helmsman = New RadioButton
                .Helmsman.Enabled = Not [ReadOnly]
                .Helmsman.Text = ""
                .Helmsman.AutoSize = True
                .Helmsman.Size = .Helmsman.PreferredSize
                .Helmsman.AutoCheck = False
                .Helmsman.Tag = idx
                AddHandler .Helmsman.Click, AddressOf Helmsman_Click
                AddHandler .Helmsman.CheckedChanged, AddressOf Helmsman_CheckedChanged

                ' Each row is Font.Height + 10 pixels tall; the add button moves below the newest
                ' row.
                Dim top As Integer = idx * (Me.Font.Height + 10) + TopDist
                .Name.Location = New Point(10, top)
                .Job.Location = New Point(w1 + 10, top)
                .Skipper.Location = New Point(w2 + 10, top + 3)
                .Helmsman.Location = New Point(w3 + 20, top + 3)
                btn_AddPerson.Location = New Point(10, top + Me.FontHeight + 6)

                Me.Controls.AddRange(New Control() {.Name, .Job, .Skipper, .Helmsman})

            End With
            SetEnabledState(it, FontStyle.Regular)
            pItem.Add(it)
            Return pItem.Count - 1
        Catch ex As Exception
            DisposeObject(it.Name)
            it.Name = Nothing
            DisposeObject(it.Job)
            it.Job = Nothing
            DisposeObject(it.Skipper)
            it.Skipper = Nothing
            DisposeObject(it.Helmsman)
            it.Helmsman = Nothing
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the counts and flags from all rows and may set Changed. A job difference is counted
    ''' only when a job is present, so an empty drop-down never marks a change here.
    ''' </summary>
    Friend Function GetSelectedItems() As List(Of TPersonDetail)
        Dim lst As New List(Of TPersonDetail)
        _Members = 0
        _Skipper = False
        _Helmsman = False
        For i As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(i)
            With it
                _Members += 1
                Dim p As New TPersonDetail
                p.Delete = .Name.Font.Strikeout
                p.MemberID = .MemberID
                p.JobInfoID = .JobInfoID
                p.IsSkipper = .Skipper.Checked
                p.IsHelmsman = .Helmsman.Checked
                If Not p.IsHelmsman Then
                    p.Job = CType(.Job.SelectedItem, DV_ParamValue)
                Else
                    ' A helmsman row reports JobHelmsman no matter what its drop-down shows.
                    p.Job = JobHelmsman
                End If
                p.Person = .Person

                lst.Add(p)
                _Skipper = _Skipper Or p.IsSkipper
                _Helmsman = _Helmsman Or p.IsHelmsman
                _Changed = _Changed Or .InitState.IsHelmsman <> p.IsHelmsman
                _Changed = _Changed Or .InitState.IsSkipper <> p.IsSkipper
                _Changed = _Changed Or (p.Job IsNot Nothing AndAlso .InitState.JobID <> p.Job.ID)
            End With
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Recomputes the counts and flags from the current controls, skipping struck-out rows when
    ''' counting members. MemberCount is nonzero whenever at least one row is not struck out.
    ''' </summary>
    Private Sub CheckCrew()
        _Members = 0
        _Skipper = False
        _Helmsman = False
        For i As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(i)
            With it
                _Members += (.Name.Font.Strikeout = False)
                Dim JobID As Integer = JobHelmsman.ID
                If Not .Helmsman.Checked Then
                    ' With no selection, the row falls back to its initial job ID, so an empty
                    ' drop-down does not count as a change.
                    JobID = If(.Job.SelectedItem Is Nothing, .InitState.JobID, CType(.Job.SelectedItem, DV_ParamValue).ID)
                End If
                _Skipper = _Skipper Or .Skipper.Checked
                _Helmsman = _Helmsman Or .Helmsman.Checked
                _Changed = _Changed Or .InitState.IsHelmsman <> .Helmsman.Checked
                _Changed = _Changed Or .InitState.IsSkipper <> .Skipper.Checked
                _Changed = _Changed Or .InitState.JobID <> JobID
            End With
        Next
    End Sub

    ''' <summary>
    ''' Uses the click handler so the saved last-skipper setting is updated too; an unknown ID does
    ''' nothing.
    ''' </summary>
    Friend Sub SetSkipper(PersonID As Integer)
        For i As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(i)
            If it.Person.ID = PersonID Then
                Skipper_Click(it.Skipper, New EventArgs)
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns one line per failed check (no members, no skipper, no helmsman) or an empty string,
    ''' and sets or clears the matching header icons. CheckCrew runs first so the checks see the
    ''' current rows.
    ''' </summary>
    Friend Function InputError() As String
        CheckCrew()
        Dim ErrorText As String = String.Empty
        Dim sb As New System.Text.StringBuilder
        If Me.MemberCount = 0 Then
            ErrorText = TT.GetText(eLabelID._59008_Error_No_Members)
            SetError(TErrControl.Name, ErrorText)
            sb.AppendLine(ErrorText)
        Else
            SetError(TErrControl.Name, "")
        End If
        If Not Me.SkipperChecked Then
            ErrorText = TT.GetText(eLabelID._59009_Error_No_Skipper)
            SetError(TErrControl.Skipper, ErrorText)
            sb.AppendLine(ErrorText)
        Else
            SetError(TErrControl.Skipper, "")
        End If
        If Not Me.HelmsmanChecked Then
            ErrorText = TT.GetText(eLabelID._59010_Error_No_Helmsman)
            SetError(TErrControl.Helmsman, ErrorText)
            sb.AppendLine(ErrorText)
        Else
            SetError(TErrControl.Helmsman, "")
        End If
        Return sb.ToString
    End Function

    Private Sub SetNoError()
        SetError(TErrControl.Name, "")
        SetError(TErrControl.Skipper, "")
        SetError(TErrControl.Helmsman, "")
    End Sub

    ''' <summary>
    ''' Applies stored values to the first row with this person. If LastJobID is not in the
    ''' drop-down, _idx stays 0. For example, with jobs 4 and 7 and LastJobID 9, job 4 is selected
    ''' while InitState keeps 9, so the next check reports a change.
    ''' </summary>
    Friend Sub SelectItem(MemberID As Integer, PersonID As Integer, JobInfID As Integer, LastJobID As Integer, IsSkipper As Boolean, IsHelmsman As Boolean)
        If IsNothing(pItem) OrElse pItem.Count = 0 Then Exit Sub
        For idx As Integer = 0 To pItem.Count - 1
            Dim it As TItem = pItem(idx)
            If it.Person.ID = PersonID Then
                it.JobInfoID = JobInfID
                it.MemberID = MemberID
                Dim _idx As Integer = 0
                For i As Integer = 0 To it.Job.Items.Count - 1
                    If CType(it.Job.Items(i), DV_ParamValue).ID = LastJobID Then
                        _idx = i
                        Exit For
                    End If
                Next
                ' With an empty drop-down, 0 exceeds Count - 1 and the selection is left
                ' untouched.
                If _idx >= 0 And _idx <= it.Job.Items.Count - 1 Then
                    it.Job.SelectedIndex = _idx
                End If
                ' Setting Checked directly bypasses the click handlers, so no setting is saved and
                ' exclusivity across rows is not enforced here.
                it.Skipper.Checked = IsSkipper
                it.Helmsman.Checked = IsHelmsman
                Dim Init As New TInitState
                With Init
                    .IsHelmsman = IsHelmsman
                    .IsMember = True
                    .IsSkipper = IsSkipper
                    .JobID = LastJobID
                End With
                pItem(idx).InitState = Init
                ' Regular style restores a row that may have been struck out earlier.
                SetEnabledState(pItem(idx), FontStyle.Regular)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Filled by LoadJobs; rows created earlier keep the drop-down items they were built with.
    ''' </summary>
    Friend Jobs As List(Of DV_ParamValue)
    Friend JobHelmsman As DV_ParamValue

    ''' <summary>
    ''' Active jobs go into the drop-downs. JobHelmsman becomes the last hidden job whose LabelID
    ''' equals eLabelID._171_SysJobSKIPPER, or stays a new empty value if none matches.
    ''' </summary>
    Sub LoadJobs()
        Jobs.Clear()
        JobHelmsman = New DV_ParamValue
        Dim lst As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Dienst)
        For i As Integer = 0 To lst.Count - 1
            Jobs.Add(lst(i))
        Next
        lst = db.DK_ParamValue.GetListeParamValue(eActive.Hidden, TParameter.Dienst)
        For i As Integer = 0 To lst.Count - 1
            If lst(i).LabelID = eLabelID._171_SysJobSKIPPER Then
                JobHelmsman = lst(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A positive TripID loads that trip's crew; otherwise all active persons are loaded. Scrolling
    ''' back to the header with AutoScroll off keeps new row locations from being shifted by the
    ''' current scroll position.
    ''' </summary>
    Sub LoadPersons(TripID As Integer)
        Me.AutoScroll = False
        Me.ScrollToControl(lbl_Skipper)
        Dim lstPersons As List(Of DC_Person)
        Dim blnAdd As Boolean
        If TripID > 0 Then
            Dim lst As List(Of DV_Crew) = db.DK_Crew.GetListeCrew(TripID)
            lstPersons = New List(Of DC_Person)
            For Each cr As DV_Crew In lst
                lstPersons.Add(cr.Person)
            Next
        Else
            lstPersons = db.DK_Persons.GetListePersons(eActive.Active)
        End If
        ' Rows whose person is still listed move into the new list in the order of lstPersons and
        ' get fresh indexes. Removing from lOld inside the loop is followed at once by Exit For,
        ' so the loop never continues over the changed list.
        Dim lOld As List(Of TItem) = pItem
        pItem = New List(Of TItem)
        For i As Integer = 0 To lstPersons.Count - 1
            blnAdd = True
            For Each it As TItem In lOld
                If it.Person.ID = lstPersons(i).ID Then
                    RePosition(it)
                    lOld.Remove(it)
                    blnAdd = False
                    SetEnabledState(it, FontStyle.Regular)
                    Exit For
                End If
            Next
            If blnAdd Then AddItem(lstPersons(i))
        Next
        ' Rows left in lOld belong to persons no longer listed.
        For Each it As TItem In lOld
            If Not RemoveDeletedPerson Then
                RePosition(it)
                SetEnabledState(it, FontStyle.Strikeout)
                it.Skipper.Checked = False
                it.Helmsman.Checked = False
            Else
                ' These rows are not added back to pItem; their controls are only disposed.
                DisposeObject(it.Name)
                it.Name = Nothing
                DisposeObject(it.Job)
                it.Job = Nothing
                DisposeObject(it.Skipper)
                it.Skipper = Nothing
                DisposeObject(it.Helmsman)
                it.Helmsman = Nothing
            End If
        Next
        Me.AutoScroll = True
    End Sub

    ''' <summary>
    ''' Appends an existing row at the next index, updating its Tags and positions the same way
    ''' AddItem lays out new rows; returns the index or -1 after disposing the controls.
    ''' </summary>
    Private Function RePosition(it As TItem) As Integer
        Dim idx As Integer = pItem.Count
        Try
            With it
                .Name.Tag = idx
                .Skipper.Tag = idx
                .Helmsman.Tag = idx

                Dim top As Integer = idx * (Me.Font.Height + 10) + TopDist
                .Name.Location = New Point(10, top)
                .Job.Location = New Point(w1 + 10, top)
                .Skipper.Location = New Point(w2 + 10, top + 3)
                .Helmsman.Location = New Point(w3 + 20, top + 3)
                btn_AddPerson.Location = New Point(10, top + Me.FontHeight + 6)

            End With
            pItem.Add(it)
            Return pItem.Count - 1
        Catch ex As Exception
            DisposeObject(it.Name)
            it.Name = Nothing
            DisposeObject(it.Job)
            it.Job = Nothing
            DisposeObject(it.Skipper)
            it.Skipper = Nothing
            DisposeObject(it.Helmsman)
            it.Helmsman = Nothing
            Return -1
        End Try
    End Function

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' To detect redundant calls

    Public Overloads Sub Dispose()
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Disposing a child removes it from Controls, which is what lets the loop always take index 0
    ''' until the collection is empty.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                While Me.Controls.Count > 0
                    Me.Controls(0).Dispose()
                End While
                DisposeObject(Err)
                Err = Nothing
            End If
        End If
        disposedValue = True
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
End Namespace
