' Implements a button control that, when a ContextMenuStrip is assigned, paints a rounded
' drop-down segment at its right edge. A mouse press records which segment was hit, and a release
' inside that same segment either shows the menu below the control or raises ButtonClick. While
' the menu is open, a PopUpListener message filter watches mouse presses across the application
' and closes the menu when a click lands outside both the control and any drop-down. The filter is
' removed either by the menu's Closed event or by the listener's own cancel. ShapeCreator supplies
' the segment outline and the arrow.
Imports System.ComponentModel

<CLSCompliant(False)>
<DefaultEvent("ButtonClick")>
Partial Public Class ButtonDropDown

#Region "Members"
    ''' <summary>
    ''' BtnRect is reset to the whole client area on each paint, while DDRect keeps the segment from
    ''' the last paint and stays empty until a menu is assigned and the control has painted.
    ''' </summary>
    Dim BtnRect As New Rectangle
    Dim DDRect As New Rectangle
    Dim MListener As PopUpListener
    ''' <summary>
    ''' These flags remember where the press started, so a release only counts in the segment that
    ''' was pressed.
    ''' </summary>
    Dim DListActive As Boolean
    Dim NormalActive As Boolean
    Dim Highlighted As Boolean = False
#End Region

    Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        UseCustomBorderColor = True

    End Sub

#Region "Events"
    Public Event ButtonClick As MClick
#End Region

#Region "Methods"

#Region "Drawing"
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)

        BtnRect = ClientRectangle

        If ContextMenuStrip IsNot Nothing Then
            pe.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim p As Drawing2D.GraphicsPath


            ' The segment is 18 pixels wide, ends 2 pixels before the right edge and is inset 2
            ' pixels at top and bottom; for example, a 100x30 client area gives X=80, Y=2 and a
            ' size of 18x26.
            Dim x As Rectangle = New Rectangle(ClientSize.Width - 20, ClientRectangle.Y + 2, 18, ClientRectangle.Height - 4)
            DDRect = x

            p = ShapeCreator.GetRightSideRoundedRectanglePath(x, New Size(9, 9))

            pe.Graphics.DrawPath(SystemPens.ControlText, p)



            'Centered Triangle
            ShapeCreator.DrawDropDownArrow(pe.Graphics, p.GetBounds.Left + 7, x.Height / 2, SystemColors.ControlText)

            p.Dispose()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The filter is removed first, then WM_CLOSE is posted, so the menu closes after the current
    ''' message has been handled.
    ''' </summary>
    Friend Sub CancelDropDown()
        Application.RemoveMessageFilter(MListener)

        WinApi.PostMessage(ContextMenuStrip.Handle, WinApi.WM_CLOSE, IntPtr.Zero, IntPtr.Zero)
        MListener = Nothing
    End Sub


    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        'Get the mouse co-ordinates
        If DDRect.Contains(e.X, e.Y) And ContextMenuStrip IsNot Nothing Then
            DListActive = True
            NormalActive = False
            Highlighted = True
            Invalidate(DDRect)

        Else
            NormalActive = True
            DListActive = False
            Highlighted = True
            Invalidate(BtnRect)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        ' DDRect lies inside BtnRect, so both rectangles can contain the point, but mouse down set
        ' only one flag, so only one action runs.
        If DDRect.Contains(e.X, e.Y) AndAlso DListActive Then
            Highlighted = False
            DListActive = False
            Invalidate(DDRect)
            ' DoEvents lets the invalidated area repaint without highlight before the menu opens.
            Application.DoEvents()
            DoShowPopUp()
        End If

        If BtnRect.Contains(e.X, e.Y) AndAlso NormalActive Then
            Highlighted = False
            NormalActive = False
            Invalidate(BtnRect)
            Application.DoEvents()
            RaiseEvent ButtonClick(Me, New EventArgs)
        End If
    End Sub

    Friend Sub DoShowPopUp()
        If ContextMenuStrip IsNot Nothing Then
            ' Any earlier listener is dropped so that only one filter is registered at a time.
            StopListener()
            MListener = New PopUpListener(Me)
            MListener.StartFilter()
            ' Removing before adding keeps exactly one Closed handler attached across repeated
            ' shows.
            RemoveHandler ContextMenuStrip.Closed, AddressOf DropDownClosed
            AddHandler ContextMenuStrip.Closed, AddressOf DropDownClosed
            ContextMenuStrip.Show(Me, New Point(0, Height))
        End If
    End Sub

    Private Sub StopListener()
        If MListener IsNot Nothing Then
            Application.RemoveMessageFilter(MListener)
            ' This undoes the HideCaret call made in StartFilter.
            WinApi.ShowCaret(IntPtr.Zero)
            MListener = Nothing
        End If
    End Sub

    Private Sub DropDownClosed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        ' The handler detaches itself, so it runs once for each show.
        RemoveHandler DirectCast(sender, ToolStripDropDown).Closed, AddressOf DropDownClosed
        StopListener()
    End Sub


