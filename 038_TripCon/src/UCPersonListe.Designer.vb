Namespace Global.UCPersonInfo

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class UCPersonListe
        Inherits System.Windows.Forms.UserControl

        'Das Steuerelement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lv_Persons = New System.Windows.Forms.ListView()
            Me.col_LastName = New System.Windows.Forms.ColumnHeader()
            Me.col_FirstName = New System.Windows.Forms.ColumnHeader()
            Me.col_Email = New System.Windows.Forms.ColumnHeader()
            Me.col_Nationality = New System.Windows.Forms.ColumnHeader()
            Me.col_City = New System.Windows.Forms.ColumnHeader()
            Me.col_Birthday = New System.Windows.Forms.ColumnHeader()
            Me.col_Certifications = New System.Windows.Forms.ColumnHeader()
            Me.col_LanguageSkills = New System.Windows.Forms.ColumnHeader()
            Me.pnl_Buttons = New System.Windows.Forms.Panel()
            Me.btn_EditPerson = New System.Windows.Forms.Button()
            Me.btn_RemovePerson = New System.Windows.Forms.Button()
            Me.pnl_Buttons.SuspendLayout()
            Me.SuspendLayout()
            '
            'lv_Persons
            '
            Me.lv_Persons.CheckBoxes = True
            Me.lv_Persons.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_LastName, Me.col_FirstName, Me.col_Email, Me.col_Nationality, Me.col_City, Me.col_Birthday, Me.col_Certifications, Me.col_LanguageSkills})
            Me.lv_Persons.Dock = System.Windows.Forms.DockStyle.Fill
            Me.lv_Persons.FullRowSelect = True
            Me.lv_Persons.GridLines = True
            Me.lv_Persons.HideSelection = False
            Me.lv_Persons.Location = New System.Drawing.Point(0, 0)
            Me.lv_Persons.MultiSelect = False
            Me.lv_Persons.Name = "lv_Persons"
            Me.lv_Persons.Size = New System.Drawing.Size(800, 360)
            Me.lv_Persons.TabIndex = 0
            Me.lv_Persons.UseCompatibleStateImageBehavior = False
            Me.lv_Persons.View = System.Windows.Forms.View.Details
            '
            'col_LastName
            '
            Me.col_LastName.Width = 180
            '
            'col_FirstName
            '
            Me.col_FirstName.Width = 150
            '
            'col_Email
            '
            Me.col_Email.Width = 200
            '
            'col_Nationality
            '
            Me.col_Nationality.Width = 110
            '
            'col_City
            '
            Me.col_City.Width = 140
            '
            'col_Birthday
            '
            Me.col_Birthday.Width = 100
            '
            'col_Certifications
            '
            Me.col_Certifications.Width = 180
            '
            'col_LanguageSkills
            '
            Me.col_LanguageSkills.Width = 180
            '
            'pnl_Buttons
            '
            Me.pnl_Buttons.Controls.Add(Me.btn_RemovePerson)
            Me.pnl_Buttons.Controls.Add(Me.btn_EditPerson)
            Me.pnl_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.pnl_Buttons.Location = New System.Drawing.Point(0, 360)
            Me.pnl_Buttons.Name = "pnl_Buttons"
            Me.pnl_Buttons.Size = New System.Drawing.Size(800, 40)
            Me.pnl_Buttons.TabIndex = 1
            '
            'btn_EditPerson
            '
            Me.btn_EditPerson.Enabled = False
            Me.btn_EditPerson.Location = New System.Drawing.Point(6, 6)
            Me.btn_EditPerson.Name = "btn_EditPerson"
            Me.btn_EditPerson.Size = New System.Drawing.Size(200, 28)
            Me.btn_EditPerson.TabIndex = 0
            Me.btn_EditPerson.Text = "btn_EditPerson"
            Me.btn_EditPerson.UseVisualStyleBackColor = True
            '
            'btn_RemovePerson
            '
            Me.btn_RemovePerson.Enabled = False
            Me.btn_RemovePerson.Location = New System.Drawing.Point(212, 6)
            Me.btn_RemovePerson.Name = "btn_RemovePerson"
            Me.btn_RemovePerson.Size = New System.Drawing.Size(200, 28)
            Me.btn_RemovePerson.TabIndex = 1
            Me.btn_RemovePerson.Text = "btn_RemovePerson"
            Me.btn_RemovePerson.UseVisualStyleBackColor = True
            '
            'UCPersonListe
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.lv_Persons)
            Me.Controls.Add(Me.pnl_Buttons)
            Me.Name = "UCPersonListe"
            Me.Size = New System.Drawing.Size(800, 400)
            Me.pnl_Buttons.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents lv_Persons As System.Windows.Forms.ListView
        Friend WithEvents col_LastName As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_FirstName As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_Email As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_Nationality As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_City As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_Birthday As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_Certifications As System.Windows.Forms.ColumnHeader
        Friend WithEvents col_LanguageSkills As System.Windows.Forms.ColumnHeader
        Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
        Friend WithEvents btn_EditPerson As System.Windows.Forms.Button
        Friend WithEvents btn_RemovePerson As System.Windows.Forms.Button
    End Class

End Namespace
