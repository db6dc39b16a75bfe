Imports OBLEVIO.DBConnector.def

''' <summary>
''' Adds a person, or edits the one the caller hands over through Person. Save writes the person
''' with photo, certifications and language skills; an edited person is changed in place, so the
''' caller's object shows the new data.
''' </summary>
Public Class frm_AddPerson

    ''' <summary>
    ''' The person list that opened the dialog; it reloads or refreshes its rows after OK.
    ''' </summary>
    Friend PersonForm As Form

    Private _Person As DC_Person
    Private DlgStyle_Close As Classes.DialogStyle

    ' Working copies, written to the person only on save, so Cancel leaves it unchanged.
    Private certifications As New List(Of DV_ParamValue)
    Private languageSkills As New List(Of DV_ParamValue)
    Private certificationIDs As New List(Of Integer)
    Private languageSkillIDs As New List(Of Integer)

    ''' <summary>
    ''' Nothing adds a new person. After a successful save it is the stored person, with its ID.
    ''' </summary>
    Friend Property Person As DC_Person
        Get
            Return _Person
        End Get
        Set(value As DC_Person)
            _Person = value
        End Set
    End Property

#Region "Form"
    Private Sub frm_AddPerson_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
        TranslateGUI()
        ShowPerson()
    End Sub

    Private Sub TranslateGUI()
        ' The caller sets the caption when it edits a person; a new person gets the default one.
        If _Person Is Nothing Then Me.Text = TT.GetText(eLabelID.frm_AddPerson_0001)

        Me.lbl_LastName.Text = TT.GetText(eLabelID.frm_AddPerson_1001)
        Me.lbl_FirstName.Text = TT.GetText(eLabelID.frm_AddPerson_1002)
        Me.lbl_Email.Text = TT.GetText(eLabelID.frm_AddPerson_1003)
        Me.lbl_Nationality.Text = TT.GetText(eLabelID.frm_AddPerson_1006)
        Me.lbl_PassportNr.Text = TT.GetText(eLabelID.frm_AddPerson_1007)
        Me.lbl_Address.Text = TT.GetText(eLabelID.frm_AddPerson_1008)
        Me.lbl_ZipCode.Text = TT.GetText(eLabelID.frm_AddPerson_1009)
        Me.lbl_City.Text = TT.GetText(eLabelID.frm_AddPerson_1010)
        Me.lbl_PlaceOfBirth.Text = TT.GetText(eLabelID.frm_AddPerson_1011)
        Me.lbl_Birthday.Text = TT.GetText(eLabelID.frm_AddPerson_1012)
        Me.btn_Certifications.Text = TT.GetText(eLabelID.Certification)
        Me.btn_LanguageSkills.Text = TT.GetText(eLabelID.LanguageSkill)
        Me.btn_Save.Text = TT.GetText(eLabelID.frm_AddPerson_1014)
        Me.btn_Cancel.Text = TT.GetText(eLabelID.frm_AddPerson_1015)
    End Sub

    Private Sub frm_AddPerson_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub ShowPerson()
        If _Person IsNot Nothing Then
            Me.edt_LastName.Text = _Person.LastName
            Me.edt_FirstName.Text = _Person.FirstName
            Me.edt_Email.Text = _Person.Email
            Me.edt_Nationality.Text = _Person.Nationality
            Me.edt_PassportNr.Text = _Person.Passport_Nr
            Me.edt_Address.Text = _Person.Address
            Me.edt_ZipCode.Text = _Person.ZipCode
            Me.edt_City.Text = _Person.City
            Me.edt_PlaceOfBirth.Text = _Person.PlaceOfBirth
            ' The database keeps no birthday as a date in 1900 or earlier.
            If _Person.Birthday.Year > 1900 Then
                Me.dtp_Birthday.Value = _Person.Birthday
                Me.dtp_Birthday.Checked = True
            Else
                Me.dtp_Birthday.Checked = False
            End If
            If _Person.Foto IsNot Nothing AndAlso _Person.Foto.Length > 0 Then
                Me.Uc_AddFoto1.PictureBinDat = New IO.MemoryStream(_Person.Foto.ToArray)
            End If
            certifications.AddRange(_Person.certifications)
            languageSkills.AddRange(_Person.languageSkills)
        End If
        certificationIDs = certifications.Select(Function(p) p.ID).ToList
        languageSkillIDs = languageSkills.Select(Function(p) p.ID).ToList
        ShowSkills()
    End Sub

    Private Sub ShowSkills()
        Me.lbl_Certifications.Text = String.Join(", ", certifications.Select(Function(p) p.ToString))
        Me.lbl_LanguageSkills.Text = String.Join(", ", languageSkills.Select(Function(p) p.ToString))
    End Sub

    ''' <summary>
    ''' A person needs a last or a first name; an e-mail address, if given, must be valid. All
    ''' faults are marked and shown together.
    ''' </summary>
    Private Function InputError() As Boolean
        Dim sbMsg As New Text.StringBuilder
        Err.Clear()

        If myTrim(Me.edt_LastName.Text) = String.Empty AndAlso myTrim(Me.edt_FirstName.Text) = String.Empty Then
            Dim msg As String = TT.GetText(eLabelID.frm_AddPerson_0002)
            Err.SetError(Me.edt_LastName, msg)
            sbMsg.AppendLine(msg)
        End If

        Dim mail As String = myTrim(Me.edt_Email.Text)
        If mail <> String.Empty AndAlso Not IsValidEMail(mail) Then
            Dim msg As String = TT.GetText(eLabelID.frm_AddPerson_0003)
            Err.SetError(Me.edt_Email, msg)
            sbMsg.AppendLine(msg)
        End If

        If sbMsg.Length > 0 Then
            Classes.DialogBox.Show(sbMsg.ToString, DlgStyle_Close, 0, 0)
            Return True
        End If
        Return False
    End Function

    Private Sub SavePerson()
        Dim isNew As Boolean = _Person Is Nothing
        Dim p As DC_Person = If(isNew, New DC_Person With {.Active = eActive.active}, _Person)

        p.LastName = myTrim(Me.edt_LastName.Text)
        p.FirstName = myTrim(Me.edt_FirstName.Text)
        p.Email = myTrim(Me.edt_Email.Text)
        p.Nationality = myTrim(Me.edt_Nationality.Text)
        p.Passport_Nr = myTrim(Me.edt_PassportNr.Text)
        p.Address = myTrim(Me.edt_Address.Text)
        p.ZipCode = myTrim(Me.edt_ZipCode.Text)
        p.City = myTrim(Me.edt_City.Text)
        p.PlaceOfBirth = myTrim(Me.edt_PlaceOfBirth.Text)
        p.Birthday = If(Me.dtp_Birthday.Checked, Me.dtp_Birthday.Value.Date, DateTime.MinValue)
        p.Foto = New IO.MemoryStream(Me.Uc_AddFoto1.PictureBinDat.ToArray)
        p.certifications = New List(Of DV_ParamValue)(certifications)
        p.languageSkills = New List(Of DV_ParamValue)(languageSkills)

        If isNew Then
            db.DK_Persons.Insert(p, True)
            _Person = p
        Else
            db.DK_Persons.Update(p, True)
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        If InputError() Then Exit Sub
        SavePerson()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btn_Certifications_Click(sender As Object, e As EventArgs) Handles btn_Certifications.Click
        Using frm As New frm_AddPersonCerts
            AddHandler frm.CertificationAdded, AddressOf Handle_CertificationAdded
            AddHandler frm.CertificationRemoved, AddressOf Handle_CertificationRemoved
            ' The list of IDs is changed by the dialog itself; the events keep the values in step.
            frm.initCertifications(certificationIDs)
            frm.ShowDialog(Me)
        End Using
        ShowSkills()
    End Sub

    Private Sub btn_LanguageSkills_Click(sender As Object, e As EventArgs) Handles btn_LanguageSkills.Click
        Using frm As New frm_AddPersonLanguageSkills
            AddHandler frm.LanguageSkillAdded, AddressOf Handle_LanguageSkillAdded
            AddHandler frm.LanguageSkillRemoved, AddressOf Handle_LanguageSkillRemoved
            frm.initLanguageSkills(languageSkillIDs)
            frm.ShowDialog(Me)
        End Using
        ShowSkills()
    End Sub

    Private Sub Handle_CertificationAdded(ByVal value As DV_ParamValue)
        certifications.Add(value)
        ShowSkills()
    End Sub

    Private Sub Handle_CertificationRemoved(ByVal value As DV_ParamValue)
        certifications.RemoveAll(Function(p) p.ID = value.ID)
        ShowSkills()
    End Sub

    Private Sub Handle_LanguageSkillAdded(ByVal value As DV_ParamValue)
        languageSkills.Add(value)
        ShowSkills()
    End Sub

    Private Sub Handle_LanguageSkillRemoved(ByVal value As DV_ParamValue)
        languageSkills.RemoveAll(Function(p) p.ID = value.ID)
        ShowSkills()
    End Sub

    Private Sub Uc_AddFoto1_NoPicInClipboard(sender As Object, e As EventArgs) Handles Uc_AddFoto1.NoPicInClipboard
        Classes.DialogBox.Show(TT.GetText(eLabelID.frm_EtappenFoto__73501), DlgStyle_Close, 0, 0)
    End Sub
#End Region

End Class
