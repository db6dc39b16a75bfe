' Builds the course and hemisphere context menus of frmMain, creates ready-made DialogStyle
' objects for the application's message boxes, and selects the video and audio capture devices.
' The chosen course is stored as a label ID in the LastKurs config row, and CheckLastKurs applies
' it again whenever the course menu is rebuilt. Each dialog factory builds a fresh ImageList
' holding as many images as there are button captions, in the same order, with fuchsia as the
' transparent colour. InitVideoDevices fills Cameras with two built-in entries and the stored
' cameras, then assigns SelectedCamera, whose setter switches the console picture style, connects
' the stream and enables capturing. InitAudioDevices picks a microphone, preferring the name saved
' as LastMicrophone.
#Region "Imports"

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection

Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Imports TripCon.TripConExportSerialisation
Imports TripCon.Classes

Imports TripconConsole

Imports System.EventArgs

Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.VideoCaptureLib
Imports OBLEVIO.RtspMediaControl

#End Region

Partial Public Class frmMain
    Inherits Form

#Region "Private declarations"

#End Region

#Region "Declarations"

#Region "ToolTip"

    Private Sub SaveLastKurs(ByVal LabelID As Integer)
        Dim pDV_Config As DV_Config
        'So kann man über den Status abfragen ob der alte Kurs gleich dem neuen ist
        pDV_Config = db.DK_Config.GetConfig(TConfig.LastKurs)
        pDV_Config.I = LabelID
        db.DK_Config.Update(pDV_Config)
    End Sub

    ''' <summary>
    ''' Rebuilds the course menu from scratch. The previous menu is disposed first, so repeated
    ''' calls do not keep the old strips alive.
    ''' </summary>
    Private Sub InitKursMenu()

        DisposeContextMenu(mnu_Kurs)
        mnu_Kurs = New AnimatedContextMenuStrip
        mnu_Kurs.Renderer = New OBLEVIO.Common.RadioCheckRenderer 'liegt in OBLEVIO.Common

        ' The item fields are reassigned before CheckLastKurs runs, so the stored course is
        ' applied while these fields hold the new items.
        it_MissKurs = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.KursMissweisenderKurs), Nothing, AddressOf Me.it_MissKurs_Click)
        mnu_Kurs.Items.Add(it_MissKurs)
        it_RechtKurs = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.KursRechtweisenderKurs), Nothing, AddressOf Me.it_RechtKurs_Click)
        mnu_Kurs.Items.Add(it_RechtKurs)

        CheckLastKurs()
        ' Attaching the menu to the course group box makes it the box's right-click menu.
        clive.gbx_Course.ContextMenuStrip = mnu_Kurs

    End Sub

    ''' <summary>
    ''' Any stored value above zero is passed on as a label ID. Zero or a negative value, for
    ''' example a config row that was never written, falls back to KursRechtweisenderKurs. Both
    ''' branches pass False as SetKurs's second argument.
    ''' </summary>
    Private Sub CheckLastKurs()
        Dim pDV_Config As DV_Config
        pDV_Config = db.DK_Config.GetConfig(TConfig.LastKurs)
        If pDV_Config.I > 0 Then
            SetKurs(pDV_Config.I, False)
        Else
            SetKurs(eLabelID.KursRechtweisenderKurs, False)
        End If
    End Sub


    ''' <summary>
    ''' The four hemisphere handlers pass only a sign, +1 or -1. SetLatitude and SetLongitude test
    ''' nothing except that sign.
    ''' </summary>
    Private Sub it_PosLat_N_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetLatitude(1)
    End Sub
    Private Sub it_PosLat_S_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetLatitude(-1)
    End Sub
    Private Sub it_PosLon_E_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetLongitude(1)
    End Sub
    Private Sub it_PosLon_W_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.SetLongitude(-1)
    End Sub
    ''' <summary>
    ''' Keeps N and S exclusive, like radio items: exactly one is checked, and the unit text of the
    ''' latitude input follows it. Zero counts as north. For example, -12.5 checks S and sets the
    ''' unit to the Breite_S text.
    ''' </summary>
    Private Sub SetLatitude(ByVal Latitude As Double)
        If Latitude >= 0 Then
            it_PosLat_N.CheckState = Windows.Forms.CheckState.Checked
            it_PosLat_S.CheckState = Windows.Forms.CheckState.Unchecked
            clive.ILLatitude.Unit = m_Translation.TT.GetText(eLabelID.Breite_N)
        Else
            it_PosLat_N.CheckState = Windows.Forms.CheckState.Unchecked
            it_PosLat_S.CheckState = Windows.Forms.CheckState.Checked
            clive.ILLatitude.Unit = m_Translation.TT.GetText(eLabelID.Breite_S)
        End If
    End Sub

    ''' <summary>
    ''' The longitude counterpart: the sign picks E or W, zero counts as east, and the unit text of
    ''' ILLongitude is set to match.
    ''' </summary>
    Private Sub SetLongitude(ByVal Longitude As Double)
        If Longitude >= 0 Then
            it_PosLon_E.CheckState = Windows.Forms.CheckState.Checked
            it_PosLon_W.CheckState = Windows.Forms.CheckState.Unchecked
            clive.ILLongitude.Unit = m_Translation.TT.GetText(eLabelID.Laenge_E)
        Else
            it_PosLon_E.CheckState = Windows.Forms.CheckState.Unchecked
            it_PosLon_W.CheckState = Windows.Forms.CheckState.Checked
            clive.ILLongitude.Unit = m_Translation.TT.GetText(eLabelID.Laenge_W)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the position menu: latitude items, a separator, then longitude items. The menu is
    ''' attached to the position group box.
    ''' </summary>
    Private Sub InitPositionMenu()

        DisposeContextMenu(mnu_Position)
        mnu_Position = New AnimatedContextMenuStrip
        mnu_Position.Renderer = New OBLEVIO.Common.RadioCheckRenderer 'liegt in OBLEVIO.Common

        it_PosLat_N = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.breite_N), Nothing, AddressOf Me.it_PosLat_N_Click)
        mnu_Position.Items.Add(it_PosLat_N)
        it_PosLat_S = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Breite_S), Nothing, AddressOf Me.it_PosLat_S_Click)
        mnu_Position.Items.Add(it_PosLat_S)

        ' In a context menu strip, adding the text "-" produces a separator line instead of a
        ' clickable item.
        mnu_Position.Items.Add("-")

        it_PosLon_E = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Laenge_E), Nothing, AddressOf Me.it_PosLon_E_Click)
        mnu_Position.Items.Add(it_PosLon_E)
        it_PosLon_W = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Laenge_W), Nothing, AddressOf Me.it_PosLon_W_Click)
        mnu_Position.Items.Add(it_PosLon_W)

        clive.gbx_Position.ContextMenuStrip = mnu_Position

        ' Every rebuild resets the menu to north and east. No stored hemisphere is read here.
        SetLatitude(1)
        SetLongitude(1)

    End Sub

    ''' <summary>
    ''' Copies the integer field of the Ereignistotzeit config row into m_Tools once. A later change
    ''' to the config row takes effect only after this runs again.
    ''' </summary>
    Private Sub InitEreignistotzeit()
        m_Tools.Ereignistotzeit = db.DK_Config.GetConfig(TConfig.Ereignistotzeit).I
    End Sub


    ''' <summary>
    ''' Each call returns a new DialogStyle with its own ImageList, so callers never share
    ''' instances. This one has a single OK button with the accept icon and no side images.
    ''' </summary>
    Friend Function Get_DlgStyle_Close(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_Close As DialogStyle
        dlgStyle_Close = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.accept)
        ' Pixels in the fuchsia colour are drawn transparent when the list's images are painted.
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_Close.ButtonImages = ailItemsImages
        dlgStyle_Close.ButtonStyle = DialogBox.eDialogButtonStyle.dbs_OK
        Return dlgStyle_Close
    End Function

    ''' <summary>
    ''' Error style: an OK button, message logging switched on, and the embedded bitmap named after
    ''' the form's namespace plus ".Error.bmp" on both sides.
    ''' </summary>
    Friend Function Get_DlgStyle_Error(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_Error As DialogStyle
        dlgStyle_Error = New DialogStyle(pOwner)
        dlgStyle_Error.LogMessage = True
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.accept)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_Error.ButtonImages = ailItemsImages
        ' The resource is read twice, so the left and right images are separate Bitmap objects,
        ' and each needs its own MakeTransparent call.
        dlgStyle_Error.LeftImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Error.bmp"))
        ' MakeTransparent changes the bitmap in place and does not return a copy.
        dlgStyle_Error.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_Error.RightImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Error.bmp"))
        dlgStyle_Error.RightImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_Error.ButtonStyle = DialogBox.eDialogButtonStyle.dbs_OK
        Return dlgStyle_Error
    End Function

    ''' <summary>
    ''' Overwrite or cancel, with warning images on both sides. The 1x1 bitmap fills image slot 0,
    ''' so the first button has no visible icon while the close icon stays at index 1 for the cancel
    ''' button.
    ''' </summary>
    Friend Function Get_DlgStyle_UeberschreibenAbbrechen(pOwner As Form) As DialogStyle
        Dim ailItemsImages As ImageList
        Dim dlgStyle_UeberschrabBr As DialogStyle
        dlgStyle_UeberschrabBr = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(New Bitmap(1, 1))
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_UeberschrabBr.ButtonImages = ailItemsImages
        ' Each read of a My.Resources image property returns a new Bitmap. Left and right are
        ' therefore distinct objects, each made transparent on its own.
        dlgStyle_UeberschrabBr.LeftImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.RightImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.RightImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.Buttons = {m_Translation.TT.GetText(eLabelID.UEberschreiben), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_UeberschrabBr
    End Function

    ''' <summary>
    ''' Same layout as Get_DlgStyle_UeberschreibenAbbrechen. Only the first caption differs: it uses
    ''' the WiederherstellungGrafikbeschreibung text.
    ''' </summary>
    Friend Function Get_DlgStyle_WiederherstellenAbbrechen(pOwner As Form) As DialogStyle
        Dim ailItemsImages As ImageList
        Dim dlgStyle_UeberschrabBr As DialogStyle
        dlgStyle_UeberschrabBr = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(New Bitmap(1, 1))
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_UeberschrabBr.ButtonImages = ailItemsImages
        dlgStyle_UeberschrabBr.LeftImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.RightImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.RightImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.Buttons = {m_Translation.TT.GetText(eLabelID.WiederherstellungGrafikbeschreibung), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_UeberschrabBr
    End Function

    ''' <summary>
    ''' Same layout again, with the FaraBackupErstellen text on the first button.
    ''' </summary>
    Friend Function Get_DlgStyle_DBErzeugenAbbrechen(pOwner As Form) As DialogStyle
        Dim ailItemsImages As ImageList
        Dim dlgStyle_UeberschrabBr As DialogStyle
        dlgStyle_UeberschrabBr = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(New Bitmap(1, 1))
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_UeberschrabBr.ButtonImages = ailItemsImages
        dlgStyle_UeberschrabBr.LeftImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.RightImage = My.Resources.achtung
        dlgStyle_UeberschrabBr.RightImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_UeberschrabBr.Buttons = {m_Translation.TT.GetText(eLabelID.FaraBackupErstellen), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_UeberschrabBr
    End Function

    ''' <summary>
    ''' Delete or cancel, with delete and close icons. The embedded ".Frage.bmp" resource is shown
    ''' on the left only, and no right image is set.
    ''' </summary>
    Friend Function Get_DlgStyle_DelOrNot(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_DelorNot As DialogStyle
        dlgStyle_DelorNot = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.delete)
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_DelorNot.ButtonImages = ailItemsImages
        dlgStyle_DelorNot.LeftImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Frage.bmp"))
        dlgStyle_DelorNot.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_DelorNot.Buttons = {m_Translation.TT.GetText(eLabelID.DlgDelYes), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_DelorNot
    End Function

    ''' <summary>
    ''' Uses the same button icons as Get_DlgStyle_DelOrNot, but shows warning images on both sides
    ''' and the ClearEreignis caption on the first button.
    ''' </summary>
    Friend Function Get_DlgStyle_ClearOrNot(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_DelorNot As DialogStyle
        dlgStyle_DelorNot = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.delete)
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_DelorNot.ButtonImages = ailItemsImages
        dlgStyle_DelorNot.LeftImage = My.Resources.achtung
        dlgStyle_DelorNot.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_DelorNot.RightImage = My.Resources.achtung
        dlgStyle_DelorNot.RightImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_DelorNot.Buttons = {m_Translation.TT.GetText(eLabelID.ClearEreignis), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_DelorNot
    End Function

    ''' <summary>
    ''' Three buttons in the order save, don't save, cancel. The icons save, delete and close follow
    ''' that order.
    ''' </summary>
    Friend Function Get_DlgStyle_SaveOrNotOrAbort(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_SaveorNotOrAbort As DialogStyle
        dlgStyle_SaveorNotOrAbort = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.save)
        ailItemsImages.Images.Add(My.Resources.delete)
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_SaveorNotOrAbort.ButtonImages = ailItemsImages
        dlgStyle_SaveorNotOrAbort.LeftImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Frage.bmp"))
        dlgStyle_SaveorNotOrAbort.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_SaveorNotOrAbort.Buttons = {m_Translation.TT.GetText(eLabelID.DlgSaveYes), m_Translation.TT.GetText(eLabelID.DlgSaveNo), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_SaveorNotOrAbort
    End Function

    ''' <summary>
    ''' Three buttons whose first two icons come from the embedded boat bitmaps, followed by the
    ''' close icon. The question bitmap is shown on both sides.
    ''' </summary>
    Friend Function Get_DlgStyle_SegelMotorCancel(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_SegelMotorOrAbort As DialogStyle
        dlgStyle_SegelMotorOrAbort = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".segelboot.bmp")))
        ailItemsImages.Images.Add(GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".motorboot.bmp")))
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_SegelMotorOrAbort.ButtonImages = ailItemsImages
        dlgStyle_SegelMotorOrAbort.LeftImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Frage.bmp"))
        dlgStyle_SegelMotorOrAbort.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        ' The right image is the same Bitmap object as the left, so the single MakeTransparent
        ' call above covers both.
        dlgStyle_SegelMotorOrAbort.RightImage = dlgStyle_SegelMotorOrAbort.LeftImage
        dlgStyle_SegelMotorOrAbort.Buttons = {m_Translation.TT.GetText(eLabelID.DlgSegelboot), m_Translation.TT.GetText(eLabelID.DlgMotorboot), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_SegelMotorOrAbort
    End Function

    ''' <summary>
    ''' Confirms ending with the accept and close icons. As in the boat dialog, one question bitmap
    ''' object is shared by both sides.
    ''' </summary>
    Friend Function Get_DlgStyle_BeendenOrNot(pOwner As Form) As DialogStyle
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim ailItemsImages As ImageList
        Dim dlgStyle_BeendenOrNot As DialogStyle
        dlgStyle_BeendenOrNot = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.accept)
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_BeendenOrNot.ButtonImages = ailItemsImages
        dlgStyle_BeendenOrNot.LeftImage = GetImageFromStream(Ass.GetManifestResourceStream(Me.GetType.Namespace & ".Frage.bmp"))
        dlgStyle_BeendenOrNot.LeftImage.MakeTransparent(Color.FromKnownColor(KnownColor.Fuchsia))
        dlgStyle_BeendenOrNot.RightImage = dlgStyle_BeendenOrNot.LeftImage
        dlgStyle_BeendenOrNot.Buttons = {m_Translation.TT.GetText(eLabelID.DlgYesEnde), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_BeendenOrNot
    End Function
    ''' <summary>
    ''' Start-trip confirmation with a flag icon and a cancel button. It has no side images.
    ''' </summary>
    Friend Function Get_DlgStyle_StarttripAbbrechen(pOwner As Form) As DialogStyle
        Dim ailItemsImages As ImageList
        Dim dlgStyle_StarttripOrNot As DialogStyle
        dlgStyle_StarttripOrNot = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(My.Resources.flag_From)
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_StarttripOrNot.ButtonImages = ailItemsImages
        dlgStyle_StarttripOrNot.Buttons = {m_Translation.TT.GetText(eLabelID.DlgStarttripYes), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_StarttripOrNot
    End Function

    ''' <summary>
    ''' Quick info or cancel. The 1x1 placeholder leaves the first button without an icon.
    ''' </summary>
    Friend Function Get_DlgStyle_QuickinfoAbbrechen(pOwner As Form) As DialogStyle
        Dim ailItemsImages As ImageList
        Dim dlgStyle_QuickinfoAbbrechen As DialogStyle
        dlgStyle_QuickinfoAbbrechen = New DialogStyle(pOwner)
        ailItemsImages = New System.Windows.Forms.ImageList()
        ailItemsImages.Images.Add(New Bitmap(1, 1))
        ailItemsImages.Images.Add(My.Resources.close)
        ailItemsImages.TransparentColor = Color.FromKnownColor(KnownColor.Fuchsia)
        dlgStyle_QuickinfoAbbrechen.ButtonImages = ailItemsImages
        dlgStyle_QuickinfoAbbrechen.Buttons = {m_Translation.TT.GetText(eLabelID.DlgQuickInfo), m_Translation.TT.GetText(eLabelID.Abbrechen)}
        Return dlgStyle_QuickinfoAbbrechen
    End Function

#Region "Video"

    ''' <summary>
    ''' Gibt die selektierte Kamera zurück.
    ''' </summary>
    ''' <returns>DBConnector.def.DC_Camera</returns>
    Friend Property SelectedCamera As DC_Camera
        Get
            Return _SelectedCamera
        End Get
        Set(value As DC_Camera)
            ' Snapshot timing and the play-before-snapshot flag are reset on every assignment,
            ' even when the same camera is set again.
            _SnapshotInTime = Date.MaxValue
            _SnapshotSeconds = 0
            _PlayMultimediaBeforeCreateSnapshot = False
            _SelectedCamera = value
            ' The value must not be Nothing: Comment and Type are read without a check.
            clive.gbx_Picture.Text = value.Comment
            ' Only the GoPro and GoFree branches set this flag. It decides the capture button
            ' state at the end.
            Dim pConnectFailed As Boolean = False

            Select Case value.Type

                ' LastCamera is not touched here, so the previously remembered camera name
                ' survives choosing no camera.
                Case eCameraType.CAM_NO
                    m_Tools.ManualImageSource = eImageSource.Undefined
                    clive.PictureStyle = uc_Console.ePictureStyle.Disable

                    SetWithoutCamera()


                Case eCameraType.CAM_WEBCAM
                    m_Tools.ManualImageSource = eImageSource.Webcam
                    LastCamera = value.Name

                    ' While a snapshot is shown, the live view stays disabled and the webcam
                    ' stream is not started.
                    If Me.ShowSnapshot Then
                        clive.PictureStyle = uc_Console.ePictureStyle.Disable
                    Else
                        clive.PictureStyle = uc_Console.ePictureStyle.Webcam
                        SetWithWebcam(clive.pnl_Lifestream)
                    End If


                Case eCameraType.CAM_MXPEG
                    m_Tools.ManualImageSource = eImageSource.Webcam
                    LastCamera = value.Name
                    If Me.ShowSnapshot Then
                        clive.PictureStyle = uc_Console.ePictureStyle.Disable
                    Else
                        clive.PictureStyle = uc_Console.ePictureStyle.MxPEG
                    End If
                    ' Name is used as the camera's IP address. Errors from setting the control's
                    ' properties are ignored, so selection continues and pConnectFailed stays
                    ' False.
                    Try
                        ax_MxPEG.IP = value.Name
                        ax_MxPEG.ScaleImage = "Fit"
                    Catch
                    End Try

                Case eCameraType.CAM_GOPROHERO5
                    m_Tools.ManualImageSource = eImageSource.Webcam
                    LastCamera = value.Name
                    If Me.ShowSnapshot Then
                        clive.PictureStyle = uc_Console.ePictureStyle.Disable
                    Else
                        clive.PictureStyle = uc_Console.ePictureStyle.GoPro
                    End If
                    Try
                        ' The GoPro is only connected when it reports itself available. Otherwise
                        ' the user gets a message, and the picture style chosen above remains.
                        ' Exceptions from connecting are reported.
                        If GoProHero5.isAvailable Then
                            ' A GoPro that reports itself unavailable leaves pConnectFailed False,
                            ' so the capture button is still enabled further down.
                            ax_RTSP.connect(Me.Handle, GoProHero5.getStreamUrl(), value.Name)
                        Else
                            MessageBox.Show(m_Translation.TT.GetText(eLabelID.GoProHero5_NotAvailable))
                        End If
                    Catch ex As Exception
                        pConnectFailed = True
                        DialogBox.Show(ex.Message, Me.DlgStyle_Close, 0, 0)
                    End Try

                Case eCameraType.CAM_GOFREE
                    m_Tools.ManualImageSource = eImageSource.MFD
                    LastCamera = value.Name
                    If Me.ShowSnapshot Then
                        clive.PictureStyle = uc_Console.ePictureStyle.Disable
                    Else
                        clive.PictureStyle = uc_Console.ePictureStyle.GoFree
                    End If
                    Try
                        ' GoFree receives both Name and Comment. The image source is MFD, not
                        ' Webcam.
                        ax_GoFree.connect(Me.Handle, value.Name, value.Comment)
                    Catch ex As Exception
                        pConnectFailed = True
                        DialogBox.Show(ex.Message, Me.DlgStyle_Close, 0, 0)
                    End Try

                Case eCameraType.CAM_MANUEL
                    m_Tools.ManualImageSource = eImageSource.File

                    'set Without Camera in MODEL
                    SetWithoutCamera()
                    ' HandleMsg is True only while the file picker from uc_AddFoto is open.
                    Me.HandleMsg = True
                    Dim filename As String = uc_AddFoto.GetFilename(Me)
                    Me.HandleMsg = False
                    ' If FileExists reports no file, for example when no file was picked, nothing
                    ' is loaded and the camera stays selected without a picture.
                    If FileExists(filename) Then
                        Dim f As New System.IO.FileInfo(filename)
                        Try
                            ' Image.FromFile keeps the file locked until the image is disposed.
                            ' Copying it into _ManuellSnapshot and disposing it right away
                            ' releases the file while the picture is still shown.
                            Dim dataImage As Image = Image.FromFile(filename)

                            If (Not (dataImage) Is Nothing) Then
                                Me._ManuellSnapshot = New IO.MemoryStream
                                'gbx_Picture wird auch im Uc_Console gesetzt
                                clive.gbx_Picture.ContextMenuStrip = Nothing
                                clive.gbx_Picture.Text = f.Name
                                ' The copy is always saved as BMP, whatever the source format. A
                                ' JPEG file, for example, ends up as bitmap bytes in the stream.
                                dataImage.Save(Me._ManuellSnapshot, Drawing.Imaging.ImageFormat.Bmp)
                                dataImage.Dispose()
                                clive.pic_Image.Image = GetImageFromStream(Me._ManuellSnapshot)
                                Me.pWithManSnapshot = True

                                ' The ShowSnapshot setter switches the console to the disabled
                                ' live view.
                                Me.ShowSnapshot = True

                                'set pict in MODEL
                                Me.SetWithPicture()
                                clive.LabelInfoPicture = String.Empty

                                ' With a picture loaded, capturing is off, trashing is on, and
                                ' focus moves to the trash button so the picture can be discarded
                                ' at once.
                                clive.pic_Image.Enabled = True
                                clive.btn_CapturePicture.Enabled = False
                                clive.btn_TrashPicture.Enabled = True
                                clive.btn_TrashPicture.Focus()

                            End If
                        Catch ex As Exception
                        End Try
                    End If


            End Select

            ' The four live camera types enable capturing unless their connection attempt failed.
            ' No camera and the manual file entry always disable it.
            Select Case Me.getSelectedCameraType
                Case eCameraType.CAM_WEBCAM, eCameraType.CAM_MXPEG, eCameraType.CAM_GOFREE, eCameraType.CAM_GOPROHERO5
                    'oktober2010
                    clive.btn_CapturePicture.Enabled = Not pConnectFailed

                Case Else
                    clive.btn_CapturePicture.Enabled = False
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Shadows _ShowSnapShot and changes only the console picture style. Streams are neither
    ''' started nor stopped here.
    ''' </summary>
    Private Property ShowSnapshot As Boolean
        Get
            Return _ShowSnapShot
        End Get
        Set(value As Boolean)
            _ShowSnapShot = value

            ' True always disables the live view. False picks the view from the camera type; any
            ' type not listed here, including no camera, gets Manual.
            If value Then
                clive.PictureStyle = uc_Console.ePictureStyle.Disable
            Else
                If Me.getSelectedCameraType = eCameraType.CAM_WEBCAM Then
                    clive.PictureStyle = uc_Console.ePictureStyle.Webcam
                ElseIf Me.getSelectedCameraType = eCameraType.CAM_MXPEG Then
                    clive.PictureStyle = uc_Console.ePictureStyle.MxPEG
                ElseIf Me.getSelectedCameraType = eCameraType.CAM_GOFREE Then
                    clive.PictureStyle = uc_Console.ePictureStyle.GoFree
                ElseIf Me.getSelectedCameraType = eCameraType.CAM_GOPROHERO5 Then
                    clive.PictureStyle = uc_Console.ePictureStyle.GoPro
                Else
                    clive.PictureStyle = uc_Console.ePictureStyle.Manual
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the camera list and reselects a camera. The current picture is discarded first by
    ''' calling the scrap handler directly.
    ''' </summary>
    Friend Sub InitVideoDevices()

        Dim NoCamera As DC_Camera
        Dim DlgFloppy As DC_Camera
        Dim pSelectedCamera As DC_Camera

        Try

            btn_ScrapPic_Click(Nothing, New EventArgs)
            Me.Cameras.Clear()

            ' Two built-in entries always come first: no camera, then the picture-file entry. No
            ' camera is the default selection if no later rule picks another.
            NoCamera = New DC_Camera
            NoCamera.Comment = m_Translation.TT.GetText(eLabelID.DlgNoCamera)
            NoCamera.Type = eCameraType.CAM_NO
            NoCamera.Name = String.Empty
            Me.Cameras.Add(NoCamera)
            pSelectedCamera = NoCamera

            DlgFloppy = New DC_Camera
            DlgFloppy.Comment = m_Translation.TT.GetText(eLabelID.DlgFloppyPictureFile)
            DlgFloppy.Type = eCameraType.CAM_MANUEL
            DlgFloppy.Name = String.Empty
            Me.Cameras.Add(DlgFloppy)

            'LastMicrophone
            _LastMicrophone = db.DK_Config.GetConfig(TConfig.LastMicrophone).S
            ' The remembered camera name comes from the string field of the UseWebcam config row.
            _LastCamera = db.DK_Config.GetConfig(TConfig.UseWebcam).S
            ' DirectShow video devices are enumerated once, and every stored webcam is checked
            ' against this snapshot.
            Dim deviceList As DirectShowLib.DsDevice() = CameraPreviewCaptureSnapshot.getVideoDevices

            Dim pListeCamera As List(Of DC_Camera) = db.DK_Camera.GetListeCamera
            For Each c As DC_Camera In pListeCamera
                ' A stored webcam is listed only if a connected device has the same name, compared
                ' case-insensitively; "usb camera" matches "USB Camera". Exit For stops at the
                ' first match, so the camera is added once even if several devices share that
                ' name.
                If c.Type = eCameraType.CAM_WEBCAM Then
                    For Each dev As DirectShowLib.DsDevice In deviceList
                        If String.Compare(dev.Name, c.Name, True) = 0 Then
                            Me.Cameras.Add(c)
                            If String.Compare(c.Name, Me.LastCamera, True) = 0 Then
                                pSelectedCamera = c
                            End If
                            Exit For
                        End If
                    Next
                ElseIf c.Type = eCameraType.CAM_GOPROHERO5 Then
                    Me.Cameras.Add(c)
                    If String.Compare(c.Name, Me.LastCamera, True) = 0 Then
                        pSelectedCamera = c
                    End If
                ElseIf c.Type = eCameraType.CAM_MXPEG Then
                    Me.Cameras.Add(c)
                    If String.Compare(c.Name, Me.LastCamera, True) = 0 Then
                        pSelectedCamera = c
                    End If
                ElseIf c.Type = eCameraType.CAM_GOFREE Then
                    Me.Cameras.Add(c)
                    If String.Compare(c.Name, Me.LastCamera, True) = 0 Then
                        pSelectedCamera = c
                    End If
                End If
            Next

            ' NoCamera is reused here. When m_Tools reports a GoFree camera, it is appended and
            ' always selected, overriding any LastCamera match.
            NoCamera = m_Tools.getGoFreeCamera
            If (Not (NoCamera) Is Nothing) Then
                Me.Cameras.Add(NoCamera)
                pSelectedCamera = NoCamera
            End If

            ' Assigning through the property runs its setter, which applies the picture style,
            ' connects the device and sets the capture button.
            Me.SelectedCamera = pSelectedCamera

            'Okt2010
            Me.InitLifeBildMenu()

        Catch ex As Exception
            ' Any exception is shown in the close-style dialog. Work done before the failure, such
            ' as clearing Cameras, is not undone.
            DialogBox.Show(ex.Message, Me.DlgStyle_Close, 0, 0)
        End Try

    End Sub
#End Region

#Region "Audio"

    ''' <summary>
    ''' The first enumerated input becomes the default. A device whose name equals LastMicrophone
    ''' replaces it, and with duplicate names the last one wins. An empty list leaves AudioDevice as
    ''' Nothing.
    ''' </summary>
    Friend Sub InitAudioDevices()

        Dim MicAudioDevice As DirectShowLib.DsDevice = Nothing

        Dim filters As List(Of DirectShowLib.DsDevice) = GetAudioDevices()
        For Each info As DirectShowLib.DsDevice In filters
            If (MicAudioDevice Is Nothing) Then
                MicAudioDevice = info
            End If
            ' This uses the = operator on names, unlike the String.Compare(..., True) comparisons
            ' used for cameras.
            If info.Name = Me.LastMicrophone Then
                MicAudioDevice = info
            End If
        Next

        clive.lstAudioDevices = filters
        clive.AudioDevice = MicAudioDevice

    End Sub

    ''' <summary>
    ''' Enumerates the DirectShow audio input category fresh on every call and copies the array into
    ''' a new List.
    ''' </summary>
    Private Function GetAudioDevices() As List(Of DirectShowLib.DsDevice)
        Dim ListeAudioDevices As New List(Of DirectShowLib.DsDevice)
        Dim AudioDevices() As DirectShowLib.DsDevice

        AudioDevices = DirectShowLib.DsDevice.GetDevicesOfCat(DirectShowLib.FilterCategory.AudioInputDevice)
        For Each device As DirectShowLib.DsDevice In AudioDevices
            ListeAudioDevices.Add(device)
        Next

        Return ListeAudioDevices
    End Function

    ''' <summary>
    ''' Returns False for Nothing. Otherwise it enumerates the audio inputs again and returns True
    ''' if any of their monikers equals the given one.
    ''' </summary>
    Private Function IsValidAudioFilter(ByVal o As DirectShowLib.DsDevice) As Boolean

        Dim retVal As Boolean = False

        If (Not (o) Is Nothing) Then

            For Each info As DirectShowLib.DsDevice In Me.GetAudioDevices
                ' IMoniker.IsEqual returns S_OK, which is 0, when the monikers are equal. That is
                ' why equality is tested against 0.
                If (info.Mon.IsEqual(o.Mon) = 0) Then
                    retVal = True
                    Exit For
                End If
            Next
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Returns the first current DirectShow video device whose name matches LastCamera
    ''' case-insensitively. If no name matches, retVal keeps its default of Nothing.
    ''' </summary>
    Friend Function GetVDevice() As DirectShowLib.DsDevice

        Dim retVal As DirectShowLib.DsDevice

        Dim VideoDevices As DirectShowLib.DsDevice()
        VideoDevices = CameraPreviewCaptureSnapshot.getVideoDevices

        For Each info As DirectShowLib.DsDevice In VideoDevices
            If String.Compare(info.Name, Me.LastCamera, True) = 0 Then
                retVal = info
                Exit For
            End If
        Next

        Return retVal

    End Function

#End Region

#End Region

#End Region

End Class