#End Region
End Class

Public Class PopUpListener
    Implements IMessageFilter, IDisposable
    Dim AmLooping As Boolean
    Dim Item As ButtonDropDown

    Sub New(ByVal Owner As ButtonDropDown)
        Item = Owner
    End Sub

#Region "IDisposable Implementation"
    Sub Dispose() Implements System.IDisposable.Dispose
        Item = Nothing
    End Sub
#End Region

#Region "Imesage Implementation"

    ''' <summary>
    ''' Returning True swallows the click that closes the menu. Presses in a non-client area always
    ''' cancel, while client presses cancel only when they fall outside the owner and outside any
    ''' ToolStripDropDown, so clicks on the menu or its submenus pass through.
    ''' </summary>
    Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage

        'Mouse down in a non-client area
        If m.Msg = WinApi.WM_NCLBUTTONDOWN OrElse m.Msg = WinApi.WM_NCRBUTTONDOWN Then
            Cancel()
            Return True
        End If

        'Mouse down somehere
        If m.Msg = WinApi.WM_LBUTTONDOWN OrElse m.Msg = WinApi.WM_RBUTTONDOWN Then
            ' Cursor.Position is in screen coordinates, so the client rectangle is converted to
            ' screen coordinates before the test.
            If Not Item.RectangleToScreen(Item.ClientRectangle).Contains(Cursor.Position) AndAlso Not TypeOf Control.FromHandle(m.HWnd) Is ToolStripDropDown Then
                Cancel()
                Return True
            End If
        End If

        'Lets the message through
        Return False
    End Function

#End Region

#Region "Methods"
    ''' <summary>
    ''' The caret stays hidden while the menu is open; Cancel and StopListener show it again.
    ''' </summary>
    Friend Sub StartFilter()
        WinApi.HideCaret(IntPtr.Zero)
        Application.AddMessageFilter(Me)
    End Sub

    Friend Sub Cancel()
        WinApi.ShowCaret(IntPtr.Zero)
        Item.CancelDropDown()
    End Sub
#End Region
End Class

Public Enum AniDirection
    Up
    Down
    Left
    Right
End Enum

Public Class ShapeCreator

    Public Shared Function GetRightSideRoundedRectanglePath(ByVal Rect As Rectangle, ByVal Allowance As Size) As System.Drawing.Drawing2D.GraphicsPath
        ' Shrinking by one pixel keeps the right and bottom strokes inside the rectangle; an 18x26
        ' rectangle at X=80 becomes 17x25 with Right=97, so the 9x9 arcs start at X=88.
        Rect = New Rectangle(Rect.Left, Rect.Top, Rect.Width - 1, Rect.Height - 1)
        Dim path As New System.Drawing.Drawing2D.GraphicsPath()
        path.AddLine(Rect.Left, Rect.Bottom, Rect.Left, Rect.Top)
        ' Straight on the left, the two right corners rounded with arcs of the Allowance size.
        path.AddArc(Rect.Right - Allowance.Width, Rect.Top, Allowance.Width, Allowance.Height, 270, 90)
        path.AddArc(Rect.Right - Allowance.Width, Rect.Bottom - Allowance.Height, Allowance.Width, Allowance.Height, 0, 90)
        ' CloseFigure adds the bottom edge back to the starting corner.
        path.CloseFigure()
        Return path

    End Function

    ''' <summary>
    ''' Draws a small downward arrow: a 5-pixel line at y, a 3-pixel line at y+1, and a centre
    ''' vertical line reaching the tip at y+2.
    ''' </summary>
    Friend Shared Sub DrawDropDownArrow(ByVal graphics As Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal color As Drawing.Color)
        Dim apen As New Drawing.Pen(color)
        graphics.DrawLine(apen, x, y, x + 4, y)
        graphics.DrawLine(apen, x + 1, y + 1, x + 3, y + 1)
        graphics.DrawLine(apen, x + 2, y + 2, x + 2, y)
        apen.Dispose()
    End Sub


End Class

''' <summary>
''' ButtonClick passes the control as Sender and an empty EventArgs.
''' </summary>
Public Delegate Sub MClick(ByVal Sender As Object, ByVal E As EventArgs)
