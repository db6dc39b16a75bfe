<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddOLEntry
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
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

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddOLEntry))
    Me.lbl_Latitude = New System.Windows.Forms.Label()
    Me.lbl_Longitude = New System.Windows.Forms.Label()
    Me.lbl_LatitudeValue = New System.Windows.Forms.Label()
    Me.lbl_LongitudeValue = New System.Windows.Forms.Label()
    Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
    Me.lst_Logdata = New System.Windows.Forms.CheckedListBox()
    Me.lbl_Distance = New System.Windows.Forms.Label()
    Me.lbl_DistanceValue = New System.Windows.Forms.Label()
    Me.lst_Persons = New System.Windows.Forms.ComboBox()
    Me.lbl_Speed = New System.Windows.Forms.Label()
    Me.lbl_SpeedValue = New System.Windows.Forms.Label()
    Me.lbl_CoG = New System.Windows.Forms.Label()
    Me.lbl_CoGValue = New System.Windows.Forms.Label()
    Me.lbl_TimeHint = New System.Windows.Forms.Label()
    Me.btn_Close = New System.Windows.Forms.Button()
    Me.btn_Accept = New System.Windows.Forms.Button()
    Me.lbl_WaterTemp = New System.Windows.Forms.Label()
    Me.lbl_WaterDepth = New System.Windows.Forms.Label()
    Me.lbl_WindAbsolut = New System.Windows.Forms.Label()
    Me.lbl_Air = New System.Windows.Forms.Label()
    Me.lbl_WaterTempValue = New System.Windows.Forms.Label()
    Me.lbl_WaterDepthValue = New System.Windows.Forms.Label()
    Me.lbl_WindAbsolutValue = New System.Windows.Forms.Label()
    Me.lbl_AirValue = New System.Windows.Forms.Label()
    Me.lbl_WindRelativ = New System.Windows.Forms.Label()
    Me.lbl_WindRelativValue = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'lbl_Latitude
    '
    Me.lbl_Latitude.AutoSize = True
    Me.lbl_Latitude.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Latitude.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Latitude.Location = New System.Drawing.Point(208, 30)
    Me.lbl_Latitude.Name = "lbl_Latitude"
    Me.lbl_Latitude.Size = New System.Drawing.Size(50, 16)
    Me.lbl_Latitude.TabIndex = 3
    Me.lbl_Latitude.Text = "latitude"
    '
    'lbl_Longitude
    '
    Me.lbl_Longitude.AutoSize = True
    Me.lbl_Longitude.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Longitude.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Longitude.Location = New System.Drawing.Point(208, 55)
    Me.lbl_Longitude.Name = "lbl_Longitude"
    Me.lbl_Longitude.Size = New System.Drawing.Size(60, 16)
    Me.lbl_Longitude.TabIndex = 4
    Me.lbl_Longitude.Text = "longitude"
    '
    'lbl_LatitudeValue
    '
    Me.lbl_LatitudeValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_LatitudeValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_LatitudeValue.Location = New System.Drawing.Point(397, 30)
    Me.lbl_LatitudeValue.Name = "lbl_LatitudeValue"
    Me.lbl_LatitudeValue.Size = New System.Drawing.Size(107, 17)
    Me.lbl_LatitudeValue.TabIndex = 3
    Me.lbl_LatitudeValue.Text = "00° 00,000' N"
    Me.lbl_LatitudeValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_LongitudeValue
    '
    Me.lbl_LongitudeValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_LongitudeValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_LongitudeValue.Location = New System.Drawing.Point(397, 55)
    Me.lbl_LongitudeValue.Name = "lbl_LongitudeValue"
    Me.lbl_LongitudeValue.Size = New System.Drawing.Size(107, 17)
    Me.lbl_LongitudeValue.TabIndex = 4
    Me.lbl_LongitudeValue.Text = "000° 00,000' E"
    Me.lbl_LongitudeValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'ButtonPics
    '
    Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ButtonPics.Images.SetKeyName(0, "accept")
    Me.ButtonPics.Images.SetKeyName(1, "close")
    '
    'lst_Logdata
    '
    Me.lst_Logdata.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lst_Logdata.FormattingEnabled = True
    Me.lst_Logdata.IntegralHeight = False
    Me.lst_Logdata.Location = New System.Drawing.Point(21, 29)
    Me.lst_Logdata.Name = "lst_Logdata"
    Me.lst_Logdata.Size = New System.Drawing.Size(173, 444)
    Me.lst_Logdata.TabIndex = 6
    '
    'lbl_Distance
    '
    Me.lbl_Distance.AutoSize = True
    Me.lbl_Distance.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Distance.Location = New System.Drawing.Point(208, 80)
    Me.lbl_Distance.Name = "lbl_Distance"
    Me.lbl_Distance.Size = New System.Drawing.Size(183, 15)
    Me.lbl_Distance.TabIndex = 7
    Me.lbl_Distance.Text = "zurück gelegte strecke nach gps"
    '
    'lbl_DistanceValue
    '
    Me.lbl_DistanceValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_DistanceValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_DistanceValue.Location = New System.Drawing.Point(397, 80)
    Me.lbl_DistanceValue.Name = "lbl_DistanceValue"
    Me.lbl_DistanceValue.Size = New System.Drawing.Size(107, 17)
    Me.lbl_DistanceValue.TabIndex = 7
    Me.lbl_DistanceValue.Text = "0,00 NM"
    Me.lbl_DistanceValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lst_Persons
    '
    Me.lst_Persons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lst_Persons.FormattingEnabled = True
    Me.lst_Persons.Location = New System.Drawing.Point(211, 420)
    Me.lst_Persons.Name = "lst_Persons"
    Me.lst_Persons.Size = New System.Drawing.Size(140, 23)
    Me.lst_Persons.TabIndex = 8
    '
    'lbl_Speed
    '
    Me.lbl_Speed.AutoSize = True
    Me.lbl_Speed.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Speed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Speed.Location = New System.Drawing.Point(208, 105)
    Me.lbl_Speed.Name = "lbl_Speed"
    Me.lbl_Speed.Size = New System.Drawing.Size(43, 16)
    Me.lbl_Speed.TabIndex = 3
    Me.lbl_Speed.Text = "speed"
    '
    'lbl_SpeedValue
    '
    Me.lbl_SpeedValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_SpeedValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_SpeedValue.Location = New System.Drawing.Point(397, 105)
    Me.lbl_SpeedValue.Name = "lbl_SpeedValue"
    Me.lbl_SpeedValue.Size = New System.Drawing.Size(107, 17)
    Me.lbl_SpeedValue.TabIndex = 3
    Me.lbl_SpeedValue.Text = "0 kn"
    Me.lbl_SpeedValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_CoG
    '
    Me.lbl_CoG.AutoSize = True
    Me.lbl_CoG.BackColor = System.Drawing.Color.Transparent
    Me.lbl_CoG.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_CoG.ForeColor = System.Drawing.SystemColors.ControlDark
    Me.lbl_CoG.Location = New System.Drawing.Point(208, 130)
    Me.lbl_CoG.Name = "lbl_CoG"
    Me.lbl_CoG.Size = New System.Drawing.Size(29, 16)
    Me.lbl_CoG.TabIndex = 4
    Me.lbl_CoG.Text = "cog"
    '
    'lbl_CoGValue
    '
    Me.lbl_CoGValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_CoGValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_CoGValue.ForeColor = System.Drawing.SystemColors.ControlDark
    Me.lbl_CoGValue.Location = New System.Drawing.Point(397, 130)
    Me.lbl_CoGValue.Name = "lbl_CoGValue"
    Me.lbl_CoGValue.Size = New System.Drawing.Size(107, 17)
    Me.lbl_CoGValue.TabIndex = 4
    Me.lbl_CoGValue.Text = "---"
    Me.lbl_CoGValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_TimeHint
    '
    Me.lbl_TimeHint.BackColor = System.Drawing.Color.Transparent
    Me.lbl_TimeHint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_TimeHint.ForeColor = System.Drawing.Color.Red
    Me.lbl_TimeHint.Location = New System.Drawing.Point(230, 300)
    Me.lbl_TimeHint.Name = "lbl_TimeHint"
    Me.lbl_TimeHint.Size = New System.Drawing.Size(256, 58)
    Me.lbl_TimeHint.TabIndex = 4
    Me.lbl_TimeHint.Text = "Zeitangabe beachten! Quelle ist UTC, Anzeige ist lokale Zeit."
    '
    'btn_Close
    '
    Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btn_Close.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Close.ImageKey = "close"
    Me.btn_Close.ImageList = Me.ButtonPics
    Me.btn_Close.Location = New System.Drawing.Point(364, 448)
    Me.btn_Close.Margin = New System.Windows.Forms.Padding(2)
    Me.btn_Close.Name = "btn_Close"
    Me.btn_Close.Size = New System.Drawing.Size(140, 25)
    Me.btn_Close.TabIndex = 5
    Me.btn_Close.Text = "abbrechen"
    Me.btn_Close.UseVisualStyleBackColor = True
    '
    'btn_Accept
    '
    Me.btn_Accept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btn_Accept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Accept.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Accept.ImageKey = "accept"
    Me.btn_Accept.ImageList = Me.ButtonPics
    Me.btn_Accept.Location = New System.Drawing.Point(211, 448)
    Me.btn_Accept.Margin = New System.Windows.Forms.Padding(2)
    Me.btn_Accept.Name = "btn_Accept"
    Me.btn_Accept.Size = New System.Drawing.Size(140, 25)
    Me.btn_Accept.TabIndex = 5
    Me.btn_Accept.Text = "übernehmen"
    Me.btn_Accept.UseVisualStyleBackColor = True
    '
    'lbl_WaterTemp
    '
    Me.lbl_WaterTemp.AutoSize = True
    Me.lbl_WaterTemp.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WaterTemp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WaterTemp.Location = New System.Drawing.Point(208, 155)
    Me.lbl_WaterTemp.Name = "lbl_WaterTemp"
    Me.lbl_WaterTemp.Size = New System.Drawing.Size(115, 16)
    Me.lbl_WaterTemp.TabIndex = 9
    Me.lbl_WaterTemp.Text = "Wassertemperatur"
    '
    'lbl_WaterDepth
    '
    Me.lbl_WaterDepth.AutoSize = True
    Me.lbl_WaterDepth.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WaterDepth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WaterDepth.Location = New System.Drawing.Point(208, 180)
    Me.lbl_WaterDepth.Name = "lbl_WaterDepth"
    Me.lbl_WaterDepth.Size = New System.Drawing.Size(77, 16)
    Me.lbl_WaterDepth.TabIndex = 9
    Me.lbl_WaterDepth.Text = "Wassertiefe"
    '
    'lbl_WindAbsolut
    '
    Me.lbl_WindAbsolut.AutoSize = True
    Me.lbl_WindAbsolut.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WindAbsolut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WindAbsolut.Location = New System.Drawing.Point(208, 205)
    Me.lbl_WindAbsolut.Name = "lbl_WindAbsolut"
    Me.lbl_WindAbsolut.Size = New System.Drawing.Size(84, 16)
    Me.lbl_WindAbsolut.TabIndex = 9
    Me.lbl_WindAbsolut.Text = "Wind absolut"
    '
    'lbl_Air
    '
    Me.lbl_Air.AutoSize = True
    Me.lbl_Air.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Air.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Air.Location = New System.Drawing.Point(208, 255)
    Me.lbl_Air.Name = "lbl_Air"
    Me.lbl_Air.Size = New System.Drawing.Size(29, 16)
    Me.lbl_Air.TabIndex = 9
    Me.lbl_Air.Text = "Luft"
    '
    'lbl_WaterTempValue
    '
    Me.lbl_WaterTempValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WaterTempValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WaterTempValue.Location = New System.Drawing.Point(397, 155)
    Me.lbl_WaterTempValue.Name = "lbl_WaterTempValue"
    Me.lbl_WaterTempValue.Size = New System.Drawing.Size(107, 15)
    Me.lbl_WaterTempValue.TabIndex = 9
    Me.lbl_WaterTempValue.Text = "0 °C"
    Me.lbl_WaterTempValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_WaterDepthValue
    '
    Me.lbl_WaterDepthValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WaterDepthValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WaterDepthValue.Location = New System.Drawing.Point(397, 180)
    Me.lbl_WaterDepthValue.Name = "lbl_WaterDepthValue"
    Me.lbl_WaterDepthValue.Size = New System.Drawing.Size(107, 15)
    Me.lbl_WaterDepthValue.TabIndex = 9
    Me.lbl_WaterDepthValue.Text = "20 ft"
    Me.lbl_WaterDepthValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_WindAbsolutValue
    '
    Me.lbl_WindAbsolutValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WindAbsolutValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WindAbsolutValue.Location = New System.Drawing.Point(397, 205)
    Me.lbl_WindAbsolutValue.Name = "lbl_WindAbsolutValue"
    Me.lbl_WindAbsolutValue.Size = New System.Drawing.Size(107, 15)
    Me.lbl_WindAbsolutValue.TabIndex = 9
    Me.lbl_WindAbsolutValue.Text = "12 m/s, NNW"
    Me.lbl_WindAbsolutValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_AirValue
    '
    Me.lbl_AirValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_AirValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_AirValue.Location = New System.Drawing.Point(397, 255)
    Me.lbl_AirValue.Name = "lbl_AirValue"
    Me.lbl_AirValue.Size = New System.Drawing.Size(107, 15)
    Me.lbl_AirValue.TabIndex = 9
    Me.lbl_AirValue.Text = "25 °C, 1013 hPa"
    Me.lbl_AirValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_WindRelativ
    '
    Me.lbl_WindRelativ.AutoSize = True
    Me.lbl_WindRelativ.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WindRelativ.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WindRelativ.Location = New System.Drawing.Point(208, 230)
    Me.lbl_WindRelativ.Name = "lbl_WindRelativ"
    Me.lbl_WindRelativ.Size = New System.Drawing.Size(75, 16)
    Me.lbl_WindRelativ.TabIndex = 9
    Me.lbl_WindRelativ.Text = "Wind relativ"
    '
    'lbl_WindRelativValue
    '
    Me.lbl_WindRelativValue.BackColor = System.Drawing.Color.Transparent
    Me.lbl_WindRelativValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_WindRelativValue.Location = New System.Drawing.Point(397, 230)
    Me.lbl_WindRelativValue.Name = "lbl_WindRelativValue"
    Me.lbl_WindRelativValue.Size = New System.Drawing.Size(107, 15)
    Me.lbl_WindRelativValue.TabIndex = 9
    Me.lbl_WindRelativValue.Text = "12 m/s, NNW"
    Me.lbl_WindRelativValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'frm_AddOLEntry
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.ClientSize = New System.Drawing.Size(518, 490)
    Me.Controls.Add(Me.lbl_AirValue)
    Me.Controls.Add(Me.lbl_Air)
    Me.Controls.Add(Me.lbl_WindRelativValue)
    Me.Controls.Add(Me.lbl_WindAbsolutValue)
    Me.Controls.Add(Me.lbl_WaterDepthValue)
    Me.Controls.Add(Me.lbl_WindRelativ)
    Me.Controls.Add(Me.lbl_WindAbsolut)
    Me.Controls.Add(Me.lbl_WaterTempValue)
    Me.Controls.Add(Me.lbl_WaterDepth)
    Me.Controls.Add(Me.lbl_WaterTemp)
    Me.Controls.Add(Me.lst_Persons)
    Me.Controls.Add(Me.lbl_DistanceValue)
    Me.Controls.Add(Me.lbl_Distance)
    Me.Controls.Add(Me.lst_Logdata)
    Me.Controls.Add(Me.btn_Close)
    Me.Controls.Add(Me.btn_Accept)
    Me.Controls.Add(Me.lbl_CoGValue)
    Me.Controls.Add(Me.lbl_LongitudeValue)
    Me.Controls.Add(Me.lbl_TimeHint)
    Me.Controls.Add(Me.lbl_CoG)
    Me.Controls.Add(Me.lbl_SpeedValue)
    Me.Controls.Add(Me.lbl_Longitude)
    Me.Controls.Add(Me.lbl_Speed)
    Me.Controls.Add(Me.lbl_LatitudeValue)
    Me.Controls.Add(Me.lbl_Latitude)
    Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frm_AddOLEntry"
    Me.Text = "frm_AddOLEntry"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lbl_Latitude As System.Windows.Forms.Label
  Friend WithEvents lbl_Longitude As System.Windows.Forms.Label
  Friend WithEvents lbl_LatitudeValue As System.Windows.Forms.Label
  Friend WithEvents lbl_LongitudeValue As System.Windows.Forms.Label
  Friend WithEvents btn_Accept As System.Windows.Forms.Button
  Friend WithEvents btn_Close As System.Windows.Forms.Button
  Friend WithEvents lst_Logdata As System.Windows.Forms.CheckedListBox
  Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
  Friend WithEvents lbl_Distance As System.Windows.Forms.Label
  Friend WithEvents lbl_DistanceValue As System.Windows.Forms.Label
  Friend WithEvents lst_Persons As System.Windows.Forms.ComboBox
  Friend WithEvents lbl_Speed As System.Windows.Forms.Label
  Friend WithEvents lbl_SpeedValue As System.Windows.Forms.Label
  Friend WithEvents lbl_CoG As System.Windows.Forms.Label
  Friend WithEvents lbl_CoGValue As System.Windows.Forms.Label
  Friend WithEvents lbl_TimeHint As System.Windows.Forms.Label
  Friend WithEvents lbl_WaterTemp As System.Windows.Forms.Label
  Friend WithEvents lbl_WaterDepth As System.Windows.Forms.Label
  Friend WithEvents lbl_WindAbsolut As System.Windows.Forms.Label
  Friend WithEvents lbl_Air As System.Windows.Forms.Label
  Friend WithEvents lbl_WaterTempValue As System.Windows.Forms.Label
  Friend WithEvents lbl_WaterDepthValue As System.Windows.Forms.Label
  Friend WithEvents lbl_WindAbsolutValue As System.Windows.Forms.Label
  Friend WithEvents lbl_AirValue As System.Windows.Forms.Label
  Friend WithEvents lbl_WindRelativ As System.Windows.Forms.Label
  Friend WithEvents lbl_WindRelativValue As System.Windows.Forms.Label
End Class
