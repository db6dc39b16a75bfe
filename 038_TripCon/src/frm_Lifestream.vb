Imports OBLEVIO.RtspMediaControl

''' <summary>
''' Shows the console's running RTSP stream in a window of its own. The stream control is the one
''' already connected on the console (ax_RTSP): it moves into this window while it is open and
''' goes back to the console panel, as it was, when the window closes. A click on the picture or
''' Esc closes the window.
''' </summary>
Public Class frm_Lifestream

    Private ReadOnly Stream As RtspMediaControlLib
    Private HomeParent As Control
    Private HomeDock As DockStyle
    Private HomeEnabled As Boolean

    Sub New(ByVal stream As RtspMediaControlLib)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Stream = stream
    End Sub

    Private Sub frm_Lifestream_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Stream Is Nothing Then Exit Sub
        ' The camera's name is the caption; the stream control returns it from ToString.
        Me.Text = Stream.ToString

        HomeParent = Stream.Parent
        HomeDock = Stream.Dock
        HomeEnabled = Stream.Enabled

        Me.pnl_Stream.Controls.Add(Stream)
        Stream.Dock = DockStyle.Fill
        ' On the console the control is disabled so that clicks reach the panel; here it takes the
        ' click itself.
        Stream.Enabled = True
        AddHandler Stream.OnButtonResizeClicked, AddressOf Handle_ResizeClicked
    End Sub

    Private Sub Handle_ResizeClicked(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub frm_Lifestream_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_Lifestream_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ReturnStream()
    End Sub

    ''' <summary>
    ''' Puts the stream control back where it came from. Runs on closing and again on Dispose (a
    ''' newer window disposes this one without closing it); the second call finds nothing to do.
    ''' </summary>
    Private Sub ReturnStream()
        If Stream Is Nothing OrElse Stream.IsDisposed OrElse Stream.Parent IsNot Me.pnl_Stream Then Exit Sub
        RemoveHandler Stream.OnButtonResizeClicked, AddressOf Handle_ResizeClicked
        Me.pnl_Stream.Controls.Remove(Stream)
        If HomeParent IsNot Nothing AndAlso Not HomeParent.IsDisposed Then
            HomeParent.Controls.Add(Stream)
            Stream.Dock = HomeDock
            Stream.Enabled = HomeEnabled
        End If
    End Sub

End Class
