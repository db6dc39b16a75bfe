<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersons
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersons))
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_AddPerson = New System.Windows.Forms.Button()
        Me.gbx_Crewliste = New OBLEVIO.fbGroupBox()
        Me.lbl_LangSmall = New System.Windows.Forms.Label()
        Me.lbl_LangLarge = New System.Windows.Forms.Label()
        Me.lbl_Ship = New System.Windows.Forms.Label()
        Me.lbl_Skipper = New System.Windows.Forms.Label()
        Me.btn_CreateReport = New System.Windows.Forms.Button()
        Me.lst_SubLanguage = New System.Windows.Forms.ComboBox()
        Me.lst_MainLanguage = New System.Windows.Forms.ComboBox()
        Me.lst_Ship = New System.Windows.Forms.ComboBox()
        Me.lst_Skipper = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UcPersonListe1 = New UCPersonInfo.UCPersonListe()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbx_Crewliste.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "inactive.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "add.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(4, "dummy.bmp")
        Me.ButtonPics.Images.SetKeyName(5, "AddImage.bmp")
        Me.ButtonPics.Images.SetKeyName(6, "save.bmp")
        Me.ButtonPics.Images.SetKeyName(7, "locked_red.bmp")
        Me.ButtonPics.Images.SetKeyName(8, "unlocked.bmp")
        Me.ButtonPics.Images.SetKeyName(9, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(10, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(11, "bearbeiten.bmp")
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(357, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Die Crewmitglieder sind durch Anhaken auszuwählen."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(243, 19)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Liste aller erfassten Personen"
        '
        'btn_AddPerson
        '
        Me.btn_AddPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_AddPerson.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddPerson.ImageIndex = 1
        Me.btn_AddPerson.ImageList = Me.ButtonPics
        Me.btn_AddPerson.Location = New System.Drawing.Point(1063, 12)
        Me.btn_AddPerson.Name = "btn_AddPerson"
        Me.btn_AddPerson.Size = New System.Drawing.Size(195, 42)
        Me.btn_AddPerson.TabIndex = 16
        Me.btn_AddPerson.Text = "Personen hinzufügen"
        Me.btn_AddPerson.UseVisualStyleBackColor = True
        '
        'gbx_Crewliste
        '
        Me.gbx_Crewliste.Alarm = False
        Me.gbx_Crewliste.BackColor = System.Drawing.SystemColors.Control
        Me.gbx_Crewliste.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Crewliste.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_Crewliste.Controls.Add(Me.lbl_LangSmall)
        Me.gbx_Crewliste.Controls.Add(Me.lbl_LangLarge)
        Me.gbx_Crewliste.Controls.Add(Me.lbl_Ship)
        Me.gbx_Crewliste.Controls.Add(Me.lbl_Skipper)
        Me.gbx_Crewliste.Controls.Add(Me.btn_CreateReport)
        Me.gbx_Crewliste.Controls.Add(Me.lst_SubLanguage)
        Me.gbx_Crewliste.Controls.Add(Me.lst_MainLanguage)
        Me.gbx_Crewliste.Controls.Add(Me.lst_Ship)
        Me.gbx_Crewliste.Controls.Add(Me.lst_Skipper)
        Me.gbx_Crewliste.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbx_Crewliste.FocusBlink = False
        Me.gbx_Crewliste.FocusBlinkCount = 3
        Me.gbx_Crewliste.FocusBlinkIntervall = 400
        Me.gbx_Crewliste.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Crewliste.FocusFillColor = System.Drawing.SystemColors.Control
        Me.gbx_Crewliste.FocusWidth = 0
        Me.gbx_Crewliste.HeaderCurOnlyContext = False
        Me.gbx_Crewliste.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Crewliste.Location = New System.Drawing.Point(0, 635)
        Me.gbx_Crewliste.Name = "gbx_Crewliste"
        Me.gbx_Crewliste.OpenContextMenuOnHeaderClick = True
        Me.gbx_Crewliste.Progress = 0
        Me.gbx_Crewliste.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.ListColor2
        Me.gbx_Crewliste.Size = New System.Drawing.Size(1270, 86)
        Me.gbx_Crewliste.TabIndex = 77
        Me.gbx_Crewliste.Text = "Vorauswahl für Crewlistendruck"
        Me.gbx_Crewliste.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Invalid
        '
        'lbl_LangSmall
        '
        Me.lbl_LangSmall.AutoSize = True
        Me.lbl_LangSmall.Location = New System.Drawing.Point(561, 30)
        Me.lbl_LangSmall.Name = "lbl_LangSmall"
        Me.lbl_LangSmall.Size = New System.Drawing.Size(75, 17)
        Me.lbl_LangSmall.TabIndex = 78
        Me.lbl_LangSmall.Text = "Sprache 2"
        '
        'lbl_LangLarge
        '
        Me.lbl_LangLarge.AutoSize = True
        Me.lbl_LangLarge.Location = New System.Drawing.Point(376, 30)
        Me.lbl_LangLarge.Name = "lbl_LangLarge"
        Me.lbl_LangLarge.Size = New System.Drawing.Size(75, 17)
        Me.lbl_LangLarge.TabIndex = 78
        Me.lbl_LangLarge.Text = "Sprache 1"
        '
        'lbl_Ship
        '
        Me.lbl_Ship.AutoSize = True
        Me.lbl_Ship.Location = New System.Drawing.Point(191, 30)
        Me.lbl_Ship.Name = "lbl_Ship"
        Me.lbl_Ship.Size = New System.Drawing.Size(45, 17)
        Me.lbl_Ship.TabIndex = 78
        Me.lbl_Ship.Text = "Schiff"
        '
        'lbl_Skipper
        '
        Me.lbl_Skipper.AutoSize = True
        Me.lbl_Skipper.Location = New System.Drawing.Point(6, 30)
        Me.lbl_Skipper.Name = "lbl_Skipper"
        Me.lbl_Skipper.Size = New System.Drawing.Size(57, 17)
        Me.lbl_Skipper.TabIndex = 78
        Me.lbl_Skipper.Text = "Skipper"
        '
        'btn_CreateReport
        '
        Me.btn_CreateReport.Location = New System.Drawing.Point(747, 30)
        Me.btn_CreateReport.Name = "btn_CreateReport"
        Me.btn_CreateReport.Size = New System.Drawing.Size(181, 44)
        Me.btn_CreateReport.TabIndex = 78
        Me.btn_CreateReport.Text = "Crewliste drucken"
        Me.btn_CreateReport.UseVisualStyleBackColor = True
        '
        'lst_SubLanguage
        '
        Me.lst_SubLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_SubLanguage.FormattingEnabled = True
        Me.lst_SubLanguage.Location = New System.Drawing.Point(562, 48)
        Me.lst_SubLanguage.Name = "lst_SubLanguage"
        Me.lst_SubLanguage.Size = New System.Drawing.Size(179, 25)
        Me.lst_SubLanguage.TabIndex = 78
        '
        'lst_MainLanguage
        '
        Me.lst_MainLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_MainLanguage.FormattingEnabled = True
        Me.lst_MainLanguage.Location = New System.Drawing.Point(377, 48)
        Me.lst_MainLanguage.Name = "lst_MainLanguage"
        Me.lst_MainLanguage.Size = New System.Drawing.Size(179, 25)
        Me.lst_MainLanguage.TabIndex = 78
        '
        'lst_Ship
        '
        Me.lst_Ship.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Ship.FormattingEnabled = True
        Me.lst_Ship.Location = New System.Drawing.Point(192, 48)
        Me.lst_Ship.Name = "lst_Ship"
        Me.lst_Ship.Size = New System.Drawing.Size(179, 25)
        Me.lst_Ship.TabIndex = 78
        '
        'lst_Skipper
        '
        Me.lst_Skipper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lst_Skipper.FormattingEnabled = True
        Me.lst_Skipper.Location = New System.Drawing.Point(7, 48)
        Me.lst_Skipper.Name = "lst_Skipper"
        Me.lst_Skipper.Size = New System.Drawing.Size(179, 25)
        Me.lst_Skipper.TabIndex = 78
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btn_AddPerson)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1270, 66)
        Me.Panel1.TabIndex = 79
        '
        'UcPersonListe1
        '
        Me.UcPersonListe1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcPersonListe1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcPersonListe1.Location = New System.Drawing.Point(0, 66)
        Me.UcPersonListe1.Name = "UcPersonListe1"
        Me.UcPersonListe1.Size = New System.Drawing.Size(1270, 569)
        Me.UcPersonListe1.TabIndex = 78
        '
        'frmPersons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1270, 721)
        Me.Controls.Add(Me.UcPersonListe1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gbx_Crewliste)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmPersons"
        Me.Text = "Personen"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbx_Crewliste.ResumeLayout(False)
        Me.gbx_Crewliste.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_AddPerson As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbx_Crewliste As OBLEVIO.fbGroupBox
    Friend WithEvents lbl_LangSmall As System.Windows.Forms.Label
    Friend WithEvents lbl_LangLarge As System.Windows.Forms.Label
    Friend WithEvents lbl_Ship As System.Windows.Forms.Label
    Friend WithEvents lbl_Skipper As System.Windows.Forms.Label
    Friend WithEvents btn_CreateReport As System.Windows.Forms.Button
    Friend WithEvents lst_SubLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lst_MainLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Ship As System.Windows.Forms.ComboBox
    Friend WithEvents lst_Skipper As System.Windows.Forms.ComboBox
    Friend WithEvents UcPersonListe1 As UCPersonInfo.UCPersonListe
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
