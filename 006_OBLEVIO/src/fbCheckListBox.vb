' Paints a CheckedListBox itself: each item gets an optional picture, a themed check box and its
' text, and the client area gets a focus border that can blink. OnDrawItem picks the check box
' state from the item's draw flags, its check mark and the mouse-button flag that OnMouseDown and
' OnMouseUp set, and those two handlers also redraw the affected items directly. A timer toggles
' pBlink and Repaint draws or erases the border straight onto the window; OnEnter and OnLeave
' start and stop this. MaleItem draws a plain box when themed drawing throws.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports OBLEVIO.Themes.eParts
Imports OBLEVIO.Themes.CallApi
Imports OBLEVIO.Themes.eStates
Imports OBLEVIO.Themes.eTextFlags
Imports OBLEVIO.Themes.ThemeFunc
Imports OBLEVIO.Themes.ClassList
Imports OBLEVIO.Themes

<ToolboxItem(True)>
<ToolboxBitmap("D:\_Projekte\LogControl\Code\Komponenten\fbCheckListBox\CheckListBox.ico")>
Public Class fbCheckListBox
    Inherits CheckedListBox


    ''' <summary>
    ''' Set by OnEnter and OnLeave; MaleBild draws the border only while this is True.
    ''' </summary>
    Private pFocused As Boolean = False
    Private pFocusColor As Color = SystemColors.WindowFrame
    Private pFocusFillColor As Color = SystemColors.Window
    Private pFocusWidth As Integer = 2
    Private pTempColor As Color = SystemColors.Window
    Private pBlink As Boolean
    ''' <summary>
    ''' pBlCount counts the ticks on which the border was switched on; pBlinkCount is the limit, and
    ''' a negative limit means blinking never stops.
    ''' </summary>
    Private pBlCount As Integer = 0
    Private pBlinkCount As Integer = 3
    Private pTimerOn As Boolean = True
    Private pFont As Font = New Font("Arial", 9)
    Private pMouseDown As Boolean = False

    Public Structure TPunkt
        Public x As Double
        Public y As Double
    End Structure

    ''' <summary>
    ''' Ticks every 400 ms and stays off until OnEnter or FocusBlink enables it.
    ''' </summary>
    Friend Class MyTimer
        Inherits Timer
        Friend Sub New()
            Interval = 400
            Enabled = False
        End Sub
    End Class

    Private WithEvents pTimer As MyTimer = New MyTimer

    ''' <summary>
    ''' Math.Abs(CInt(True)) is 1 and Math.Abs(CInt(False)) is 0, so only ticks that turn the border
    ''' on are counted. With the limit 3 and the count starting at 0 and pBlink False, the border
    ''' turns on at counts 1, 2, 3 and 4; on the next tick 4 &gt; 3, so it is left on and the timer
    ''' stops.
    ''' </summary>
    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTimer.Tick
        If (pBlCount <= pBlinkCount Or pBlinkCount < 0) Then
            pBlink = Not pBlink
            pBlCount += Math.Abs(CInt(pBlink))
        Else
            pBlink = True
            pTimer.Enabled = False
        End If
        Repaint()
    End Sub
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Owner drawing makes the list box raise OnDrawItem for each item instead of painting
        ' items itself.
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
    End Sub
    ' Der Container für die Komponenten
    Private components As System.ComponentModel.IContainer

    Sub New(ByVal ItemHeight As Integer)
        MyBase.New()
        InitializeComponent()
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
        ' Goes into the overriding ItemHeight, which stores it in _ItemHeight.
        Me.ItemHeight = ItemHeight
    End Sub

    ''' <summary>
    ''' When the timer is stopped the border is always drawn; while it runs, the off phase paints
    ''' the border in BackColor to erase it.
    ''' </summary>
    Private Sub MaleBild(g As Graphics)
        If pFocused = True AndAlso FocusWidth > 0 Then
            If (pBlink Or Not pTimer.Enabled) Then
                'Den Focus-Rand zeichnen
                MaleFocusBorder(g, FocusColor)
            Else
                MaleFocusBorder(g, BackColor)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws on a Graphics made from the window handle, not on a PaintEventArgs, so it can be
    ''' called from the timer as well as from OnPaint.
    ''' </summary>
    Private Sub Repaint()
        Using g As Graphics = Graphics.FromHwnd(Handle)
            MaleBild(g)
        End Using
    End Sub
    Private Sub MaleFocusBorder(ByVal g As Graphics, ByVal PenColor As System.Drawing.Color)
        'Alle Komponenten besitzen die Eigenschaft ClientRectangle.
        'Diese enthält die Abmessungen des Bereichs, in dem die Steuerung ihr Bild entwickeln kann.
        Dim MyRectangle As New Rectangle(FocusWidth \ 2, FocusWidth \ 2, ClientRectangle.Width - ((FocusWidth * 2) \ 2), ClientRectangle.Height - ((FocusWidth * 2) \ 2))
        Using focusPen As Pen = New Pen(PenColor, CSng(FocusWidth))
            g.DrawRectangle(focusPen, MyRectangle)
        End Using
    End Sub
    ''' <summary>
    ''' The theme class is "BUTTON" from ClassList, and the part is always the check box part, so
    ''' State alone selects how the box looks.
    ''' </summary>
    Protected Sub MaleItem(g As Graphics, rect As Rectangle, State As eStates)
        Const Part As eParts = BP_CHECKBOX
        Dim cl As New ClassList
        Dim ThemeClass As String = cl.GetAsString(ClassList.eClasses.Button)
        Dim tf As New ThemeFunc
        Try
            tf.DrawElement(Me, ThemeClass, Part, State, g, rect)
        Catch
            Dim r As Rectangle = CenterRect(rect, New Rectangle(0, 0, 11, 11))

            Select Case State
                Case CBS_CHECKEDNORMAL, CBS_CHECKEDHOT, CBS_CHECKEDPRESSED, CBS_CHECKEDDISABLED

                    g.FillRectangle(SystemBrushes.Window, r)
                    g.DrawRectangle(SystemPens.WindowFrame, r)

                    g.DrawLine(SystemPens.WindowText, r.X, r.Y, r.X + r.Width, r.Y + r.Height)
                    g.DrawLine(SystemPens.WindowText, r.X, r.Y + r.Height, r.X + r.Width, r.Y)
                Case Else
                    g.FillRectangle(SystemBrushes.Window, r)
                    g.DrawRectangle(SystemPens.WindowFrame, r)
            End Select
        End Try
    End Sub
    ''' <summary>
    ''' Width and height are clamped to the outer rectangle, but the offsets use the unclamped inner
    ''' size, and y is moved up by one pixel: outer (0,0,15,15) and inner 11x11 give (2,1,11,11).
    ''' </summary>
    Protected Function CenterRect(OuterRect As Rectangle, InnerRect As Rectangle) As Rectangle
        Dim height As Integer
        Dim Width As Integer
        If InnerRect.Width < OuterRect.Width Then
            Width = InnerRect.Width
        Else
            Width = OuterRect.Width
        End If
        If InnerRect.Height < OuterRect.Height Then
            height = InnerRect.Height
        Else
            height = OuterRect.Height
        End If
        Dim x As Integer = OuterRect.X + (OuterRect.Width - InnerRect.Width) \ 2
        Dim y As Integer = OuterRect.Y + (OuterRect.Height - InnerRect.Height) \ 2 - 1
        Dim r As New Rectangle(x, y, Width, height)
        Return r
    End Function
    ''' <summary>
    ''' Adds half the difference of the two distances, whichever order they come in: p = 10 with 16
    ''' and 20 gives 12.
    ''' </summary>
    Protected Function CenterLine(ByVal p As Integer, ByVal Distance1 As Integer, ByVal Distance2 As Integer) As Integer
        Dim Distance As Integer = Math.Min(Distance1, Distance2)
        Dim Größe As Integer = Math.Max(Distance1, Distance2)
        p += (Größe - Distance) \ 2
        Return p
    End Function
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        pFocused = True
        ' Restarting the count makes every new focus blink the full number of times, and the timer
        ' runs only if FocusBlink is on.
        pBlCount = 0
        pTimer.Enabled = pTimerOn
        Invalidate()
    End Sub
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' The flags are cleared before Invalidate so the following paint no longer draws the
        ' border.
        pTimer.Enabled = False
        pBlink = False
        pFocused = False

        Invalidate()
        MyBase.OnLeave(e)
    End Sub
    ''' <summary>
    ''' Left empty so the base handler does not run.
    ''' </summary>
    Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If (Items.Count > 0 And e.Index >= 0) Then

            Dim iRect As Rectangle = e.Bounds()
            ' Insets the item horizontally by FocusWidth on each side and moves it down by
            ' FocusWidth, keeping items clear of the focus border.
            Dim MyRect As Rectangle = New Rectangle(iRect.X + FocusWidth, e.Bounds.Y + FocusWidth, e.Bounds.Width - (FocusWidth * 2), e.Bounds.Height)
            Dim g As Graphics = e.Graphics
            Dim sText As String = Items.Item(e.Index).ToString

            ' Without a picture, the check box is a FontHeight square at the left and the text
            ' starts 5 pixels to its right.
            Dim rImage As New Rectangle(MyRect.X, MyRect.Y, FontHeight, FontHeight)
            Dim rText As Rectangle = New Rectangle(MyRect.X + FontHeight + 5, MyRect.Y, MyRect.Width - FontHeight - 5, FontHeight)

            If TypeOf (Items.Item(e.Index)) Is OBLEVIO.IImageItem Then

                Dim pi As OBLEVIO.IImageItem = CType(Items.Item(e.Index), OBLEVIO.IImageItem)
                Dim Image As Bitmap = pi.Image
                If Not IsNothing(Image) Then
                    ' With a picture, the order becomes picture, check box, text: both the text
                    ' and the check box move right by the picture width, the check box by 2 more
                    ' pixels, and both are centered vertically against ItemHeight.
                    rText = New Rectangle(rText.X + Image.Width, CenterLine(rText.Y, rText.Height - 2, ItemHeight), rText.Width - Image.Width, Image.Height)
                    rImage = New Rectangle(rImage.X + Image.Width + 2, CenterLine(rImage.Y, 10, ItemHeight), rImage.Width, rImage.Height)

                    Dim sRec As Rectangle = New Rectangle(0, 0, Image.Width, Image.Height)
                    Dim FirstX As Integer = MyRect.X + 1
                    Dim FirstY As Integer = CenterLine(MyRect.Y + 1, Image.Height, ItemHeight)
                    Dim Weite As Integer = ItemHeight
                    Dim Hoehe As Integer = ItemHeight
                    Dim dRect As Rectangle = New Rectangle(FirstX, FirstY, Weite, Hoehe)
                    ' MakeTransparent changes the item's bitmap itself, and it runs again on every
                    ' draw.
                    Image.MakeTransparent(pi.TransparencyKey)
                    e.Graphics.DrawImage(Image, FirstX, FirstY, sRec, GraphicsUnit.Pixel)
                End If
            End If
            Dim State As eStates = CBS_UNCHECKEDNORMAL
            Dim mybrush As Brush
            ' And binds tighter than Or, so this reads as selected, or carrying the focus flag
            ' while the control has focus.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected _
                    Or (e.State And DrawItemState.Focus) = DrawItemState.Focus And Focused Then

                g.FillRectangle(SystemBrushes.Highlight, rText)
                mybrush = New SolidBrush(SystemColors.HighlightText)
                ControlPaint.DrawFocusRectangle(g, rText)
                If GetItemChecked(e.Index) Then
                    If pMouseDown Then
                        State = CBS_CHECKEDPRESSED
                    Else
                        State = CBS_CHECKEDHOT
                    End If
                Else
                    If pMouseDown Then
                        State = CBS_UNCHECKEDPRESSED
                    Else
                        State = CBS_UNCHECKEDHOT
                    End If
                End If
            ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected _
                Or (e.State And DrawItemState.Focus) = DrawItemState.Focus And Not Focused Then

                Using backBrush As New SolidBrush(BackColor)
                    g.FillRectangle(backBrush, rText)
                End Using
                mybrush = New SolidBrush(ForeColor)
                ControlPaint.DrawFocusRectangle(g, rText)
                If GetItemChecked(e.Index) Then
                    State = CBS_CHECKEDHOT
                Else
                    State = CBS_UNCHECKEDHOT
                End If
            Else
                Using backBrush As New SolidBrush(BackColor)
                    g.FillRectangle(backBrush, rText)
                End Using
                mybrush = New SolidBrush(ForeColor)
                If GetItemChecked(e.Index) Then
                    ' LastIndex, set by OnMouseDown, matters only while the mouse button is held
                    ' down.
                    If e.Index = LastIndex Then
                        If pMouseDown Then
                            State = CBS_CHECKEDPRESSED
                        Else
                            State = CBS_CHECKEDNORMAL
                        End If
                    Else
                        State = CBS_CHECKEDNORMAL
                    End If
                Else
                    If e.Index = LastIndex Then
                        If pMouseDown Then
                            State = CBS_CHECKEDPRESSED
                        Else
                            State = CBS_UNCHECKEDNORMAL
                        End If
                    Else
                        State = CBS_UNCHECKEDNORMAL
                    End If
                End If
            End If
            ' Draws the check box before the text, using the state chosen above.
            MaleItem(g, rImage, State)
            g.DrawString(Items.Item(e.Index).ToString, e.Font, mybrush, rText.X, rText.Y)
            mybrush.Dispose()
        End If
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        Invalidate()
    End Sub
    ''' <summary>
    ''' pe is not used; only the focus border is drawn here, through Repaint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        Repaint()
    End Sub
    Private LastIndex As Integer = -1
    ''' <summary>
    ''' The flag is set first so the redraw below shows a pressed state, and the redraw happens
    ''' before the base handler, so SelectedIndex is still the selection from before this click.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim MyselectedIndex As Integer
        pMouseDown = True

        MyselectedIndex = Me.SelectedIndex
        If MyselectedIndex >= 0 Then
            LastIndex = MyselectedIndex
            Dim MyDrawItemRectangle As Rectangle = Me.GetItemRectangle(MyselectedIndex)
            Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
            Dim e2 As DrawItemEventArgs = New DrawItemEventArgs(g, Me.Font, MyDrawItemRectangle, MyselectedIndex, DrawItemState.Focus)
            OnDrawItem(e2)
        End If
        ' Runs after the redraw, so any selection change made by this click comes after it.
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The base handler runs first so SelectedIndex already holds the new selection when it is
        ' redrawn.
        MyBase.OnMouseUp(e)
        pMouseDown = False
        Dim e2 As DrawItemEventArgs
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        Dim MyselectedIndex As Integer = Me.SelectedIndex
        If MyselectedIndex >= 0 Then
            Dim MyDrawItemRectangle As Rectangle = Me.GetItemRectangle(MyselectedIndex)
            e2 = New DrawItemEventArgs(g, Me.Font, MyDrawItemRectangle, MyselectedIndex, DrawItemState.Focus)
            OnDrawItem(e2)
            ' The item pressed earlier is redrawn without the focus flag so its highlight goes
            ' away; OnDrawItem reads the check mark through GetItemChecked, so Checked and Default
            ' both end up in its plain branch.
            If LastIndex >= 0 And LastIndex <> MyselectedIndex Then
                MyDrawItemRectangle = Me.GetItemRectangle(LastIndex)
                If GetItemChecked(LastIndex) Then
                    e2 = New DrawItemEventArgs(g, Me.Font, MyDrawItemRectangle, LastIndex, DrawItemState.Checked)
                Else
                    e2 = New DrawItemEventArgs(g, Me.Font, MyDrawItemRectangle, LastIndex, DrawItemState.Default)
                End If
                OnDrawItem(e2)
            End If
        End If
    End Sub
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Stops the timer before disposing it so no further tick calls Repaint on a control
            ' that is going away.
            pTimer.Enabled = False
            pTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' -1 means no height has been set yet, so the getter falls back to the base value; any value
    ''' of 0 or below has the same effect.
    ''' </summary>
    Private _ItemHeight As Integer = -1
    Overrides Property ItemHeight As Integer
        Get
            If _ItemHeight > 0 Then
                Return _ItemHeight
            Else
                Return MyBase.ItemHeight
            End If
        End Get
        Set(ByVal value As Integer)
            _ItemHeight = value
        End Set
    End Property

    <Description("Farbe des Focus Rahmen")> _
    Property FocusColor() As Color
        Get
            Return pFocusColor
        End Get
        Set(ByVal Color As Color)
            If Not IsNothing(Color) Then
                pFocusColor = Color
                Invalidate()
            End If
        End Set
    End Property
    <Description("Breite des Focus Rahmen")> _
    Property FocusWidth() As Integer
        Get
            Return pFocusWidth
        End Get
        Set(ByVal Width As Integer)
            ' Negative widths are ignored; 0 keeps the border from being drawn, because MaleBild
            ' checks FocusWidth > 0.
            If Width >= 0 Then
                pFocusWidth = Width
                Invalidate()
            End If
        End Set
    End Property
    <Description("Focusrahmen Blinken an/aus")> _
    Property FocusBlink() As Boolean
        Get
            Return pTimerOn
        End Get
        Set(ByVal OnOff As Boolean)
            ' The timer starts right away even without focus; ticks then call Repaint, but
            ' MaleBild draws nothing while pFocused is False.
            pTimerOn = OnOff
            pTimer.Enabled = pTimerOn
        End Set
    End Property
    <Description("Blinkintervall des Focusrahmen")> _
    Property FocusBlinkIntervall() As Integer
        Get
            Return pTimer.Interval
        End Get
        Set(ByVal Intervall As Integer)
            If Intervall > 0 Then
                pTimer.Interval = Intervall
            Else
                pTimer.Interval = Intervall
            End If
        End Set
    End Property
    ''' <summary>
    ''' The count is read on each tick, so a change takes effect during a blink run that has already
    ''' started.
    ''' </summary>
    <Description("Fokusrahmen blinkt diese Anzahl, wenn das Steuerelement den Fokus erhält. Bei Werten <0 blinkt er dauerhaft.")> _
    Property FocusBlinkCount() As Integer
        Get
            Return pBlinkCount
        End Get
        Set(ByVal value As Integer)
            pBlinkCount = value
        End Set
    End Property
    Overrides Property Font() As Font
        Get
            Return pFont
        End Get
        Set(ByVal value As Font)
            If Not IsNothing(value) Then
                pFont = value
                Dim g As Graphics = Me.CreateGraphics
                ' Measures a sample string with the new font, since Font now returns pFont, and
                ' sets the row height from it: a measured height of 14.3 gives 15 + 2 = 17.
                Dim x As SizeF = g.MeasureString("TestjingZeichenkette", Font)
                ItemHeight = CInt(Math.Ceiling(x.Height)) + 2
            End If
        End Set
    End Property
    Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            If Not IsNothing(value) Then
                ' The value is kept in pTempColor and also passed to the base, so BackColor reads
                ' back from the base control.
                pTempColor = value
                MyBase.BackColor = value
            End If
        End Set
    End Property
End Class
