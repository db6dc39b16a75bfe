' Shows a mirrored remote screen in a window and forwards the user's touches, zoom keys and button
' keys to the remote through a MirrorProtocol connection. Shown connects the picture control and
' FormClosing disconnects it. Mouse moves over the panel are converted into remote screen
' coordinates held in xRemote/yRemote, which the touch handlers then send. Zoom runs either as a
' timed key-hold sequence from the mouse wheel, guarded by ZoomBlocked, or as a press on
' button-down and a release on button-up. Every send first requires remote to be non-Nothing and
' authenticated.
Option Strict On
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.GoFreeLibrary.MirrorProtocol

Public Class frm_MFDControl
    ''' <summary>
    ''' Held from the constructor until Shown passes it to pic.connect.
    ''' </summary>
    Dim url As String = String.Empty
    Private remote As MirrorProtocol
    ''' <summary>
    ''' Set before a wheel zoom sequence starts and cleared in its Finally block, so wheel events
    ''' pumped by DoEvents during the sequence are dropped, not queued.
    ''' </summary>
    Dim ZoomBlocked As Boolean = False
    ''' <summary>
    ''' True only between panel MouseDown and MouseUp, and only then does MouseMove send Move
    ''' touches.
    ''' </summary>
    Dim CanMove As Boolean = False
    ''' <summary>
    ''' Set once a Move touch has been sent, so the following Click sends no Down touch and a drag
    ''' is not also taken as a tap; Click clears it again.
    ''' </summary>
    Dim ScreenMoved As Boolean = False
    ''' <summary>
    ''' Last remote-screen position computed by MouseMove; it stays -1 until the first move, so an
    ''' earlier touch is sent at (-1, -1).
    ''' </summary>
    Dim xRemote As Integer = -1
    Dim yRemote As Integer = -1


    ''' <summary>
    ''' remote may be Nothing; every handler checks before sending.
    ''' </summary>
    Sub New(ByVal url As String, ByVal remote As MirrorProtocol)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Must follow InitializeComponent, because it writes to controls that method creates.
        TranslateGUI()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.url = url
        Me.remote = remote

        AddHandler MouseWheel, AddressOf frm_Video_MouseWheel
    End Sub

    Private Sub TranslateGUI()
        ' The localized text's placeholder receives the "©" sign.
        lbl_Copyright.Text = String.Format(TT.GetText(eLabelID.MSGID_ExternalControl_MirroringCopyright), "©")

        btn_Page.Text = TT.GetText(eLabelID.MSGID_ExternalControl_Page)
        btn_Menu.Text = TT.GetText(eLabelID.MSGID_ExternalControl_Menu)
        btn_ZoomIn.Text = TT.GetText(eLabelID.MSGID_ExternalControl_ZoomIn)
        btn_ZoomOut.Text = TT.GetText(eLabelID.MSGID_ExternalControl_ZoomOut)

    End Sub

    ''' <summary>
    ''' Negative delta zooms out, zero or positive zooms in; ZoomBlocked is set before the sequence
    ''' so re-entry through DoEvents is ignored.
    ''' </summary>
    Private Sub frm_Video_MouseWheel(sender As Object, e As MouseEventArgs)
        If Not ZoomBlocked Then
            ZoomBlocked = True
            If e.Delta < 0 Then
                HandleZoomOut()
            Else
                HandleZoomIn()
            End If
        End If

    End Sub

    Private Sub frm_Video_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Connects the picture control with this form's window handle, the stored URL and the
        ' selected MFD's name.
        pic.connect(Handle, url, m_Tools.SelectedMFD.Name)
    End Sub

    Private Sub frm_Video_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        pic.disconnect()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' WinForms raises Click before MouseUp, so a tap sends Down here and then Cancel from MouseUp;
    ''' after a drag this Click only clears ScreenMoved.
    ''' </summary>
    Private Sub pnl_NSSControl_Click(sender As Object, e As EventArgs) Handles pnl_NSSControl.Click
        If Not ScreenMoved Then
            If m_Tools.lic.AllowMFDControl Then
                If Not remote Is Nothing Then
                    If remote.isAuthenticated Then
                        remote.sendTouchAtPointX(xRemote, yRemote, eTouchType.Down, 1)
                        ' Short pause on the UI thread after each send, also used by the other
                        ' senders.
                        System.Threading.Thread.Sleep(10)
                    End If
                End If
            Else
                MessageBox.Show(TT.GetText(eLabelID.MSGID_ExternalControl_FeatureNotAvailable))
            End If
        Else
            ScreenMoved = False
        End If
    End Sub

    Private Sub pnl_NSSControl_MouseDown(sender As Object, e As MouseEventArgs) Handles pnl_NSSControl.MouseDown
        CanMove = True
    End Sub

    ''' <summary>
    ''' Always ends the drag and sends Cancel at the last computed position; an unauthenticated
    ''' remote produces the disconnected message instead.
    ''' </summary>
    Private Sub pnl_NSSControl_MouseUp(sender As Object, e As MouseEventArgs) Handles pnl_NSSControl.MouseUp
        CanMove = False
        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                remote.sendTouchAtPointX(xRemote, yRemote, eTouchType.Cancel, 0)
            Else
                MessageBox.Show(TT.GetText(eLabelID.MSGID_ExternalControl_RemoteDisconnected))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Coordinates are recomputed on every move, even with no button held, so a Click uses the
    ''' current hover position.
    ''' </summary>
    Private Sub pnl_NSSControl_MouseMove(sender As Object, e As MouseEventArgs) Handles pnl_NSSControl.MouseMove
        If Not remote Is Nothing Then
            Dim src = New Point(e.X, e.Y)
            Dim relativePoint = calculateRelativeCursorPosition(src.X, src.Y)
            xRemote = relativePoint.X
            yRemote = relativePoint.Y

            If CanMove Then
                If Not remote Is Nothing Then
                    If remote.isAuthenticated Then
                        ScreenMoved = True
                        remote.sendTouchAtPointX(xRemote, yRemote, eTouchType.Move, 1)
                        System.Threading.Thread.Sleep(10)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Releases key 74 (the key StartZoomOut presses), presses 78, holds it for 26 loop passes of
    ''' about 10 ms each while pumping messages, then releases it.
    ''' </summary>
    Private Sub HandleZoomIn()
        Try

            If Not remote Is Nothing Then
                If remote.isAuthenticated Then
                    remote.SendKey(74, 0)
                    System.Threading.Thread.Sleep(10)
                    remote.SendKey(78, 1)

                    For i As Integer = 0 To 25
                        System.Threading.Thread.Sleep(10)
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    remote.SendKey(78, 0)
                    System.Threading.Thread.Sleep(10)
                End If
            End If
        Finally
            ' Runs even if a send throws, so the wheel is never left blocked.
            ZoomBlocked = False
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as HandleZoomIn with keys 74 and 78 swapped.
    ''' </summary>
    Private Sub HandleZoomOut()
        Try
            If Not remote Is Nothing Then
                If remote.isAuthenticated Then
                    remote.SendKey(78, 0)
                    System.Threading.Thread.Sleep(10)
                    remote.SendKey(74, 1)

                    For i As Integer = 0 To 25
                        System.Threading.Thread.Sleep(10)
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    remote.SendKey(74, 0)
                    System.Threading.Thread.Sleep(10)
                End If
            End If
        Finally
            ZoomBlocked = False
        End Try

    End Sub

    ''' <summary>
    ''' Sends a press and a release of F1 ten milliseconds apart; without the licence flag only a
    ''' message is shown.
    ''' </summary>
    Private Sub btn_Page_Click(sender As Object, e As EventArgs) Handles btn_Page.Click
        If m_Tools.lic.AllowMFDControl Then
            If Not remote Is Nothing Then
                If remote.isAuthenticated Then
                    remote.SendKey(eKeyType.KEY_F1, eKeyEventType.KEY_PRESSED)
                    System.Threading.Thread.Sleep(10)
                    remote.SendKey(eKeyType.KEY_F1, eKeyEventType.KEY_RELEASED)
                End If
            End If
        Else
            MessageBox.Show(TT.GetText(eLabelID.MSGID_ExternalControl_FeatureNotAvailable))
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the Page button, using F2.
    ''' </summary>
    Private Sub btn_Menu_Click(sender As Object, e As EventArgs) Handles btn_Menu.Click
        If m_Tools.lic.AllowMFDControl Then
            If Not remote Is Nothing Then
                If remote.isAuthenticated Then
                    remote.SendKey(eKeyType.KEY_F2, eKeyEventType.KEY_PRESSED)
                    System.Threading.Thread.Sleep(10)
                    remote.SendKey(eKeyType.KEY_F2, eKeyEventType.KEY_RELEASED)
                End If
            End If
        Else
            MessageBox.Show(TT.GetText(eLabelID.MSGID_ExternalControl_FeatureNotAvailable))
        End If
    End Sub

    ''' <summary>
    ''' Zoom keeps going for as long as the button is held: MouseDown sends the press and MouseUp
    ''' sends the release.
    ''' </summary>
    Private Sub btn_ZoomOut_MouseDown(sender As Object, e As MouseEventArgs) Handles btn_ZoomOut.MouseDown
        StartZoomOut()
    End Sub

    Private Sub btn_ZoomOut_MouseUp(sender As Object, e As MouseEventArgs) Handles btn_ZoomOut.MouseUp
        StopZoomOut()
    End Sub

    Private Sub btn_ZoomIn_MouseDown(sender As Object, e As MouseEventArgs) Handles btn_ZoomIn.MouseDown
        StartZoomIn()
    End Sub

    Private Sub btn_ZoomIn_MouseUp(sender As Object, e As MouseEventArgs) Handles btn_ZoomIn.MouseUp
        StopZoomIn()
    End Sub

    ''' <summary>
    ''' Sends only the press (state 1); the matching StopZoomIn must follow, or the key stays held
    ''' on the remote.
    ''' </summary>
    Private Sub StartZoomIn()
        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                remote.SendKey(78, 1)
            End If
        End If
    End Sub

    Private Sub StopZoomIn()
        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                remote.SendKey(78, 0)
            End If
        End If
    End Sub

    Private Sub StartZoomOut()
        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                remote.SendKey(74, 1)
            End If
        End If
    End Sub

    Private Sub StopZoomOut()
        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                remote.SendKey(74, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only Space starts the zoom, but KeyUp of any key sends the release.
    ''' </summary>
    Private Sub btn_ZoomOut_KeyDown(sender As Object, e As KeyEventArgs) Handles btn_ZoomOut.KeyDown
        If e.KeyData = Keys.Space Then
            StartZoomOut()
        End If
    End Sub

    Private Sub btn_ZoomOut_KeyUp(sender As Object, e As KeyEventArgs) Handles btn_ZoomOut.KeyUp
        StopZoomOut()
    End Sub

    Private Sub btn_ZoomIn_KeyDown(sender As Object, e As KeyEventArgs) Handles btn_ZoomIn.KeyDown
        If e.KeyData = Keys.Space Then
            StartZoomIn()
        End If
    End Sub

    Private Sub btn_ZoomIn_KeyUp(sender As Object, e As KeyEventArgs) Handles btn_ZoomIn.KeyUp
        StopZoomIn()
    End Sub

    ''' <summary>
    ''' Maps a point into remote screen pixels by taking its percentage across pic's area inside the
    ''' offsets on both sides. Example: Width 800, offsetX 100, x 300 gives (300-100)/(800-200) =
    ''' 33.3 %, which is 640 on a 1920-wide remote. Points in the offset margins give percentages
    ''' below 0 or above 100, and so coordinates outside the remote screen, because nothing clamps
    ''' them.
    ''' </summary>
    Private Function calculateRelativeCursorPosition(x As Integer, y As Integer) As Point
        Dim retVal = New Point(x, y)
        Try
            'center picture x and y
            Dim xPercent As Double = 100.0F * (x - pic.offsetX) / (pic.Width - 2 * pic.offsetX)
            Dim yPercent As Double = 100.0F * (y - pic.offsetY) / (pic.Height - 2 * pic.offsetY)

            x = CInt(remote.ScreenWidth * xPercent / 100)
            y = CInt(remote.ScreenHeight * yPercent / 100)
            retVal = New Point(x, y)
        Catch
        End Try
        Return retVal
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim x As Integer = 0
        ' TryParse leaves 0 when the text is not a valid integer.
        Integer.TryParse(TextBox1.Text, x)
        Dim y As Integer = 0
        Integer.TryParse(TextBox2.Text, y)

        If Not remote Is Nothing Then
            If remote.isAuthenticated Then
                ' Key 45 is sent with the second text box value as its event argument.
                remote.SendKey(45, y)
                System.Threading.Thread.Sleep(10)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a press and a release of Escape, under the same licence check as Page and Menu.
    ''' </summary>
    Private Sub btn_ESC_Click(sender As Object, e As EventArgs) Handles btn_ESC.Click
        If m_Tools.lic.AllowMFDControl Then
            If Not remote Is Nothing Then
                If remote.isAuthenticated Then
                    remote.SendKey(eKeyType.KEY_ESC, eKeyEventType.KEY_PRESSED)
                    System.Threading.Thread.Sleep(10)
                    remote.SendKey(eKeyType.KEY_ESC, eKeyEventType.KEY_RELEASED)
                End If
            End If
        Else
            MessageBox.Show(TT.GetText(eLabelID.MSGID_ExternalControl_FeatureNotAvailable))
        End If
    End Sub

End Class
