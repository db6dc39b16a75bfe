<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DataSource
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
        Me.lv_Sources = New System.Windows.Forms.ListView()
        Me.col_Type = New System.Windows.Forms.ColumnHeader()
        Me.col_Source = New System.Windows.Forms.ColumnHeader()
        Me.col_State = New System.Windows.Forms.ColumnHeader()
        Me.rb_Serial = New System.Windows.Forms.RadioButton()
        Me.rb_TCP = New System.Windows.Forms.RadioButton()
        Me.rb_UDP = New System.Windows.Forms.RadioButton()
        Me.lbl_Portname = New System.Windows.Forms.Label()
        Me.cmb_Portname = New System.Windows.Forms.ComboBox()
        Me.lbl_Baudrate = New System.Windows.Forms.Label()
        Me.cmb_Baudrate = New System.Windows.Forms.ComboBox()
        Me.lbl_IPAddress = New System.Windows.Forms.Label()
        Me.edt_IPAddress = New iptb.IPTextBox()
        Me.lbl_Port = New System.Windows.Forms.Label()
        Me.edt_Port = New System.Windows.Forms.TextBox()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Apply = New System.Windows.Forms.Button()
        Me.btn_Remove = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lv_Sources
        '
        Me.lv_Sources.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Type, Me.col_Source, Me.col_State})
        Me.lv_Sources.FullRowSelect = True
        Me.lv_Sources.HideSelection = False
        Me.lv_Sources.Location = New System.Drawing.Point(12, 12)
        Me.lv_Sources.MultiSelect = False
        Me.lv_Sources.Name = "lv_Sources"
        Me.lv_Sources.Size = New System.Drawing.Size(480, 170)
        Me.lv_Sources.TabIndex = 0
        Me.lv_Sources.UseCompatibleStateImageBehavior = False
        Me.lv_Sources.View = System.Windows.Forms.View.Details
        '
        'col_Type
        '
        Me.col_Type.Text = ""
        Me.col_Type.Width = 70
        '
        'col_Source
        '
        Me.col_Source.Text = ""
        Me.col_Source.Width = 250
        '
        'col_State
        '
        Me.col_State.Text = ""
        Me.col_State.Width = 150
        '
        'rb_Serial
        '
        Me.rb_Serial.AutoSize = True
        Me.rb_Serial.Checked = True
        Me.rb_Serial.Location = New System.Drawing.Point(12, 192)
        Me.rb_Serial.Name = "rb_Serial"
        Me.rb_Serial.TabIndex = 1
        Me.rb_Serial.TabStop = True
        Me.rb_Serial.Text = "Serial"
        Me.rb_Serial.UseVisualStyleBackColor = True
        '
        'rb_TCP
        '
        Me.rb_TCP.AutoSize = True
        Me.rb_TCP.Location = New System.Drawing.Point(170, 192)
        Me.rb_TCP.Name = "rb_TCP"
        Me.rb_TCP.TabIndex = 2
        Me.rb_TCP.Text = "TCP"
        Me.rb_TCP.UseVisualStyleBackColor = True
        '
        'rb_UDP
        '
        Me.rb_UDP.AutoSize = True
        Me.rb_UDP.Location = New System.Drawing.Point(330, 192)
        Me.rb_UDP.Name = "rb_UDP"
        Me.rb_UDP.TabIndex = 3
        Me.rb_UDP.Text = "UDP"
        Me.rb_UDP.UseVisualStyleBackColor = True
        '
        'lbl_Portname
        '
        Me.lbl_Portname.AutoSize = True
        Me.lbl_Portname.Location = New System.Drawing.Point(12, 224)
        Me.lbl_Portname.Name = "lbl_Portname"
        Me.lbl_Portname.TabIndex = 4
        Me.lbl_Portname.Text = "Port"
        '
        'cmb_Portname
        '
        Me.cmb_Portname.Location = New System.Drawing.Point(12, 243)
        Me.cmb_Portname.Name = "cmb_Portname"
        Me.cmb_Portname.Size = New System.Drawing.Size(230, 24)
        Me.cmb_Portname.TabIndex = 5
        '
        'lbl_Baudrate
        '
        Me.lbl_Baudrate.AutoSize = True
        Me.lbl_Baudrate.Location = New System.Drawing.Point(262, 224)
        Me.lbl_Baudrate.Name = "lbl_Baudrate"
        Me.lbl_Baudrate.TabIndex = 6
        Me.lbl_Baudrate.Text = "Baud"
        '
        'cmb_Baudrate
        '
        Me.cmb_Baudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baudrate.Items.AddRange(New Object() {"4800", "9600", "19200", "38400", "57600", "115200"})
        Me.cmb_Baudrate.Location = New System.Drawing.Point(262, 243)
        Me.cmb_Baudrate.Name = "cmb_Baudrate"
        Me.cmb_Baudrate.Size = New System.Drawing.Size(230, 24)
        Me.cmb_Baudrate.TabIndex = 7
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.AutoSize = True
        Me.lbl_IPAddress.Location = New System.Drawing.Point(12, 224)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.TabIndex = 8
        Me.lbl_IPAddress.Text = "IP"
        Me.lbl_IPAddress.Visible = False
        '
        'edt_IPAddress
        '
        Me.edt_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.edt_IPAddress.Location = New System.Drawing.Point(12, 243)
        Me.edt_IPAddress.Name = "edt_IPAddress"
        Me.edt_IPAddress.Size = New System.Drawing.Size(230, 24)
        Me.edt_IPAddress.TabIndex = 9
        Me.edt_IPAddress.ToolTipText = ""
        Me.edt_IPAddress.Visible = False
        '
        'lbl_Port
        '
        Me.lbl_Port.AutoSize = True
        Me.lbl_Port.Location = New System.Drawing.Point(262, 224)
        Me.lbl_Port.Name = "lbl_Port"
        Me.lbl_Port.TabIndex = 10
        Me.lbl_Port.Text = "Port"
        Me.lbl_Port.Visible = False
        '
        'edt_Port
        '
        Me.edt_Port.Location = New System.Drawing.Point(262, 243)
        Me.edt_Port.MaxLength = 5
        Me.edt_Port.Name = "edt_Port"
        Me.edt_Port.Size = New System.Drawing.Size(230, 22)
        Me.edt_Port.TabIndex = 11
        Me.edt_Port.Visible = False
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(12, 285)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(115, 27)
        Me.btn_Add.TabIndex = 12
        Me.btn_Add.Text = "btn_Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Apply
        '
        Me.btn_Apply.Enabled = False
        Me.btn_Apply.Location = New System.Drawing.Point(133, 285)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(115, 27)
        Me.btn_Apply.TabIndex = 13
        Me.btn_Apply.Text = "btn_Apply"
        Me.btn_Apply.UseVisualStyleBackColor = True
        '
        'btn_Remove
        '
        Me.btn_Remove.Enabled = False
        Me.btn_Remove.Location = New System.Drawing.Point(254, 285)
        Me.btn_Remove.Name = "btn_Remove"
        Me.btn_Remove.Size = New System.Drawing.Size(115, 27)
        Me.btn_Remove.TabIndex = 14
        Me.btn_Remove.Text = "btn_Remove"
        Me.btn_Remove.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(377, 285)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(115, 27)
        Me.btn_Close.TabIndex = 15
        Me.btn_Close.Text = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'frm_DataSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(504, 324)
        Me.Controls.Add(Me.lv_Sources)
        Me.Controls.Add(Me.rb_Serial)
        Me.Controls.Add(Me.rb_TCP)
        Me.Controls.Add(Me.rb_UDP)
        Me.Controls.Add(Me.lbl_Portname)
        Me.Controls.Add(Me.cmb_Portname)
        Me.Controls.Add(Me.lbl_Baudrate)
        Me.Controls.Add(Me.cmb_Baudrate)
        Me.Controls.Add(Me.lbl_IPAddress)
        Me.Controls.Add(Me.edt_IPAddress)
        Me.Controls.Add(Me.lbl_Port)
        Me.Controls.Add(Me.edt_Port)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.btn_Apply)
        Me.Controls.Add(Me.btn_Remove)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_DataSource"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_DataSource"
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lv_Sources As System.Windows.Forms.ListView
    Friend WithEvents col_Type As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Source As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_State As System.Windows.Forms.ColumnHeader
    Friend WithEvents rb_Serial As System.Windows.Forms.RadioButton
    Friend WithEvents rb_TCP As System.Windows.Forms.RadioButton
    Friend WithEvents rb_UDP As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Portname As System.Windows.Forms.Label
    Friend WithEvents cmb_Portname As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Baudrate As System.Windows.Forms.Label
    Friend WithEvents cmb_Baudrate As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents edt_IPAddress As iptb.IPTextBox
    Friend WithEvents lbl_Port As System.Windows.Forms.Label
    Friend WithEvents edt_Port As System.Windows.Forms.TextBox
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Apply As System.Windows.Forms.Button
    Friend WithEvents btn_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
End Class
