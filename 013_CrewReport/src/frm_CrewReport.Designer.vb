<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CrewReport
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
    Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
    Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
    Me.SuspendLayout()
    '
    'ReportViewer1
    '
    Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
    ReportDataSource1.Name = "ds_GetCrew_CR_LC_GetCrew_CR"
    ReportDataSource1.Value = Nothing
    Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
    Me.ReportViewer1.LocalReport.ReportEmbeddedResource = ""
    Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
    Me.ReportViewer1.Name = "ReportViewer1"
    Me.ReportViewer1.ShowDocumentMapButton = False
    Me.ReportViewer1.ShowFindControls = False
    Me.ReportViewer1.Size = New System.Drawing.Size(992, 606)
    Me.ReportViewer1.TabIndex = 2
    '
    'frm_Etappenbericht
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(992, 606)
    Me.Controls.Add(Me.ReportViewer1)
    Me.Name = "frm_Etappenbericht"
    Me.Text = "Etappenbericht"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
End Class
