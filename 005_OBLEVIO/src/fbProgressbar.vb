' A Windows Forms control that draws a progress bar filled with a tiled picture brush, can show a
' centred "xx %" label on a semi-transparent box, and draws a plain border or a thicker focus
' rectangle. Property setters clamp their values and repaint. OnPaint hands all drawing to
' MaleProgress, which works out the percentage, fills the bar, draws the text and then the border.
' Keyboard handlers change the value only through the Progress setter, so clamping and
' ProgressChanged apply to them too. The brushes sit in an array indexed by eProgressLayout: slots
' 1 to 4 are filled from embedded resources in the constructor, and slot 0 is filled by the Bitmap
' property.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Reflection

<System.Drawing.ToolboxBitmap("D:\_Projekte\LogControl\Code\Komponenten\fbProgressbar" & _
    "\Progressbar.ico"), System.ComponentModel.ToolboxItem(True)> _
Public Class fbProgressBar

    Public Event ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Each value is an index into pBrush. _UserDefined (0) is the slot filled by the Bitmap
    ''' property.
    ''' </summary>
    Public Enum eProgressLayout
        _UserDefined = 0
        Lava = 1
        Ornament = 2
        Water1 = 3
        Water2 = 4
    End Enum

#Region "Wall 1cm by 1cm"

    ''' <summary>
    ''' Set by OnEnter and cleared by OnLeave. MaleProgress reads it to choose between the focus
    ''' rectangle and the normal border.
    ''' </summary>
    Private pFocused As Boolean = False

#End Region

#Region " Vom Designer erzeugter Code "

	Public Sub New()
		MyBase.New()

            'Setzen Sie dieses Style-Flag, damit nicht zuerst der Hintergrund und dann der Vordergrund gezeichnet wird, um Flackern zu reduzieren.
        SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        ' With UserPaint, OnPaint does all the drawing. DoubleBuffer together with
        ' AllPaintingInWmPaint draws off-screen and shows the finished image in one step.
        SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, True)

        InitializeComponent()

        ' ReDim gives indices 0 to 4, one per eProgressLayout value. Slot 0 stays Nothing until a
        ' Bitmap is assigned.
        ReDim pBrush(4)     '0 ist wird deklariert als User defined oder so       (siehe eProgressLayout)
        ' Resource names are the type's namespace plus the file name. If one is missing, the
        ' stream is Nothing and the Bitmap constructor throws.
        'Resources importieren (Embedded files)                                 (siehe eProgressLayout)
        pBrush(eProgressLayout.Lava) = ResourceBrush("lava01.jpg")
        pBrush(eProgressLayout.Ornament) = ResourceBrush("orn01.bmp")
        pBrush(eProgressLayout.Water1) = ResourceBrush("water01.jpg")
        pBrush(eProgressLayout.Water2) = ResourceBrush("water02.jpg")

        ' Without Selectable the control cannot take focus, so OnEnter, OnLeave and the key
        ' handlers would never run.
        SetStyle(ControlStyles.Selectable, True) '"Can focus"
    End Sub

    ''' <summary>
    ''' A texture brush of an embedded picture. The brush keeps its own copy, so the stream and the
    ''' bitmap are released at once.
    ''' </summary>
    Private Function ResourceBrush(ByVal FileName As String) As TextureBrush
        ' The lookup uses the namespace of the runtime type, so a subclass declared in another
        ' namespace looks for differently named resources.
        Using s As System.IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + "." + FileName), BM As New Bitmap(s)
            Return New TextureBrush(BM)
        End Using
    End Function

    Private pBrush() As System.Drawing.TextureBrush 'Als Array abspeichern um Mehrfachinstanzen zu ermöglichen
    Private pMinimum As Integer = 0
    Private pMaximum As Integer = 100
    Private pProgress As Integer
    Private pProgressLayout As eProgressLayout = eProgressLayout.Lava
    Private pBitmap As Bitmap
    Private pFont As Font
    Private pFontColor As Color = System.Drawing.SystemColors.WindowText
    ''' <summary>
    ''' Alpha of the box behind the percentage text: 0 draws nothing, 255 hides the bar completely
    ''' under the text.
    ''' </summary>
    Private pFontBackTransparency As Byte = 128
    Private pBorderStyle As ButtonBorderStyle = ButtonBorderStyle.Dotted
    Private pBorderColor As Color = System.Drawing.SystemColors.WindowFrame


#End Region

