Imports OBLEVIO
Imports OBLEVIO.Common

Public Class AnimatedContextMenuStrip
    Inherits ContextMenuStrip

#Region " Enumerations "

    ''' <summary>
    ''' The values are AnimateWindow flags. None and Roll are both zero, so either one gives a roll
    ''' animation.
    ''' </summary>
    Public Enum AnimationType
        None = &H0
        Roll = &H0
        Centre = &H10
        Slide = &H40000
        Blend = &H80000
    End Enum

    ''' <summary>
    ''' Direction bits combine by addition, for example LeftUp = 2 + 8 = 10.
    ''' </summary>
    Public Enum AnimationDirection
        Right = &H1
        Left = &H2
        Down = &H4
        Up = &H8
        LeftUp = Left + Up
        LeftDown = Left + Down
        RightUp = Right + Up
        RightDown = Right + Down
    End Enum

    <Runtime.InteropServices.DllImport("user32")> _
        Public Shared Function AnimateWindow(ByVal hwnd As IntPtr, ByVal time As Integer, ByVal flags As Integer) As Boolean
    End Function

#End Region

#Region " Constants "

    Private Const AW_HIDE As Int32 = &H10000
    Private Const AW_ACTIVATE As Int32 = &H20000

#End Region

#Region " Variables "

    Dim _internalOpening As Boolean = False
    Private _IsOpen As Boolean

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Me.Show raises Opening again, so _internalOpening keeps the nested call from placing and
    ''' showing the menu a second time. Only the outer call, with a SourceControl, sets the
    ''' position.
    ''' </summary>
    Protected Overrides Sub OnOpening(ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.SourceControl IsNot Nothing AndAlso _internalOpening = False Then
            _internalOpening = True
            If TypeOf (Me.SourceControl) Is fbGroupBox Then
                Dim gb As fbGroupBox = CType(Me.SourceControl, fbGroupBox)
                Me.Show(Me.SourceControl, New Point(gb.FocusWidth, gb.HeaderRect.Height))
            Else
                Me.Show(Me.SourceControl, New Point(0, Me.SourceControl.Height))
            End If

        End If
        MyBase.OnOpening(e)
        ' The base call leaves the menu visible. Hiding it first lets AnimateWindow, called
        ' without AW_HIDE, slide it open downward from nothing.
        Me.Hide()
        AnimateWindow(Me.Handle, 200, AnimationType.Slide Or AnimationDirection.Down)
        _internalOpening = False
        _IsOpen = True
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs)
        _IsOpen = False
        ' AW_HIDE makes AnimateWindow slide the menu up out of view. IsOpen is already False while
        ' the animation runs.
        AnimateWindow(Me.Handle, 200, AW_HIDE Or AnimationType.Slide Or AnimationDirection.Up)
    End Sub

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return _IsOpen
        End Get
    End Property

#End Region

End Class

Public Class ClipboardSpy
    Inherits System.Windows.Forms.Form

#Region " Native Methods "


    ''' <summary>
    ''' Registering here creates the handle during construction. The returned handle is the next
    ''' viewer, and every chain message must still reach it.
    ''' </summary>
    Private m_NextClipboardViewer As IntPtr = WinAPI.SetClipboardViewer(Me.Handle)



#End Region

#Region " Events "

    Delegate Sub DrawClipboardEventHandler(ByVal sender As Object, ByVal e As Windows.Forms.IDataObject)

    Public Event DrawClipboard As DrawClipboardEventHandler

#End Region

#Region " Win32 "

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Define and track clipboard message values

        Const WM_DRAWCLIPBOARD As Integer = &H308
        Const WM_CHANGECBCHAIN As Integer = &H30D

        ' Application level processing

        Select Case m.Msg

            Case WM_DRAWCLIPBOARD

                DisplayClipboardData()
                ' Each viewer must forward the change to the next one, or the viewers after this
                ' one stop receiving it.
                WinAPI.SendMessage(m_NextClipboardViewer, m.Msg, m.WParam, m.LParam)

            Case WM_CHANGECBCHAIN

                ' WParam is the window leaving the chain and LParam is the one after it. When our
                ' successor leaves, relink to its successor; otherwise pass the notice on.
                If m.WParam = m_NextClipboardViewer Then
                    m_NextClipboardViewer = m.LParam
                Else
                    WinAPI.SendMessage(m_NextClipboardViewer, m.Msg, m.WParam, m.LParam)
                End If

            Case Else

                MyBase.WndProc(m)

        End Select
    End Sub
#End Region

#Region " Methods "

    Public Sub DisplayClipboardData()

        ' This procedure displays information about
        ' the current clipboard contents
        Try
            ' Any exception is swallowed here, including one thrown by a DrawClipboard handler.
            Dim data As Windows.Forms.IDataObject = Clipboard.GetDataObject()
            RaiseEvent DrawClipboard(Me, data)

        Catch ex As Exception

            ''' Error displaying Clipboard information, most 
            ''' likely an error involving the custom clipboard
            ''' class passing a wrong command.

        End Try

    End Sub

#End Region

#Region " Runtime Misc "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        Try
            ' This unlinks the window before its handle is destroyed, joining its predecessor to
            ' m_NextClipboardViewer.
            WinAPI.ChangeClipboardChain(Me.Handle, m_NextClipboardViewer)

        Catch

            ' ignore error, terminating anyway


        End Try


        MyBase.Dispose(disposing)

    End Sub
#End Region

End Class

Public Class WinAPI
    <System.Runtime.InteropServices.DllImport("User32.dll")> _
        Public Shared Function SetClipboardViewer(ByVal hWndNewViewer As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("User32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
        Public Shared Function ChangeClipboardChain(ByVal hWndRemove As IntPtr, ByVal hWndNewNext As IntPtr) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
        Public Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function
End Class
