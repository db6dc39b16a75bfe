<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Snapshot
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Snapshot))
        Me.btn_ScrapPic = New System.Windows.Forms.Button()
        Me.ButtonPics = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_CapturePic = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pic_Snapshot = New System.Windows.Forms.PictureBox()
        Me.pnl_LifePic = New System.Windows.Forms.Panel()
        Me.lbl_InfoPic = New TripCon.Classes.FocusLabel()
        Me.pnl_MxPEG = New AxMXPEG_ACTIVEXLib.AxMxPEG_ActiveX()
        CType(Me.pic_Snapshot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_MxPEG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_ScrapPic
        '
        Me.btn_ScrapPic.Enabled = False
        Me.btn_ScrapPic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ScrapPic.ImageIndex = 2
        Me.btn_ScrapPic.ImageList = Me.ButtonPics
        Me.btn_ScrapPic.Location = New System.Drawing.Point(149, 129)
        Me.btn_ScrapPic.Name = "btn_ScrapPic"
        Me.btn_ScrapPic.Size = New System.Drawing.Size(121, 23)
        Me.btn_ScrapPic.TabIndex = 21
        Me.btn_ScrapPic.Text = "Verwerfen"
        Me.btn_ScrapPic.UseVisualStyleBackColor = True
        '
        'ButtonPics
        '
        Me.ButtonPics.ImageStream = CType(resources.GetObject("ButtonPics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonPics.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ButtonPics.Images.SetKeyName(0, "close.bmp")
        Me.ButtonPics.Images.SetKeyName(1, "Image.bmp")
        Me.ButtonPics.Images.SetKeyName(2, "delete.bmp")
        Me.ButtonPics.Images.SetKeyName(3, "accept.bmp")
        '
        'btn_CapturePic
        '
        Me.btn_CapturePic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CapturePic.ImageIndex = 1
        Me.btn_CapturePic.ImageList = Me.ButtonPics
        Me.btn_CapturePic.Location = New System.Drawing.Point(149, 105)
        Me.btn_CapturePic.Name = "btn_CapturePic"
        Me.btn_CapturePic.Size = New System.Drawing.Size(121, 23)
        Me.btn_CapturePic.TabIndex = 20
        Me.btn_CapturePic.Text = "Aufnahme"
        Me.btn_CapturePic.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Enabled = False
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImageIndex = 3
        Me.btn_OK.ImageList = Me.ButtonPics
        Me.btn_OK.Location = New System.Drawing.Point(12, 170)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(120, 23)
        Me.btn_OK.TabIndex = 23
        Me.btn_OK.Text = "Übernehmen"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImageIndex = 0
        Me.btn_Close.ImageList = Me.ButtonPics
        Me.btn_Close.Location = New System.Drawing.Point(149, 170)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(121, 23)
        Me.btn_Close.TabIndex = 24
        Me.btn_Close.Text = "Abbrechen"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pic_Snapshot
        '
        Me.pic_Snapshot.BackColor = System.Drawing.Color.Transparent
        Me.pic_Snapshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Snapshot.Location = New System.Drawing.Point(12, 12)
        Me.pic_Snapshot.Name = "pic_Snapshot"
        Me.pic_Snapshot.Size = New System.Drawing.Size(120, 140)
        Me.pic_Snapshot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Snapshot.TabIndex = 22
        Me.pic_Snapshot.TabStop = False
        '
        'pnl_LifePic
        '
        Me.pnl_LifePic.Location = New System.Drawing.Point(150, 12)
        Me.pnl_LifePic.Name = "pnl_LifePic"
        Me.pnl_LifePic.Size = New System.Drawing.Size(120, 90)
        Me.pnl_LifePic.TabIndex = 25
        '
        'lbl_InfoPic
        '
        Me.lbl_InfoPic.AutoSize = True
        Me.lbl_InfoPic.BackColor = System.Drawing.Color.Transparent
        Me.lbl_InfoPic.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_InfoPic.ForeColor = System.Drawing.Color.Red
        Me.lbl_InfoPic.Location = New System.Drawing.Point(20, 77)
        Me.lbl_InfoPic.Name = "lbl_InfoPic"
        Me.lbl_InfoPic.Size = New System.Drawing.Size(109, 16)
        Me.lbl_InfoPic.TabIndex = 5
        Me.lbl_InfoPic.TabStop = True
        Me.lbl_InfoPic.Text = "Fehlgeschlagen"
        Me.lbl_InfoPic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_InfoPic.Visible = False
        '
        'pnl_MxPEG
        '
        Me.pnl_MxPEG.Enabled = True
        Me.pnl_MxPEG.Location = New System.Drawing.Point(150, 12)
        Me.pnl_MxPEG.Name = "pnl_MxPEG"
        Me.pnl_MxPEG.OcxState = CType(resources.GetObject("pnl_MxPEG.OcxState"), System.Windows.Forms.AxHost.State)
        Me.pnl_MxPEG.Size = New System.Drawing.Size(120, 90)
        Me.pnl_MxPEG.TabIndex = 26
        Me.pnl_MxPEG.Visible = False
        '
        'frm_Snapshot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(282, 203)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_MxPEG)
        Me.Controls.Add(Me.lbl_InfoPic)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.pic_Snapshot)
        Me.Controls.Add(Me.btn_ScrapPic)
        Me.Controls.Add(Me.btn_CapturePic)
        Me.Controls.Add(Me.pnl_LifePic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "frm_Snapshot"
        Me.Text = "Von Kamera aufnehmen"
        CType(Me.pic_Snapshot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_MxPEG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pic_Snapshot As System.Windows.Forms.PictureBox
    Friend WithEvents btn_ScrapPic As System.Windows.Forms.Button
    Friend WithEvents btn_CapturePic As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents pnl_LifePic As System.Windows.Forms.Panel
    Friend WithEvents lbl_InfoPic As TripCon.Classes.FocusLabel
    Friend WithEvents pnl_MxPEG As AxMXPEG_ACTIVEXLib.AxMxPEG_ActiveX

End Class
