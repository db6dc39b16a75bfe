' A Windows Forms compass dial. It shows a heading from 0 to 359 degrees, or no value, as a
' rotating needle with a scale, a frame and two text lines. The user can change the heading by
' clicking, with the arrow and page keys, or by typing digits. The picture is kept in cached layer
' bitmaps for background, text, needle and focus border. Repaint recomputes center and radius and
' rebuilds all of these layers, while OnPaint only composites them into a back buffer and rotates
' the needle about the center. Property setters store their value and then rebuild either every
' layer or just the affected one, and every input path ends in the Angle setter, which normalizes
' the value, raises AngleChanged and refreshes the subtext.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Drawing.Text

''' <summary>
''' Makes AngleChanged the event the forms designer wires up when the control is double-clicked.
''' </summary>
<DefaultEvent("AngleChanged")>
Public Class fbKompass
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Degree values are multiplied by this before Math.Cos and Math.Sin, which expect radians.
    ''' </summary>
    Private Const DEG As Double = 0.0174532925199433  '= 2*PI/360

    ''' <summary>
    ''' Holds a center and a radius; the scale code adds Cos and Sin of an angle, times r, to the
    ''' center to get the end point of a tick on that circle.
    ''' </summary>
    Private Structure MyPoint
        Friend X As Integer
        Friend Y As Integer
        Friend r As Integer
        Friend Sub New(ByVal X1 As Integer, ByVal Y1 As Integer, ByVal Radius As Integer)
            X = X1
            Y = Y1
            r = Radius
        End Sub
    End Structure

    ''' <summary>
    ''' Raised by the Angle setter only when the stored value actually changes, including a change
    ''' to Nothing; setting the current value again raises nothing.
    ''' </summary>
    Public Event AngleChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

    Private pCenterPic As System.Drawing.Bitmap
    ''' <summary>
    ''' When False, Repaint turns a missing angle into 0, and the '-' key in OnKeyPress no longer
    ''' clears the value.
    ''' </summary>
    Protected _AllowNoValue As Boolean = True
    ''' <summary>
    ''' Shown as the subtext whenever Angle is Nothing and AutoUpdateSubText is on.
    ''' </summary>
    Protected _noValue As String = "---"

#Region " Vorbelegungen "

    ''' <summary>
    ''' Only r1 to r4 feed the needle size in MaleZeiger: r1 + r3 gives the needle bitmap width of
    ''' 100 px and r2 + r4 the polygon needle's height of 20 px.
    ''' </summary>
    Private Const r1 As Integer = 20 '=20
    Private Const r2 As Integer = 10 '=10
    Private Const r3 As Integer = 80 '=80
    Private Const r4 As Integer = 10 '=10
    Private Const r5 As Integer = 80 '=80
    Private Const r6 As Integer = 20 '=20

    ''' <summary>
    ''' Toggled by each timer tick; OnPaint draws the focus border only while this is True or the
    ''' timer is stopped, which produces the blink.
    ''' </summary>
    Private pBlink As Boolean
    ''' <summary>
    ''' Counts how many times pBlink has turned on since the control got focus; OnEnter resets it to
    ''' 0.
    ''' </summary>
    Protected pBlCount As Integer = 0

    ''' <summary>
    ''' Number of on-phases that pTimer_Tick compares against pBlCount; a negative value keeps the
    ''' border blinking for as long as focus stays.
    ''' </summary>
    Protected pBlinkCount As Integer = 3
    ''' <summary>
    ''' Whether OnEnter starts the blink timer; exposed as FocusBlink.
    ''' </summary>
    Protected pTimerOn As Boolean = True
    Private WithEvents pTimer As New MyTimer

    Protected pNeedle As eNeedle = eNeedle.Polygon
    Protected pNeedleColor As Color = SystemColors.WindowFrame
    Protected pNeedleCenterColor As Color = SystemColors.ControlDarkDark
    ''' <summary>
    ''' Nothing means no heading; otherwise the Angle setter keeps it within 0 to 359.
    ''' </summary>
    Protected pAngle As Integer? = Nothing
    ''' <summary>
    ''' Besides setting the length of the main ticks, this is also the ring thickness of the focus
    ''' ring in MaleFokusKringel.
    ''' </summary>
    Protected pSkalMainLen As Integer = 10 ' anzeige großer Kreis
    Protected pSkalMainWidth As Integer = 2
    Protected pSkalMainColor As Color = SystemColors.WindowText
    Protected pSkalMainFont As Font = New Font("Arial", 14.0F)
    Protected pSkalMainFontColor As Color = SystemColors.WindowFrame


    ' Anzeige kleiner Kreis 
    Protected pSkalSubLen As Integer = 4
    Protected pSkalSubWidth As Integer = 1
    Protected pSkalSubColor As Color = SystemColors.WindowText
    Protected pSkalSubFont As Font = New Font("Arial", 9.0F)
    Protected pSkalSubFontColor As Color = SystemColors.WindowFrame

    Protected pBorder As eBorder = eBorder.RoundRect
    Protected pBorderWidth As Integer = 1
    Protected pBorderColor As Color = SystemColors.WindowFrame
    Protected pBorderFillColor As Color = SystemColors.Control
    Protected pBorderShowNails As Boolean = True

    Protected pFocusWidth As Integer = 2
    Protected pFocusColor As Color = SystemColors.WindowFrame

    Protected pMainText As String = "Kompass"
    ''' <summary>
    ''' Offset of the main text's top edge from the center, as a percentage of half the height; with
    ''' a 151 px height, 75 * -33 \ 100 truncates to -24, so the text starts at y = 51.
    ''' </summary>
    Protected pMainTextPos As Integer = -33
    Protected pMainTextFont As Font = New Font("Arial", 14.0F)
    Protected pMainTextFontColor As Color = SystemColors.WindowText

    Protected pSubText As String = "0°"
    ''' <summary>
    ''' Same percentage rule as pMainTextPos: 75 * 25 \ 100 = 18, so on a 151 px control the subtext
    ''' row starts at y = 93; KeyInput draws typed digits on this same row.
    ''' </summary>
    Protected pSubTextPos As Integer = 25
    Protected pSubTextFont As Font = New Font("Arial", 12.0F)
    Protected pSubTextFontColor As Color = SystemColors.WindowText
    ''' <summary>
    ''' Both are set by RefreshMitte and read by every drawing method, so RefreshMitte must run
    ''' before any layer is rebuilt.
    ''' </summary>
    Protected pMitte As Point
    Protected pRadius As Integer

    ''' <summary>
    ''' Not an independent setting: RefreshMitte recomputes it from Border on every Repaint, and it
    ''' is True only for the steel and texture styles.
    ''' </summary>
    Protected pActive3D As Boolean = False
    Protected pInvertMouseClicks As Boolean = True
    ''' <summary>
    ''' True while the user is typing a number; MaleText then blanks the subtext and OnPaint
    ''' overlays pChangeValue through KeyInput.
    ''' </summary>
    Protected pKeyInput As Boolean = False
    Protected pFocused As Boolean = False
    ''' <summary>
    ''' Remembers the fill color chosen through BorderFillColor, so that Enabled = True can restore
    ''' it after disabling swapped in InactiveBorder.
    ''' </summary>
    Protected pTmpBorderFillColor As Color

    ''' <summary>
    ''' Cached layers. Repaint rebuilds background, needle, focus border and text, and every layer
    ''' except the needle is sized to the control. OnPaint combines them in bmp_BackBuffer, which it
    ''' creates and disposes on every paint.
    ''' </summary>
    Private bmp_Background, bmp_BackBuffer, bmp_Needle, bmp_FocusBorder, bmp_Text As Bitmap
    ''' <summary>
    ''' Position of the needle hub inside bmp_Needle; OnPaint subtracts it from pMitte so the hub
    ''' lands on the dial center before rotation.
    ''' </summary>
    Protected RotatePoint As Point
    ''' <summary>
    ''' One fifth of the smaller side, 151 \ 5 = 30 by default. Each corner arc is drawn in a square
    ''' of this size, so the visible corner radius is half of it.
    ''' </summary>
    Protected pRoundRectRadius As Integer

    Protected pShowNeedle As Boolean = True
    ''' <summary>
    ''' When False, UpdateSubtext ignores every automatic update, so a SubText set by code stays as
    ''' it is.
    ''' </summary>
    Protected pAutoUpdateSubText As Boolean = True

