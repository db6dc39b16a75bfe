<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Main
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.ds_Schiffe = New Toernuebersicht.ds_Schiffe()
        Me.ds_Besegelung = New Toernuebersicht.ds_Besegelung()
        Me.ds_Equipment = New Toernuebersicht.ds_Equipment()
        Me.ds_Strom = New Toernuebersicht.ds_Strom()
        Me.ds_Tanks = New Toernuebersicht.ds_Tanks()
        Me.ds_TripDetails = New Toernuebersicht.ds_TripDetails()
        Me.ds_Segelkilometer = New Toernuebersicht.ds_Segelkilometer()
        Me.ds_Wind = New Toernuebersicht.ds_Wind()
        Me.ds_Clouds = New Toernuebersicht.ds_Clouds()
        Me.ds_Luftdruck = New Toernuebersicht.ds_Luftdruck()
        Me.ds_GesCrew = New Toernuebersicht.ds_Mannschaft()
        Me.ds_Crew = New Toernuebersicht.ds_Crew()
        Me.ds_Engine = New Toernuebersicht.ds_Engine()
        CType(Me.ds_Schiffe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Besegelung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Equipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Strom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Tanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_TripDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Segelkilometer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Wind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Clouds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Luftdruck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_GesCrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ds_Crew, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'ds_Schiffe
        '
        Me.ds_Schiffe.DataSetName = "ds_Schiffe"
        Me.ds_Schiffe.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        'ds_Strom
        '
        Me.ds_Strom.DataSetName = "ds_Strom"
        Me.ds_Strom.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Tanks
        '
        Me.ds_Tanks.DataSetName = "ds_Tanks"
        Me.ds_Tanks.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_TripDetails
        '
        Me.ds_TripDetails.DataSetName = "ds_TripDetails"
        Me.ds_TripDetails.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        'ds_GesCrew
        '
        Me.ds_GesCrew.DataSetName = "ds_GesCrew"
        Me.ds_GesCrew.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Crew
        '
        Me.ds_Crew.DataSetName = "ds_Crew"
        Me.ds_Crew.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        Me.Text = "Törnübersicht"
        CType(Me.ds_Schiffe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Besegelung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Equipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Strom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Tanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_TripDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Segelkilometer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Wind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Clouds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Luftdruck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_GesCrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Crew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ds_Engine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region "Visual Components"
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
#End Region
#Region "Datasets"
    Friend WithEvents ds_TripDetails As Toernuebersicht.ds_TripDetails
    Friend WithEvents ds_Schiffe As Toernuebersicht.ds_Schiffe
    Friend WithEvents ds_Besegelung As Toernuebersicht.ds_Besegelung
    Friend WithEvents ds_Equipment As Toernuebersicht.ds_Equipment
    Friend WithEvents ds_Strom As Toernuebersicht.ds_Strom
    Friend WithEvents ds_Tanks As Toernuebersicht.ds_Tanks
    Friend WithEvents ds_Segelkilometer As Toernuebersicht.ds_Segelkilometer
    Friend WithEvents ds_Wind As Toernuebersicht.ds_Wind
    Friend WithEvents ds_Clouds As Toernuebersicht.ds_Clouds
    Friend WithEvents ds_Luftdruck As Toernuebersicht.ds_Luftdruck
    Friend WithEvents ds_GesCrew As Toernuebersicht.ds_Mannschaft
    Friend WithEvents ds_Crew As Toernuebersicht.ds_Crew
    Friend WithEvents ds_Engine As Toernuebersicht.ds_Engine
#End Region

End Class