#Region "Paint and Draw"

    Private Sub MaleFocusBorder(ByVal g As System.Drawing.Graphics, ByVal Farbe As System.Drawing.Color)
        'Funktion "malt" Umran um den Focus Rechteck herum, darüber, oder darunter, je nachdem wie man den Aufruf erstellt hat

        Dim myRect As New Rectangle(FocusWidth \ 2, FocusWidth \ 2, Width - (FocusWidth * 2 \ 2), Height - (FocusWidth * 2 \ 2))

        ' The pen is FocusWidth wide and centred on the rectangle's edge. The rectangle is inset
        ' by half a width, so the stroke ends flush with the control edge. With FocusWidth 2 and
        ' Width 180, the rectangle is (1, 1, 178, Height - 2) and the stroke covers x 0 to 2 and
        ' 178 to 180.
        Dim myPen As New Pen(Farbe, FocusWidth)
        ' With smoothing off, the pen edges land on whole pixels instead of being blended with the
        ' background.
        g.SmoothingMode = SmoothingMode.None
        g.DrawRectangle(myPen, myRect)
        myPen.Dispose()
    End Sub

    Private Sub MaleProgress(ByVal g As System.Drawing.Graphics)
        ' If _UserDefined is chosen but no Bitmap has been set, the stored layout itself is
        ' switched to Lava, so later reads of ProgressLayout also return Lava.
        If pProgressLayout = eProgressLayout._UserDefined AndAlso IsNothing(pBrush(eProgressLayout._UserDefined)) Then
            pProgressLayout = eProgressLayout.Lava
        End If

        Dim Text As String
        Dim Percent, ProgressWidth As Integer
        ' An out-of-range value or an empty or inverted range shows 0 %. It draws no bar and the
        ' label reads "0 %".
        If pProgress < pMinimum Or pProgress > pMaximum Or pMaximum <= pMinimum Then
            Percent = 0
        Else
            ' "/" divides as Double and the result is rounded into an Integer using banker's
            ' rounding. With Minimum 0, Maximum 200 and Progress 101, 100 / 200 * 101 = 50.5
            ' becomes 50. With Maximum 3 and Progress 1, 33.33 becomes 33.
            Percent = 100 / (pMaximum - pMinimum) * (pProgress - pMinimum)
        End If
        Text = CStr(Percent) & " %"

        If Percent > 0 Then
            'Balken zeichnen
            ProgressWidth = ClientRectangle.Width / 100 * Percent

            ' The bar width is the client width scaled by the percentage: a width of 180 at 50 %
            ' gives 90. The height stops one pixel short so the bottom border line stays visible.
            ' The texture tiles from the control's origin.
            g.FillRectangle(pBrush(pProgressLayout), New Rectangle(0, 0, ProgressWidth, Height - 1))  'damit border auch noch zu sehen ist: 
        End If

        If ShowText Then
            'Text ins Bild schreiben (nachdem der Balken gezeichnet wurde)
            Dim TextSize As SizeF
            ' The label is measured with the control's Font, the same font DrawString uses below,
            ' so the box matches the drawn text.
            TextSize = g.MeasureString(Text, Font)
            Dim xText, yText As Integer
            ' The label is centred horizontally, and vertically with a 1-pixel downward shift. The
            ' backing box is 3 pixels shorter than the measured height, and the text itself is
            ' drawn 1 pixel higher than the box.
            xText = CInt(Me.Width / 2 - TextSize.Width / 2)     'TextSize.Width/2-4
            yText = CInt(Me.Height / 2 - TextSize.Height / 2 + 1)

            ' The box is BackColor with the chosen alpha, so the bar shows through it in
            ' proportion to FontBackTransparency.
            Dim backBrush As New SolidBrush(Color.FromArgb(pFontBackTransparency, BackColor))
            g.FillRectangle(backBrush, New Rectangle(xText, yText, CInt(TextSize.Width), CInt(TextSize.Height - 3)))
            backBrush.Dispose()

            'TextOut zeichnen:
            Dim fontBrush As New SolidBrush(pFontColor)
            g.DrawString(Text, Font, fontBrush, xText, yText - 1)
            fontBrush.Dispose()
        End If

        ' When focused, the focus rectangle replaces the normal border rather than adding to it.
        If Me.pFocused Then     '[2006-02-10]
            MaleFocusBorder(g, FocusColor)
        Else
            maleborder(g)
        End If
    End Sub

    Private Sub maleborder(ByVal g As System.Drawing.Graphics)
        ' The border covers the full control bounds with the chosen colour and style.
        ControlPaint.DrawBorder(g, New Rectangle(0, 0, Me.Width, Me.Height), Me.BorderColor, Me.BorderStyle)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' All drawing runs after the base class, so user Paint handlers draw underneath the bar.
        MaleProgress(e.Graphics)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The bar width and label position depend on the size, so the control repaints at once on
        ' every resize.
        Me.Refresh()
    End Sub
#End Region

