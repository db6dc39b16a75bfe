<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddPerson
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lbl_LastName = New System.Windows.Forms.Label()
        Me.edt_LastName = New System.Windows.Forms.TextBox()
        Me.lbl_FirstName = New System.Windows.Forms.Label()
        Me.edt_FirstName = New System.Windows.Forms.TextBox()
        Me.lbl_Email = New System.Windows.Forms.Label()
        Me.edt_Email = New System.Windows.Forms.TextBox()
        Me.lbl_Nationality = New System.Windows.Forms.Label()
        Me.edt_Nationality = New System.Windows.Forms.TextBox()
        Me.lbl_PassportNr = New System.Windows.Forms.Label()
        Me.edt_PassportNr = New System.Windows.Forms.TextBox()
        Me.lbl_Address = New System.Windows.Forms.Label()
        Me.edt_Address = New System.Windows.Forms.TextBox()
        Me.lbl_ZipCode = New System.Windows.Forms.Label()
        Me.edt_ZipCode = New System.Windows.Forms.TextBox()
        Me.lbl_City = New System.Windows.Forms.Label()
        Me.edt_City = New System.Windows.Forms.TextBox()
        Me.lbl_PlaceOfBirth = New System.Windows.Forms.Label()
        Me.edt_PlaceOfBirth = New System.Windows.Forms.TextBox()
        Me.lbl_Birthday = New System.Windows.Forms.Label()
        Me.dtp_Birthday = New System.Windows.Forms.DateTimePicker()
        Me.Uc_AddFoto1 = New uc_AddFoto()
        Me.btn_Certifications = New System.Windows.Forms.Button()
        Me.lbl_Certifications = New System.Windows.Forms.Label()
        Me.btn_LanguageSkills = New System.Windows.Forms.Button()
        Me.lbl_LanguageSkills = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_LastName
        '
        Me.lbl_LastName.AutoSize = True
        Me.lbl_LastName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LastName.Location = New System.Drawing.Point(12, 15)
        Me.lbl_LastName.Name = "lbl_LastName"
        Me.lbl_LastName.TabIndex = 0
        Me.lbl_LastName.Text = "Nachname"
        '
        'edt_LastName
        '
        Me.edt_LastName.Location = New System.Drawing.Point(140, 12)
        Me.edt_LastName.Name = "edt_LastName"
        Me.edt_LastName.Size = New System.Drawing.Size(260, 22)
        Me.edt_LastName.TabIndex = 1
        '
        'lbl_FirstName
        '
        Me.lbl_FirstName.AutoSize = True
        Me.lbl_FirstName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FirstName.Location = New System.Drawing.Point(12, 45)
        Me.lbl_FirstName.Name = "lbl_FirstName"
        Me.lbl_FirstName.TabIndex = 2
        Me.lbl_FirstName.Text = "Vorname"
        '
        'edt_FirstName
        '
        Me.edt_FirstName.Location = New System.Drawing.Point(140, 42)
        Me.edt_FirstName.Name = "edt_FirstName"
        Me.edt_FirstName.Size = New System.Drawing.Size(260, 22)
        Me.edt_FirstName.TabIndex = 3
        '
        'lbl_Email
        '
        Me.lbl_Email.AutoSize = True
        Me.lbl_Email.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Email.Location = New System.Drawing.Point(12, 75)
        Me.lbl_Email.Name = "lbl_Email"
        Me.lbl_Email.TabIndex = 4
        Me.lbl_Email.Text = "E-Mail"
        '
        'edt_Email
        '
        Me.edt_Email.Location = New System.Drawing.Point(140, 72)
        Me.edt_Email.Name = "edt_Email"
        Me.edt_Email.Size = New System.Drawing.Size(260, 22)
        Me.edt_Email.TabIndex = 5
        '
        'lbl_Nationality
        '
        Me.lbl_Nationality.AutoSize = True
        Me.lbl_Nationality.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Nationality.Location = New System.Drawing.Point(12, 105)
        Me.lbl_Nationality.Name = "lbl_Nationality"
        Me.lbl_Nationality.TabIndex = 6
        Me.lbl_Nationality.Text = "Nationalität"
        '
        'edt_Nationality
        '
        Me.edt_Nationality.Location = New System.Drawing.Point(140, 102)
        Me.edt_Nationality.Name = "edt_Nationality"
        Me.edt_Nationality.Size = New System.Drawing.Size(260, 22)
        Me.edt_Nationality.TabIndex = 7
        '
        'lbl_PassportNr
        '
        Me.lbl_PassportNr.AutoSize = True
        Me.lbl_PassportNr.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PassportNr.Location = New System.Drawing.Point(12, 135)
        Me.lbl_PassportNr.Name = "lbl_PassportNr"
        Me.lbl_PassportNr.TabIndex = 8
        Me.lbl_PassportNr.Text = "Pass-Nr."
        '
        'edt_PassportNr
        '
        Me.edt_PassportNr.Location = New System.Drawing.Point(140, 132)
        Me.edt_PassportNr.Name = "edt_PassportNr"
        Me.edt_PassportNr.Size = New System.Drawing.Size(260, 22)
        Me.edt_PassportNr.TabIndex = 9
        '
        'lbl_Address
        '
        Me.lbl_Address.AutoSize = True
        Me.lbl_Address.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Address.Location = New System.Drawing.Point(12, 165)
        Me.lbl_Address.Name = "lbl_Address"
        Me.lbl_Address.TabIndex = 10
        Me.lbl_Address.Text = "Adresse"
        '
        'edt_Address
        '
        Me.edt_Address.Location = New System.Drawing.Point(140, 162)
        Me.edt_Address.Name = "edt_Address"
        Me.edt_Address.Size = New System.Drawing.Size(260, 22)
        Me.edt_Address.TabIndex = 11
        '
        'lbl_ZipCode
        '
        Me.lbl_ZipCode.AutoSize = True
        Me.lbl_ZipCode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ZipCode.Location = New System.Drawing.Point(12, 195)
        Me.lbl_ZipCode.Name = "lbl_ZipCode"
        Me.lbl_ZipCode.TabIndex = 12
        Me.lbl_ZipCode.Text = "PLZ"
        '
        'edt_ZipCode
        '
        Me.edt_ZipCode.Location = New System.Drawing.Point(140, 192)
        Me.edt_ZipCode.Name = "edt_ZipCode"
        Me.edt_ZipCode.Size = New System.Drawing.Size(260, 22)
        Me.edt_ZipCode.TabIndex = 13
        '
        'lbl_City
        '
        Me.lbl_City.AutoSize = True
        Me.lbl_City.BackColor = System.Drawing.Color.Transparent
        Me.lbl_City.Location = New System.Drawing.Point(12, 225)
        Me.lbl_City.Name = "lbl_City"
        Me.lbl_City.TabIndex = 14
        Me.lbl_City.Text = "Ort"
        '
        'edt_City
        '
        Me.edt_City.Location = New System.Drawing.Point(140, 222)
        Me.edt_City.Name = "edt_City"
        Me.edt_City.Size = New System.Drawing.Size(260, 22)
        Me.edt_City.TabIndex = 15
        '
        'lbl_PlaceOfBirth
        '
        Me.lbl_PlaceOfBirth.AutoSize = True
        Me.lbl_PlaceOfBirth.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PlaceOfBirth.Location = New System.Drawing.Point(12, 255)
        Me.lbl_PlaceOfBirth.Name = "lbl_PlaceOfBirth"
        Me.lbl_PlaceOfBirth.TabIndex = 16
        Me.lbl_PlaceOfBirth.Text = "Geburtsort"
        '
        'edt_PlaceOfBirth
        '
        Me.edt_PlaceOfBirth.Location = New System.Drawing.Point(140, 252)
        Me.edt_PlaceOfBirth.Name = "edt_PlaceOfBirth"
        Me.edt_PlaceOfBirth.Size = New System.Drawing.Size(260, 22)
        Me.edt_PlaceOfBirth.TabIndex = 17
        '
        'lbl_Birthday
        '
        Me.lbl_Birthday.AutoSize = True
        Me.lbl_Birthday.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Birthday.Location = New System.Drawing.Point(12, 285)
        Me.lbl_Birthday.Name = "lbl_Birthday"
        Me.lbl_Birthday.TabIndex = 18
        Me.lbl_Birthday.Text = "Geburtstag"
        '
        'dtp_Birthday
        '
        Me.dtp_Birthday.Checked = False
        Me.dtp_Birthday.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtp_Birthday.Location = New System.Drawing.Point(140, 282)
        Me.dtp_Birthday.Name = "dtp_Birthday"
        Me.dtp_Birthday.ShowCheckBox = True
        Me.dtp_Birthday.Size = New System.Drawing.Size(260, 22)
        Me.dtp_Birthday.TabIndex = 19
        '
        'Uc_AddFoto1
        '
        Me.Uc_AddFoto1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_AddFoto1.ButtonSize = New System.Drawing.Size(140, 25)
        Me.Uc_AddFoto1.Location = New System.Drawing.Point(420, 12)
        Me.Uc_AddFoto1.Margin = New System.Windows.Forms.Padding(4)
        Me.Uc_AddFoto1.Name = "Uc_AddFoto1"
        Me.Uc_AddFoto1.Size = New System.Drawing.Size(433, 218)
        Me.Uc_AddFoto1.SplitterDistance = 278
        Me.Uc_AddFoto1.TabIndex = 20
        '
        'btn_Certifications
        '
        Me.btn_Certifications.Location = New System.Drawing.Point(420, 240)
        Me.btn_Certifications.Name = "btn_Certifications"
        Me.btn_Certifications.Size = New System.Drawing.Size(160, 27)
        Me.btn_Certifications.TabIndex = 21
        Me.btn_Certifications.Text = "Zertifizierungen"
        Me.btn_Certifications.UseVisualStyleBackColor = True
        '
        'lbl_Certifications
        '
        Me.lbl_Certifications.AutoEllipsis = True
        Me.lbl_Certifications.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Certifications.Location = New System.Drawing.Point(590, 240)
        Me.lbl_Certifications.Name = "lbl_Certifications"
        Me.lbl_Certifications.Size = New System.Drawing.Size(263, 27)
        Me.lbl_Certifications.TabIndex = 22
        Me.lbl_Certifications.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_LanguageSkills
        '
        Me.btn_LanguageSkills.Location = New System.Drawing.Point(420, 273)
        Me.btn_LanguageSkills.Name = "btn_LanguageSkills"
        Me.btn_LanguageSkills.Size = New System.Drawing.Size(160, 27)
        Me.btn_LanguageSkills.TabIndex = 23
        Me.btn_LanguageSkills.Text = "Sprachkenntnisse"
        Me.btn_LanguageSkills.UseVisualStyleBackColor = True
        '
        'lbl_LanguageSkills
        '
        Me.lbl_LanguageSkills.AutoEllipsis = True
        Me.lbl_LanguageSkills.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LanguageSkills.Location = New System.Drawing.Point(590, 273)
        Me.lbl_LanguageSkills.Name = "lbl_LanguageSkills"
        Me.lbl_LanguageSkills.Size = New System.Drawing.Size(263, 27)
        Me.lbl_LanguageSkills.TabIndex = 24
        Me.lbl_LanguageSkills.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(597, 320)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(125, 27)
        Me.btn_Save.TabIndex = 25
        Me.btn_Save.Text = "Speichern"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(728, 320)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(125, 27)
        Me.btn_Cancel.TabIndex = 26
        Me.btn_Cancel.Text = "Abbrechen"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'frm_AddPerson
        '
        Me.AcceptButton = Me.btn_Save
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(866, 360)
        Me.Controls.Add(Me.lbl_LastName)
        Me.Controls.Add(Me.edt_LastName)
        Me.Controls.Add(Me.lbl_FirstName)
        Me.Controls.Add(Me.edt_FirstName)
        Me.Controls.Add(Me.lbl_Email)
        Me.Controls.Add(Me.edt_Email)
        Me.Controls.Add(Me.lbl_Nationality)
        Me.Controls.Add(Me.edt_Nationality)
        Me.Controls.Add(Me.lbl_PassportNr)
        Me.Controls.Add(Me.edt_PassportNr)
        Me.Controls.Add(Me.lbl_Address)
        Me.Controls.Add(Me.edt_Address)
        Me.Controls.Add(Me.lbl_ZipCode)
        Me.Controls.Add(Me.edt_ZipCode)
        Me.Controls.Add(Me.lbl_City)
        Me.Controls.Add(Me.edt_City)
        Me.Controls.Add(Me.lbl_PlaceOfBirth)
        Me.Controls.Add(Me.edt_PlaceOfBirth)
        Me.Controls.Add(Me.lbl_Birthday)
        Me.Controls.Add(Me.dtp_Birthday)
        Me.Controls.Add(Me.Uc_AddFoto1)
        Me.Controls.Add(Me.btn_Certifications)
        Me.Controls.Add(Me.lbl_Certifications)
        Me.Controls.Add(Me.btn_LanguageSkills)
        Me.Controls.Add(Me.lbl_LanguageSkills)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddPerson"
        Me.ShowInTaskbar = False
        Me.Text = "frm_AddPerson"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_LastName As System.Windows.Forms.Label
    Friend WithEvents edt_LastName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FirstName As System.Windows.Forms.Label
    Friend WithEvents edt_FirstName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Email As System.Windows.Forms.Label
    Friend WithEvents edt_Email As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Nationality As System.Windows.Forms.Label
    Friend WithEvents edt_Nationality As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PassportNr As System.Windows.Forms.Label
    Friend WithEvents edt_PassportNr As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Address As System.Windows.Forms.Label
    Friend WithEvents edt_Address As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ZipCode As System.Windows.Forms.Label
    Friend WithEvents edt_ZipCode As System.Windows.Forms.TextBox
    Friend WithEvents lbl_City As System.Windows.Forms.Label
    Friend WithEvents edt_City As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PlaceOfBirth As System.Windows.Forms.Label
    Friend WithEvents edt_PlaceOfBirth As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Birthday As System.Windows.Forms.Label
    Friend WithEvents dtp_Birthday As System.Windows.Forms.DateTimePicker
    Friend WithEvents Uc_AddFoto1 As uc_AddFoto
    Friend WithEvents btn_Certifications As System.Windows.Forms.Button
    Friend WithEvents lbl_Certifications As System.Windows.Forms.Label
    Friend WithEvents btn_LanguageSkills As System.Windows.Forms.Button
    Friend WithEvents lbl_LanguageSkills As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
End Class
