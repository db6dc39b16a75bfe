Imports OBLEVIO.DBConnector
Imports OBLEVIO.fbGroupBox

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CrewInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CrewInfo))
        Me.gbx_CrewInfo = New OBLEVIO.fbGroupBox()
        Me.pnl_Crew = New System.Windows.Forms.Panel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Edit = New System.Windows.Forms.Button()
        Me.gbx_CrewInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbx_CrewInfo
        '
        Me.gbx_CrewInfo.Alarm = False
        Me.gbx_CrewInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbx_CrewInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_CrewInfo.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_CrewInfo.BorderColor = System.Drawing.SystemColors.Highlight
        Me.gbx_CrewInfo.Controls.Add(Me.pnl_Crew)
        Me.gbx_CrewInfo.FocusBlink = False
        Me.gbx_CrewInfo.FocusBlinkCount = 3
        Me.gbx_CrewInfo.FocusBlinkIntervall = 400
        Me.gbx_CrewInfo.FocusColor = System.Drawing.Color.Red
        Me.gbx_CrewInfo.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_CrewInfo.FocusWidth = 2
        Me.gbx_CrewInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbx_CrewInfo.HeaderCurOnlyContext = False
        Me.gbx_CrewInfo.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_CrewInfo.Location = New System.Drawing.Point(12, 12)
        Me.gbx_CrewInfo.Name = "gbx_CrewInfo"
        Me.gbx_CrewInfo.OpenContextMenuOnHeaderClick = True
        Me.gbx_CrewInfo.Progress = 0
        Me.gbx_CrewInfo.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.cs_Gradient_HV
        Me.gbx_CrewInfo.Size = New System.Drawing.Size(440, 361)
        Me.gbx_CrewInfo.TabIndex = 0
        Me.gbx_CrewInfo.Text = "Crewmitglieder und Dienstzuordnung"
        Me.gbx_CrewInfo.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.cs_Solid
        '
        'pnl_Crew
        '
        Me.pnl_Crew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnl_Crew.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Crew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Crew.Location = New System.Drawing.Point(4, 21)
        Me.pnl_Crew.Name = "pnl_Crew"
        Me.pnl_Crew.Size = New System.Drawing.Size(432, 335)
        Me.pnl_Crew.TabIndex = 15
        '
        'btn_Close
        '
        Me.btn_Close.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 1
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(458, 350)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(124, 25)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "accept.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "bearbeiten.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "save.bmp")
        '
        'btn_Save
        '
        Me.btn_Save.Enabled = False
        Me.btn_Save.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImageIndex = 0
        Me.btn_Save.ImageList = Me.ButtonPics
        Me.btn_Save.Location = New System.Drawing.Point(458, 319)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(124, 25)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "Übernehmen"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Edit
        '
        Me.btn_Edit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Edit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Edit.ImageIndex = 2
        Me.btn_Edit.ImageList = Me.ButtonPics
        Me.btn_Edit.Location = New System.Drawing.Point(458, 288)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(124, 25)
        Me.btn_Edit.TabIndex = 3
        Me.btn_Edit.Text = "Bearbeiten"
        Me.btn_Edit.UseVisualStyleBackColor = True
        Me.btn_Edit.Visible = False
        '
        'frm_CrewInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(594, 384)
        Me.Controls.Add(Me.btn_Edit)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.gbx_CrewInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_CrewInfo"
        Me.Text = "Crewinfo einsehen"
        Me.gbx_CrewInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbx_CrewInfo As OBLEVIO.fbGroupBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents pnl_Crew As System.Windows.Forms.Panel
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents btn_Edit As System.Windows.Forms.Button
End Class
