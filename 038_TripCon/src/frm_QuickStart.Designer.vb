<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuickStart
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
        Me.lbl_Intro = New System.Windows.Forms.Label()
        Me.lbl_StepShip = New System.Windows.Forms.Label()
        Me.btn_StepShip = New System.Windows.Forms.Button()
        Me.lbl_StepPersons = New System.Windows.Forms.Label()
        Me.btn_StepPersons = New System.Windows.Forms.Button()
        Me.lbl_StepGeneral = New System.Windows.Forms.Label()
        Me.btn_StepGeneral = New System.Windows.Forms.Button()
        Me.lbl_StepUnits = New System.Windows.Forms.Label()
        Me.btn_StepUnits = New System.Windows.Forms.Button()
        Me.lbl_StepNMEA = New System.Windows.Forms.Label()
        Me.btn_StepNMEA = New System.Windows.Forms.Button()
        Me.lbl_StepStartTrip = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Intro
        '
        Me.lbl_Intro.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Intro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Intro.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Intro.Name = "lbl_Intro"
        Me.lbl_Intro.Size = New System.Drawing.Size(560, 52)
        Me.lbl_Intro.TabIndex = 0
        Me.lbl_Intro.Text = "lbl_Intro"
        '
        'lbl_StepShip
        '
        Me.lbl_StepShip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepShip.Location = New System.Drawing.Point(12, 70)
        Me.lbl_StepShip.Name = "lbl_StepShip"
        Me.lbl_StepShip.Size = New System.Drawing.Size(370, 40)
        Me.lbl_StepShip.TabIndex = 1
        Me.lbl_StepShip.Text = "lbl_StepShip"
        Me.lbl_StepShip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_StepShip
        '
        Me.btn_StepShip.Location = New System.Drawing.Point(392, 75)
        Me.btn_StepShip.Name = "btn_StepShip"
        Me.btn_StepShip.Size = New System.Drawing.Size(180, 30)
        Me.btn_StepShip.TabIndex = 2
        Me.btn_StepShip.Text = "Schiffsdaten"
        Me.btn_StepShip.UseVisualStyleBackColor = True
        '
        'lbl_StepPersons
        '
        Me.lbl_StepPersons.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepPersons.Location = New System.Drawing.Point(12, 118)
        Me.lbl_StepPersons.Name = "lbl_StepPersons"
        Me.lbl_StepPersons.Size = New System.Drawing.Size(370, 40)
        Me.lbl_StepPersons.TabIndex = 3
        Me.lbl_StepPersons.Text = "lbl_StepPersons"
        Me.lbl_StepPersons.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_StepPersons
        '
        Me.btn_StepPersons.Location = New System.Drawing.Point(392, 123)
        Me.btn_StepPersons.Name = "btn_StepPersons"
        Me.btn_StepPersons.Size = New System.Drawing.Size(180, 30)
        Me.btn_StepPersons.TabIndex = 4
        Me.btn_StepPersons.Text = "Personen"
        Me.btn_StepPersons.UseVisualStyleBackColor = True
        '
        'lbl_StepGeneral
        '
        Me.lbl_StepGeneral.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepGeneral.Location = New System.Drawing.Point(12, 166)
        Me.lbl_StepGeneral.Name = "lbl_StepGeneral"
        Me.lbl_StepGeneral.Size = New System.Drawing.Size(370, 40)
        Me.lbl_StepGeneral.TabIndex = 5
        Me.lbl_StepGeneral.Text = "lbl_StepGeneral"
        Me.lbl_StepGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_StepGeneral
        '
        Me.btn_StepGeneral.Location = New System.Drawing.Point(392, 171)
        Me.btn_StepGeneral.Name = "btn_StepGeneral"
        Me.btn_StepGeneral.Size = New System.Drawing.Size(180, 30)
        Me.btn_StepGeneral.TabIndex = 6
        Me.btn_StepGeneral.Text = "Allgemein"
        Me.btn_StepGeneral.UseVisualStyleBackColor = True
        '
        'lbl_StepUnits
        '
        Me.lbl_StepUnits.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepUnits.Location = New System.Drawing.Point(12, 214)
        Me.lbl_StepUnits.Name = "lbl_StepUnits"
        Me.lbl_StepUnits.Size = New System.Drawing.Size(370, 40)
        Me.lbl_StepUnits.TabIndex = 7
        Me.lbl_StepUnits.Text = "lbl_StepUnits"
        Me.lbl_StepUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_StepUnits
        '
        Me.btn_StepUnits.Location = New System.Drawing.Point(392, 219)
        Me.btn_StepUnits.Name = "btn_StepUnits"
        Me.btn_StepUnits.Size = New System.Drawing.Size(180, 30)
        Me.btn_StepUnits.TabIndex = 8
        Me.btn_StepUnits.Text = "Einheiten"
        Me.btn_StepUnits.UseVisualStyleBackColor = True
        '
        'lbl_StepNMEA
        '
        Me.lbl_StepNMEA.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepNMEA.Location = New System.Drawing.Point(12, 262)
        Me.lbl_StepNMEA.Name = "lbl_StepNMEA"
        Me.lbl_StepNMEA.Size = New System.Drawing.Size(370, 40)
        Me.lbl_StepNMEA.TabIndex = 9
        Me.lbl_StepNMEA.Text = "lbl_StepNMEA"
        Me.lbl_StepNMEA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_StepNMEA
        '
        Me.btn_StepNMEA.Location = New System.Drawing.Point(392, 267)
        Me.btn_StepNMEA.Name = "btn_StepNMEA"
        Me.btn_StepNMEA.Size = New System.Drawing.Size(180, 30)
        Me.btn_StepNMEA.TabIndex = 10
        Me.btn_StepNMEA.Text = "NMEA"
        Me.btn_StepNMEA.UseVisualStyleBackColor = True
        '
        'lbl_StepStartTrip
        '
        Me.lbl_StepStartTrip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_StepStartTrip.Location = New System.Drawing.Point(12, 310)
        Me.lbl_StepStartTrip.Name = "lbl_StepStartTrip"
        Me.lbl_StepStartTrip.Size = New System.Drawing.Size(560, 40)
        Me.lbl_StepStartTrip.TabIndex = 11
        Me.lbl_StepStartTrip.Text = "lbl_StepStartTrip"
        Me.lbl_StepStartTrip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(392, 362)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(180, 30)
        Me.btn_Close.TabIndex = 12
        Me.btn_Close.Text = "Schließen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frm_QuickStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(584, 404)
        Me.Controls.Add(Me.lbl_Intro)
        Me.Controls.Add(Me.lbl_StepShip)
        Me.Controls.Add(Me.btn_StepShip)
        Me.Controls.Add(Me.lbl_StepPersons)
        Me.Controls.Add(Me.btn_StepPersons)
        Me.Controls.Add(Me.lbl_StepGeneral)
        Me.Controls.Add(Me.btn_StepGeneral)
        Me.Controls.Add(Me.lbl_StepUnits)
        Me.Controls.Add(Me.btn_StepUnits)
        Me.Controls.Add(Me.lbl_StepNMEA)
        Me.Controls.Add(Me.btn_StepNMEA)
        Me.Controls.Add(Me.lbl_StepStartTrip)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_QuickStart"
        Me.ShowInTaskbar = False
        Me.Text = "frm_QuickStart"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Intro As System.Windows.Forms.Label
    Friend WithEvents lbl_StepShip As System.Windows.Forms.Label
    Friend WithEvents btn_StepShip As System.Windows.Forms.Button
    Friend WithEvents lbl_StepPersons As System.Windows.Forms.Label
    Friend WithEvents btn_StepPersons As System.Windows.Forms.Button
    Friend WithEvents lbl_StepGeneral As System.Windows.Forms.Label
    Friend WithEvents btn_StepGeneral As System.Windows.Forms.Button
    Friend WithEvents lbl_StepUnits As System.Windows.Forms.Label
    Friend WithEvents btn_StepUnits As System.Windows.Forms.Button
    Friend WithEvents lbl_StepNMEA As System.Windows.Forms.Label
    Friend WithEvents btn_StepNMEA As System.Windows.Forms.Button
    Friend WithEvents lbl_StepStartTrip As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
