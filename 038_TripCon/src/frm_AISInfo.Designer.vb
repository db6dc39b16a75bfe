<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AISInfo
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
        Me.lv = New System.Windows.Forms.ListView()
        Me.col_MMSI = New System.Windows.Forms.ColumnHeader()
        Me.col_Vessel = New System.Windows.Forms.ColumnHeader()
        Me.col_CallSign = New System.Windows.Forms.ColumnHeader()
        Me.col_Latitude = New System.Windows.Forms.ColumnHeader()
        Me.col_Longitude = New System.Windows.Forms.ColumnHeader()
        Me.col_Course = New System.Windows.Forms.ColumnHeader()
        Me.col_Speed = New System.Windows.Forms.ColumnHeader()
        Me.col_Shiptype = New System.Windows.Forms.ColumnHeader()
        Me.col_Destination = New System.Windows.Forms.ColumnHeader()
        Me.col_LastUpdate = New System.Windows.Forms.ColumnHeader()
        Me.OsmViewControl1 = New OSMLibrary.OSMViewControl()
        Me.btn_CreateImage = New System.Windows.Forms.Button()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lv
        '
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_MMSI, Me.col_Vessel, Me.col_CallSign, Me.col_Latitude, Me.col_Longitude, Me.col_Course, Me.col_Speed, Me.col_Shiptype, Me.col_Destination, Me.col_LastUpdate})
        Me.lv.Dock = System.Windows.Forms.DockStyle.Top
        Me.lv.FullRowSelect = True
        Me.lv.Location = New System.Drawing.Point(0, 0)
        Me.lv.Margin = New System.Windows.Forms.Padding(4)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(1039, 156)
        Me.lv.TabIndex = 1
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'col_MMSI
        '
        Me.col_MMSI.Text = "MMSI"
        Me.col_MMSI.Width = 80
        '
        'col_Vessel
        '
        Me.col_Vessel.Text = "Vessel"
        Me.col_Vessel.Width = 100
        '
        'col_CallSign
        '
        Me.col_CallSign.Text = "Call Sign"
        Me.col_CallSign.Width = 100
        '
        'col_Latitude
        '
        Me.col_Latitude.Text = "Latitude"
        Me.col_Latitude.Width = 100
        '
        'col_Longitude
        '
        Me.col_Longitude.Text = "Longitude"
        Me.col_Longitude.Width = 100
        '
        'col_Course
        '
        Me.col_Course.Text = "Course"
        '
        'col_Speed
        '
        Me.col_Speed.Text = "Speed"
        '
        'col_Shiptype
        '
        Me.col_Shiptype.Text = "Type"
        Me.col_Shiptype.Width = 80
        '
        'col_Destination
        '
        Me.col_Destination.Text = "col_Destination"
        Me.col_Destination.Width = 90
        '
        'col_LastUpdate
        '
        Me.col_LastUpdate.Text = "Updated"
        Me.col_LastUpdate.Width = 100
        '
        'OsmViewControl1
        '
        Me.OsmViewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OsmViewControl1.Location = New System.Drawing.Point(0, 156)
        Me.OsmViewControl1.Name = "OsmViewControl1"
        Me.OsmViewControl1.Size = New System.Drawing.Size(1039, 662)
        Me.OsmViewControl1.TabIndex = 2
        '
        'btn_CreateImage
        '
        Me.btn_CreateImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CreateImage.Location = New System.Drawing.Point(819, 759)
        Me.btn_CreateImage.Name = "btn_CreateImage"
        Me.btn_CreateImage.Size = New System.Drawing.Size(208, 50)
        Me.btn_CreateImage.TabIndex = 3
        Me.btn_CreateImage.Text = "btn_CreateImage"
        Me.btn_CreateImage.UseVisualStyleBackColor = True
        '
        'btn_refresh
        '
        Me.btn_refresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_refresh.Location = New System.Drawing.Point(605, 759)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(208, 50)
        Me.btn_refresh.TabIndex = 4
        Me.btn_refresh.Text = "btn_refresh"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'frm_AISInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 818)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_CreateImage)
        Me.Controls.Add(Me.OsmViewControl1)
        Me.Controls.Add(Me.lv)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm_AISInfo"
        Me.Text = "frm_AISInfo"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents lv As System.Windows.Forms.ListView
    Private WithEvents col_MMSI As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Vessel As System.Windows.Forms.ColumnHeader
    Private WithEvents col_CallSign As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Latitude As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Longitude As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Course As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Speed As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Shiptype As System.Windows.Forms.ColumnHeader
    Private WithEvents col_Destination As System.Windows.Forms.ColumnHeader
    Private WithEvents col_LastUpdate As System.Windows.Forms.ColumnHeader
    Friend WithEvents OsmViewControl1 As OSMLibrary.OSMViewControl
    Friend WithEvents btn_CreateImage As Button
    Friend WithEvents btn_refresh As Button
End Class