#Region "Keyboard Support"

    'Wird aufgerufen wenn die User Control den Input Fokus bekommt
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        'Set flag to true here
        pFocused = True
        MyBase.OnEnter(e)
        'This call probably isn't needed, so you can leave it out
        Invalidate()
    End Sub

    'Wird aufgerufen wenn die User Control den Input Fokus verliert
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' Clearing the flag and invalidating makes the next paint draw the normal border again.
        pFocused = False
        MyBase.OnLeave(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case e.KeyChar
            ' Space jumps to Minimum.
            Case CStr(" ")  '#32)
                Progress = pMinimum
                e.Handled = True
            Case "1"  '#49
                ' The digit keys take a fraction of Maximum alone, not of the range, and the
                ' setter then clamps. With Minimum 50 and Maximum 100, "1" gives 10, which is
                ' clamped to 50. With Maximum 15, "1" gives 150 \ 100 = 1.
                Progress = pMaximum * 10 \ 100
                e.Handled = True
            Case "2"  '#50
                Progress = pMaximum * 20 \ 100
                e.Handled = True
            Case "3"  '#51
                Progress = pMaximum * 30 \ 100
                e.Handled = True
            Case "4"  '#52
                Progress = pMaximum * 40 \ 100
                e.Handled = True
            Case "5"  '#53
                Progress = pMaximum * 50 \ 100
                e.Handled = True
            Case "6"  '#54
                Progress = pMaximum * 60 \ 100
                e.Handled = True
            Case "7"  '#55
                Progress = pMaximum * 70 \ 100
                e.Handled = True
            Case "8"  '#56
                Progress = pMaximum * 80 \ 100
                e.Handled = True
            Case "9"  '#57
                Progress = pMaximum * 90 \ 100
                e.Handled = True
            Case "0"  '#48
                ' "0" stands for 100 %, not 0.
                Progress = pMaximum
                e.Handled = True
        End Select
        ' The base call still runs, so KeyPress handlers see the key even when e.Handled is True.
        MyBase.OnKeyPress(e)
    End Sub

    'Mittels IsInputKey bestimmen wir welche Tasten wir abfangen wollen.
    Protected Overrides Function IsInputKey( _
       ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            ' The arrow keys normally move focus between controls. Returning True delivers them to
            ' OnKeyDown instead.
            Case Windows.Forms.Keys.Up, Windows.Forms.Keys.Down, Windows.Forms.Keys.Left, Windows.Forms.Keys.Right
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    'Und hier behandeln wir die Tasten durch Verändern der value
    Protected Overrides Sub OnKeyDown( _
          ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.PageUp
                ' One page is a tenth of the range, truncated. A range of 100 steps 10, while any
                ' range below 10 steps 0 and the key does nothing.
                Dim PART As Integer = (pMaximum - pMinimum) \ 10
                ' "+=" goes through the Progress setter, so the result is clamped and
                ' ProgressChanged is raised.
                Progress += PART
                e.Handled = True
            Case Windows.Forms.Keys.PageDown
                Dim PART As Integer = (pMaximum - pMinimum) \ 10
                Progress -= PART
                e.Handled = True
            Case Windows.Forms.Keys.Up
                Progress += 1
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Progress -= 1
                e.Handled = True
            Case Windows.Forms.Keys.Right
                Progress += 1
                e.Handled = True
            Case Windows.Forms.Keys.Left
                Progress -= 1
                e.Handled = True
            Case Windows.Forms.Keys.End
                Progress = pMaximum
                e.Handled = True
            Case Windows.Forms.Keys.Home
                Progress = pMinimum
                e.Handled = True
        End Select
        MyBase.OnKeyDown(e)
    End Sub

#End Region

    ''' <summary>
    ''' The setter clamps into Minimum to Maximum. Keyboard steps past either end therefore stop
    ''' there.
    ''' </summary>
    Public Property Progress() As Integer
        Get
            Return pProgress
        End Get
        Set(ByVal ProgressValue As Integer)
            If ProgressValue > pMaximum Then
                pProgress = pMaximum
            ElseIf ProgressValue < pMinimum Then
                pProgress = pMinimum
            Else
                pProgress = ProgressValue
            End If
            ' Raised on every assignment, even when the stored value does not change, and before
            ' the repaint.
            RaiseEvent ProgressChanged(Me, New System.EventArgs)
            Me.Refresh()
        End Set
    End Property

    Public Property ProgressLayout() As eProgressLayout
        Get
            Return pProgressLayout
        End Get
        Set(ByVal Value As eProgressLayout)
            ' Refresh repaints at once with the brush slot that matches the new layout.
            pProgressLayout = Value
            Me.Refresh()
        End Set
    End Property

    Property Minimum() As Integer
        Get
            Return pMinimum
        End Get
        Set(ByVal MinimumValue As Integer)
            ' A minimum above the maximum becomes Maximum - 1. With Maximum 100, setting 150
            ' stores 99. A minimum equal to the maximum is kept, and the bar then shows 0 %.
            If MinimumValue > pMaximum Then
                pMinimum = pMaximum - 1
            Else
                pMinimum = MinimumValue
            End If

            ' The check compares against the requested value, not the stored one. With Maximum
            ' 100, Progress 50 and a request of 150, Minimum becomes 99 and Progress becomes 99.
            ' The field is written directly, so ProgressChanged is not raised.
            If pProgress < MinimumValue Then    '[2006-02-07]
                pProgress = pMinimum
            End If

            Me.Refresh()
        End Set
    End Property

    Property Maximum() As Integer
        Get
            Return pMaximum
        End Get
        Set(ByVal MaximumValue As Integer)
            ' A maximum below the minimum becomes Minimum + 1. As with Minimum, the Progress
            ' adjustment below raises no event.
            If MaximumValue < pMinimum Then
                pMaximum = pMinimum + 1
            Else
                pMaximum = MaximumValue
            End If

            If pProgress > pMaximum Then    '[2006-02-07]
                pProgress = pMaximum
            End If

            Me.Refresh()
        End Set
    End Property

    Public Property Bitmap() As Bitmap
        Get
            Return pBitmap
        End Get
        Set(ByVal Value As Bitmap)
            ' Nothing is ignored, so the previous picture stays. The old user brush is disposed
            ' before its slot is replaced. Setting a Bitmap does not select _UserDefined;
            ' ProgressLayout must be set separately.
            If Not IsNothing(Value) Then
                pBitmap = Value
                If Not IsNothing(pBrush(eProgressLayout._UserDefined)) Then pBrush(eProgressLayout._UserDefined).Dispose()
                pBrush(eProgressLayout._UserDefined) = New System.Drawing.TextureBrush(pBitmap)
                Me.Refresh()
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            ' Nothing is ignored, so the base font stays in place.
            If Not IsNothing(Value) Then
                MyBase.Font = Value
            End If
        End Set
    End Property

    Public Property FontColor() As Color
        Get
            Return pFontColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pFontColor = Value
                Me.Refresh()
            End If
        End Set
    End Property

    Public Property FontBackTransparency() As Byte
        Get
            Return pFontBackTransparency
        End Get
        Set(ByVal Value As Byte)
            ' Every byte value is accepted, from fully transparent 0 to opaque 255.
            pFontBackTransparency = Value
            Me.Refresh()
        End Set
    End Property

    Public Property BorderStyle() As ButtonBorderStyle
        Get
            Return pBorderStyle
        End Get
        Set(ByVal BorderStyleValue As ButtonBorderStyle)
            pBorderStyle = BorderStyleValue
            Me.Refresh()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return pBorderColor
        End Get
        Set(ByVal BorderColorValue As Color)
            If Not IsNothing(BorderColorValue) Then
                pBorderColor = BorderColorValue
                Me.Refresh()
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property ForeColor() As Color
        Get
            ' ForeColor and FontColor share one stored value. ForeColor is hidden from the
            ' designer so only FontColor appears there.
            Return FontColor
        End Get
        Set(ByVal Value As Color)
            FontColor = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            ' The default is 180 by 18 pixels, matching a 2-pixel focus border around a single
            ' text line.
            Return New Size(180, 18)
        End Get
    End Property

#Region "Wall 1cm by 1cm"

    <System.ComponentModel.Description("Farbe des Focus Rahmen")> Public Property FocusColor() As System.Drawing.Color
        Get
            Return pFocusColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            If Not IsNothing(Value) Then
                pFocusColor = Value
                ' Invalidate queues a repaint instead of painting at once, unlike the Refresh
                ' calls in the other setters.
                Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Breite des Focus Rahmen")> Public Property FocusWidth() As Integer
        'Die Property müsste eigentlich "FocusBorderWidth" heissen. (oder "FocusRectWidth")
        Get
            Return pFocusWidth
        End Get
        Set(ByVal Value As Integer)
            ' Negative widths are ignored. A width of 0 is accepted.
            If Value >= 0 Then
                pFocusWidth = Value
                Invalidate()
            End If
        End Set
    End Property

    Private pFocusColor As Color = SystemColors.WindowFrame
    Private pFocusWidth As Integer = 2

    <System.ComponentModel.Description("Legt fest, ob der Text 'xx %' angezeigt werden soll oder nicht.")> Public Property ShowText() As Boolean
        Get
            Return _ShowText
        End Get
        Set(ByVal Value As Boolean)
            ' The control repaints only when the value actually changes.
            If ShowText <> Value Then
                _ShowText = Value
                Invalidate()
            End If
        End Set
    End Property

    Private _ShowText As Boolean = False

#End Region

End Class
