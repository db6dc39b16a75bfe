<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuestRptEtappenbericht_JPG
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuestRptEtappenbericht_JPG))
        Me.btn_CreateBericht = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gbx_Auswahl = New OBLEVIO.fbGroupBox()
        Me.chk_ViewAutolog = New System.Windows.Forms.CheckBox()
        Me.gbx_Auswahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_CreateBericht
        '
        Me.btn_CreateBericht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CreateBericht.ImageIndex = 1
        Me.btn_CreateBericht.ImageList = Me.ButtonPics
        Me.btn_CreateBericht.Location = New System.Drawing.Point(16, 100)
        Me.btn_CreateBericht.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_CreateBericht.Name = "btn_CreateBericht"
        Me.btn_CreateBericht.Size = New System.Drawing.Size(164, 31)
        Me.btn_CreateBericht.TabIndex = 1
        Me.btn_CreateBericht.Text = "Bericht erstellen"
        Me.btn_CreateBericht.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "report.bmp")
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(188, 100)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(131, 31)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'gbx_Auswahl
        '
        Me.gbx_Auswahl.Alarm = False
        Me.gbx_Auswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.gbx_Auswahl.BodyCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Auswahl.Controls.Add(Me.chk_ViewAutolog)
        Me.gbx_Auswahl.FocusBlink = False
        Me.gbx_Auswahl.FocusBlinkCount = 3
        Me.gbx_Auswahl.FocusBlinkIntervall = 400
        Me.gbx_Auswahl.FocusColor = System.Drawing.SystemColors.WindowFrame
        Me.gbx_Auswahl.FocusFillColor = System.Drawing.Color.Transparent
        Me.gbx_Auswahl.FocusWidth = 0
        Me.gbx_Auswahl.HeaderCurOnlyContext = False
        Me.gbx_Auswahl.HeaderCursor = System.Windows.Forms.Cursors.Default
        Me.gbx_Auswahl.Location = New System.Drawing.Point(16, 15)
        Me.gbx_Auswahl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_Auswahl.Name = "gbx_Auswahl"
        Me.gbx_Auswahl.OpenContextMenuOnHeaderClick = True
        Me.gbx_Auswahl.Padding = New System.Windows.Forms.Padding(4, 26, 4, 4)
        Me.gbx_Auswahl.Progress = 0
        Me.gbx_Auswahl.ProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.CornFlowerBlue
        Me.gbx_Auswahl.Size = New System.Drawing.Size(303, 78)
        Me.gbx_Auswahl.TabIndex = 0
        Me.gbx_Auswahl.UnProgressColorStyle = OBLEVIO.fbGroupBox.eColorStyle.Blue
        '
        'chk_ViewAutolog
        '
        Me.chk_ViewAutolog.AutoSize = True
        Me.chk_ViewAutolog.BackColor = System.Drawing.Color.Transparent
        Me.chk_ViewAutolog.Location = New System.Drawing.Point(8, 27)
        Me.chk_ViewAutolog.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_ViewAutolog.Name = "chk_ViewAutolog"
        Me.chk_ViewAutolog.Size = New System.Drawing.Size(197, 21)
        Me.chk_ViewAutolog.TabIndex = 1
        Me.chk_ViewAutolog.Text = "Autolog Einträge anzeigen"
        Me.chk_ViewAutolog.UseVisualStyleBackColor = False
        '
        'frm_QuestRptEtappenbericht_JPG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(332, 145)
        Me.Controls.Add(Me.gbx_Auswahl)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_CreateBericht)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuestRptEtappenbericht_JPG"
        Me.Text = "Etappenbericht"
        Me.gbx_Auswahl.ResumeLayout(False)
        Me.gbx_Auswahl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_CreateBericht As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents ButtonPics As ImageList
    Friend WithEvents gbx_Auswahl As OBLEVIO.fbGroupBox
    Friend WithEvents chk_ViewAutolog As CheckBox
End Class
