' Draws a Panel as a group box with a rounded border, a gradient header that doubles as a progress
' bar, an optional context-menu arrow, a caption and a focus frame that can blink. Most property
' setters and events call Repaint. Repaint rebuilds two cached bitmaps (MaleBackground, then
' MaleFocusBorder), and DoRepaint then calls OnPaint directly to combine them into a back buffer.
' Focus flows from OnEnter and OnLeave into pFocused and the MyTimer blink cycle. The header
' band's height comes from the font height plus its descent, and the mouse handlers and GetPadding
' share that formula. A press and release inside that band raise HeaderClick, which the
' parameterless constructor routes to OnHeaderClick to open the context menu.
#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Reflection
#End Region

#Region "Attributes"
''' <summary>
''' PanelDesigner lets child controls be dropped into the box at design time, and the property grid
''' opens on Text.
''' </summary>
<ToolboxItem(True)> _
<ToolboxBitmap("D:\_Projekte\LogControl_2006\Code\Komponenten\fbGroupBox\GroupBox.ico")> _
<DefaultProperty("Text")> _
<Designer("System.Windows.Forms.Design.PanelDesigner, System.Design")> _
Public Class fbGroupBox
    Inherits System.Windows.Forms.Panel
#End Region

    Sub New()
        MyBase.New()

        InitializeComponent()

        ' Only this constructor wires HeaderClick to OnHeaderClick, so only boxes built this way
        ' open their menu on a header click.
        AddHandler HeaderClick, AddressOf OnHeaderClick
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        ' The resource name is built from the namespace of the runtime type, and fuchsia pixels
        ' become transparent so the header gradient shows around the arrow.
        bmp_ContextIcon = Bitmap.FromStream(asm.GetManifestResourceStream(MyClass.GetType.Namespace & ".Pfeile.bmp"))
        bmp_ContextIcon.MakeTransparent(Color.Fuchsia)

        Repaint()
    End Sub

    ''' <summary>
    ''' This constructor neither wires HeaderClick nor calls Repaint itself. Assigning Visible
    ''' through the shadowed property repaints only when the value is True.
    ''' </summary>
    Sub New(ByVal Visible As Boolean)
        MyBase.New()

        InitializeComponent()

        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        bmp_ContextIcon = Bitmap.FromStream(asm.GetManifestResourceStream(MyClass.GetType.Namespace & ".Pfeile.bmp"))
        bmp_ContextIcon.MakeTransparent(Color.Fuchsia)
        Me.Visible = Visible
    End Sub

    ''' <summary>
    ''' ShowContextIcon's setter overwrites this with its own value, so set this afterwards if the
    ''' two should differ.
    ''' </summary>
    Dim _OpenContextMenuOnHeaderClick As Boolean = True
    Dim pFocused As Boolean = False
    Dim pFocusColor As Color = System.Drawing.SystemColors.WindowFrame
    Dim pFocusFillColor As Color = System.Drawing.SystemColors.Control
    Dim pFocusWidth As Integer = 2
    Dim pHeaderCursor As Cursor = Cursors.Default
    Dim pBodyCursor As Cursor = Cursors.Default
    ''' <summary>
    ''' When True, the header cursor is used only while a context menu is attached and its icon is
    ''' enabled.
    ''' </summary>
    Dim _HeadCurOnlyContext As Boolean
    Dim _ViewContextIcon As Boolean = True
    Dim pTempColor As Color = System.Drawing.SystemColors.Control
    ''' <summary>
    ''' pBlink is the visible phase of the focus frame. pBlCount counts how often the frame has
    ''' turned on since focus arrived, and pBlinkCount is the limit, where a negative value means
    ''' endless.
    ''' </summary>
    Dim pBlink As Boolean
    Dim pBlCount As Integer = 0
    Dim pBlinkCount As Integer = 3
    Dim pTimerOn As Boolean = True
    ''' <summary>
    ''' The background and focus-frame layers are rebuilt by Repaint, while the back buffer is
    ''' created anew on every OnPaint.
    ''' </summary>
    Dim bmp_Background As Bitmap
    Dim bmp_Focusborder As Bitmap
    Dim bmp_BackBuffer As Bitmap
    Dim _borderColor As Color = ProfessionalColors.ButtonPressedBorder
    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal Value As Color)
            ' Comparing first keeps repeated assignments from rebuilding both bitmaps.
            If Value <> BorderColor Then
                _borderColor = Value
                Repaint()
            End If
        End Set
    End Property
    Dim bmp_ContextIcon As Bitmap
    Dim _Alarm As Boolean
    ''' <summary>
    ''' Alarm overrides the normal look: a red border, a white-red-white header whatever the color
    ''' styles, and WindowText instead of ForeColor for the caption.
    ''' </summary>
    Public Property Alarm() As Boolean
        Get
            Return _Alarm
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Alarm Then
                _Alarm = Value
                Repaint()
            End If
        End Set
    End Property
    ''' <summary>
    ''' These are the styles for the header part covered by Progress and for the rest. Progress is a
    ''' percentage from 0 to 100.
    ''' </summary>
    Dim _ProgressColorStyle As eColorStyle = eColorStyle.clHighlight
    Dim _UnProgressColorStyle As eColorStyle = eColorStyle.clDefault
    Dim _Progress As Integer = 0
    Dim WithEvents pTimer As New MyTimer

    ''' <summary>
    ''' The condition is checked before toggling. With pBlinkCount 3, the count seen by ticks 1 to 8
    ''' is 0,1,1,2,2,3,3,4, so the frame turns on at ticks 1, 3, 5 and 7. Tick 8 falls into the Else
    ''' branch.
    ''' </summary>
    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTimer.Tick
        If pBlCount <= pBlinkCount Or pBlinkCount < 0 Then
            pBlink = Not pBlink
            ' CInt(True) is -1, so the count rises by one only when the frame turns on.
            pBlCount += Math.Abs(CInt(pBlink))
        Else
            ' Past the limit, the frame stays visible and the timer stops until the next OnEnter.
            pBlink = True
            pTimer.Enabled = False
        End If
        DoRepaint()
    End Sub

    ''' <summary>
    ''' This paints synchronously with CreateGraphics and a full-size clip, instead of queuing a
    ''' paint message, so timer ticks and property changes show at once. Any exception is caught and
    ''' the paint is skipped.
    ''' </summary>
    Private Sub DoRepaint()
        'falls Controls als Window handle angelegt wurden
        If Width > 0 AndAlso Height > 0 Then
            Try
                Dim g As Graphics = CreateGraphics()
                Dim pe As New PaintEventArgs(g, New System.Drawing.Rectangle(0, 0, Width, Height))
                Me.OnPaint(pe)
                g.Dispose()
                pe.Dispose()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The order matters: both cached bitmaps must be current before DoRepaint composes them.
    ''' </summary>
    Public Sub Repaint()
        MaleBackground()
        MaleFocusBorder()
        DoRepaint()
    End Sub

    ''' <summary>
    ''' The frame bitmap is transparent apart from the rectangle outline. With a FocusWidth of 0 the
    ''' old bitmap is kept, but OnPaint then never draws it.
    ''' </summary>
    Private Sub MaleFocusBorder()
        If Width > 0 AndAlso Height > 0 AndAlso FocusWidth > 0 Then
            If Not IsNothing(bmp_Focusborder) Then bmp_Focusborder.Dispose()
            bmp_Focusborder = New Bitmap(Width, Height)
            Dim g As Graphics = Graphics.FromImage(bmp_Focusborder)
            g.Clear(Color.Transparent)
            ' * binds tighter than \, so FocusWidth * 2 \ 2 equals FocusWidth. For example, Width
            ' 100, Height 50 and FocusWidth 2 give Rectangle(1, 1, 98, 48), and the 2-pixel pen is
            ' centred on that outline.
            Dim r As New Rectangle(FocusWidth \ 2, FocusWidth \ 2, Width - FocusWidth * 2 \ 2, Height - FocusWidth * 2 \ 2)
            Dim p As New Pen(FocusColor, FocusWidth)
            g.DrawRectangle(p, r)
            p.Dispose()
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Below 2x2 pixels no new bitmap is made, and OnPaint draws only above 2x2 pixels.
    ''' </summary>
    Private Sub MaleBackground()
        If Not IsNothing(bmp_Background) Then bmp_Background.Dispose()
        If Width > 1 And Height > 1 Then

            bmp_Background = New Bitmap(Width, Height)
            Dim g As Graphics = Graphics.FromImage(bmp_Background)
            ' A focused box takes FocusFillColor as its whole background, which is why the
            ' FocusFillColor setter repaints only while focused.
            If pFocused Then
                g.Clear(FocusFillColor)
            Else
                g.Clear(BackColor)
            End If
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim p As Pen
            If Alarm Then
                p = New Pen(Color.Red)
            Else
                p = New Pen(BorderColor)
            End If
            Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
            ' The border is drawn before the header fill and again after it, so the gradient
            ' cannot cover it.
            DrawRoundRect(g, p, r, 5)
            ' The header, progress bar, arrow and caption exist only when Text is not empty.
            ' Otherwise HeaderRect keeps its previous value.
            If Text <> "" Then
                ' This is the font's descent in pixels: the height times the cell descent over the
                ' line spacing. For example, a height of 13 and a descent ratio of 0.2 give 2.6,
                ' so the header is Ceiling(15.6) = 16 high. The height here comes from
                ' Font.GetHeight(g), while the mouse handlers and GetPadding use FontHeight.
                Dim fd As Single = (Font.GetHeight(g) * Font.FontFamily.GetCellDescent(Font.Style)) / Font.FontFamily.GetLineSpacing(Font.Style)
                Dim rh As New Rectangle(0, 0, Width - 1, CInt(Math.Ceiling(FontHeight + fd)))
                _HeaderRect = rh
                ' InterpolationColors sets the real three-color blend before each fill, so one
                ' brush paints both the background and the progress part.
                Dim lgbr As New LinearGradientBrush(rh, Nothing, Nothing, LinearGradientMode.Vertical)
                lgbr.InterpolationColors = GetBlend(_UnProgressColorStyle)
                FillRoundRect(g, lgbr, rh, 5)
                ' / is floating-point division here. Width 200 at Progress 50 gives 100 - 1 = 99
                ' pixels, and Width 201 gives CInt(100.5) = 100 (banker's rounding), so also 99.
                Dim p1 As Integer = CInt(Width * Progress / 100) - 1
                rh.Width = p1
                lgbr.InterpolationColors = GetBlend(_ProgressColorStyle)
                FillRoundRect(g, lgbr, rh, 5)

                rh.Width = Width - 1
                ' A header too short for the arrow is widened only for centring it. For example, a
                ' 16-pixel icon with FocusWidth 2 needs at least 21 pixels, otherwise a height of
                ' 18 is used and the icon is drawn at y = 2.
                If rh.Height < bmp_ContextIcon.Height + 3 + FocusWidth Then
                    rh = New Rectangle(rh.X, rh.Y, rh.Width, bmp_ContextIcon.Height + 2)
                End If
                ' The arrow appears only if the menu has items at the time of this repaint. Adding
                ' items later shows it only after another Repaint.
                If _ViewContextIcon AndAlso Not IsNothing(ContextMenuStrip) AndAlso ContextMenuStrip.Items.Count > 0 Then
                    Dim rb As Integer = 4
                    ' The arrow is right-aligned with a 4-pixel margin plus one pixel for the
                    ' border.
                    g.DrawImage(bmp_ContextIcon, New Point(Width - rb - 1 - bmp_ContextIcon.Width, (rh.Height - bmp_ContextIcon.Height) \ 2 + 1))
                End If

                DrawRoundRect(g, p, r, 5)
                lgbr.Dispose()
                p.Dispose()


                Dim br As Brush
                If Alarm Then
                    br = New SolidBrush(SystemColors.WindowText)
                Else
                    br = New SolidBrush(ForeColor)
                End If
                ' The caption is drawn last, so it lies on top of both gradients.
                g.DrawString(Text, Font, br, 5, 1)
                br.Dispose()
            Else
                p.Dispose()
            End If

            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns a vertical three-stop blend. Alarm ignores cs entirely, and clError differs from
    ''' Alarm only in its misty-rose ends.
    ''' </summary>
    Private Function GetBlend(ByVal cs As eColorStyle) As ColorBlend
        Dim begcolor, endcolor, middlecolor As Color
        If Alarm Then
            begcolor = Color.White
            endcolor = Color.White
            middlecolor = Color.Red
        Else
            Select Case cs
                Case eColorStyle.clDefault
                    begcolor = ProfessionalColors.ButtonSelectedGradientBegin
                    endcolor = ProfessionalColors.ButtonSelectedGradientEnd
                    middlecolor = ProfessionalColors.ButtonSelectedGradientMiddle
                Case eColorStyle.clHighlight
                    begcolor = SystemColors.Highlight
                    endcolor = SystemColors.Highlight
                    middlecolor = SystemColors.Highlight
                Case eColorStyle.clError
                    begcolor = Color.MistyRose
                    endcolor = Color.MistyRose
                    middlecolor = Color.Red
            End Select
        End If
        ' Any color with alpha 0 is replaced by CheckPressedBackground so the header never renders
        ' see-through.
        If begcolor.A = 0 Then
            begcolor = ProfessionalColors.CheckPressedBackground
        End If
        If middlecolor.A = 0 Then
            middlecolor = ProfessionalColors.CheckPressedBackground
        End If
        If endcolor.A = 0 Then
            endcolor = ProfessionalColors.CheckPressedBackground
        End If
        Dim cbl As New ColorBlend(3)
        cbl.Colors(0) = begcolor
        cbl.Colors(1) = middlecolor
        cbl.Colors(2) = endcolor
        ' The middle color peaks 30% of the way down the header.
        cbl.Positions(0) = 0.0F
        cbl.Positions(1) = 0.3F
        cbl.Positions(2) = 1.0F
        Return cbl
    End Function

    ''' <summary>
    ''' Traces a closed path clockwise from the top-left: each edge, then the next corner arc. r is
    ''' the arc's bounding size, so corners have radius r/2. The right and bottom edges end 5 pixels
    ''' earlier than in FillRoundRect.
    ''' </summary>
    Private Sub DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal rect As Rectangle, ByVal r As Integer)
        Dim gp As New GraphicsPath
        gp.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r - 5)
        gp.AddArc(rect.X + rect.Width - r - 1, rect.Y + rect.Height - r - 1, r + 1, r + 1, 0, 90)
        gp.AddLine(rect.X + rect.Width - r - 5, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)
        gp.CloseFigure()
        g.DrawPath(p, gp)
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' This is the same outline as DrawRoundRect, filled. MaleBackground calls it once at full
    ''' header width and once cut to the progress width.
    ''' </summary>
    Private Sub FillRoundRect(ByVal g As Graphics, ByVal br As Brush, ByVal rect As Rectangle, ByVal r As Integer)
        Dim gp As New GraphicsPath
        gp.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r)
        gp.AddArc(rect.X + rect.Width - r - 1, rect.Y + rect.Height - r - 1, r + 1, r + 1, 0, 90)
        gp.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)
        gp.CloseFigure()
        g.FillPath(br, gp)
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Both cached bitmaps are sized to the control, so every resize rebuilds them.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Repaint()
    End Sub

    ''' <summary>
    ''' Composes the background and, when due, the focus frame into a fresh buffer, then copies only
    ''' the clip region to the screen. Exceptions are swallowed.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Try
            If Visible AndAlso Width > 2 AndAlso Height > 2 Then
                bmp_BackBuffer = New Bitmap(Width, Height)
                Dim g As Graphics = Graphics.FromImage(bmp_BackBuffer)
                g.Clear(BackColor)
                g.DrawImage(bmp_Background, 0, 0)
                ' The frame shows while focused, with a positive width, during an on phase or
                ' whenever the timer is off. So with blinking disabled it stays visible for as
                ' long as the box has focus.
                If pFocused And pFocusWidth > 0 AndAlso (pBlink Or Not pTimer.Enabled) AndAlso Not IsNothing(bmp_Focusborder) Then
                    g.DrawImage(bmp_Focusborder, 0, 0)
                End If
                ' The same rectangle is used as source and destination, so invalidated parts are
                ' copied in place.
                e.Graphics.DrawImage(bmp_BackBuffer, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
                bmp_BackBuffer.Dispose()
                g.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' When neither the box nor any descendant can take focus, even the base Enter event is not
        ' raised.
        If CanFokus Then
            MyBase.OnEnter(e)
            pFocused = True
            ' Counting restarts with each focus. pBlink is False here (its initial value and what
            ' OnLeave sets), so a blinking frame first appears at the first tick.
            pBlCount = 0
            pTimer.Enabled = pTimerOn
            Repaint()
        End If
    End Sub

    ''' <summary>
    ''' State is reset and redrawn before the base raises Leave.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        pTimer.Enabled = False
        pBlink = False
        pFocused = False
        Repaint()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The header band is computed the same way as in GetPadding and the other mouse handlers.
        Dim fd As Single = (FontHeight * Font.FontFamily.GetCellDescent(Font.Style)) / Font.FontFamily.GetLineSpacing(Font.Style)
        If e.Y < CInt(Math.Ceiling(FontHeight + fd)) Then
            If Cursor <> pHeaderCursor Then
                ' With HeaderCurOnlyContext set, the header cursor is applied only when a menu is
                ' attached and its icon enabled.
                If HeaderCurOnlyContext Then
                    If Not ContextMenuStrip Is Nothing And _ViewContextIcon Then
                        Cursor = pHeaderCursor
                    End If
                Else
                    Cursor = pHeaderCursor
                End If
            End If
        ElseIf Cursor <> pBodyCursor Then
            Cursor = pBodyCursor
        End If
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        ' Clicking anywhere on the body tries to move focus into the box.
        SetFokus()
    End Sub

    ''' <summary>
    ''' Focus is possible only when the box itself or a descendant is a selectable tab stop.
    ''' </summary>
    Private ReadOnly Property CanFokus() As Boolean
        Get
            Return Not IsNothing(Me.SelectableControl(Me))
        End Get
    End Property

    ''' <summary>
    ''' Returns the control itself, or the first direct child that is a selectable tab stop. Failing
    ''' that, children that have children of their own are searched in order, and the first result
    ''' that is not Nothing is returned.
    ''' </summary>
    Private Function SelectableControl(ByVal ctrl As Control) As Control
        ' The box is tested first, then direct children in order; recursion goes only into
        ' children that are not selectable themselves.
        If ctrl.TabStop And ctrl.CanSelect Then Return ctrl
        For Each c As Control In ctrl.Controls
            If c.TabStop And c.CanSelect Then
                Return c
            ElseIf c.Controls.Count > 0 Then
                Dim s As Control = SelectableControl(c)
                If s IsNot Nothing Then Return s
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True whenever focus is possible, even when nothing was done because the box already
    ''' had focus.
    ''' </summary>
    Private Function SetFokus() As Boolean
        If CanFokus Then
            If Not pFocused Then
                Me.Focus()
                ' Focus lands on the box first, and the Tab keystroke sent to the active window
                ' then moves it on to the next tab stop.
                System.Windows.Forms.SendKeys.Send(vbTab)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Public Delegate Sub OnHeaderClickHandler(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    Public Enum eColorStyle
        clDefault
        clHighlight
        clError
        ' Further names of the three styles, as TripCon's forms set them: the progress fill
        ' (highlight colour), the unprogressed header (button gradient) and the warning (red).
        Gradient = clHighlight
        DefaultColor = clHighlight
        marine_style = clHighlight
        ecs_colors = clHighlight
        Vista = clHighlight
        BackgroundGradient = clHighlight
        GradientColors = clHighlight
        GradientMiddleStandard = clHighlight
        IntensiveBlue = clHighlight
        Focus = clHighlight
        ecsMaxColor = clHighlight
        CornFlowerBlue = clHighlight
        ListColor2 = clHighlight
        Progress = clHighlight
        cs_Gradient_HV = clHighlight
        Selected = clHighlight
        Flat = clDefault
        Normal = clDefault
        AlternateColor = clDefault
        home_style_new = clDefault
        ecs_system = clDefault
        LunaORBlue = clDefault
        BackgroundStandard = clDefault
        Plain = clDefault
        Standard = clDefault
        TransPerenz = clDefault
        ecsZero_MaxColor = clDefault
        Blue = clDefault
        SolidColor = clDefault
        UnProgress = clDefault
        cs_Solid = clDefault
        Strong = clError
        SolidColorAlert = clError
        Invalid = clError
    End Enum

#Region "Headerklick"
    ''' <summary>
    ''' Raised by OnMouseUp only when both press and release fall inside the header band.
    ''' </summary>
    Public Event HeaderClick As OnHeaderClickHandler
    Private DListHeader As Boolean
    ''' <summary>
    ''' Derived classes can override this to replace the default of opening the context menu.
    ''' </summary>
    Protected Overridable Sub OnHeaderClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If OpenContextMenuOnHeaderClick Then
            DoShowPopUp()
        End If
    End Sub

    Friend Sub DoShowPopUp()
        If ContextMenuStrip IsNot Nothing Then
            ' The menu opens just below the box, aligned with its left edge.
            ContextMenuStrip.Show(Me, New System.Drawing.Point(0, Me.Height))
        End If
    End Sub

    Friend Sub CancelDropDown()
        If ContextMenuStrip IsNot Nothing Then
            ' PostMessage queues window message 16 for the menu and returns without waiting for it
            ' to be handled.
            WinApi.PostMessage(ContextMenuStrip.Handle, 16, IntPtr.Zero, IntPtr.Zero)
        End If
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim fd As Single = (FontHeight * Font.FontFamily.GetCellDescent(Font.Style)) / Font.FontFamily.GetLineSpacing(Font.Style)
        ' Whether the press started inside the header is remembered for OnMouseUp. Each press
        ' overwrites it.
        DListHeader = e.Y < CInt(Math.Ceiling(FontHeight + fd))
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim fd As Single = (FontHeight * Font.FontFamily.GetCellDescent(Font.Style)) / Font.FontFamily.GetLineSpacing(Font.Style)
        ' A release in the header after a press outside it, or a press in the header released
        ' below it, raises nothing.
        If e.Y < CInt(Math.Ceiling(FontHeight + fd)) And DListHeader Then
            DListHeader = False
            RaiseEvent HeaderClick(Me, e)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Screendesign updaten wenn Systemfarben geändert werden
    ''' </summary>
    Protected Overrides Sub OnSystemColorsChanged(ByVal e As System.EventArgs)
        MyBase.OnSystemColorsChanged(e)
        Repaint()
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Only the cursor depends on this, so no repaint is needed.
    ''' </summary>
    Public Property HeaderCurOnlyContext() As Boolean
        Get
            Return _HeadCurOnlyContext
        End Get
        Set(ByVal Value As Boolean)
            _HeadCurOnlyContext = Value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property ShowContextIcon() As Boolean
        Get
            Return _ViewContextIcon
        End Get
        Set(ByVal Value As Boolean)
            ' This assignment happens on every set, even when the value is unchanged.
            OpenContextMenuOnHeaderClick = Value
            If Value <> _ViewContextIcon Then
                _ViewContextIcon = Value
                Repaint()
            End If
        End Set
    End Property

    Public Shadows Property ContextMenuStrip() As ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
        Set(ByVal Value As ContextMenuStrip)
            MyBase.ContextMenuStrip = Value
            ' Repainting adds or removes the header arrow for the new menu.
            Repaint()
        End Set
    End Property

    Public Property HeaderCursor() As Cursor
        Get
            Return pHeaderCursor
        End Get
        Set(ByVal Value As Cursor)
            ' Nothing falls back to the default cursor, so OnMouseMove always has a cursor to
            ' compare.
            If IsNothing(Value) Then
                pHeaderCursor = Cursors.Default
            Else
                pHeaderCursor = Value
            End If
        End Set
    End Property

    Public Property BodyCursor() As Cursor
        Get
            Return pBodyCursor
        End Get
        Set(ByVal Value As Cursor)
            If IsNothing(Value) Then
                pBodyCursor = Cursors.Default
            Else
                pBodyCursor = Value
            End If
        End Set
    End Property

    <Description("Farbe des Focus Rahmen")> _
    Public Property FocusColor() As Color
        Get
            Return pFocusColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pFocusColor = Value
                ' When unfocused, the frame bitmap is rebuilt anyway by the Repaint in OnEnter.
                If pFocused Then Repaint()
            End If
        End Set
    End Property
    <Description("Breite des Focus Rahmen")> _
    Public Property FocusWidth() As Integer
        Get
            Return pFocusWidth
        End Get
        Set(ByVal Value As Integer)
            ' Negative widths are ignored. A width of 0 hides the frame, since both
            ' MaleFocusBorder and OnPaint check it.
            If Value >= 0 Then
                pFocusWidth = Value
                If pFocused Then Repaint()
            End If
        End Set
    End Property
    <Description("Backcolor während das Steuerelement den Fokus hat")> _
    Public Property FocusFillColor() As Color
        Get
            Return pFocusFillColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pFocusFillColor = Value
                If pFocused Then Repaint()
            End If
        End Set
    End Property
    <Description("Focusrahmen Blinken an/aus")> _
    Public Property FocusBlink() As Boolean
        Get
            Return pTimerOn
        End Get
        Set(ByVal Value As Boolean)
            ' While focused the timer follows at once; otherwise the change takes effect at the
            ' next OnEnter.
            pTimerOn = Value
            If pFocused Then
                pTimer.Enabled = pTimerOn
            End If
        End Set
    End Property
    <Description("Blinkintervall des Focusrahmen")> _
    Public Property FocusBlinkIntervall() As Integer
        Get
            Return pTimer.Interval
        End Get
        Set(ByVal Value As Integer)
            ' Values of 0 or less are ignored. The default interval of 400 ms comes from MyTimer.
            If Value > 0 Then
                pTimer.Interval = Value
            End If
        End Set
    End Property
    <Description("Fokusrahmen blinkt diese Anzahl, wenn das Steuerelement den Fokus erhält. Bei Werten <0 blinkt er dauerhaft.")> _
    Public Property FocusBlinkCount() As Integer
        Get
            Return pBlinkCount
        End Get
        Set(ByVal Value As Integer)
            ' No repaint is needed, because the limit is read at each tick and the count restarts
            ' at the next OnEnter.
            pBlinkCount = Value
        End Set
    End Property

    Public Property ProgressColorStyle() As eColorStyle
        Get
            Return _ProgressColorStyle
        End Get
        Set(ByVal Value As eColorStyle)
            If _ProgressColorStyle <> Value Then
                _ProgressColorStyle = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property UnProgressColorStyle() As eColorStyle
        Get
            Return _UnProgressColorStyle
        End Get
        Set(ByVal Value As eColorStyle)
            If _UnProgressColorStyle <> Value Then
                _UnProgressColorStyle = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property Progress() As Integer
        Get
            Return _Progress
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 0 to 100 are silently ignored and the old value is kept.
            If _Progress <> Value And Value >= 0 And Value <= 100 Then
                _Progress = Value
                Repaint()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text des fbGroupbox
    ''' </summary>
    <Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            Repaint()
        End Set
    End Property

    ''' <summary>
    ''' Ändert den Font des fbGroupbox
    ''' </summary>
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            MyBase.Font = Value
            Repaint()
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            If Value <> MyBase.Enabled Then
                MyBase.Enabled = Value
                ' The repaint happens only on a real change, and the visuals do not depend on
                ' Enabled.
                Repaint()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Panel anzeigen
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
            ' A hidden box is not drawn, so hiding it needs no rebuild.
            If Value Then Repaint()
        End Set
    End Property

    ''' <summary>
    ''' Ablaufrechteck des fbGroupbox
    ''' </summary>
    Public Shadows ReadOnly Property ClientRectangle() As Rectangle
        Get
            ' This is the area inside the padding. For example, a 200x100 box with padding (3, 19,
            ' 3, 3) gives (3, 19, 194, 78).
            Dim p As Padding = Me.Padding
            Return New Rectangle(p.Left, p.Top, Width - p.Horizontal, Height - p.Vertical)

        End Get
    End Property

    Protected Overrides ReadOnly Property DefaultPadding() As Padding
        Get
            ' The header band plus 3 pixels on top, and 3 pixels on each other side, following the
            ' font at the time of the call.
            Return GetPadding()
        End Get
    End Property

    ''' <summary>
    ''' Computed once from the font at construction. Later font changes do not update it, and only
    ''' the setter replaces it.
    ''' </summary>
    Private _Padding As Padding = GetPadding()
    Protected Overloads Property Padding() As Padding
        Get
            Return _Padding
        End Get
        Set(ByVal Value As Padding)
            If Value <> Padding Then
                _Padding = Value
                Me.Invalidate()
            End If
        End Set
    End Property

    Private Function GetPadding() As Padding
        Dim fd As Single = (FontHeight * Font.FontFamily.GetCellDescent(Font.Style)) / Font.FontFamily.GetLineSpacing(Font.Style)
        ' For example, a FontHeight of 13 and a descent of 2.6 give Ceiling(15.6) + 3 = 19 at the
        ' top.
        Return New Padding(3, CInt(Math.Ceiling(FontHeight + fd)) + 3, 3, 3)
    End Function

    Private _HeaderRect As Rectangle
    ''' <summary>
    ''' This is the header rectangle from the last MaleBackground run that had a caption.
    ''' </summary>
    Public ReadOnly Property HeaderRect() As Rectangle
        Get
            Return _HeaderRect
        End Get
    End Property

    Public Property OpenContextMenuOnHeaderClick() As Boolean
        Get
            Return _OpenContextMenuOnHeaderClick
        End Get
        Set(ByVal value As Boolean)
            _OpenContextMenuOnHeaderClick = value
        End Set
    End Property

    ''' <summary>
    ''' Fore- und Backcolor anpassung
    ''' </summary>
    Public Shadows Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            If MyBase.ForeColor <> Value Then
                MyBase.ForeColor = Value
                ' OnForeColorChanged fires through the base setter and rebuilds the bitmap, so
                ' this Invalidate adds only a queued paint.
                Me.Invalidate()
            End If
        End Set
    End Property

    Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
        MyBase.OnForeColorChanged(e)
        Repaint()
    End Sub

    Private Sub fbGroupBox_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Repaint()
    End Sub

    Private Sub fbGroupBox_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        'Wenn ein Label auf irgendwelchen Container z.B. Panel draufgezogen wird aktiviert sich die Klickaktion auch auf das Label
        If Not e.Control Is Nothing AndAlso TypeOf (e.Control) Is Label Then
            AddHandler e.Control.Click, AddressOf ForceClick
        End If
    End Sub

    Private Sub fbGroupBox_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
        If Not e.Control Is Nothing Then
            RemoveHandler e.Control.Click, AddressOf ForceClick
        End If
    End Sub

    Private Sub ForceClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Forwarded label clicks move focus into the box just as clicks on the body do.
        If TypeOf sender Is Control Then SetFokus()
    End Sub

    Private Sub fbGroupBox_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        Repaint()
    End Sub

    Private Sub fbGroupBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' This resets the cursor so the header cursor does not stick when the pointer leaves
        ' through the header.
        Cursor = pBodyCursor
    End Sub

    Private Sub fbGroupBox_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        Repaint()
    End Sub
#End Region  '/Properties

    ''' <summary>
    ''' This is a Windows Forms timer, so ticks and their DoRepaint run on the UI thread. It starts
    ''' disabled with a 400 ms interval until OnEnter enables it.
    ''' </summary>
    Friend Class MyTimer
        Inherits Timer
        Friend Sub New()
            MyBase.new()
            Interval = 400
            Enabled = False
        End Sub
    End Class
End Class
