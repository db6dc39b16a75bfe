<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UploadQueue
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_UploadQueue))
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.lv = New System.Windows.Forms.ListView()
        Me.col_TripDZ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Logevent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Size = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Delete = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctx_EntryList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.it_remove = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbl_TxBytes = New System.Windows.Forms.Label()
        Me.btn_NextTry = New System.Windows.Forms.Button()
        Me.col_Target = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctx_EntryList.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageKey = "OK.bmp"
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(739, 500)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(167, 31)
        Me.btn_Close.TabIndex = 0
        Me.btn_Close.Text = "c l o s e"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "OK.bmp")
        '
        'lv
        '
        Me.lv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_TripDZ, Me.col_Logevent, Me.col_Size, Me.col_Status, Me.col_Target, Me.col_Delete})
        Me.lv.ContextMenuStrip = Me.ctx_EntryList
        Me.lv.FullRowSelect = True
        Me.lv.HideSelection = False
        Me.lv.Location = New System.Drawing.Point(16, 15)
        Me.lv.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(888, 477)
        Me.lv.TabIndex = 1
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'col_TripDZ
        '
        Me.col_TripDZ.Text = "TripDZ"
        Me.col_TripDZ.Width = 150
        '
        'col_Logevent
        '
        Me.col_Logevent.Text = "Logevent"
        Me.col_Logevent.Width = 225
        '
        'col_Size
        '
        Me.col_Size.Text = "Größe"
        Me.col_Size.Width = 125
        '
        'col_Status
        '
        Me.col_Status.Text = "Status"
        Me.col_Status.Width = 125
        '
        'col_Delete
        '
        Me.col_Delete.Text = ""
        Me.col_Delete.Width = 75
        '
        'ctx_EntryList
        '
        Me.ctx_EntryList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctx_EntryList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.it_remove})
        Me.ctx_EntryList.Name = "ctx_EntryList"
        Me.ctx_EntryList.Size = New System.Drawing.Size(133, 30)
        Me.ctx_EntryList.Text = "löschen"
        '
        'it_remove
        '
        Me.it_remove.Image = My.Resources.Resources.delete
        Me.it_remove.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.it_remove.Name = "it_remove"
        Me.it_remove.Size = New System.Drawing.Size(132, 26)
        Me.it_remove.Text = "löschen"
        '
        'lbl_TxBytes
        '
        Me.lbl_TxBytes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_TxBytes.AutoSize = True
        Me.lbl_TxBytes.Location = New System.Drawing.Point(16, 507)
        Me.lbl_TxBytes.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_TxBytes.Name = "lbl_TxBytes"
        Me.lbl_TxBytes.Size = New System.Drawing.Size(82, 17)
        Me.lbl_TxBytes.TabIndex = 2
        Me.lbl_TxBytes.Text = "übertragen:"
        '
        'btn_NextTry
        '
        Me.btn_NextTry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_NextTry.Location = New System.Drawing.Point(523, 500)
        Me.btn_NextTry.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_NextTry.Name = "btn_NextTry"
        Me.btn_NextTry.Size = New System.Drawing.Size(208, 31)
        Me.btn_NextTry.TabIndex = 4
        Me.btn_NextTry.Text = "Nächster Versuch in 00:00"
        Me.btn_NextTry.UseVisualStyleBackColor = True
        Me.btn_NextTry.Visible = False
        '
        'col_Target
        '
        Me.col_Target.Text = "Ziel"
        Me.col_Target.Width = 80
        '
        'frm_UploadQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(921, 543)
        Me.Controls.Add(Me.btn_NextTry)
        Me.Controls.Add(Me.lbl_TxBytes)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_UploadQueue"
        Me.Text = "frm_AutoUploadQueue"
        Me.ctx_EntryList.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lv As ListView
    Friend WithEvents col_TripDZ As ColumnHeader
    Friend WithEvents col_Logevent As ColumnHeader
    Friend WithEvents col_Size As ColumnHeader
    Friend WithEvents col_Status As ColumnHeader
    Friend WithEvents col_Delete As ColumnHeader
    Friend WithEvents lbl_TxBytes As Label
    Friend WithEvents ButtonPics As ImageList
    Friend WithEvents ctx_EntryList As ContextMenuStrip
    Friend WithEvents it_remove As ToolStripMenuItem
    Friend WithEvents btn_NextTry As Button
    Friend WithEvents col_Target As ColumnHeader
End Class