#End Region

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Selectable lets the control take focus by click or tab, which the focus ring, the blink
        ' timer and keyboard input all depend on.
        Me.SetStyle(ControlStyles.Selectable, True)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        pTmpBorderFillColor = BorderFillColor
        pRoundRectRadius = Math.Min(Me.Width, Me.Height) \ 5 ' 20% radius
        ' Builds every layer bitmap once, so OnPaint, which draws them without checks, has images
        ' to draw.
        Repaint()
    End Sub

    ''' <summary>
    ''' Sets visibility before anything else and, unlike the parameterless constructor, does not
    ''' call Repaint; the layers are first built by a later Repaint, such as the ones Clone or
    ''' OnResize run.
    ''' </summary>
    Public Sub New(ByVal Visible As Boolean)
        Me.Visible = Visible
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        Me.SetStyle(ControlStyles.Selectable, True)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        pTmpBorderFillColor = BorderFillColor
        pRoundRectRadius = Math.Min(Me.Width, Me.Height) \ 5 ' 20% radius  
    End Sub

    ''' <summary>
    ''' Creates a disabled copy with the same size, location and settings. It copies the backing
    ''' fields directly, so no setter repaints for each field, and fonts are rebuilt with New Font
    ''' so the copy holds its own font objects.
    ''' </summary>
    Public Function Clone(ByVal Visible As Boolean) As fbKompass
        Dim x As fbKompass = Nothing

        x = New fbKompass(False)
        ' Goes through the shadowing Enabled setter, which repaints while the fields still hold
        ' their defaults. pBorderFillColor is overwritten further down, so the clone ends up with
        ' the source's fill color while staying disabled.
        x.Enabled = False
        x.Size = New Size(Me.Size.Width, Me.Size.Height)
        x.Location = New Point(Me.Left, Me.Top)

        x.pBlinkCount = Me.pBlCount
        x.pBlinkCount = Me.pBlinkCount
        x.pTimerOn = Me.pTimerOn
        x.pNeedle = Me.pNeedle
        x.pNeedleColor = Me.pNeedleColor
        x.NeedleCenterColor = Me.pNeedleCenterColor
        x.pAngle = Me.pAngle
        x.pSkalMainLen = Me.pSkalMainLen
        x.pSkalMainWidth = Me.pSkalMainWidth
        x.pSkalMainColor = Me.pSkalMainColor
        x.pSkalMainFont = New Font(Me.pSkalMainFont, Me.pSkalMainFont.Style)
        x.pSkalMainFontColor = Me.pSkalMainFontColor

        x.pSkalSubLen = Me.pSkalSubLen
        x.pSkalSubWidth = Me.pSkalSubWidth
        x.pSkalSubColor = Me.pSkalSubColor
        x.pSkalSubFont = New Font(Me.pSkalSubFont, Me.pSkalSubFont.Style)
        x.pSkalSubFontColor = Me.pSkalSubFontColor

        x.pBorder = Me.pBorder
        x.pBorderWidth = Me.pBorderWidth
        x.pBorderColor = Me.pBorderColor
        x.pBorderFillColor = Me.pBorderFillColor
        x.pBorderShowNails = Me.pBorderShowNails

        x.pFocusWidth = Me.pFocusWidth
        x.pFocusColor = Me.pFocusColor

        x.pMainText = Me.pMainText
        x.pMainTextPos = Me.pMainTextPos
        x.pMainTextFont = New Font(Me.pMainTextFont, Me.pMainTextFont.Style)
        x.pMainTextFontColor = Me.pMainTextFontColor

        x.pSubText = Me.pSubText
        x.pSubTextPos = Me.pSubTextPos
        x.pSubTextFont = New Font(Me.pSubTextFont, Me.pSubTextFont.Style)
        x.pSubTextFontColor = Me.pSubTextFontColor

        x.pMitte = New Point(Me.pMitte.X, Me.pMitte.Y)
        x.pRadius = Me.pRadius

        x.pActive3D = Me.pActive3D
        x.pInvertMouseClicks = Me.pInvertMouseClicks
        x.pKeyInput = Me.pKeyInput
        x.pFocused = Me.pFocused
        x.pTmpBorderFillColor = Me.pTmpBorderFillColor

        x.RotatePoint = New Point(Me.RotatePoint.X, Me.RotatePoint.Y)
        x.pRoundRectRadius = Me.pRoundRectRadius

        x.pShowNeedle = Me.pShowNeedle
        x.pAutoUpdateSubText = Me.pAutoUpdateSubText

        ' Only a visible clone is repainted here. A hidden one keeps the layers built before the
        ' fields were copied, with the needle rebuilt by the NeedleCenterColor assignment, until
        ' something calls Repaint again.
        If Visible = True Then
            x.Visible = True
            x.Repaint()
        End If

        Return x
    End Function

    ''' <summary>
    ''' Each tick flips pBlink and counts only the flips to True. With FocusBlinkCount 3 and pBlink
    ''' starting False, the border turns on at counts 1, 2, 3 and 4. The next tick sees 4 &gt; 3,
    ''' forces pBlink True and stops the timer, so the border stays visible.
    ''' </summary>
    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTimer.Tick
        If pBlCount <= pBlinkCount Or pBlinkCount < 0 Then
            pBlink = Not pBlink
            pBlCount += Math.Abs(If(pBlink, 1, 0))
        Else
            pBlink = True
            pTimer.Enabled = False
        End If
        ' Only recomposites the cached layers, because nothing needs rebuilding for a blink.
        DoRepaint()
    End Sub

    ''' <summary>
    ''' The center is half the size by integer division, and the 3D styles shrink the radius by 2 px
    ''' to leave room for their shadow. A 151×151 control gets center (75, 75) and radius 75, or 73
    ''' with a 3D border.
    ''' </summary>
    Private Sub RefreshMitte()
        pMitte = New Point(Me.Width \ 2, Me.Height \ 2)
        Select Case Me.Border
            Case eBorder.Circle, eBorder.Rect, eBorder.None, eBorder.RoundRect
                pActive3D = False
            Case Else
                pActive3D = True
        End Select
        If pActive3D = True Then
            pRadius = Math.Min(pMitte.X, pMitte.Y) - 2
        Else
            pRadius = Math.Min(pMitte.X, pMitte.Y)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when FocusWidth is 0, leaving any earlier bitmap in place; OnPaint then skips
    ''' the border through its own pFocusWidth check.
    ''' </summary>
    Private Sub MaleFocusBorder()
        If FocusWidth > 0 Then
            If Not IsNothing(bmp_FocusBorder) Then
                bmp_FocusBorder.Dispose()
            End If
            bmp_FocusBorder = New Bitmap(Me.Width, Me.Height)
            Dim g As Graphics = Graphics.FromImage(bmp_FocusBorder)
            g.Clear(Color.Transparent)

            ' FocusWidth * 2 \ 2 evaluates as FocusWidth. With width 151 and FocusWidth 2 the
            ' rectangle is (1, 1, 149, 149), and the 2 px pen centered on it reaches from the
            ' control edge inward.
            Dim rect = New Rectangle(FocusWidth \ 2, FocusWidth \ 2, Me.Width - FocusWidth * 2 \ 2, Me.Height - FocusWidth * 2 \ 2)

            Using p = New Pen(FocusColor, FocusWidth)
                g.DrawRectangle(p, rect)
            End Using
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds the static dial picture in an order that matters, because each step paints over the
    ''' previous one: fill, focus ring, scale with labels, then the outline on top. The transparent
    ''' clear lets OnPaint's BackColor show wherever nothing is drawn.
    ''' </summary>
    Private Sub MaleBackground()
        If Not IsNothing(bmp_Background) Then
            bmp_Background.Dispose()
        End If
        bmp_Background = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(bmp_Background)

        g.Clear(Color.Transparent)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.CompositingQuality = CompositingQuality.HighQuality
        g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        FillBorder(g)
        MaleFokusKringel(g)
        MaleSkalierung(g)
        DrawBorder(g)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Draws only while focused. Two nested ellipses in one path fill, under the default alternate
    ''' fill mode, as a ring whose thickness equals SkalMainLen.
    ''' </summary>
    Private Sub MaleFokusKringel(ByVal g As Graphics)
        If Not pFocused Then Exit Sub

        Dim fokuspath As GraphicsPath
        fokuspath = New GraphicsPath()
        Dim Durchmesser As Integer = Math.Min(Me.ClientSize.Width, Me.ClientSize.Height)
        Dim width As Integer = Durchmesser
        Dim height As Integer = Durchmesser
        Dim x As Integer = (Me.Width - Durchmesser) \ 2
        Dim y As Integer = (Me.Height - Durchmesser) \ 2

        fokuspath.StartFigure()

        ' Hinzufügen der zwei Ellipsen ausen und innen und Neueinstellungen der PathGradientBrush:
        ' Quelle: http://www.codeproject.com/Articles/55842/An-Aston-Martin-Clock
        fokuspath.AddEllipse(x, y, width, height)
        fokuspath.AddEllipse(x + SkalMainLen, y + SkalMainLen, width - (SkalMainLen * 2), height - (SkalMainLen * 2))
        fokuspath.CloseFigure()

        ' Standard Kreis zeichnen
        Using fokusbrush As PathGradientBrush = New PathGradientBrush(fokuspath)
            ' In a path gradient, position 0 is the path's outline and 1 is its center point, so
            ' the color moves from End through Middle within the outer tenth and stays at Begin
            ' for the rest.
            Dim myblend As ColorBlend = New ColorBlend(4)
            myblend.Colors(0) = ProfessionalColors.ButtonSelectedGradientEnd
            myblend.Colors(1) = ProfessionalColors.ButtonSelectedGradientMiddle
            myblend.Colors(2) = ProfessionalColors.ButtonSelectedGradientBegin
            myblend.Colors(3) = ProfessionalColors.ButtonSelectedGradientBegin
            myblend.Positions(0) = 0.0F
            myblend.Positions(1) = 0.03F
            myblend.Positions(2) = 0.1F
            myblend.Positions(3) = 1.0F
            fokusbrush.InterpolationColors = myblend
            g.DrawPath(Pens.Transparent, fokuspath)
            g.FillPath(fokusbrush, fokuspath)
        End Using

        fokuspath.Dispose()
    End Sub

    ''' <summary>
    ''' Overlay used only while typing. It draws the collected digits centered on the subtext row,
    ''' between two lines that span the dial, 4 px above the text and 2 px below its height. OnPaint
    ''' calls it after resetting the transform, so it never rotates with the needle.
    ''' </summary>
    Private Sub KeyInput(ByVal g As Graphics)
        If Not pKeyInput Then Exit Sub

        Dim y As Integer = pMitte.Y + (pMitte.Y * SubTextPos \ 100)
        Dim h As Integer = CInt(pSubTextFont.GetHeight)
        Using B As New SolidBrush(SubTextFontColor)
            Using sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                g.DrawString(pChangeValue, SubTextFont, B, New RectangleF(0, y, pRadius * 2, pRadius * 2), sf)
            End Using
        End Using

        Using p As New Pen(SubTextFontColor, 2)
            g.DrawLine(p, pMitte.X - pRadius, y - 4, pMitte.X + pRadius, y - 4)
            g.DrawLine(p, pMitte.X - pRadius, y + 2 + h, pMitte.X + pRadius, y + 2 + h)
        End Using
    End Sub

    ''' <summary>
    ''' The rectangle begins 1 px inside the dial's bounding square and loses BorderWidth + 1 px, so
    ''' DrawBorder's pen stays inside the control; radius 75 and BorderWidth 1 give (1, 1, 148,
    ''' 148). None fills nothing, and the 3D styles hand the same rectangle to the metal or texture
    ''' painters.
    ''' </summary>
    Private Sub FillBorder(ByVal g As Graphics)
        Dim R As New Rectangle(pMitte.X - pRadius + 1, pMitte.Y - pRadius + 1, pRadius * 2 - BorderWidth - 1, pRadius * 2 - BorderWidth - 1)
        Dim B As SolidBrush = New SolidBrush(pBorderFillColor)
        Select Case Border
            Case eBorder.Circle
                g.FillEllipse(B, R)
            Case eBorder.Rect
                g.FillRectangle(B, R)
            Case eBorder.RoundRect
                FillRoundRect(g, B, R, pRoundRectRadius)
            Case eBorder.Steel_3D
                FillMetalRect(g, R, pRoundRectRadius)
            Case eBorder.Iron1_3D
                ' The texture styles differ only in the picture name passed to DrawTextureRect.
                DrawTextureRect(g, R, pRoundRectRadius, "iron1.jpg", BorderShowNails)
            Case eBorder.Iron2_3D
                DrawTextureRect(g, R, pRoundRectRadius, "iron2.jpg", BorderShowNails)
            Case eBorder.Lava1_3D
                DrawTextureRect(g, R, pRoundRectRadius, "lava1.jpg", BorderShowNails)
            Case eBorder.Univ1_3D
                DrawTextureRect(g, R, pRoundRectRadius, "univ1.jpg", BorderShowNails)
            Case eBorder.Wood1_3D
                DrawTextureRect(g, R, pRoundRectRadius, "wood1.jpg", BorderShowNails)
            Case eBorder.Wood2_3D
                DrawTextureRect(g, R, pRoundRectRadius, "wood2.jpg", BorderShowNails)
        End Select
        B.Dispose()
    End Sub

    ''' <summary>
    ''' Only Circle, Rect and RoundRect get an outline; None and the 3D styles return without
    ''' drawing. It uses the same rectangle as FillBorder, so outline and fill coincide.
    ''' </summary>
    Private Sub DrawBorder(ByVal g As Graphics)
        If BorderWidth <= 0 Then Exit Sub
        Dim R As New Rectangle(pMitte.X - pRadius + 1, pMitte.Y - pRadius + 1, pRadius * 2 - BorderWidth - 1, pRadius * 2 - BorderWidth - 1)
        Dim P As Pen = New Pen(BorderColor, BorderWidth)
        Select Case Border
            Case eBorder.Circle
                g.DrawEllipse(P, R)
            Case eBorder.Rect
                g.DrawRectangle(P, R)
            Case eBorder.RoundRect
                DrawRoundRect(g, P, R, pRoundRectRadius)
        End Select
        P.Dispose()
    End Sub

    ''' <summary>
    ''' Each straight edge runs between points r in from the corners, and each arc lies in an r×r
    ''' square. GraphicsPath joins every line end to the next arc start with a short straight
    ''' segment, and FillRoundRect builds the identical path.
    ''' </summary>
    Private Sub DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal rect As Rectangle, ByVal r As Integer)
        Dim gp As GraphicsPath = New GraphicsPath()
        gp.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r)
        gp.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        gp.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)
        gp.CloseFigure()
        g.DrawPath(p, gp)
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Same outline as DrawRoundRect, but filled; both must change together for fill and outline to
    ''' line up.
    ''' </summary>
    Private Sub FillRoundRect(ByVal g As Graphics, ByVal br As Brush, ByVal rect As Rectangle, ByVal r As Integer)
        Dim gp As GraphicsPath = New GraphicsPath()
        gp.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r)
        gp.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        gp.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)
        gp.CloseFigure()
        g.FillPath(br, gp)
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' The path is just the four corner arcs, which GraphicsPath connects into a rounded rectangle.
    ''' It is filled once, shifted down-right by r \ 10, with a darker gradient, then again at its
    ''' true place, so the shifted part shows as a shadow; r = 30 gives a 3 px shadow. Every
    ''' TranslateTransform is undone by an opposite one, leaving g's transform unchanged for the
    ''' drawing MaleBackground does afterwards.
    ''' </summary>
    Private Sub FillMetalRect(ByVal g As Graphics, ByVal rect As Rectangle, ByVal r As Integer)
        Dim LB1 As LinearGradientBrush = New LinearGradientBrush(rect, Color.LightGray, Color.DarkGray, 45F)
        Dim LB2 As LinearGradientBrush = New LinearGradientBrush(rect, Color.Gainsboro, Color.Silver, 115F)
        Dim LB3 As LinearGradientBrush = New LinearGradientBrush(rect, Color.White, Color.Gray, 45F)
        Dim gp As GraphicsPath = New GraphicsPath()

        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)

        gp.CloseFigure()
        g.TranslateTransform(r \ 10, r \ 10)
        g.FillPath(LB3, gp)
        g.TranslateTransform(-r \ 10, -r \ 10)
        g.FillPath(LB2, gp)

        ' Corner nails are gray disks of diameter r \ 2, inset by r \ 4. Each is drawn first
        ' offset by r \ 15 as a shadow, then covered by this gradient at the true position; r = 30
        ' gives 15 px nails inset 7 px with 2 px shadows.
        Dim LB4 As LinearGradientBrush = New LinearGradientBrush(New Rectangle(0, 0, r \ 12, r \ 12), Color.White, Color.Gray, 237.0F)

        g.TranslateTransform(r \ 15, r \ 15)
        g.FillEllipse(Brushes.Gray, rect.X + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(Brushes.Gray, rect.X + rect.Width - r + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(Brushes.Gray, rect.X + rect.Width - r + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(Brushes.Gray, rect.X + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)

        g.TranslateTransform(-r \ 15, -r \ 15)
        g.FillEllipse(LB4, rect.X + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(LB4, rect.X + rect.Width - r + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(LB4, rect.X + rect.Width - r + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)
        g.FillEllipse(LB4, rect.X + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)

        ' Central disk 2 px inside the frame: a gray copy drawn 1 px up-left, then the LB1
        ' gradient over it, which leaves a thin gray edge.
        Dim shadow As Integer = 1
        g.TranslateTransform(-shadow, -shadow)
        g.FillEllipse(Brushes.Gray, New Rectangle(rect.X + 2, rect.Y + 2, rect.Width - 4, rect.Height - 4))
        g.TranslateTransform(shadow, shadow)
        g.FillEllipse(LB1, New Rectangle(rect.X + 2, rect.Y + 2, rect.Width - 4, rect.Height - 4))

        LB1.Dispose()
        LB2.Dispose()
        LB3.Dispose()
        LB4.Dispose()
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the picture from the assembly's embedded resources under the control type's namespace
    ''' plus the given file name, so the resource must be embedded with exactly that name. Shape,
    ''' shadow and optional nails follow FillMetalRect's geometry, but the picture is tiled by a
    ''' TextureBrush in place of the steel gradient, and there is no central disk.
    ''' </summary>
    Private Sub DrawTextureRect(ByVal g As Graphics, ByVal rect As Rectangle, ByVal r As Integer, ByVal bild As String, Optional ByVal ShowNails As Boolean = True)
        Dim Asm As Assembly = Assembly.GetExecutingAssembly()
        Dim s As String = Me.[GetType]().Namespace() & "." & bild

        Dim st As System.IO.Stream = Asm.GetManifestResourceStream(s)
        Dim bmp As Bitmap = New Bitmap(st)
        Dim TB As TextureBrush = New TextureBrush(bmp)
        Dim LB3 As LinearGradientBrush = New LinearGradientBrush(rect, Color.White, Color.Gray, 45F)
        Dim gp As GraphicsPath = New GraphicsPath()

        gp.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        gp.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        gp.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        gp.AddArc(rect.X, rect.Y, r, r, 180, 90)

        gp.CloseFigure()
        g.TranslateTransform(r \ 10, r \ 10)
        g.FillPath(LB3, gp)
        g.TranslateTransform(-r \ 10, -r \ 10)
        g.FillPath(TB, gp)

        LB3.Dispose()
        TB.Dispose()
        ' Stream and image are disposed only after the TextureBrush that reads them.
        bmp.Dispose()
        st.Dispose()
        gp.Dispose()

        If ShowNails Then
            Dim LB4 As LinearGradientBrush = New LinearGradientBrush(New Rectangle(0, 0, r \ 12, r \ 12), Color.White, Color.Gray, 237.0F)

            g.TranslateTransform(r \ 15, r \ 15)
            g.FillEllipse(Brushes.Gray, rect.X + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(Brushes.Gray, rect.X + rect.Width - r + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(Brushes.Gray, rect.X + rect.Width - r + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(Brushes.Gray, rect.X + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)

            g.TranslateTransform(-r \ 15, -r \ 15)
            g.FillEllipse(LB4, rect.X + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(LB4, rect.X + rect.Width - r + (r \ 4), rect.Y + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(LB4, rect.X + rect.Width - r + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)
            g.FillEllipse(LB4, rect.X + (r \ 4), rect.Y + rect.Height - r + (r \ 4), r \ 2, r \ 2)

            LB4.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws the four main ticks with E, S, N and W and, through MaleSubSkal, the intermediate
    ''' ones; when SkalMainLen is 0, neither main nor sub ticks are drawn. Ticks run inward from
    ''' BorderWidth inside the radius, and 4 px further in for 3D borders.
    ''' </summary>
    Private Sub MaleSkalierung(ByVal g As Graphics)
        If SkalMainLen > 0 Then
            Dim x As Integer
            If pActive3D = True Then
                x = pRadius - BorderWidth - 4
            Else
                x = pRadius - BorderWidth
            End If

            Dim aMP As MyPoint = New MyPoint(pMitte.X, pMitte.Y, x)
            Dim eMP As MyPoint = New MyPoint(pMitte.X, pMitte.Y, x - SkalMainLen)
            Dim pColor As Color = SkalMainColor
            Dim anstr() As String = New String() {"E", "S", "N", "W"}

            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center

            Dim SB As New SolidBrush(SkalMainFontColor)
            For i As Integer = 0 To 3
                Dim a As Integer
                ' A VB local declared without an initializer inside a loop keeps its value across
                ' iterations, so a runs 0, 90, 270 and 540 - 360 = 180. With y growing downward,
                ' these angles point east, south, north and west, matching anstr by index.
                a = a + (i * 90)
                While a > 360 : a -= 360 : End While
                With aMP
                    Dim newX As Integer = .X + CInt(Math.Round(Math.Cos(a * DEG) * .r, 0))
                    Dim newY As Integer = .Y + CInt(Math.Round(Math.Sin(a * DEG) * .r, 0))
                    Dim newX2 As Integer = eMP.X + CInt(Math.Round(Math.Cos(a * DEG) * eMP.r, 0))
                    Dim newY2 As Integer = eMP.Y + CInt(Math.Round(Math.Sin(a * DEG) * eMP.r, 0))

                    Dim p1 As Point = New Point(newX, newY)
                    Dim p2 As Point = New Point(newX2, newY2)

                    Using p = New Pen(pColor, SkalMainWidth)
                        g.DrawLine(p, p1, p2)
                    End Using

                    ' p2 - p1 is the tick's inward vector, so the label center sits 2.5 tick
                    ' lengths inward from the outer end; radius 74 and SkalMainLen 10 put the E
                    ' label at x = 149 - 25 = 124.
                    Dim posit As Point = New Point(CInt(Math.Round(p1.X + ((p2.X - p1.X) * 2.5), 0)), CInt(Math.Round(p1.Y + ((p2.Y - p1.Y) * 2.5), 0)))
                    g.DrawString(anstr(i), SkalMainFont, SB, posit.X, posit.Y, sf)
                End With

                ' Passes the loop index, not a, so MaleSubSkal fills the quarter starting at i *
                ' 90 degrees no matter which main tick was just drawn.
                MaleSubSkal(g, i)
            Next
            SB.Dispose()
            sf.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws three ticks at 22.5°, 45° and 67.5° into the quarter starting at MainSkal * 90, and
    ''' labels only the middle one. MainSkal 0 covers 0° to 90°, whose midpoint lies down-right on
    ''' screen, hence "SE" at index 0, followed by SW, NW and NE.
    ''' </summary>
    Private Sub MaleSubSkal(ByVal g As Graphics, ByVal MainSkal As Integer)
        If SkalSubLen <= 0 Then Exit Sub

        ' soll max. 3 kleine trennstriche zwischen großen trennstrichen erzeugen
        Dim x1 As Integer
        If pActive3D = True Then
            x1 = pRadius - BorderWidth - 4
        Else
            x1 = pRadius - BorderWidth
        End If

        Dim aMP1 As MyPoint = New MyPoint(pMitte.X, pMitte.Y, x1)
        Dim eMP1 As MyPoint = New MyPoint(pMitte.X, pMitte.Y, x1 - SkalSubLen)
        Dim pColor1 As Color = SkalSubColor
        Dim a1 As Double = (MainSkal * 90)
        Dim e1 As Double = ((MainSkal + 1) * 90)
        Const s1 As Double = 22.5

        Dim SUBanstr1() As String = New String() {"SE", "SW", "NW", "NE"}
        Dim sf1 As New StringFormat
        sf1.Alignment = StringAlignment.Center
        sf1.LineAlignment = StringAlignment.Center

        Dim SB1 As New SolidBrush(SkalSubFontColor)

        For i1 As Integer = 1 To 3
            With aMP1

                Dim newX1 As Integer = .X + CInt(Math.Round(Math.Cos((a1 + (i1 * s1)) * DEG) * .r, 0))
                Dim newY1 As Integer = .Y + CInt(Math.Round(Math.Sin((a1 + (i1 * s1)) * DEG) * .r, 0))
                Dim newX2 As Integer = eMP1.X + CInt(Math.Round(Math.Cos((a1 + (i1 * s1)) * DEG) * eMP1.r, 0))
                Dim newY2 As Integer = eMP1.Y + CInt(Math.Round(Math.Sin((a1 + (i1 * s1)) * DEG) * eMP1.r, 0))

                Dim p1 As Point = New Point(newX1, newY1)
                Dim p2 As Point = New Point(newX2, newY2)

                Using p As New Pen(pColor1, SkalSubWidth)
                    g.DrawLine(p, p1, p2)
                End Using

                If i1 Mod 2 = 0 Then
                    ' Labels sit five sub tick lengths inward, which is 20 px with the default
                    ' length of 4.
                    Dim posX As Double = p1.X + ((p2.X - p1.X) * 5)
                    Dim posY As Double = p1.Y + ((p2.Y - p1.Y) * 5)
                    Dim posit As Point = New Point(CInt(Math.Round(posX, 0)), CInt(Math.Round(posY, 0)))

                    g.DrawString(SUBanstr1(MainSkal), SkalSubFont, SB1, posit.X, posit.Y, sf1)
                End If

            End With

        Next

        SB1.Dispose()
        sf1.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the text layer. The subtext is recomputed first: blank while typing, since KeyInput
    ''' shows the digits instead, otherwise the angle with a degree sign, or NoValue. Each line is
    ''' centered across the full width, starting at the row derived from its position percentage.
    ''' Setters pass NewPaint True to show a change without rebuilding the other layers.
    ''' </summary>
    Private Sub MaleText(Optional ByVal NewPaint As Boolean = False)
        If Not IsNothing(bmp_Text) Then
            bmp_Text.Dispose()
        End If

        bmp_Text = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(bmp_Text)
        g.Clear(Color.Transparent)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.CompositingQuality = CompositingQuality.HighQuality
        g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        If pKeyInput Then
            UpdateSubtext("")
        Else
            If Angle.HasValue = True Then
                UpdateSubtext(Angle.ToString & "°")
            Else
                UpdateSubtext(NoValue)
            End If
        End If
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center

        Dim y As Integer
        Dim B As SolidBrush
        ' erste zeile schreiben
        y = pMitte.Y + (pMitte.Y * MainTextPos \ 100)
        B = New SolidBrush(MainTextFontColor)
        g.DrawString(MainText, MainTextFont, B, New RectangleF(0, y, Me.Width, Me.Height), sf)
        B.Dispose()

        ' zweite zeile schreiben
        y = pMitte.Y + (pMitte.Y * SubTextPos \ 100)
        B = New SolidBrush(SubTextFontColor)
        g.DrawString(SubText, SubTextFont, B, New RectangleF(0, y, Me.Width, Me.Height), sf)
        B.Dispose()

        sf.Dispose()
        g.Dispose()
        If NewPaint Then DoRepaint()
    End Sub

    ''' <summary>
    ''' Builds the needle as a horizontal image pointing right, with the hub near its left end;
    ''' OnPaint rotates it by Angle - 90 so that 0 points up. When ShowNeedle is False, which
    ''' includes having no angle, the bitmap is released and set to Nothing, and OnPaint then draws
    ''' no needle.
    ''' </summary>
    Private Sub MaleZeiger(Optional ByVal NewPaint As Boolean = False)
        If ShowNeedle Then
            Select Case Needle
                Case eNeedle.Polygon
                    'Dimension des neuen Bildes berechnen (Durchmesser=height)                
                    If Not IsNothing(bmp_Needle) Then
                        bmp_Needle.Dispose()
                    End If
                    ' r1 + r3 = 100 and r2 + r4 = 20, so the polygon needle is a kite from (0, 10)
                    ' through (10, 20) to the tip at (100, 10) and back through (10, 0).
                    Dim w As Integer = System.Math.Abs(r1) + System.Math.Abs(r3)
                    Dim h As Integer = Math.Abs(r2) + Math.Abs(r4)
                    bmp_Needle = New Bitmap(w, h)
                    Dim g As Graphics = Graphics.FromImage(bmp_Needle)
                    g.SmoothingMode = SmoothingMode.AntiAlias

                    'mittlere Mittellinie der Form:                
                    Dim Start As New Point(0, h \ 2)          '(0,10)
                    Dim Ende As New Point(w * 10 \ 100, h)
                    Dim Stiel As New Point(w, h \ 2)          '(100,10)
                    Dim Start_oben As New Point(w * 10 \ 100, 0)

                    'Array für Füllfunktion:
                    Dim CurvePoints() As Point = New Point() {Start, Ende, Stiel, Start_oben}

                    'GraphicsPath-Objekt erstellen:
                    Dim Myfigur As New GraphicsPath()

                    'GraphicsPath-Objekt hinzufügen:
                    Myfigur.AddPolygon(CurvePoints)
                    Myfigur.CloseFigure()

                    'Brush erstellen:
                    Dim Mybrush As New PathGradientBrush(Myfigur)

                    'Center einer Brush:            
                    Mybrush.CenterPoint = New PointF(w * 20 \ 100, h \ 2)
                    ' Alpha 0 makes the outline color fully transparent, so the gradient fades
                    ' from NeedleColor at (20, 10) to nothing at the needle's edges.
                    Dim invBackcol As Color = Color.FromArgb(0, Me.BackColor.R, Me.BackColor.G, Me.BackColor.B)
                    Mybrush.CenterColor = NeedleColor
                    Dim surround() As Color = New Color() {invBackcol}
                    Mybrush.SurroundColors = surround

                    'Figur:
                    g.FillPath(Mybrush, Myfigur)
                    Mybrush.Dispose()
                    Myfigur.Dispose()

                    'Zeiger Daumen
                    Dim Mybrush2 As New SolidBrush(NeedleCenterColor)
                    ' RotatePoint must match the hub drawn here because OnPaint uses it to place
                    ' the hub on the center. It is 20 px along for both needles.
                    RotatePoint = New Point(w * 20 \ 100, h \ 2)
                    g.FillEllipse(Mybrush2, New RectangleF(RotatePoint.X - 2, RotatePoint.Y - 2, 5, 5))
                    Mybrush2.Dispose()

                    g.Dispose()

                Case eNeedle.Line
                    ' The line needle is 100 × 10 px, and its stroke runs from (20, 5) to (80, 5),
                    ' so nothing is drawn behind the hub.
                    Dim w As Integer = System.Math.Abs(r3) + System.Math.Abs(r1)
                    Dim h As Integer = 10
                    If Not IsNothing(bmp_Needle) Then
                        bmp_Needle.Dispose()
                    End If
                    bmp_Needle = New Bitmap(w, h)
                    Dim g As Graphics = Graphics.FromImage(bmp_Needle)
                    g.SmoothingMode = SmoothingMode.AntiAlias

                    Dim Start As Point = New Point(w * 20 \ 100, h \ 2)
                    Dim Ende As Point = New Point(w * 80 \ 100, h \ 2)

                    Dim LGB As LinearGradientBrush = New LinearGradientBrush(Start, Ende, Me.BackColor, NeedleColor)
                    With LGB
                        Dim a As New Pen(LGB, 2)
                        g.DrawLine(a, Start, Ende)
                        a.Dispose()
                        LGB.Dispose()
                    End With

                    Dim Mybrush2 As New SolidBrush(NeedleCenterColor)
                    ' Hub at (20, 5), drawn as a 10 px disk centered on that point.
                    RotatePoint = New Point(w * 20 \ 100, h \ 2)
                    g.FillEllipse(Mybrush2, New RectangleF(RotatePoint.X - 5, RotatePoint.Y - 5, 10, 10))
                    Mybrush2.Dispose()

                    g.Dispose()
            End Select

            If NewPaint Then DoRepaint()
        Else
            If Not IsNothing(bmp_Needle) Then
                bmp_Needle.Dispose()
                bmp_Needle = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints synchronously through CreateGraphics instead of invalidating, so a change shows
    ''' immediately even when called outside a paint message.
    ''' </summary>
    Private Sub DoRepaint()
        Dim g As Graphics = Me.CreateGraphics()
        Dim e As New System.Windows.Forms.PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height))
        OnPaint(e)
        e.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Composes the layers in a private buffer and copies it to the screen in one DrawImage, so the
    ''' visible surface never shows a partial frame. The background and text layers must already
    ''' exist, which Repaint or the parameterless constructor ensures.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not Me.Visible Then Exit Sub

        bmp_BackBuffer = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(bmp_BackBuffer)
        g.Clear(Me.BackColor)
        g.DrawImage(bmp_Background, 0, 0)
        g.DrawImage(bmp_Text, 0, 0)

        If pFocused And pFocusWidth > 0 Then
            ' During a blink run the border appears only in on-phases; once the timer has stopped,
            ' it is drawn permanently while focused.
            If pBlink Or Not pTimer.Enabled Then g.DrawImage(bmp_FocusBorder, 0, 0)
        End If

        Dim m As Matrix = New Matrix()
        If ShowNeedle And Not IsNothing(bmp_Needle) Then
            ' GDI+ turns positive angles clockwise on screen, so Angle 0 rotates the
            ' right-pointing needle by -90 to point up, and Angle 90 leaves it pointing right.
            ' ShowNeedle is False whenever Angle has no value, which keeps Angle.Value from being
            ' read on Nothing.
            m.RotateAt(CSng(Angle.Value - 90), pMitte)
            g.Transform = m
            g.DrawImage(bmp_Needle, pMitte.X - RotatePoint.X, pMitte.Y - RotatePoint.Y)
        End If

        ' The transform is reset so that the key-input overlay is drawn upright.
        m.Reset()
        g.Transform = m
        If pKeyInput Then KeyInput(g)
        m.Dispose()

        e.Graphics.DrawImage(bmp_BackBuffer, 0, 0)
        bmp_BackBuffer.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Left empty so that WinForms does not erase the control before OnPaint, which covers every
    ''' pixel itself; erasing first would cause flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pe As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Full rebuild in dependency order: center and radius first, because every layer reads them,
    ''' then background, needle, focus border and text, then the on-screen paint. With AllowNoValue
    ''' False, a missing angle becomes 0 here directly, without raising AngleChanged.
    ''' </summary>
    Protected Sub Repaint()
        If AllowNoValue = False Then
            If Angle.HasValue = False Then pAngle = 0
        End If
        RefreshMitte()
        MaleBackground()
        MaleZeiger()
        MaleFocusBorder()
        MaleText()
        DoRepaint()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The corner radius follows the new size before Repaint rebuilds the control-sized layers.
        pRoundRectRadius = Math.Min(Me.Width, Me.Height) \ 5
        RefreshMitte()
        Repaint()
    End Sub

    ''' <summary>
    ''' Turns a click into a heading from the control's center. Atan2 gets x first, so its angle is
    ''' measured from straight down. Negating it and subtracting 180 maps above to -360, right to
    ''' -270, below to -180 and left to -90, which the Angle setter wraps to 0, 90, 180 and 270.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pX As Double
        Dim pY As Double

        ' Takes focus first, so OnEnter has already repainted before the new angle is set.
        Me.Focus()
        pX = e.X - Me.Width / 2
        pY = e.Y - Me.Height / 2
        Dim Angle As Double = -(Math.Atan2(pX, pY) * 180 / Math.PI) - 180
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' With Ctrl held, a click gives whole degrees; otherwise it snaps to the nearest
                ' 22.5° step, so a raw -50 becomes -2 * 22.5 = -45 and is stored as 315.
                If pSTRG = True Then
                    Me.Angle = CInt(Angle)
                Else
                    Me.Angle = CInt(Math.Round(Angle / 22.5, 0) * 22.5)
                End If
        End Select
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Gaining focus restarts the blink count and, if FocusBlink is on, the timer, then repaints to
    ''' show the focus ring.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        pFocused = True
        pBlCount = 0 ' <-- nach button click blinkt interval einmal zu wenig
        pTimer.Enabled = pTimerOn
        Repaint()
    End Sub

    ''' <summary>
    ''' A pending typed number is committed before the final repaint, so leaving the control acts
    ''' like pressing Enter.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        pTimer.Enabled = False
        pFocused = False
        EnterPressed()
        Repaint()
        MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' Commits typed digits to Angle and leaves key-input mode. If pChangeValue is Nothing, as
    ''' after backspacing to empty, nothing changes. An empty string makes CInt throw, and the Catch
    ''' path then restores the subtext from the current angle. Typed input is at most three digits,
    ''' so 400 is accepted and the Angle setter stores 40.
    ''' </summary>
    Private Sub EnterPressed()
        If pKeyInput Then
            Try
                pKeyInput = False
                If Not IsNothing(pChangeValue) AndAlso pChangeValue.Length < 7 Then
                    pKeyInput = False
                    Angle = CInt(pChangeValue)
                End If
                pChangeValue = ""
            Catch ex As Exception
                If Angle.HasValue Then
                    UpdateSubtext(Angle.ToString & "°")
                Else
                    UpdateSubtext(NoValue)
                End If
                pChangeValue = ""
                pKeyInput = False
            End Try
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' Holding Ctrl switches mouse clicks to whole degrees; OnKeyUp clears the flag on any
            ' key release.
            Case Keys.ControlKey
                pSTRG = True
            ' Each navigation key first commits any pending typed entry so it is not lost. Nothing
            ' plus or minus 1 stays Nothing, so arrow keys never create a value from none, and 0 -
            ' 1 wraps to 359 in the setter.
            Case Keys.Down
                EnterPressed()
                Angle = Angle - 1
            Case Keys.Up
                EnterPressed()
                Angle = Angle + 1
            ' Steps down to the previous mark on the 22.5° grid, rounded up: from 100 to 90, and
            ' from 90 to 68 (Ceiling of 67.5). No value or 0 counts as 360, which gives 338.
            Case Keys.PageDown
                EnterPressed()
                Dim x As Integer = 0
                If Angle.HasValue = True Then x = Angle.Value
                If x = 0 Then x = 360
                For i As Integer = 15 To 0 Step -1
                    If CInt(Math.Ceiling(22.5 * i)) < x Then
                        Angle = CInt(Math.Ceiling(22.5 * i))
                        Exit For
                    End If
                Next i
            ' Steps up to the next rounded-up 22.5° mark: from 0 to 23, and from 350 to 360, which
            ' the setter stores as 0. With no value, the comparison with Nothing is never True, so
            ' nothing changes.
            Case Keys.PageUp
                EnterPressed()
                For i As Integer = 0 To 16
                    Dim d As Double = Math.Ceiling(22.5 * i)
                    If d > Angle Then
                        Angle = CInt(Math.Ceiling(22.5 * i))
                        Exit For
                    End If
                Next i
            ' The first Enter opens the input field, shown empty between two lines, and a second
            ' Enter commits it.
            Case Keys.Enter, Keys.Return
                If pKeyInput Then
                    EnterPressed()
                Else
                    pKeyInput = True
                    Repaint()
                End If
            ' Discards the typed digits and puts back the current subtext; no repaint is called
            ' here.
            Case Keys.Escape
                pChangeValue = ""
                pKeyInput = False
                If Angle.HasValue = True Then
                    UpdateSubtext(Angle.ToString & "°")
                Else
                    UpdateSubtext(NoValue)
                End If
        End Select
        MyBase.OnKeyDown(e)
    End Sub

    '' <summary>
    ' Raises the KeyUp event.
    '' </summary>
    ' <param name="e">A KeyEventArgs that contains the event data.</param>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Any key release clears the Ctrl flag, not only the release of Ctrl itself.
        pSTRG = False
        MyBase.OnKeyUp(e)
    End Sub

    ''' <summary>
    ''' Changes only the stored subtext; callers repaint when needed.
    ''' </summary>
    Private Sub UpdateSubtext(ByVal s As String)
        If pAutoUpdateSubText Then
            pSubText = s
        End If
    End Sub

    ''' <summary>
    ''' pSTRG is True while Ctrl is held; pChangeValue holds the digits typed so far and is Nothing
    ''' or empty when there are none.
    ''' </summary>
    Private pSTRG As Boolean
    Private pChangeValue As String

    ''' <summary>
    ''' Digits are appended up to three characters, so typing 1, 2, 3, 4 keeps "123", and each
    ''' accepted key turns on key-input mode and repaints so the overlay shows. Backspace (code 8)
    ''' drops the last digit, and '-' clears the angle only when AllowNoValue is set.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Integer = Asc(e.KeyChar)
        If i >= Asc("0"c) And i <= Asc("9"c) Then
            If Not IsNothing(pChangeValue) Then
                If pChangeValue.Length < 3 Then pChangeValue &= CStr(e.KeyChar)
            Else
                pChangeValue &= CStr(e.KeyChar)
            End If
            pKeyInput = True
            Repaint()
        ElseIf i = 8 Then 'backspace
            pChangeValue = DelRight(pChangeValue, 1)
            pKeyInput = True
            Repaint()
        ElseIf i = Asc("-"c) And AllowNoValue Then
            pKeyInput = False
            Angle = Nothing
            Repaint()
        End If
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' Cuts i characters off the end with LSet. When i is at least the length it returns Nothing,
    ''' so deleting the only digit of "5" leaves pChangeValue as Nothing.
    ''' </summary>
    Private Function DelRight(ByVal s As String, ByVal i As Integer) As String
        If Not IsNothing(s) Then
            If i < s.Length Then
                Return LSet(s, Len(s) - i)
            End If
            Return Nothing
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The form normally uses the arrow keys for focus navigation; returning True routes them to
    ''' OnKeyDown. Left and Right are accepted, but OnKeyDown has no case for them.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Right, Keys.Left, Keys.Up, Keys.Down
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function

#Region "Public Property"


    '#Region " Basis "

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal bValue As Boolean)
            ' Because this property shadows Enabled rather than overriding it, the color swap and
            ' repaint happen only when Enabled is set through a reference typed as fbKompass.
            ' Disabling also drops the focus flag and shows InactiveBorder as the fill, while
            ' enabling restores the color kept in pTmpBorderFillColor.
            MyBase.Enabled = bValue
            If bValue = False Then
                pFocused = False
                pBorderFillColor = SystemColors.InactiveBorder
            Else
                pBorderFillColor = pTmpBorderFillColor
            End If
            Repaint()
        End Set
    End Property

    '#End Region

    '#Region " MainText "

    Public Property MainText() As String
        Get
            Return pMainText
        End Get
        Set(ByVal sValue As String)
            ' Text setters rebuild only the text layer and repaint immediately.
            pMainText = sValue
            MaleText(True)
        End Set
    End Property

    Public Property MainTextPos() As Integer
        Get
            Return pMainTextPos
        End Get
        Set(ByVal iValue As Integer)
            ' Values outside -100 to 100 are silently ignored, and the previous position stays.
            If iValue >= -100 And iValue <= 100 Then
                pMainTextPos = iValue
                MaleText(True)
            End If
        End Set
    End Property

    Public Property MainTextFont() As Font
        Get
            Return pMainTextFont
        End Get
        Set(ByVal iValue As Font)
            If Not IsNothing(iValue) Then
                pMainTextFont = iValue
                MaleText(True)
            End If
        End Set
    End Property

    Public Property MainTextFontColor() As Color
        Get
            Return pMainTextFontColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pMainTextFontColor = iValue
                MaleText(True)
            End If
        End Set
    End Property

    '#End Region

    '#Region "SubText"

    Public Property SubText() As String
        Get
            Return pSubText
        End Get
        Set(ByVal sValue As String)
            ' With AutoUpdateSubText on, the MaleText call below immediately replaces this value
            ' with the angle text or NoValue.
            pSubText = sValue
            MaleText(True)
        End Set
    End Property

    Public Property SubTextPos() As Integer
        Get
            Return pSubTextPos
        End Get
        Set(ByVal iValue As Integer)
            If iValue >= -100 And iValue <= 100 Then
                pSubTextPos = iValue
                MaleText(True)
            End If
        End Set
    End Property

    Public Property SubTextFont() As Font
        Get
            Return pSubTextFont
        End Get
        Set(ByVal iValue As Font)
            If Not IsNothing(iValue) Then
                pSubTextFont = iValue
                MaleText(True)
            End If
        End Set
    End Property

    Public Property SubTextFontColor() As Color
        Get
            Return pSubTextFontColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pSubTextFontColor = iValue
                MaleText(True)
            End If
        End Set
    End Property

    '#End Region

    '#Region " Needle "

    Public Enum eNeedle As Integer
        ''' <summary>
        ''' Both needle shapes put the hub at 20 % of the 100 px width, so switching shapes keeps
        ''' the pivot in place.
        ''' </summary>
        Polygon = 0
        Line = 1
        ' The line needle is darkest at its outer end.
        outerBlack = Line
    End Enum

    Public Property Needle() As eNeedle
        Get
            Return pNeedle
        End Get
        Set(ByVal emValue As eNeedle)
            ' Needle setters rebuild only the needle layer.
            pNeedle = emValue
            MaleZeiger(True)
        End Set
    End Property

    Public Property NeedleColor() As Color
        Get
            Return pNeedleColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pNeedleColor = iValue
                MaleZeiger(True)
            End If
        End Set
    End Property

    Public Property NeedleCenterColor() As Color
        Get
            Return pNeedleCenterColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pNeedleCenterColor = iValue
                MaleZeiger(True)
            End If
        End Set
    End Property

    Public Property Angle() As Integer?
        Get
            Return pAngle
        End Get
        Set(ByVal iValue As Integer?)
            ' Normalizes by whole turns, so 725 becomes 365 and then 5, and -30 becomes 330; a
            ' value equal to the current one is then ignored. AngleChanged is raised after pAngle
            ' is stored but before the subtext and picture update, so handlers read the new Angle
            ' while the old picture is still on screen.
            If iValue.HasValue = True Then
                Do While iValue >= 360
                    iValue -= 360
                Loop
                Do While iValue < 0
                    iValue += 360
                Loop

                ' alles über 359, unter 0 und gleich wert abweisen
                If iValue >= 0 AndAlso iValue <= 359 _
                    AndAlso Not (Angle.HasValue AndAlso Angle.Value = iValue.Value) Then
                    pAngle = iValue
                    RaiseEvent AngleChanged(Me, New EventArgs())
                    UpdateSubtext(Angle.ToString & "°")
                    Repaint()
                End If
            Else
                ' Clearing works regardless of AllowNoValue. When AllowNoValue is False, the
                ' Repaint below writes 0 back into pAngle without a second AngleChanged.
                If Angle.HasValue = True Then
                    pAngle = Nothing
                    RaiseEvent AngleChanged(Me, New EventArgs())
                    UpdateSubtext(NoValue)
                    Repaint()
                End If
            End If
        End Set
    End Property

    Public Property SkalMainLen() As Integer
        Get
            Return pSkalMainLen
        End Get
        Set(ByVal iValue As Integer)
            ' Out-of-range values are not rejected but replaced with 12; the upper bound is half
            ' the control width.
            If iValue >= 0 And iValue <= Me.Width \ 2 Then
                pSkalMainLen = iValue
            Else
                pSkalMainLen = 12
            End If
            Repaint()
        End Set
    End Property

    Public Property SkalMainWidth() As Integer
        Get
            Return pSkalMainWidth
        End Get
        Set(ByVal iValue As Integer)
            ' Zero or negative widths become 1.
            If iValue > 0 Then
                pSkalMainWidth = iValue
            Else
                pSkalMainWidth = 1
            End If
            Repaint()
        End Set
    End Property

    Public Property SkalMainColor() As Color
        Get
            Return pSkalMainColor
        End Get
        Set(ByVal iValue As Color)
            pSkalMainColor = iValue
            Repaint()
        End Set
    End Property

    Public Property SkalMainFont() As Font
        Get
            Return pSkalMainFont
        End Get
        Set(ByVal iValue As Font)
            If Not IsNothing(iValue) Then
                pSkalMainFont = iValue
                Repaint()
            End If
        End Set
    End Property

    Public Property SkalMainFontColor() As Color
        Get
            Return pSkalMainFontColor
        End Get
        Set(ByVal iValue As Color)
            pSkalMainFontColor = iValue
            Repaint()
        End Set
    End Property

    Public Property SkalSubLen() As Integer
        Get
            Return pSkalSubLen
        End Get
        Set(ByVal iValue As Integer)
            ' Same range rule as SkalMainLen, with 4 as the fallback.
            If iValue >= 0 And iValue <= Me.Width \ 2 Then
                pSkalSubLen = iValue
            Else
                pSkalSubLen = 4
            End If
            Repaint()
        End Set
    End Property

    Public Property SkalSubWidth() As Integer
        Get
            Return pSkalSubWidth
        End Get
        Set(ByVal iValue As Integer)
            If iValue > 0 Then
                pSkalSubWidth = iValue
            Else
                pSkalSubWidth = 1
            End If
            Repaint()
        End Set
    End Property

    Public Property SkalSubColor() As Color
        Get
            Return pSkalSubColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pSkalSubColor = iValue
                Repaint()
            End If
        End Set
    End Property

    Public Property SkalSubFont() As Font
        Get
            Return pSkalSubFont
        End Get
        Set(ByVal iValue As Font)
            If Not IsNothing(iValue) Then
                pSkalSubFont = iValue
                Repaint()
            End If
        End Set
    End Property

    Public Property SkalSubFontColor() As Color
        Get
            Return pSkalSubFontColor
        End Get
        Set(ByVal iValue As Color)
            pSkalSubFontColor = iValue
            Repaint()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return pBorderWidth
        End Get
        Set(ByVal iValue As Integer)
            ' Negative widths are ignored; 0 keeps the fill but makes DrawBorder skip the outline.
            If iValue >= 0 Then
                pBorderWidth = iValue
                Repaint()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Values 4 to 10 are the 3D styles: RefreshMitte shrinks the radius for them, the scale moves
    ''' 4 px further in, and DrawBorder draws no outline.
    ''' </summary>
    Public Enum eBorder As Integer
        None = 0
        Circle = 1
        Rect = 2
        RoundRect = 3
        Steel_3D = 4
        Iron1_3D = 5
        Iron2_3D = 6
        Lava1_3D = 7
        Univ1_3D = 8
        Wood1_3D = 9
        Wood2_3D = 10
        ' The bevelled metal frame drawn without a texture.
        airealBevelBorder = Steel_3D
    End Enum

    Public Property Border() As eBorder
        Get
            Return pBorder
        End Get
        Set(ByVal iValue As eBorder)
            pBorder = iValue
            Repaint()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return pBorderColor
        End Get
        Set(ByVal iValue As Color)
            pBorderColor = iValue
            Repaint()
        End Set
    End Property

    Public Property BorderFillColor() As Color
        Get
            Return pBorderFillColor
        End Get
        Set(ByVal iValue As Color)
            ' Stored in both fields so the color survives a disable and enable cycle.
            If Not IsNothing(iValue) Then
                pBorderFillColor = iValue
                pTmpBorderFillColor = iValue
                Repaint()
            End If
        End Set
    End Property

    <Description("Nägel in den 3D Borders zeichnen")>
    Public Property BorderShowNails() As Boolean
        Get
            Return pBorderShowNails
        End Get
        Set(ByVal iValue As Boolean)
            ' Affects only the texture styles; FillMetalRect always draws its nails.
            pBorderShowNails = iValue
            Repaint()
        End Set
    End Property

    Public Property FocusWidth() As Integer
        Get
            Return pFocusWidth
        End Get
        Set(ByVal iValue As Integer)
            ' Only the focus bitmap is rebuilt, so the change appears at the next paint, and a
            ' width of 0 hides the border.
            If iValue > -1 Then
                pFocusWidth = iValue
                MaleFocusBorder()
            End If
        End Set
    End Property

    Public Property FocusColor() As Color
        Get
            Return pFocusColor
        End Get
        Set(ByVal iValue As Color)
            If Not IsNothing(iValue) Then
                pFocusColor = iValue
                MaleFocusBorder()
            End If
        End Set
    End Property

    <Description("Focusrahmen Blinken an/aus")>
    Public Property FocusBlink() As Boolean
        Get
            Return pTimerOn
        End Get
        Set(ByVal iValue As Boolean)
            pTimerOn = iValue
            ' Starts or stops the timer right away only while focused; otherwise the change takes
            ' effect at the next OnEnter.
            If pFocused = True Then pTimer.Enabled = pTimerOn
        End Set
    End Property

    <Description("Blinkintervall des Focusrahmen")>
    Public Property FocusBlinkIntervall() As Integer
        Get
            Return pTimer.Interval
        End Get
        Set(ByVal iValue As Integer)
            If iValue > 0 Then
                pTimer.Interval = iValue
            Else
                pTimer.Interval = iValue
            End If
        End Set
    End Property

    <Description("Fokusrahmen blinkt diese Anzahl, wenn das Steuerelement den Fokus erhält. Bei Werten <0 blinkt er dauerhaft.")>
    Public Property FocusBlinkCount() As Integer
        Get
            Return pBlinkCount
        End Get
        Set(ByVal iValue As Integer)
            ' pTimer_Tick reads this on every tick, so a change also affects a blink run already
            ' in progress.
            pBlinkCount = iValue
        End Set
    End Property

    '#End Region

    '#Region " Ohne Wert "

    Public Property ShowNeedle() As Boolean
        Get
            ' Reports False while there is no angle, even if set True; MaleZeiger and OnPaint rely
            ' on this to skip the needle rather than read a missing value.
            Return pShowNeedle And Angle.HasValue
        End Get
        Set(ByVal iValue As Boolean)
            pShowNeedle = iValue
            Repaint()
        End Set
    End Property

    Public Property AutoUpdateSubText() As Boolean
        Get
            Return pAutoUpdateSubText
        End Get
        Set(ByVal iValue As Boolean)
            pAutoUpdateSubText = iValue
            Repaint()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether no value (---) is allowed.
    ''' </summary>
    ''' <value>The allow no value.</value>
    Public Property AllowNoValue As Boolean
        Get
            Return _AllowNoValue
        End Get
        Set(ByVal value As Boolean)
            ' No repaint happens here; turning a missing angle into 0 waits for the next Repaint.
            _AllowNoValue = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the no value text (default ---).
    ''' </summary>
    ''' <value>No value.</value>
    Public Property NoValue() As String
        Get
            Return _noValue
        End Get
        Set(ByVal value As String)
            ' The new text appears only when the subtext is next refreshed while there is no
            ' angle.
            _noValue = value
        End Set
    End Property

    ' Override the Text property
    <Browsable(False)>
    Public Overrides Property Text() As String
        Get
            ' Hidden from the property grid; the dial draws MainText and SubText and never reads
            ' Text.
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    ' Override the Default size property
    Protected Overrides ReadOnly Property DefaultSize() As Size
        Get
            ' 151×151 is the size the worked numbers in this class assume: center 75, radius 75,
            ' corner size 30.
            Return New Size(151, 151)
        End Get
    End Property


    '#End Region

#End Region

#Region " Timer Class "

    ''' <summary>
    ''' Starts disabled with a 400 ms interval; OnEnter enables it, and pTimer_Tick disables it once
    ''' the blink count is reached.
    ''' </summary>
    Friend Class MyTimer
        Inherits System.Windows.Forms.Timer

        Friend Sub New()
            Interval = 400
            Enabled = False
        End Sub

    End Class

#End Region
End Class
