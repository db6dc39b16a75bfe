<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Main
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
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.ds_Besegelung = New Fahrtenbuch.ds_Besegelung()
        Me.ds_Equipment = New Fahrtenbuch.ds_Equipment()
        Me.ds_Tanks = New Fahrtenbuch.ds_Tanks()
        Me.ds_Segelkilometer = New Fahrtenbuch.ds_Segelkilometer()
        Me.ds_Wind = New Fahrtenbuch.ds_Wind()
        Me.ds_Clouds = New Fahrtenbuch.ds_Clouds()
        Me.ds_Luftdruck = New Fahrtenbuch.ds_Luftdruck()
        Me.ds_CrewInfo = New Fahrtenbuch.ds_CrewInfo()
        Me.ds_TripDetails = New Fahrtenbuch.ds_TripDetails()
        Me.ds_Schiffe = New Fahrtenbuch.ds_Schiffe()
        Me.ds_Strom = New Fahrtenbuch.ds_Strom()
        Me.ds_Wetter = New Fahrtenbuch.ds_Wetter()
        Me.ds_WetterValue = New Fahrtenbuch.ds_WetterValue()
        Me.ds_Engine = New Fahrtenbuch.ds_Engine()
        CType(Me.ds_Besegelung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Equipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Tanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Segelkilometer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Wind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Clouds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Luftdruck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_CrewInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_TripDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Schiffe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Strom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Wetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_WetterValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Engine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(992, 606)
        Me.ReportViewer1.TabIndex = 0
        '
        'ds_Besegelung
        '
        Me.ds_Besegelung.DataSetName = "ds_Besegelung"
        Me.ds_Besegelung.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Equipment
        '
        Me.ds_Equipment.DataSetName = "ds_Equipment"
        Me.ds_Equipment.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Tanks
        '
        Me.ds_Tanks.DataSetName = "ds_Tanks"
        Me.ds_Tanks.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Segelkilometer
        '
        Me.ds_Segelkilometer.DataSetName = "ds_Segelkilometer"
        Me.ds_Segelkilometer.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Wind
        '
        Me.ds_Wind.DataSetName = "ds_Wind"
        Me.ds_Wind.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Clouds
        '
        Me.ds_Clouds.DataSetName = "ds_Clouds"
        Me.ds_Clouds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Luftdruck
        '
        Me.ds_Luftdruck.DataSetName = "ds_Luftdruck"
        Me.ds_Luftdruck.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_CrewInfo
        '
        Me.ds_CrewInfo.DataSetName = "ds_CrewInfo"
        Me.ds_CrewInfo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_TripDetails
        '
        Me.ds_TripDetails.DataSetName = "ds_TripDetails"
        Me.ds_TripDetails.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Schiffe
        '
        Me.ds_Schiffe.DataSetName = "ds_Schiffe"
        Me.ds_Schiffe.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Strom
        '
        Me.ds_Strom.DataSetName = "ds_Strom"
        Me.ds_Strom.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Wetter
        '
        Me.ds_Wetter.DataSetName = "ds_Wetter"
        Me.ds_Wetter.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_WetterValue
        '
        Me.ds_WetterValue.DataSetName = "ds_WetterValue"
        Me.ds_WetterValue.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Engine
        '
        Me.ds_Engine.DataSetName = "ds_Engine"
        Me.ds_Engine.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 606)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "frm_Main"
        Me.Text = "Fahrtenbuch"
        CType(Me.ds_Besegelung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Equipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Tanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Segelkilometer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Wind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Clouds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Luftdruck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_CrewInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_TripDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Schiffe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Strom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Wetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_WetterValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Engine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents ds_Besegelung As Fahrtenbuch.ds_Besegelung
    Friend WithEvents ds_Equipment As Fahrtenbuch.ds_Equipment
    Friend WithEvents ds_Tanks As Fahrtenbuch.ds_Tanks
    Friend WithEvents ds_Segelkilometer As Fahrtenbuch.ds_Segelkilometer
    Friend WithEvents ds_Wind As Fahrtenbuch.ds_Wind
    Friend WithEvents ds_Clouds As Fahrtenbuch.ds_Clouds
    Friend WithEvents ds_Luftdruck As Fahrtenbuch.ds_Luftdruck
    Friend WithEvents ds_CrewInfo As Fahrtenbuch.ds_CrewInfo
    Friend WithEvents ds_TripDetails As Fahrtenbuch.ds_TripDetails
    Friend WithEvents ds_Schiffe As Fahrtenbuch.ds_Schiffe
    Friend WithEvents ds_Strom As Fahrtenbuch.ds_Strom
    Friend WithEvents ds_Wetter As Fahrtenbuch.ds_Wetter
    Friend WithEvents ds_WetterValue As Fahrtenbuch.ds_WetterValue
    Friend WithEvents ds_Engine As Fahrtenbuch.ds_Engine

End Class
