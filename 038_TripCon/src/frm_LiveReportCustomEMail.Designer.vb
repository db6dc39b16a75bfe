<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LiveReportCustomEMail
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
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.lv_Receiver = New System.Windows.Forms.ListView()
        Me.col_Name = New System.Windows.Forms.ColumnHeader()
        Me.col_Email = New System.Windows.Forms.ColumnHeader()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.edt_Name = New System.Windows.Forms.TextBox()
        Me.lbl_Email = New System.Windows.Forms.Label()
        Me.edt_Email = New System.Windows.Forms.TextBox()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Remove = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Info
        '
        Me.lbl_Info.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Info.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(440, 36)
        Me.lbl_Info.TabIndex = 0
        Me.lbl_Info.Text = "lbl_Info"
        '
        'lv_Receiver
        '
        Me.lv_Receiver.CheckBoxes = True
        Me.lv_Receiver.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Name, Me.col_Email})
        Me.lv_Receiver.FullRowSelect = True
        Me.lv_Receiver.HideSelection = False
        Me.lv_Receiver.Location = New System.Drawing.Point(12, 48)
        Me.lv_Receiver.MultiSelect = False
        Me.lv_Receiver.Name = "lv_Receiver"
        Me.lv_Receiver.Size = New System.Drawing.Size(440, 170)
        Me.lv_Receiver.TabIndex = 1
        Me.lv_Receiver.UseCompatibleStateImageBehavior = False
        Me.lv_Receiver.View = System.Windows.Forms.View.Details
        '
        'col_Name
        '
        Me.col_Name.Width = 180
        '
        'col_Email
        '
        Me.col_Email.Width = 235
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Name.Location = New System.Drawing.Point(12, 226)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.TabIndex = 2
        Me.lbl_Name.Text = "lbl_Name"
        '
        'edt_Name
        '
        Me.edt_Name.Location = New System.Drawing.Point(12, 245)
        Me.edt_Name.Name = "edt_Name"
        Me.edt_Name.Size = New System.Drawing.Size(170, 22)
        Me.edt_Name.TabIndex = 3
        '
        'lbl_Email
        '
        Me.lbl_Email.AutoSize = True
        Me.lbl_Email.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Email.Location = New System.Drawing.Point(188, 226)
        Me.lbl_Email.Name = "lbl_Email"
        Me.lbl_Email.TabIndex = 4
        Me.lbl_Email.Text = "lbl_Email"
        '
        'edt_Email
        '
        Me.edt_Email.Location = New System.Drawing.Point(188, 245)
        Me.edt_Email.Name = "edt_Email"
        Me.edt_Email.Size = New System.Drawing.Size(180, 22)
        Me.edt_Email.TabIndex = 5
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(374, 243)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(78, 26)
        Me.btn_Add.TabIndex = 6
        Me.btn_Add.Text = "btn_Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Remove
        '
        Me.btn_Remove.Enabled = False
        Me.btn_Remove.Location = New System.Drawing.Point(12, 285)
        Me.btn_Remove.Name = "btn_Remove"
        Me.btn_Remove.Size = New System.Drawing.Size(125, 26)
        Me.btn_Remove.TabIndex = 7
        Me.btn_Remove.Text = "btn_Remove"
        Me.btn_Remove.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(196, 285)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(125, 26)
        Me.btn_OK.TabIndex = 8
        Me.btn_OK.Text = "btn_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(327, 285)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(125, 26)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "btn_Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'frm_LiveReportCustomEMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(464, 323)
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.lv_Receiver)
        Me.Controls.Add(Me.lbl_Name)
        Me.Controls.Add(Me.edt_Name)
        Me.Controls.Add(Me.lbl_Email)
        Me.Controls.Add(Me.edt_Email)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.btn_Remove)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LiveReportCustomEMail"
        Me.Text = "frm_LiveReportCustomEMail"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents lv_Receiver As System.Windows.Forms.ListView
    Friend WithEvents col_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Email As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents edt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Email As System.Windows.Forms.Label
    Friend WithEvents edt_Email As System.Windows.Forms.TextBox
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
End Class
