' Draws a round dial gauge as a Windows Forms control: a value between MinValue and MaxValue maps
' linearly onto a needle angle within an arc set by a start angle and a signed sweep, in GDI+
' degrees clockwise from the positive x axis. SetDesign loads preset layouts that fix range,
' angles, texts and coloured bands. Clicks, arrow keys and page keys change the value, and typed
' digits are held as text until Enter or leaving the control commits them. Setters that change the
' look call Repaint, which renders everything through MaleBild into a new background bitmap;
' OnPaint runs MaleBild directly.
Imports System.Drawing.Drawing2D

Public Class fbTacho
    ''' <summary>
    ''' One coloured band of the scale ring. StartAngle and SweepAngle are GDI+ degrees, clockwise
    ''' from the positive x axis, and a negative sweep runs counter-clockwise; MaleSweep passes both
    ''' straight to the arc drawing calls.
    ''' </summary>
    Public Structure TArcColor
        Dim StartAngle As Integer
        Dim SweepAngle As Integer
        Dim Color As System.Drawing.Color
    End Structure
    ''' <summary>
    ''' A centre point plus a distance r from it. The drawing code copies it and adds cos and sin of
    ''' an angle times r to X and Y, which turns the copy into a point on a circle of radius r
    ''' around the centre.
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
#Region "Enumerationen"
    ''' <summary>
    ''' Selects a preset in SetDesign. The last two names share the numeric values of PrevCounter
    ''' and OilPressure, so they pick the same presets and land in the same Select Case branches.
    ''' </summary>
    Public Enum eDesign
        Temperature
        Speed
        Airpressure
        Fuel
        Wind
        PrevCounter
        OilPressure
        ' Further names, as TripCon's engine gauges set them.
        td_kreisRechtSchwarz = PrevCounter
        td_JustRandSchwarz = OilPressure
    End Enum
    ''' <summary>
    ''' Shape filled and outlined by FillBorder and DrawBorder; None matches no case there, so
    ''' nothing is filled or outlined.
    ''' </summary>
    Public Enum eBorder
        None
        Circle
        Rect
        RoundRect
        Pie
    End Enum
    ''' <summary>
    ''' Horizontal placement of the value text in MaleText. Left, Center, CenterLeft and CenterRight
    ''' use boxes based on the dial's left edge or centre; Right measures the text and ends it just
    ''' inside the right edge.
    ''' </summary>
    Public Enum eTextAlign
        Left
        Right
        Center
        CenterLeft
        CenterRight
    End Enum
    ''' <summary>
    ''' Line draws each colour band as one solid arc; Sniped draws it as 9-degree dashes separated
    ''' by 1-degree gaps (MaleSnipedArc and MaleSnipedArcNeg).
    ''' </summary>
    Public Enum eSweepStyle
        Line
        Sniped
    End Enum
    ''' <summary>
    ''' Polygon is a rotated diamond filled with a gradient; Line is a two-pixel line through the
    ''' hub with a short tail.
    ''' </summary>
    Public Enum eNeedle
        Polygon
        Line
    End Enum
#End Region
    ''' <summary>
    ''' Multiplying degrees by this gives radians for Math.Cos and Math.Sin.
    ''' </summary>
    Private Const DEG As Double = Math.PI / 180
    ''' <summary>
    ''' r1 to r4 are percentages of Radius for the corners of the polygon needle before rotation.
    ''' With Radius 75 they give (-15, 0) behind the hub, (0, 7) below, (60, 0) as the tip and (0,
    ''' -7) above, relative to the centre; integer division truncates, so 75 * 10 \ 100 is 7. r2
    ''' also sets the default main tick length and divides the diameter for the RoundRect corner
    ''' size.
    ''' </summary>
    Private Const r1 As Integer = -20
    Private Const r2 As Integer = 10
    Private Const r3 As Integer = 80
    Private Const r4 As Integer = -10
    ''' <summary>
    ''' r5 and r6 are the tip and the tail of the line needle as percentages of Radius, 80 and -20;
    ''' the tail lies on the opposite side of the hub.
    ''' </summary>
    Private r5 As Integer = r3 'Radius Server
    Private r6 As Integer = r1 'Radius Client
    Private pDesign As eDesign = eDesign.Speed
    Private pNeedle As eNeedle = eNeedle.Polygon
    Private pNeedleColor As Color = Color.Blue
    Private pNeedleCenterColor As Color = SystemColors.WindowText
    ''' <summary>
    ''' pAngle is the needle angle in degrees belonging to pValue; the Value, Angle and AngleStart
    ''' setters and SetDesign keep the two in step. pAngleLast is the angle stored by the last Angle
    ''' assignment and decides which end an out-of-range angle snaps to.
    ''' </summary>
    Private pAngleStart, pAngleSweep, pAngle, pAngleLast As Integer
    Private pMinValue, pMaxValue As Integer
    ''' <summary>
    ''' A Double although MinValue and MaxValue are Integer, so the needle can rest between whole
    ''' units.
    ''' </summary>
    Private pValue As Double
    Private pValueHide As Boolean = False
    ''' <summary>
    ''' pValuePos, like pMainTextPos and pSubTextPos, is the vertical offset of the text's top edge
    ''' from the centre in percent of Radius; negative values lie above the centre.
    ''' </summary>
    Private pValuePos As Integer
    Private pValueAlign As eTextAlign
    Private pValueDigits As Integer
    Private pValueFont As Font = New Font("Arial", 16)
    Private pValueFontColor As Color = SystemColors.WindowText
    ''' <summary>
    ''' While True the value text shows pValueInvalidText and MaleBild leaves out the needle.
    ''' </summary>
    Private pValueIsInvalid As Boolean = False
    Private pValueInvalidText As String = "---"
    ''' <summary>
    ''' Step sizes for arrow keys and page keys, and the grid the left mouse button snaps to; they
    ''' are Decimal and get converted to Double when added to Value.
    ''' </summary>
    Dim pSmallChange As Decimal = 1
    Dim pLargeChange As Decimal = 15
    ''' <summary>
    ''' Maximum number of digits after the comma in typed input; the default 0 also keeps OnKeyPress
    ''' from accepting a comma at all.
    ''' </summary>
    Dim pDecimalCount As Byte
    ''' <summary>
    ''' pSkalMainAnz counts major ticks including both ends, so 7 ticks split the sweep into 6 equal
    ''' parts; pSkalSubAnz counts minor ticks between two neighbouring major ticks.
    ''' </summary>
    Private pSkalMainAnz As Integer
    Private pSkalMainLen As Integer = r2
    Private pSkalMainWidth As Integer = 1
    Private pSkalMainColor As Color = SystemColors.WindowText
    Private pSkalMainDigits As Integer
    Private pSkalMainFont As Font = New Font("Arial", 10)
    Private pSkalMainFontColor As Color = SystemColors.WindowText
    Private pSkalSubAnz As Integer
    Private pSkalSubLen As Integer = 4
    Private pSkalSubWidth As Integer = 1
    Private pSkalSubColor As Color = SystemColors.WindowText
    Private pBorder As eBorder = eBorder.Circle
    Private pBorderWidth As Integer
    Private pBorderColor As Color = SystemColors.WindowText
    Private pBorderFillColor As Color = SystemColors.Control
    ''' <summary>
    ''' Width of the rectangle drawn around the whole control while it has focus; 0 switches it off.
    ''' </summary>
    Private pFocusWidth As Integer = 2
    Private pFocusColor As Color = Color.Red
    Private pMainText As String
    Private pMainTextMirror As Boolean = False
    Private pMainTextPos As Integer = -33
    Private pMainTextFont As Font = New Font("Arial", 11)
    Private pMainTextFontColor As Color = SystemColors.WindowText
    Private pSubText As String
    Private pSubTextPos As Integer = 25
    Private pSubTextFont As Font = New Font("Arial", 9)
    Private pSubTextFontColor As Color = SystemColors.WindowText
    ''' <summary>
    ''' True draws every colour band in full; False draws bands only up to the needle angle, so the
    ''' ring fills as the value rises.
    ''' </summary>
    Private pSweepComplete As Boolean = False
    Private pSweepShow As Boolean = True
    Private pSweepStyle As eSweepStyle = eSweepStyle.Sniped
    Private pSweepWidth As Integer = 4
    ''' <summary>
    ''' Colour bands, kept sorted by StartAngle by AddSweepColor. The list is created on the first
    ''' add, so it can be Nothing and every reader checks for that.
    ''' </summary>
    Private pLstSweepColor As System.Collections.ArrayList
    ''' <summary>
    ''' Length in degrees of a dash cut short at the end of one band in Sniped style; the next band
    ''' opens with a dash of this length so the pattern runs on across colour boundaries. MaleBild
    ''' resets it to 0 before each picture.
    ''' </summary>
    Private pSweepRest As Integer
    ''' <summary>
    ''' Centre (75, 75) with radius 75 exactly fills the 151 by 151 DefaultSize.
    ''' </summary>
    Private pCenter As Point = New Point(75, 75)
    Private pRadius As Integer = 75
    ''' <summary>
    ''' Working copy of Center taken at the start of each MaleBild; every drawing helper measures
    ''' from it.
    ''' </summary>
    Private pMitte As Point
    ''' <summary>
    ''' Set by OnEnter, cleared by OnLeave and by disabling; decides whether MaleBild draws the
    ''' focus rectangle.
    ''' </summary>
    Private pFocused As Boolean = False
    Private pUnit As Common.TUnit

    ''' <summary>
    ''' Switches on full custom painting with double buffering so MaleBild owns every pixel, then
    ''' loads the Speed preset; pDesign already defaults to Speed, so _Design and the drawn layout
    ''' agree from the start.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        TabStop = True
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetDesign(eDesign.Speed)
        Refresh()
    End Sub

    ''' <summary>
    ''' Variant used by Clone: Visible is assigned before the components are initialised and before
    ''' the first repaint.
    ''' </summary>
    Public Sub New(ByVal Visible As Boolean)
        Me.Visible = Visible
        InitializeComponent()
        TabStop = True
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetDesign(eDesign.Speed)
        Refresh()
    End Sub

#Region "Farben und Style nach Anzeigeart setzen"

    ''' <summary>
    ''' Rebuilds the colour bands of the current design from the current pAngleStart and
    ''' pAngleSweep, with the same proportions as the matching branch in SetDesign, so after a
    ''' change of start or sweep the bands again fill the new arc. The Wind bands use fixed angles
    ''' and do not scale.
    ''' </summary>
    Private Sub SetDefaultColor()
        If Not IsNothing(_Design) Then
            Select Case _Design
                Case eDesign.Wind
                    ClearSweepColor()
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle = -120
                    ArcColor.SweepAngle = 30
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Green
                    ArcColor.StartAngle = -90
                    ArcColor.SweepAngle = 30
                    AddSweepColor(ArcColor)
                    Exit Sub
                Case eDesign.Airpressure
                    ClearSweepColor()
                    ' Each band takes a truncated integer share of the sweep and the last band
                    ' gets what is left in sLn, so the bands always add up to exactly the full
                    ' sweep.
                    Dim sLn As Integer = pAngleSweep
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle = pAngleStart
                    ArcColor.SweepAngle = (pAngleSweep * 10) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ' SweepAngle still holds the previous band's sweep here, so each band begins
                    ' where the one before ended.
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 15) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Green
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 50) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 15) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = sLn
                    AddSweepColor(ArcColor)
                    Exit Sub
                ' Speed and PrevCounter share one set of band proportions.
                Case eDesign.Speed, eDesign.PrevCounter
                    ClearSweepColor()
                    Dim sLn As Integer = pAngleSweep
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Green
                    ArcColor.StartAngle = pAngleStart
                    ArcColor.SweepAngle = (pAngleSweep * 40) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Lime
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 30) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 20) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = sLn
                    AddSweepColor(ArcColor)
                    Exit Sub
                Case eDesign.Temperature
                    ClearSweepColor()
                    Dim sLn As Integer = pAngleSweep
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Blue
                    ArcColor.StartAngle = pAngleStart
                    ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 20)
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Lime
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 10)
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Green
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 15)
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 10)
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.OrangeRed
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = sLn
                    AddSweepColor(ArcColor)
                    Exit Sub
                Case eDesign.Fuel
                    ClearSweepColor()
                    Dim sLn As Integer = pAngleSweep
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle = pAngleStart
                    ArcColor.SweepAngle = (pAngleSweep * 25) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 25) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.LimeGreen
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = sLn
                    AddSweepColor(ArcColor)
                    Exit Sub
                Case eDesign.OilPressure
                    ClearSweepColor()
                    Dim sLn As Integer = pAngleSweep
                    Dim ArcColor As TArcColor
                    ArcColor.Color = Color.Green
                    ArcColor.StartAngle = pAngleStart
                    ArcColor.SweepAngle = (pAngleSweep * 50) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Yellow
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = (pAngleSweep * 20) \ 100
                    sLn -= ArcColor.SweepAngle
                    AddSweepColor(ArcColor)
                    ArcColor.Color = Color.Red
                    ArcColor.StartAngle += ArcColor.SweepAngle
                    ArcColor.SweepAngle = sLn
                    AddSweepColor(ArcColor)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Loads a preset layout. Wind goes through the public setters, so each assignment repaints;
    ''' the other presets write private fields directly and leave the repaint to the caller, as the
    ''' _Design setter does. Fields a preset does not assign keep earlier values: pNeedle stays Line
    ''' when switching from Temperature to Speed, and pMainTextPos stays -60 after PrevCounter.
    ''' </summary>
    Private Sub SetDesign(ByVal lDesign As eDesign)
        Select Case lDesign
            Case eDesign.Wind
                SkalSubAnz = 0  '0 Teilskalen
                SweepStyle = eSweepStyle.Line
                AngleStart = 270
                ' 359 instead of 360 makes MaleSkalierung leave out the last major tick, whose
                ' MaxValue label would otherwise sit almost on top of MinValue at the start. With
                ' 13 ticks that leaves 12 labelled positions about 30 degrees apart.
                AngleSweep = 359
                SkalMainAnz = 13
                MinValue = 0
                MaxValue = 359
                MainText = "Wind"
                SubText = ""
                ValuePos = 28
                ' UpdateValueText appends this unit text to the formatted value, giving for
                ' instance 90°.
                Dim iUnit As Common.TUnit
                With iUnit
                    .Text = "°"
                End With
                ValueUnit = iUnit
                ' Mirror mode makes the labels and the value text count up to half the range and
                ' back down again; see MaleSkalierung and UpdateValueText.
                MainTextMorror = True
                ClearSweepColor()
                ' Fixed bands from -120 to -90 and from -90 to -60 degrees, independent of the
                ' start angle of 270.
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Red
                ArcColor.StartAngle = -120
                ArcColor.SweepAngle = 30
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Green
                ArcColor.StartAngle = -90
                ArcColor.SweepAngle = 30
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.Airpressure
                ClearSweepColor()
                ' The field writes below bypass the setters, so nothing repaints or recomputes the
                ' needle per step; pAngle is therefore derived here by hand from pValue.
                pMainText = "Luftdruck"
                pSubText = "hPa"
                pMinValue = 950
                pValue = 980
                pMaxValue = 1050
                pSweepComplete = True
                ' A negative sweep runs counter-clockwise from 135 degrees, so a higher pressure
                ' turns the needle counter-clockwise and MaleSweep walks the band list in reverse.
                pAngleSweep = -270
                Dim sLn As Integer = pAngleSweep
                pAngleStart = 135
                pBorder = eBorder.Circle 'BordStil
                pBorderWidth = 0              'BordWidth
                pBorderFillColor = Color.White  'FillColor
                pNeedleColor = Color.Green
                pNeedle = eNeedle.Polygon
                pSkalMainDigits = 0
                pSkalMainAnz = 7 'SkalMainAnz
                pSkalSubAnz = 3  '3 Teilskalen
                ' bereich is Abs(max) minus min, here 1050 - 950 = 100; 980 then gives 135 +
                ' CInt(-270 / 100 * 30) = 135 - 81 = 54 degrees.
                Dim bereich As Double = Math.Abs(pMaxValue) + (pMinValue * (-1))
                If bereich <> 0 Then
                    pAngle = pAngleStart + CInt((pAngleSweep / bereich) * (pValue - pMinValue))
                End If
                pValuePos = 0
                pValueAlign = eTextAlign.Left
                pValueFontColor = Color.Blue
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Red
                ArcColor.StartAngle = pAngleStart
                ' Integer division truncates toward zero: 10% gives -27 and each 15% gives -40
                ' rather than -40.5, so the last band takes the remaining -28. The bands start at
                ' 135, 108, 68, -67 and -107.
                ArcColor.SweepAngle = (pAngleSweep * 10) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 15) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Green
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 50) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 15) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Red
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.Speed
                ClearSweepColor()
                pMainText = "Geschwindigkeit"
                pSubText = "kn"
                pMinValue = 0
                ' 0 to 20 over 270 degrees from 135 is 13.5 degrees per unit, so the value 10 sits
                ' at 270, the top of the dial.
                pValue = pMinValue
                pMaxValue = 20
                pAngleSweep = 270
                Dim sLn As Integer = pAngleSweep
                pAngleStart = 135
                pAngle = pAngleStart
                pBorder = eBorder.Circle 'BordStil
                pBorderWidth = 2              'BordWidth
                pSkalMainDigits = 0
                pSkalMainAnz = 7 'SkalMainAnz
                pSkalSubAnz = 3  '3 Teilskalen
                pValuePos = 65
                pValueAlign = eTextAlign.Center
                pValueFontColor = Color.Blue
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Green
                ArcColor.StartAngle = pAngleStart
                ' Bands of 108, 81 and 54 degrees plus the remaining 27: green 135 to 243, lime
                ' 243 to 324, yellow 324 to 378, red 378 to 405.
                ArcColor.SweepAngle = (pAngleSweep * 40) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Lime
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 30) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 20) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Red
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.Temperature
                ClearSweepColor()
                pMainText = "Temperatur"
                pSubText = "°C"
                ' The range -20 to 40 spans 60 units (bereich is 40 + 20), so the band sizes below
                ' are sweep / 60 times a number of units: blue covers -20 to 0, lime 0 to 10,
                ' green 10 to 25, yellow 25 to 35 and orange-red the rest.
                pMinValue = -20
                pValue = pMinValue
                pMaxValue = 40
                pAngleSweep = 270
                Dim sLn As Integer = pAngleSweep
                pAngleStart = 90
                pAngle = pAngleStart
                pBorder = eBorder.RoundRect 'BordStil
                pBorderWidth = 1              'BordWidth
                pSkalMainDigits = 0
                pSkalMainAnz = 7 'SkalMainAnz
                pSkalSubAnz = 3  '3 Teilskalen
                pNeedle = eNeedle.Line
                pValuePos = 65
                pValueAlign = eTextAlign.Right
                pValueFontColor = Color.Blue
                ' Page keys step by 30 and left clicks snap to multiples of 30 on this preset,
                ' before the Value setter clamps them to the range.
                pLargeChange = 30
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Blue
                ArcColor.StartAngle = pAngleStart
                ' CInt rounds halves to the even neighbour, so 270 / 60 * 15 = 67.5 becomes 68;
                ' the bands are 90, 45, 68, 45 and the remaining 22 degrees, covering 90 to 360.
                ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 20)
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Lime
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 10)
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Green
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 15)
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = CInt(pAngleSweep / 60 * 10)
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.OrangeRed
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.Fuel
                ClearSweepColor()
                pMainText = "Fuel %"
                pSubText = ""
                pMinValue = 0
                pMaxValue = 100
                pValue = pMaxValue
                ' Start 180 with sweep 180 is the upper half of the dial, from left over the top
                ' to right. The value starts full, so pAngle is 360 at the right end, and the Pie
                ' border fills the same half disc.
                pAngleStart = 180
                pAngleSweep = 180
                pAngle = pAngleStart + pAngleSweep
                pSkalMainDigits = 0
                pSkalMainAnz = 5 'SkalMainAnz
                pSkalSubAnz = 10  '10 Teilskalen
                pBorder = eBorder.Pie
                pBorderWidth = 0
                Dim sLn As Integer = pAngleSweep
                pValuePos = -60
                pValueDigits = 0
                pValueAlign = eTextAlign.Center
                pValueFontColor = Color.Blue
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Red
                ArcColor.StartAngle = pAngleStart
                ' Two 25% bands of 45 degrees and the remaining 90: red 180 to 225, yellow 225 to
                ' 270, lime green 270 to 360.
                ArcColor.SweepAngle = (pAngleSweep * 25) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 25) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.LimeGreen
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.OilPressure
                ClearSweepColor()
                pMainText = "Öldruck (Bar)"
                pSubText = ""
                pMinValue = 0
                pMaxValue = 8
                pValue = pMinValue
                pAngleStart = 180
                pAngle = 180
                pAngleSweep = 180
                ' The display shows one decimal, matching SmallChange 0.1; whether typed input
                ' accepts decimals still depends on DecimalCount.
                pValueDigits = 1
                pSmallChange = 0.1D
                pLargeChange = 1
                pSkalMainDigits = 0
                pSkalMainAnz = 5 'SkalMainAnz
                pSkalSubAnz = 5  '5 Teilskalen
                pBorder = eBorder.Pie
                pBorderWidth = 0
                Dim sLn As Integer = pAngleSweep
                pValuePos = -60
                pValueDigits = 1
                pValueAlign = eTextAlign.Center
                pValueFontColor = Color.Blue
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Green
                ArcColor.StartAngle = pAngleStart
                ' 8 bar over 180 degrees is 22.5 degrees per bar: green covers 90 degrees (0 to
                ' 4), yellow 36 (4 to 5.6) and red the remaining 54.
                ArcColor.SweepAngle = (pAngleSweep * 50) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 20) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Red
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
            Case eDesign.PrevCounter
                ClearSweepColor()
                pMainText = "Drehzahl"
                pSubText = "U/min"
                pMinValue = 0
                pValue = pMinValue
                ' With 5 major ticks the labels read 0, 2000, 4000, 6000 and 8000; the caption
                ' moves up to -60% of the radius.
                pMaxValue = 8000
                pAngleSweep = 270
                pSmallChange = 10
                pLargeChange = 100
                pMainTextPos = -60
                Dim sLn = pAngleSweep
                pAngleStart = 135
                pAngle = pAngleStart
                pBorder = eBorder.Circle 'BordStil
                pBorderWidth = 2              'BordWidth
                pSkalMainDigits = 0
                pSkalMainAnz = 5 'SkalMainAnz
                pSkalSubAnz = 3  '3 Teilskalen
                pValuePos = 65
                pValueAlign = eTextAlign.Center
                pValueFontColor = Color.Blue
                Dim ArcColor As TArcColor
                ArcColor.Color = Color.Green
                ArcColor.StartAngle = pAngleStart
                ArcColor.SweepAngle = (pAngleSweep * 40) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Lime
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 30) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Yellow
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = (pAngleSweep * 20) \ 100
                sLn -= ArcColor.SweepAngle
                AddSweepColor(ArcColor)
                ArcColor.Color = Color.Red
                ArcColor.StartAngle += ArcColor.SweepAngle
                ArcColor.SweepAngle = sLn
                AddSweepColor(ArcColor)
                Exit Sub
        End Select
    End Sub
#End Region
#Region "ArraySweepColor fülen/leeren"
    ''' <summary>
    ''' Inserts the band before the first stored band with a larger StartAngle, so the list stays
    ''' ascending by start; a band whose start equals an existing one goes after it. MaleSweep
    ''' relies on this order, ascending for positive sweeps and reversed for negative ones. Adding
    ''' does not repaint.
    ''' </summary>
    Public Sub AddSweepColor(ByVal ArcColor As TArcColor)
        If IsNothing(pLstSweepColor) Then
            pLstSweepColor = New System.Collections.ArrayList()
        End If
        Dim i As Integer
        Dim ColorName As TArcColor
        For i = 0 To pLstSweepColor.Count - 1
            ColorName = CType(pLstSweepColor(i), TArcColor)
            If ArcColor.StartAngle < ColorName.StartAngle Then
                pLstSweepColor.Insert(i, ArcColor)
                Exit Sub
            End If
        Next
        pLstSweepColor.Add(ArcColor)
    End Sub
    ''' <summary>
    ''' Empties the list in place; before the first AddSweepColor there is no list and nothing
    ''' happens. No repaint.
    ''' </summary>
    Public Sub ClearSweepColor()
        If Not IsNothing(pLstSweepColor) Then
            pLstSweepColor.Clear()
        End If
    End Sub
#End Region
#Region "Tastatur und Maus Eingabedaten"
    ''' <summary>
    ''' pValueText is what MaleText draws as the value; TempValue collects typed characters;
    ''' pKeyInput marks that typing is in progress, which makes the display show TempValue between
    ''' two input bars.
    ''' </summary>
    Private pValueText As String = ""
    Dim TempValue As String = ""
    Private pKeyInput As Boolean = False
    ''' <summary>
    ''' Builds pValueText from the current state. While typing, the raw input is shown unchanged;
    ''' otherwise the value is rounded to pValueDigits, formatted with that many decimals and
    ''' followed by the unit text, so 3.14159 with 2 digits gives 3.14 plus the unit.
    ''' </summary>
    Private Sub UpdateValueText()
        If Not pKeyInput Then
            If pValueIsInvalid Then
                pValueText = pValueInvalidText
            Else
                pValueText = Math.Round(pValue, pValueDigits).ToString("F" & pValueDigits.ToString) + pUnit.Text
                ' In mirror mode values past half the range count back down: Wind 0 to 359 gives
                ' tmpBereich 360, so 270 shows as 90 and 181 as 179, while 180 itself stays 180.
                If MainTextMorror Then
                    Dim tmpBereich As Integer = GetBereich(pMaxValue, pMinValue)
                    If pValue > tmpBereich / 2 Then
                        pValueText = Math.Round(tmpBereich - pValue, pValueDigits).ToString("F" & pValueDigits.ToString) + pUnit.Text
                    End If
                End If
            End If
        Else
            pValueText = TempValue
        End If
    End Sub
    ''' <summary>
    ''' Counts occurrences of SearchFor: splitting yields one more piece than there are separators,
    ''' so the array's upper bound equals the count. Splitting 12,5 on the comma gives two pieces
    ''' and upper bound 1.
    ''' </summary>
    Private Function GetStrCount(ByVal SearchFor As String, ByVal SearchIn As String) As Integer
        'Datenwert splitten, gibt die Anzahl SearchFor in Zeichenkette SearchIn vor
        Dim arr() As String = Split(SearchIn, SearchFor, -1, CompareMethod.Binary)
        Dim nCount As Integer = 0
        If Not IsNothing(arr) Then
            nCount = CInt(arr.GetUpperBound(0))
            arr = New String() {}
        End If
        Return nCount
    End Function
    ''' <summary>
    ''' Dispatches on the character code: 48 to 57 are the digits, 44 and 46 comma and period, 45
    ''' the minus sign and 8 backspace; every other character is ignored here.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nCharCode As Integer = Asc(e.KeyChar)
        Dim iPos As Integer
        If nCharCode >= 48 And nCharCode <= 57 Then
            'Die Taste 0 - 9 gedrückt
            If TempValue <> String.Empty Then
                ' Typed text is capped at 7 characters and further digits are dropped. InStr is
                ' 1-based, so Length - iPos is the number of digits after the comma; once that
                ' reaches pDecimalCount the last digit is replaced instead of appended, so with
                ' DecimalCount 1 typing 7 after 3,5 gives 3,7.
                If TempValue.Length < 7 Then
                    iPos = InStr(TempValue, ",", CompareMethod.Binary)
                    If iPos > 0 And TempValue.Length - iPos >= pDecimalCount Then
                        TempValue = DelRight(TempValue, 1)
                    End If
                    TempValue &= CStr(e.KeyChar)
                End If
            Else
                ' The first character is taken without the length and decimal checks.
                TempValue &= CStr(e.KeyChar)
            End If
            pKeyInput = True
            Repaint()
        ElseIf nCharCode = 46 Or nCharCode = 44 Then
            'Taste "," oder "." gedrückt
            Dim sComma As String = ","
            ' A period is stored as a comma too, so the text holds one kind of separator. It is
            ' accepted only after at least one character, only once, below 7 characters and only
            ' when DecimalCount is above 0. This branch does not repaint, so the comma becomes
            ' visible with the next repaint.
            If TempValue <> String.Empty Then
                If TempValue.Length > 0 And GetStrCount(",", TempValue) < 1 And TempValue.Length < 7 And pDecimalCount > 0 Then
                    pKeyInput = True
                    TempValue &= sComma
                End If
            End If
        ElseIf nCharCode = 45 Then
            'Taste "-" gedrückt
            If (TempValue = String.Empty And pMinValue < 0) Then
                ' A minus is accepted only as the very first character and only when the range
                ' allows negative numbers.
                pKeyInput = True
                TempValue &= CStr(e.KeyChar)
            End If
        ElseIf nCharCode = 8 Then
            'Die Löschtaste gedrückt
            pKeyInput = True
            ' DelRight returns Nothing for a one-character or empty text. VB treats Nothing like
            ' an empty string in the comparisons and concatenations above, and EnterPressed
            ' handles it in its Nothing branch.
            TempValue = DelRight(TempValue, 1)
            Repaint()
        End If
        MyBase.OnKeyPress(e)
    End Sub
    ''' <summary>
    ''' Clicking focuses the control and sets Value from the direction of the click around Center;
    ''' the distance from the centre plays no part.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Focus()
        ' Measures from Center, the point the gauge is drawn around.
        Dim x As Double = e.X - Center.X
        Dim y As Double = e.Y - Center.Y
        Dim ang As Integer
        ' Negating Atan2(x, y) and adding 90 yields the GDI+ angle of the click: right of the
        ' centre gives 0, below 90, left 180, and above -90, which the next step raises to 270.
        ang = CInt(Math.Atan2(x, y) * 180 / Math.PI) * (-1) + 90
        If ang < 0 Then
            ang += 360
        End If
        ' Angles before the start move on one full turn so they count forward from AngleStart; for
        ' a negative sweep a turn is taken off again so the offset has the sweep's sign. Speed: a
        ' click at the top gives (270 - 135) * 20 / 270 = 10, a click at 45 becomes 405 and gives
        ' 20. Airpressure: the top gives -90 and 950 + (-225) * 100 / -270, about 1033. The Value
        ' setter clamps anything past the ends.
        If ang < pAngleStart Then
            ang += 360
        End If
        If pAngleSweep < 0 Then
            ang -= 360
        End If
        Dim bereich As Double = Math.Abs(pMaxValue) + (pMinValue * (-1))
        Dim nvalue As Double = pMinValue + (ang - pAngleStart) * (bereich / pAngleSweep)
        ' The left button snaps to the nearest multiple of LargeChange, with Math.Round sending
        ' halves to the even neighbour; with the Speed default of 15 the click giving 10 becomes
        ' 15. Other buttons keep the exact value.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            nvalue = Math.Round((nvalue / CDbl(pLargeChange))) * CDbl(pLargeChange)
        End If
        Value = nvalue
        MyBase.OnMouseDown(e)
    End Sub
    ''' <summary>
    ''' Arrow and page keys step Value by SmallChange or LargeChange, and the setter clamps to the
    ''' range. Only Left commits pending typed input first.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Left
                EnterPressed()
                Me.Value -= SmallChange
            Case Windows.Forms.Keys.Right
                Me.Value += SmallChange
            Case Windows.Forms.Keys.Down
                Me.Value -= SmallChange
            Case Windows.Forms.Keys.Up
                Me.Value += SmallChange
            Case Windows.Forms.Keys.PageDown
                Me.Value -= LargeChange
            Case Windows.Forms.Keys.PageUp
                Me.Value += LargeChange
            Case Windows.Forms.Keys.Enter
                ' Enter commits typed input. Without typing in progress it refreshes the value
                ' text and then enters input mode, so the following paint shows TempValue between
                ' the input bars.
                If pKeyInput Then
                    EnterPressed()
                Else
                    UpdateValueText()
                    Repaint()
                    pKeyInput = True
                End If
            Case Windows.Forms.Keys.Escape
                ' Escape drops typed input; the Repaint runs UpdateValueText again after pKeyInput
                ' is cleared, which brings the formatted value back.
                UpdateValueText()
                TempValue = ""
                pKeyInput = False
                Repaint()
            Case Windows.Forms.Keys.End
            Case Windows.Forms.Keys.Home
        End Select
        MyBase.OnKeyDown(e)
    End Sub
    ''' <summary>
    ''' Commits typed input. pKeyInput is cleared before Value is assigned so the setter's
    ''' UpdateValueText formats the new value instead of showing TempValue. Double.Parse reads the
    ''' text with the current culture's separators; a text such as a lone minus makes it throw, and
    ''' the Catch leaves input mode, clears the text and restores the old value display.
    ''' </summary>
    Private Sub EnterPressed()
        If pKeyInput Then
            Try
                If Not IsNothing(TempValue) Then
                    ' OnKeyPress keeps the text at 7 characters at most, so this check passes for
                    ' any text typed there.
                    If TempValue.Length < 8 Then
                        pKeyInput = False
                        Value = Double.Parse(TempValue)
                        TempValue = ""
                    End If
                Else
                    pKeyInput = False
                    UpdateValueText()
                    Repaint()
                End If
            Catch ex As Exception
                pKeyInput = False
                UpdateValueText()
                TempValue = ""
                Repaint()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Cuts i characters off the end through LSet, which pads or truncates to the given length.
    ''' When i is not smaller than the length, an empty string included, the result is Nothing.
    ''' </summary>
    Private Function DelRight(ByVal s As String, ByVal i As Integer) As String
        If Not IsNothing(s) Then
            If i < s.Length Then
                Return LSet(s, Len(s) - i)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
#End Region
#Region "Zeichnen und Speichern der Daten"
    ''' <summary>
    ''' Paints the dial back to front: fill, colour bands, ticks and labels, outline, texts, needle,
    ''' then the focus ring. Each layer has its own Try, so an exception in one shows a message box
    ''' and the remaining layers are still drawn. pMitte and pSweepRest are reset first because the
    ''' helpers take the centre from pMitte and the Sniped dashes carry pSweepRest from band to band
    ''' within one picture.
    ''' </summary>
    Private Sub MaleBild(ByVal g As Graphics)
        pMitte = Center
        pSweepRest = 0
        g.Clear(BackColor)
        g.SmoothingMode = SmoothingMode.AntiAlias
        Try
            FillBorder(g)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            MaleSweep(g)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            MaleSkalierung(g)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            DrawBorder(g)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            MaleText(g)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            If Not pValueIsInvalid Then
                MaleZeiger(g)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Drawn last so the focus ring lies on top of everything else.
        If pFocused AndAlso FocusWidth > 0 Then MaleFocusBorder(g)
    End Sub
    Private Sub MaleFocusBorder(ByVal g As Graphics)
        ' (FocusWidth * 2) \ 2 equals FocusWidth, so with FocusWidth 2 on a 151-pixel control the
        ' rectangle starts at (1, 1) and is 149 wide and high.
        Dim rctFocusRing As New Rectangle(FocusWidth \ 2, FocusWidth \ 2, CInt(Width - (FocusWidth * 2) \ 2), CInt(Height - (FocusWidth * 2) \ 2))
        g.SmoothingMode = SmoothingMode.None
        Using pen As New System.Drawing.Pen(FocusColor, CType(FocusWidth, Single))
            g.DrawRectangle(pen, rctFocusRing)
        End Using
    End Sub
    ''' <summary>
    ''' Fills the background shape in the square of side 2 * Radius around pMitte, shrunk by
    ''' BorderWidth + 1 so it stays inside the outline. A disabled control is filled with
    ''' SystemColors.InactiveBorder instead of BorderFillColor. Finally disposes the brush even when
    ''' a fill call throws.
    ''' </summary>
    Private Sub FillBorder(ByVal g As Graphics)
        Dim rct As Rectangle
        rct.X = pMitte.X - CInt(Radius)
        rct.Y = pMitte.Y - CInt(Radius)
        rct.Width = CInt((Radius * 2) - BorderWidth - 1)
        rct.Height = CInt((Radius * 2) - BorderWidth - 1)
        Dim br As Brush = Nothing
        Try
            If Enabled Then
                br = New SolidBrush(BorderFillColor)
            Else
                br = New SolidBrush(SystemColors.InactiveBorder)
            End If
            Select Case pBorder
                Case eBorder.Circle
                    g.FillEllipse(br, rct)
                Case eBorder.Rect
                    g.FillRectangle(br, rct)
                Case eBorder.RoundRect
                    ' The corner size is the diameter divided by r2, 150 \ 10 = 15 for Radius 75.
                    ' The Pie shape uses the scale's own start and sweep, so only the dial's arc
                    ' area is filled.
                    FillRoundRect(g, br, rct, (Radius * 2) \ r2)
                Case eBorder.Pie
                    g.FillPie(br, rct, CType(AngleStart, Single), CType(AngleSweep, Single))
            End Select
        Finally
            If Not IsNothing(br) Then
                br.Dispose()
                br = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Outlines the same shape as FillBorder. The rectangle moves in by half the pen width because
    ''' a GDI+ pen is centred on its path by default, which keeps the stroke over the filled area. A
    ''' width of 0 draws nothing.
    ''' </summary>
    Private Sub DrawBorder(ByVal g As Graphics)
        If BorderWidth > 0 Then
            Dim rct As Rectangle
            rct.X = pMitte.X - CInt(Radius) + (BorderWidth \ 2)
            rct.Y = pMitte.Y - CInt(Radius) + (BorderWidth \ 2)
            rct.Width = CInt((Radius * 2) - BorderWidth - 1)
            rct.Height = CInt((Radius * 2) - BorderWidth - 1)
            Dim pen As Pen = New Pen(BorderColor, BorderWidth)
            Select Case pBorder
                Case eBorder.Circle
                    g.DrawEllipse(pen, rct)
                Case eBorder.Rect
                    g.DrawRectangle(pen, rct)
                Case eBorder.RoundRect
                    DrawRoundRect(g, pen, rct, (Radius * 2) \ r2)
                Case eBorder.Pie
                    g.DrawPie(pen, rct, CType(AngleStart, Single), CType(AngleSweep, Single))
            End Select
            pen.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Builds a closed outline of four straight edges and four quarter arcs, each arc in an r by r
    ''' box at its corner, going clockwise from the top edge; GraphicsPath joins consecutive
    ''' segments. FillRoundRect builds the identical path and fills it instead.
    ''' </summary>
    Private Sub DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal rect As Rectangle, ByVal r As Integer)
        Dim rctpath = New GraphicsPath()
        rctpath.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        rctpath.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        rctpath.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r)
        rctpath.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        rctpath.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        rctpath.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        rctpath.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        rctpath.AddArc(rect.X, rect.Y, r, r, 180, 90)
        rctpath.CloseFigure()
        g.DrawPath(p, rctpath)
        rctpath.Dispose()
    End Sub
    Private Sub FillRoundRect(ByVal g As Graphics, ByVal br As Brush, ByVal rect As Rectangle, ByVal r As Integer)
        Dim rctpath = New GraphicsPath()
        rctpath.AddLine(rect.X + r, rect.Y, rect.X + rect.Width - r, rect.Y)
        rctpath.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        rctpath.AddLine(rect.X + rect.Width, rect.Y + r, rect.X + rect.Width, rect.Y + rect.Height - r)
        rctpath.AddArc(rect.X + rect.Width - r, rect.Y + rect.Height - r, r, r, 0, 90)
        rctpath.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height, rect.X + r, rect.Y + rect.Height)
        rctpath.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        rctpath.AddLine(rect.X, rect.Y + rect.Height - r, rect.X, rect.Y + r)
        rctpath.AddArc(rect.X, rect.Y, r, r, 180, 90)
        rctpath.CloseFigure()
        g.FillPath(br, rctpath)
        rctpath.Dispose()
    End Sub
    ''' <summary>
    ''' Draws each major tick from just inside the border inward by SkalMainLen, with a label
    ''' further in along the same direction. Tick l sits at AngleStart + l * AngleSweep \
    ''' (SkalMainAnz - 1); multiplication binds before integer division, so Speed's tick 1 lies at
    ''' 135 + 270 \ 6 = 180. The end ticks are labelled with MinValue and MaxValue, those between
    ''' with the evenly divided value rounded to SkalMainDigits.
    ''' </summary>
    Private Sub MaleSkalierung(ByVal g As Graphics)
        'Haupt- und Unterskalierung
        Dim r As Integer = CInt(Radius - BorderWidth - 1)
        Dim pStart As MyPoint = New MyPoint(pMitte.X, pMitte.Y, r)
        Dim pGrenz As MyPoint = New MyPoint(pMitte.X, pMitte.Y, CInt(r - SkalMainLen))
        Dim pColor As Color = SkalMainColor
        Dim n As Integer = SkalMainAnz - 1
        ' For a sweep of 359 the last tick is left out. With SkalMainAnz 0, n becomes -1 and
        ' nothing is drawn; with 1 and any other sweep only the MinValue tick is drawn, so the
        ' divisions by SkalMainAnz - 1 are never reached.
        If AngleSweep = 359 Then n -= 1
        Dim l As Integer
        Dim nAng As Integer
        Dim MainText As String
        For l = 0 To n
            nAng = 0
            MainText = ""
            Select Case l
                Case 0
                    nAng += AngleStart
                    MainText = MinValue.ToString()
                Case SkalMainAnz - 1
                    nAng += (AngleStart + AngleSweep)
                    MainText = MaxValue.ToString()
                Case Else
                    nAng += AngleStart + l * AngleSweep \ (SkalMainAnz - 1)
                    ' Mirror labels count up to the middle tick and back down. Wind with 13 ticks
                    ' over 0 to 359 has steps of about 29.9, so ticks 1 to 5 read 30 to 150, tick
                    ' 6 reads 180 (179.5 rounded to even) and tick 7 reads 150 again.
                    If pMainTextMirror Then
                        If l < SkalMainAnz \ 2 Then
                            MainText = (MinValue + Math.Round((MaxValue - MinValue) / (SkalMainAnz - 1) * l, SkalMainDigits)).ToString
                        Else
                            MainText = (MinValue + Math.Round((MaxValue - MinValue) / (SkalMainAnz - 1) * (SkalMainAnz - l - 1), SkalMainDigits)).ToString
                        End If
                    Else
                        MainText = (MinValue + Math.Round((MaxValue - MinValue) / (SkalMainAnz - 1) * l, SkalMainDigits)).ToString
                    End If
                    ' Only inner ticks are wrapped below 360; cos and sin repeat every 360
                    ' degrees, so the wrap moves no point.
                    While nAng > 360
                        nAng -= 360
                    End While
            End Select
            ' The array holds copies of pStart and pGrenz because MyPoint is a structure, so
            ' shifting them by cos and sin times r gives the outer and inner tick ends while the
            ' originals stay at the centre for the next tick.
            Dim LPoint As MyPoint() = {pStart, pGrenz}
            Dim Rad As Double = nAng * DEG
            LPoint(0).X += CType(Math.Cos(Rad) * LPoint(0).r, Integer)
            LPoint(0).Y += CInt(Math.Sin(Rad) * LPoint(0).r)
            LPoint(1).X += CType(Math.Cos(Rad) * LPoint(1).r, Integer)
            LPoint(1).Y += CInt(Math.Sin(Rad) * LPoint(1).r)
            Dim pt1 As Point
            Dim pt2 As Point
            pt1 = New Point(LPoint(0).X, LPoint(0).Y)
            pt2 = New Point(LPoint(1).X, LPoint(1).Y)
            Using mainPen As Pen = New Pen(pColor, CType(SkalMainWidth, Single))
                g.DrawLine(mainPen, pt1, pt2)
            End Using
            ' The label centre lies on the tick's line, three tick lengths in from the outer end
            ' horizontally and 1.75 vertically. A 10-pixel tick pointing right puts it 30 pixels
            ' inside the ring; at the top it lands about 17.5 pixels below the ring.
            Dim rcF As Point = New Point(CType(pt1.X + ((pt2.X - pt1.X) * 3.0), Integer), CType(pt1.Y + ((pt2.Y - pt1.Y) * 1.75), Integer))
            Dim sf As StringFormat = New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            Using pinsel As SolidBrush = New SolidBrush(SkalMainFontColor)
                g.DrawString(MainText, SkalMainFont, pinsel, rcF.X, rcF.Y, sf)
            End Using
            MaleSubSkal(g, l)
        Next
    End Sub
    ''' <summary>
    ''' Draws SkalSubAnz minor ticks evenly between major tick MainSkal and the next one, none after
    ''' the last major tick. Both major angles use the same integer formula as MaleSkalierung, so
    ''' minor ticks line up with them, and the gap is split into SkalSubAnz + 1 steps. Speed has 45
    ''' degrees between majors and 3 minor ticks, so steps of 11.25; Fuel has 45 degrees and 10
    ''' ticks, so steps of about 4.09.
    ''' </summary>
    Private Sub MaleSubSkal(ByVal g As Graphics, ByVal MainSkal As Integer)
        If SkalSubAnz > 0 And MainSkal < SkalMainAnz - 1 Then
            Dim r As Integer = CInt(Radius - BorderWidth - 1)
            Dim pStart As MyPoint = New MyPoint(pMitte.X, pMitte.Y, r)
            Dim pGrenz As MyPoint = New MyPoint(pMitte.X, pMitte.Y, CInt(r - SkalSubLen))
            Dim pColor As Color = SkalSubColor
            Dim nAng As Double = AngleStart + MainSkal * AngleSweep \ (SkalMainAnz - 1)
            Dim nAngStep As Double = (AngleStart + (MainSkal + 1) * AngleSweep \ (SkalMainAnz - 1) - nAng) / (SkalSubAnz + 1)
            Dim n As Integer
            For n = 1 To SkalSubAnz
                Dim LPoint As MyPoint() = {pStart, pGrenz}
                Dim Rad As Double = (nAng + (n * nAngStep)) * DEG
                LPoint(0).X += CType(Math.Cos(Rad) * LPoint(0).r, Integer)
                LPoint(0).Y += CType(Math.Sin(Rad) * LPoint(0).r, Integer)
                LPoint(1).X += CType(Math.Cos(Rad) * LPoint(1).r, Integer)
                LPoint(1).Y += CType(Math.Sin(Rad) * LPoint(1).r, Integer)
                Dim pt1 As Point = New Point(LPoint(0).X, LPoint(0).Y)
                Dim pt2 As Point = New Point(LPoint(1).X, LPoint(1).Y)
                Using pen As Pen = New Pen(pColor, CType(SkalSubWidth, Single))
                    g.DrawLine(pen, pt1, pt2)
                End Using
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws caption, subtitle and value, each in a box as wide as the dial whose top edge is
    ''' pMitte.Y plus the position percentage of Radius. With Radius 75 the Speed positions -33, 25
    ''' and 65 put those tops 24 above, 18 below and 48 below the centre, since \ truncates toward
    ''' zero. UpdateValueText runs first so the value follows the current typing state.
    ''' </summary>
    Private Sub MaleText(ByVal g As Graphics)
        UpdateValueText()
        'MainText und SubText malen
        Dim rcF As Point
        Dim sf As StringFormat = New StringFormat()
        ' Only horizontal centring is set; the vertical place comes from each box's top edge.
        sf.Alignment = StringAlignment.Center
        'MainText Malen
        rcF.Y = CInt(pMitte.Y + ((Radius * MainTextPos) \ 100))
        Using pinsel As SolidBrush = New SolidBrush(MainTextFontColor)
            g.DrawString(MainText, MainTextFont, pinsel, New RectangleF(pMitte.X - Radius, rcF.Y, CType(Radius * 2, Single), CType(Radius * 2, Single)), sf)
        End Using
        'SubText malen
        rcF.Y = pMitte.Y + ((Radius * SubTextPos) \ 100)
        Using pinsel As SolidBrush = New SolidBrush(SubTextFontColor)
            g.DrawString(SubText, SubTextFont, pinsel, New RectangleF(pMitte.X - Radius, rcF.Y, CType(Radius * 2, Single), CType(Radius * 2, Single)), sf)
        End Using
        If Not pValueHide Then
            'aktuellen Wert malen
            rcF.Y = CType(pMitte.Y + ((Radius * pValuePos) \ 100), Integer)
            Dim Hight As Single = ValueFont.GetHeight()
            Using pinsel As SolidBrush = New SolidBrush(ValueFontColor)
                Try
                    Dim s As SizeF = g.MeasureString(pValueText, ValueFont)
                    Select Case pValueAlign
                        Case eTextAlign.Center
                            g.DrawString(pValueText, ValueFont, pinsel, New RectangleF(pMitte.X - Radius, rcF.Y, CType(Radius * 2, Single), CType(Radius * 2, Single)), sf)
                        Case eTextAlign.Left
                            g.DrawString(pValueText, ValueFont, pinsel, New RectangleF(pMitte.X - Radius, rcF.Y, CType(Radius * 2, Single), CType(Radius * 2, Single)))
                        Case eTextAlign.Right
                            ' Right alignment ends the text BorderWidth + 2 pixels inside the
                            ' right side of the dial, using the measured width s.
                            g.DrawString(pValueText, ValueFont, pinsel, New RectangleF((pMitte.X + Radius) - s.Width - BorderWidth - 2, rcF.Y, CType(Radius * 2, Single), s.Width))
                        Case eTextAlign.CenterLeft
                            ' CenterLeft centres the text in the left half of the dial and
                            ' CenterRight in the right half, both in boxes Radius wide.
                            g.DrawString(pValueText, ValueFont, pinsel, New RectangleF(pMitte.X - Radius, rcF.Y, Radius, CType(Radius * 2, Single)), sf)
                        Case eTextAlign.CenterRight
                            g.DrawString(pValueText, ValueFont, pinsel, New RectangleF(pMitte.X, rcF.Y, Radius, Radius * 2), sf)
                    End Select
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End Using
            'Eingabebalken malen
            If pKeyInput Then
                ' While typing, two 2-pixel lines across the full diameter frame the value, one 4
                ' pixels above its top and one a font height below it.
                Using pen As System.Drawing.Pen = New System.Drawing.Pen(ValueFontColor, 2)
                    g.DrawLine(pen, pMitte.X - pRadius, rcF.Y - 4, pMitte.X + pRadius, rcF.Y - 4)
                    g.DrawLine(pen, CType(pMitte.X - pRadius, Single), CType(rcF.Y + Hight, Single), CType(pMitte.X + pRadius, Single), CType(rcF.Y + Hight, Single))
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Number of whole units from the smaller to the larger bound, both ends included: 0 and 359
    ''' give 360, -20 and 40 give 61.
    ''' </summary>
    Private Function GetBereich(ByVal Zahl1 As Integer, ByVal Zahl2 As Integer) As Integer
        If Zahl1 > Zahl2 Then
            GetBereich = Zahl1 - Zahl2 + 1
        Else
            GetBereich = Zahl2 - Zahl1 + 1
        End If
    End Function
    Private Sub MaleZeiger(ByVal g As Graphics)
        ' Draws the needle at Angle around pMitte, scaled by Radius, followed by a hub dot in
        ' NeedleCenterColor.
        Select Case Needle
            Case eNeedle.Polygon
                Dim p1 As Point = New Point(pMitte.X + ((Radius * r1) \ 100), pMitte.Y)
                Dim p2 As Point = New Point(pMitte.X, pMitte.Y + ((Radius * r2) \ 100))
                Dim p3 As Point = New Point(pMitte.X + ((Radius * r3) \ 100), pMitte.Y)
                Dim p4 As Point = New Point(pMitte.X, pMitte.Y + ((Radius * r4) \ 100))
                Dim points As Point() = {p1, p2, p3, p4}
                ' The diamond is built pointing along the positive x axis, angle 0, and RotateAt
                ' turns it about the hub by Angle degrees. Matrix rotation runs clockwise on
                ' screen like the GDI+ arc angles, so the tip points the same way as the matching
                ' tick.
                Dim gp As GraphicsPath = New GraphicsPath
                gp.AddPolygon(points)
                gp.CloseFigure()
                Dim mtrj As New Matrix
                mtrj.RotateAt(CType(Angle, Single), New PointF(CType(pMitte.X, Single), CType(pMitte.Y, Single)))
                gp.Transform(mtrj)
                Dim pgbrush As New PathGradientBrush(gp)
                pgbrush.CenterPoint = New PointF(pMitte.X, pMitte.Y)
                ' The gradient runs from NeedleColor at the hub to a fully transparent copy of the
                ' fill colour at the outline, so the needle fades toward its edges.
                Dim color As Color = System.Drawing.Color.FromArgb(0, BorderFillColor.R, BorderFillColor.G, BorderFillColor.B)
                pgbrush.CenterColor = NeedleColor
                Dim colors As Color() = {color}
                pgbrush.SurroundColors = colors
                g.FillPath(pgbrush, gp)
                pgbrush.Dispose()
                gp.Dispose()
                Using pinsel As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(NeedleCenterColor)
                    g.FillEllipse(pinsel, New RectangleF(pMitte.X - 2, pMitte.Y - 2, 5, 5))
                End Using
            Case eNeedle.Line
                ' p1 is the tip at 80% of Radius and p2 the tail at -20%, on the opposite side. X
                ' starts at the centre and gets the cosine part added, while Y is set afresh from
                ' the centre, so the initial Y offsets are replaced. Radius 75 at Angle 270 puts
                ' the tip 60 pixels above the centre and the tail 15 below.
                Dim p1 As Point = New Point(pMitte.X, pMitte.Y + ((Radius * r5) \ 100))
                Dim p2 As Point = New Point(pMitte.X, pMitte.Y + ((Radius * r6) \ 100))
                Dim Rad As Double = Angle * DEG
                p1.X += CType(Math.Cos(Rad) * ((Radius * r5) \ 100), Integer)
                p1.Y = pMitte.Y + CType(Math.Sin(Rad) * ((Radius * r5) \ 100), Integer)
                p2.X += CType(Math.Cos(Rad) * ((Radius * r6) \ 100), Integer)
                p2.Y = pMitte.Y + CType(Math.Sin(Rad) * ((Radius * r6) \ 100), Integer)
                ' The gradient runs from BackColor at the tip to NeedleColor at the tail; the hub
                ' dot here is 10 pixels across instead of 5.
                Using bp As LinearGradientBrush = New LinearGradientBrush(p1, p2, BackColor, NeedleColor)
                    Using pen1 As Pen = New Pen(bp, 2)
                        g.DrawLine(pen1, p1, p2)
                    End Using
                End Using
                Using pinsel As SolidBrush = New SolidBrush(NeedleCenterColor)
                    g.FillEllipse(pinsel, New RectangleF(pMitte.X - 5, pMitte.Y - 5, 10, 10))
                End Using
        End Select
    End Sub
    ''' <summary>
    ''' Draws the colour bands just inside the border, in the dial's square inset by BorderWidth + 3
    ''' on each side. With a positive sweep the bands are visited by ascending StartAngle, with a
    ''' negative sweep in reverse, so both ways they run from the gauge start outward and Sniped
    ''' dashes carry on in that order. Each band gets its own pen of SweepWidth, disposed after use.
    ''' </summary>
    Private Sub MaleSweep(ByVal g As Graphics)
        If pSweepShow Then
            Dim r As Rectangle
            r.X = pMitte.X - CInt(Radius)
            r.Y = pMitte.Y - CInt(Radius)
            r.Width = CType(Radius * 2, Integer)
            r.Height = CType(Radius * 2, Integer)
            Dim dAbstand As Integer = BorderWidth + 3
            r.X += dAbstand
            r.Y += dAbstand
            r.Width -= ((dAbstand * 2) + 1)
            r.Height -= ((dAbstand * 2) + 1)
            If pAngleSweep > 0 Then
                If Not IsNothing(pLstSweepColor) Then
                    Dim sColor As TArcColor
                    Dim j As Integer
                    For j = 0 To pLstSweepColor.Count - 1
                        sColor = CType(pLstSweepColor(j), TArcColor)
                        Dim pen As Pen = New Pen(sColor.Color, CType(SweepWidth, Single))
                        ' With SweepComplete each band is drawn whole. Otherwise a band is drawn
                        ' whole once the needle is at or past its end, up to the needle when the
                        ' needle lies inside it, and not at all before it. Speed at 10 (Angle
                        ' 270): green 135 to 243 in full, lime from 243 for 27 degrees, yellow and
                        ' red not at all.
                        If SweepComplete Then
                            'Gesamten Sweep-Bereich malen
                            Select Case pSweepStyle
                                Case eSweepStyle.Line
                                    g.DrawArc(pen, r, sColor.StartAngle, sColor.SweepAngle)
                                Case eSweepStyle.Sniped
                                    'fortlaufend von iStartAngle bis iSweepAngle malen
                                    MaleSnipedArc(g, pen, r, sColor.StartAngle, sColor.SweepAngle)
                            End Select
                        Else
                            'Sweep-Bereich bis zum aktuellen Wert Malen
                            If Angle >= (sColor.StartAngle + sColor.SweepAngle) Then
                                'Oberen Bereich vom Sweepwinkel malen
                                Select Case pSweepStyle
                                    Case eSweepStyle.Line
                                        g.DrawArc(pen, r, sColor.StartAngle, sColor.SweepAngle)
                                    Case eSweepStyle.Sniped
                                        MaleSnipedArc(g, pen, r, sColor.StartAngle, sColor.SweepAngle)
                                End Select
                            ElseIf Angle > sColor.StartAngle And Angle <= (sColor.StartAngle + sColor.SweepAngle) Then
                                'Sweepwinkel bis zum aktuellen Anzeigewert malen
                                Select Case pSweepStyle
                                    Case eSweepStyle.Line
                                        g.DrawArc(pen, r, sColor.StartAngle, Angle - sColor.StartAngle)
                                    Case eSweepStyle.Sniped
                                        MaleSnipedArc(g, pen, r, sColor.StartAngle, Angle - sColor.StartAngle)
                                End Select
                            End If
                        End If
                        pen.Dispose()
                    Next
                End If
            Else
                If Not IsNothing(pLstSweepColor) Then
                    Dim sColor As TArcColor
                    Dim j As Integer
                    For j = pLstSweepColor.Count - 1 To 0 Step -1
                        sColor = CType(pLstSweepColor(j), TArcColor)
                        Dim pen As Pen = New Pen(sColor.Color, CType(SweepWidth, Single))
                        ' Counter-clockwise bands end at StartAngle + SweepAngle, the smaller
                        ' angle. Without SweepComplete a band is drawn whole once the needle is at
                        ' or below that end, and from its start down to the needle when the needle
                        ' lies between, which gives a negative partial sweep.
                        If SweepComplete Then
                            'Gesamten Sweep-Bereich malen
                            Select Case pSweepStyle
                                Case eSweepStyle.Line
                                    g.DrawArc(pen, r, sColor.StartAngle, sColor.SweepAngle)
                                Case eSweepStyle.Sniped
                                    'fortlaufend von iStartAngle bis iSweepAngle malen
                                    MaleSnipedArcNeg(g, pen, r, sColor.StartAngle, sColor.SweepAngle)
                            End Select
                        Else
                            'Sweep-Bereich bis zum aktuellen Wert Malen
                            If Angle <= (sColor.StartAngle + sColor.SweepAngle) Then
                                'Oberen Bereich vom Sweepwinkel malen
                                Select Case pSweepStyle
                                    Case eSweepStyle.Line
                                        g.DrawArc(pen, r, sColor.StartAngle, sColor.SweepAngle)
                                    Case eSweepStyle.Sniped
                                        MaleSnipedArcNeg(g, pen, r, sColor.StartAngle, sColor.SweepAngle)
                                End Select
                            ElseIf Angle < sColor.StartAngle And Angle >= (sColor.StartAngle + sColor.SweepAngle) Then
                                'Sweepwinkel bis zum aktuellen Anzeigewert malen
                                Select Case pSweepStyle
                                    Case eSweepStyle.Line
                                        g.DrawArc(pen, r, sColor.StartAngle, Angle - sColor.StartAngle)
                                    Case eSweepStyle.Sniped
                                        MaleSnipedArcNeg(g, pen, r, sColor.StartAngle, Angle - sColor.StartAngle)
                                End Select
                            End If
                        End If
                        pen.Dispose()
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws one band as dashes of skBr = 9 degrees and gaps of a = 1, one dash per 10 degrees. If
    ''' the previous band stopped with a shortened dash, the first dash here is pSweepRest degrees
    ''' long so the pattern continues. A leftover of exactly 10 after the whole steps gets a
    ''' 9-degree dash; any other leftover above 1 is drawn whole and 9 minus its length is saved in
    ''' pSweepRest.
    ''' </summary>
    Private Sub MaleSnipedArc(ByVal g As Graphics, ByVal Pen As Pen, ByVal rect As Rectangle, ByVal StartAngle As Integer, ByVal SweepAngle As Integer)
        Dim skBr As Integer = 9
        Dim nAngle As Integer = StartAngle
        Dim a As Integer = 1
        Dim i As Integer
        Dim iDiff As Integer
        'Restlichen Sweep-Winkel malen
        For i = 1 To SweepAngle \ (skBr + a)
            If pSweepRest > 0 Then
                g.DrawArc(Pen, rect, nAngle, pSweepRest)
                nAngle += (pSweepRest + a)
                pSweepRest = 0
            Else
                g.DrawArc(Pen, rect, nAngle, skBr)
                nAngle += (skBr + a)
            End If
        Next
        ' Speed's green band, 135 to 243: ten steps reach 235, iDiff is 8, an 8-degree dash closes
        ' the band and pSweepRest becomes 1, so the lime band opens with a 1-degree dash.
        iDiff = StartAngle + SweepAngle - nAngle
        If iDiff > a Then
            If iDiff = skBr + a Then
                g.DrawArc(Pen, rect, nAngle, iDiff - a)
                pSweepRest = 0
            Else
                'Restlich Sweep-Winkel erreicht, letzten Bogen malen
                g.DrawArc(Pen, rect, nAngle, iDiff)
                pSweepRest = skBr - iDiff
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of MaleSnipedArc for counter-clockwise bands: dash and gap are -9 and -1, the step
    ''' count is the absolute quotient by -10, and the carried remainder is negative. A -27-degree
    ''' band gets two dashes, ends the steps 20 degrees before its start, draws the leftover -7 as a
    ''' last dash and sets pSweepRest to -2.
    ''' </summary>
    Private Sub MaleSnipedArcNeg(ByVal g As Graphics, ByVal Pen As Pen, ByVal rect As Rectangle, ByVal StartAngle As Integer, ByVal SweepAngle As Integer)
        Dim skBr As Integer = -9
        Dim nAngle As Integer = StartAngle
        Dim a As Integer = -1
        Dim i As Integer
        Dim iDiff As Integer
        'Restlichen Sweep-Winkel malen
        For i = 1 To Math.Abs(SweepAngle \ (skBr + a))
            If pSweepRest < 0 Then
                g.DrawArc(Pen, rect, nAngle, pSweepRest)
                nAngle += (pSweepRest + a)
                pSweepRest = 0
            Else
                g.DrawArc(Pen, rect, nAngle, skBr)
                nAngle += (skBr + a)
            End If
        Next
        iDiff = StartAngle + SweepAngle - nAngle
        If iDiff < a Then
            If iDiff = skBr + a Then
                g.DrawArc(Pen, rect, nAngle, iDiff - a)
                pSweepRest = 0
            Else
                'Restlich Sweep-Winkel erreicht, letzten Bogen malen
                g.DrawArc(Pen, rect, nAngle, iDiff)
                pSweepRest = skBr - iDiff
            End If
        End If
    End Sub
#End Region
#Region "Eigenen Paint-Vorgang durchführen"
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' Gaining focus raises the flag for the focus rectangle and repaints.
        pFocused = True
        Repaint()
        MyBase.OnEnter(e)
    End Sub
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' Leaving commits any typed input before repainting without the focus rectangle.
        pFocused = False
        EnterPressed()
        Repaint()
        MyBase.OnLeave(e)
    End Sub
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Draws straight onto the paint surface with the same routine Repaint uses.
        MaleBild(pe.Graphics)
        MyBase.OnPaint(pe)
    End Sub
    Protected Sub Repaint()
        ' Renders the whole picture into a new bitmap the size of the control and installs it as
        ' BackgroundImage. The previous image is disposed only after being replaced, so repaints
        ' do not pile up bitmaps and the control never holds a disposed image. A Bitmap cannot
        ' have zero width or height, so this needs a control of nonzero size; DefaultSize gives
        ' 151 by 151.
        Dim img As Bitmap = New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(img)
            MaleBild(g)
        End Using
        Dim oldImg As Image = Me.BackgroundImage
        Me.BackgroundImage = img
        If Not IsNothing(oldImg) Then oldImg.Dispose()
    End Sub
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Marks the arrow keys as input keys so they reach OnKeyDown instead of moving focus to
        ' another control.
        Select Case keyData
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function
#End Region

#Region "Public Properties"
#Region "Main Properties"
    Public Property _Design() As eDesign
        Get
            Return pDesign
        End Get
        Set(ByVal Value As eDesign)
            ' Switching the design reloads the preset through SetDesign, which also replaces the
            ' colour bands, and then repaints.
            pDesign = Value
            SetDesign(pDesign)
            Repaint()
        End Set
    End Property
    Public Property Radius() As Integer
        Get
            Return pRadius
        End Get
        Set(ByVal Value As Integer)
            ' Values of 50 or less are ignored without error. Center stays where it is, so a
            ' larger radius can reach past the control's edges.
            If Value > 50 Then
                pRadius = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property Center() As Point
        Get
            Return pCenter
        End Get
        Set(ByVal Value As Point)
            If Not IsNothing(Value) Then
                ' Moving Center moves the dial and the origin OnMouseDown measures click angles
                ' from.
                pCenter = Value
                Repaint()
            End If
        End Set
    End Property
#End Region
#Region "MainText Properties"
    Public Property MainText() As String
        Get
            Return pMainText
        End Get
        Set(ByVal Value As String)
            pMainText = Value
            Repaint()
        End Set
    End Property
    Public Property MainTextPos() As Integer
        Get
            Return pMainTextPos
        End Get
        Set(ByVal Value As Integer)
            ' Offset in percent of Radius, see MaleText; values outside -100 to 100 are ignored.
            If Value >= -100 And Value <= 100 Then
                pMainTextPos = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property MainTextFont() As Font
        Get
            Return pMainTextFont
        End Get
        Set(ByVal Value As Font)
            If Not IsNothing(Value) Then
                pMainTextFont = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property MainTextFontColor() As Color
        Get
            Return pMainTextFontColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pMainTextFontColor = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property MainTextMorror() As Boolean
        Get
            Return pMainTextMirror
        End Get
        Set(ByVal Value As Boolean)
            ' UpdateValueText reads this property for the value text, while MaleSkalierung reads
            ' the field for the labels.
            pMainTextMirror = Value
            Repaint()
        End Set
    End Property
#End Region
#Region "SubText Properties"
    Public Property SubText() As String
        Get
            Return pSubText
        End Get
        Set(ByVal Value As String)
            pSubText = Value
            Repaint()
        End Set
    End Property
    Public Property SubTextPos() As Integer
        Get
            Return pSubTextPos
        End Get
        Set(ByVal Value As Integer)
            ' Same percent scale and range check as MainTextPos.
            If Value >= -100 And Value <= 100 Then
                pSubTextPos = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property SubTextFont() As Font
        Get
            Return pSubTextFont
        End Get
        Set(ByVal Value As Font)
            If Not IsNothing(Value) Then
                pSubTextFont = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property SubTextFontColor() As Color
        Get
            Return pSubTextFontColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pSubTextFontColor = Value
                Repaint()
            End If
        End Set
    End Property
#End Region
#Region "MinValue / MaxValue"
    Public Property MinValue() As Integer
        Get
            Return pMinValue
        End Get
        Set(ByVal Value As Integer)
            ' Changing a bound does not move the needle: pAngle keeps the old mapping until Value
            ' or Angle is assigned again.
            pMinValue = Value
            Repaint()
        End Set
    End Property
    Public Property MaxValue() As Integer
        Get
            Return pMaxValue
        End Get
        Set(ByVal Value As Integer)
            pMaxValue = Value
            Repaint()
        End Set
    End Property
#End Region
#Region "Value, ValueHide, ValuePos, ValueAlign, ValueDigits"
    Public Property Value() As Double
        Get
            Return pValue
        End Get
        Set(ByVal Value As Double)
            ' Clamps to MinValue and MaxValue and derives pAngle from the value. bereich is
            ' Abs(MaxValue) minus MinValue, 40 + 20 = 60 for Temperature, so 10 degrees sits at 90
            ' + CInt(270 / 60 * 30) = 225. A zero bereich leaves the needle at AngleStart. Every
            ' assignment rebuilds the value text and repaints.
            If Value <= pMinValue Then
                pValue = pMinValue
                pAngle = pAngleStart
            ElseIf Value >= pMaxValue Then
                pValue = pMaxValue
                pAngle = pAngleStart + pAngleSweep
            Else
                pValue = Value
                Dim bereich As Double = Math.Abs(pMaxValue) + (pMinValue * (-1))
                If bereich <> 0 Then
                    pAngle = pAngleStart + CInt((pAngleSweep / bereich) * (pValue - pMinValue))
                Else
                    pAngle = pAngleStart
                End If
            End If
            UpdateValueText()
            Repaint()
        End Set
    End Property
    Public Property ValueHide() As Boolean
        Get
            Return pValueHide
        End Get
        Set(ByVal Value As Boolean)
            pValueHide = Value
            Repaint()
        End Set
    End Property
    Public Property ValuePos() As Integer
        Get
            Return pValuePos
        End Get
        Set(ByVal Value As Integer)
            pValuePos = Value
            Repaint()
        End Set
    End Property
    Public Property ValueAlign() As eTextAlign
        Get
            Return pValueAlign
        End Get
        Set(ByVal Value As eTextAlign)
            pValueAlign = Value
            Repaint()
        End Set
    End Property
    Public Property ValueDigits() As Integer
        Get
            Return pValueDigits
        End Get
        Set(ByVal Value As Integer)
            If Value >= 0 Then
                pValueDigits = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property ValueFont() As Font
        Get
            Return pValueFont
        End Get
        Set(ByVal Value As Font)
            If Not IsNothing(Value) Then
                pValueFont = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property ValueFontColor() As Color
        Get
            Return pValueFontColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pValueFontColor = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property ValueUnit() As Common.TUnit
        Get
            Return pUnit
        End Get
        Set(ByVal Value As Common.TUnit)
            ' No repaint; the unit appears the next time the value text is rebuilt and drawn.
            pUnit = Value
        End Set
    End Property
    Public Property ValueIsInvalid() As Boolean
        Get
            Return pValueIsInvalid
        End Get
        Set(ByVal Value As Boolean)
            ' Repaints only on a real change; while True the value text is replaced and the needle
            ' hidden.
            If Value <> pValueIsInvalid Then
                pValueIsInvalid = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property ValueInvalidText() As String
        Get
            Return pValueInvalidText
        End Get
        Set(ByVal Value As String)
            If Value <> pValueInvalidText Then
                pValueInvalidText = Value
                Repaint()
            End If
        End Set
    End Property
#End Region
#Region "Angle, AngleSweep, AngleStart"
    Public Property [Needle]() As eNeedle
        Get
            Return pNeedle
        End Get
        Set(ByVal Value As eNeedle)
            pNeedle = Value
            Repaint()
        End Set
    End Property
    Public Property NeedleColor() As Color
        Get
            Return pNeedleColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pNeedleColor = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property NeedleCenterColor() As Color
        Get
            Return pNeedleCenterColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pNeedleCenterColor = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property AngleSweep() As Integer
        Get
            Return pAngleSweep
        End Get
        Set(ByVal Value As Integer)
            ' Normalised into -360 to 360 by whole turns, so 450 becomes 90 and -400 becomes -40;
            ' the sign sets the direction, clockwise for positive. Zero throws. The needle angle
            ' and the colour bands are not recalculated here.
            While Value > 360
                Value -= 360
            End While
            While Value < -360
                Value += 360
            End While
            If Value <> 0 Then
                pAngleSweep = Value
                Repaint()
            Else
                Throw New Exception("SweepAngel darf nicht 0 sein! 1 bis 360 im Uhrzeigersinn, -1 bis -360 gegen den Uhrzeigersinn.")
            End If
        End Set
    End Property
    Public Property AngleStart() As Integer
        Get
            Return pAngleStart
        End Get
        Set(ByVal Value As Integer)
            ' Normalised into 0 to 359, so -90 becomes 270 and 450 becomes 90. A needle angle
            ' below the new start is raised to it, while pValue stays as it is.
            While Value >= 360
                Value -= 360
            End While
            While Value < 0
                Value += 360
            End While
            pAngleStart = Value
            If pAngle < pAngleStart Then
                pAngle = pAngleStart
            End If
            Repaint()
        End Set
    End Property
    Public Property Angle() As Integer
        Get
            Return pAngle
        End Get
        Set(ByVal Value As Integer)
            'Weg begrenzen und in Wert umrechnen
            Dim Bereich As Double = Math.Abs(pMaxValue) + (pMinValue * (-1))
            If pAngleSweep > 0 Then
                If Value >= pAngleStart And Value <= pAngleStart + pAngleSweep Then
                    pAngle = Value
                    pValue = pMinValue + (pAngle - pAngleStart) * (Bereich / pAngleSweep)
                ElseIf pAngleLast < Value Then
                    pAngle = pAngleStart
                    pValue = pMinValue
                Else
                    pAngle = pAngleStart + pAngleSweep
                    pValue = pMaxValue
                End If
            ElseIf pAngleSweep < 0 Then
                If Value <= pAngleStart And Value >= pAngleStart + pAngleSweep Then
                    pAngle = Value
                    pValue = pMinValue + (pAngle - pAngleStart) * (Bereich / pAngleSweep)
                ElseIf pAngleLast < Value Then
                    pAngle = pAngleStart + pAngleSweep
                    pValue = pMaxValue
                Else
                    pAngle = pAngleStart
                    pValue = pMinValue
                End If
            End If
            pAngleLast = pAngle
            UpdateValueText()
            Repaint()
        End Set
    End Property
#End Region
#Region "SmallChange, LargeChange"
    Public Property LargeChange() As Decimal
        Get
            Return pLargeChange
        End Get
        Set(ByVal value As Decimal)
            ' Step for PageUp and PageDown and the grid for left-click snapping; nothing drawn
            ' depends on it, so no repaint.
            pLargeChange = value
        End Set
    End Property
    Public Property SmallChange() As Decimal
        Get
            Return pSmallChange
        End Get
        Set(ByVal Value As Decimal)
            pSmallChange = Value
        End Set
    End Property
#End Region
#Region "Skalierung / Main und Sub"
    Public Property SkalMainAnz() As Integer
        Get
            Return pSkalMainAnz
        End Get
        Set(ByVal Value As Integer)
            ' Negative counts fall back to 7; 0 is accepted and hides all major ticks, labels and
            ' minor ticks.
            If Value >= 0 Then
                pSkalMainAnz = Value
            Else
                pSkalMainAnz = 7
            End If
            Repaint()
        End Set
    End Property
    Public Property SkalMainLen() As Integer
        Get
            Return pSkalMainLen
        End Get
        Set(ByVal Value As Integer)
            pSkalMainLen = Value
            Repaint()
        End Set
    End Property
    Public Property SkalMainWidth() As Integer
        Get
            Return pSkalMainWidth
        End Get
        Set(ByVal Value As Integer)
            ' Widths of 0 or less become 1 pixel; the same rule holds for SkalSubWidth.
            If Value > 0 Then
                pSkalMainWidth = Value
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
        Set(ByVal Value As Color)
            pSkalMainColor = Value
            Repaint()
        End Set
    End Property
    Public Property SkalMainFont() As Font
        Get
            Return pSkalMainFont
        End Get
        Set(ByVal Value As Font)
            If Not IsNothing(Value) Then
                pSkalMainFont = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property SkalMainFontColor() As Color
        Get
            Return pSkalMainFontColor
        End Get
        Set(ByVal Value As Color)
            pSkalMainFontColor = Value
            Repaint()
        End Set
    End Property
    Public Property SkalMainDigits() As Integer
        Get
            Return pSkalMainDigits
        End Get
        Set(ByVal Value As Integer)
            If Value >= 0 Then
                pSkalMainDigits = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property SkalSubAnz() As Integer
        Get
            Return pSkalSubAnz
        End Get
        Set(ByVal Value As Integer)
            ' Negative counts fall back to 3; 0 switches minor ticks off.
            If Value >= 0 Then
                pSkalSubAnz = Value
            Else
                pSkalSubAnz = 3
            End If
            Repaint()
        End Set
    End Property
    Public Property SkalSubLen() As Integer
        Get
            Return pSkalSubLen
        End Get
        Set(ByVal Value As Integer)
            pSkalSubLen = Value
            Repaint()
        End Set
    End Property
    Public Property SkalSubWidth() As Integer
        Get
            Return pSkalSubWidth
        End Get
        Set(ByVal Value As Integer)
            If Value > 0 Then
                pSkalSubWidth = Value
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
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pSkalSubColor = Value
                Repaint()
            End If
        End Set
    End Property
#End Region
#Region "Border Properties"
    Public Property Border() As eBorder
        Get
            Return pBorder
        End Get
        Set(ByVal Value As eBorder)
            pBorder = Value
            Repaint()
        End Set
    End Property
    Public Property BorderWidth() As Integer
        Get
            Return pBorderWidth
        End Get
        Set(ByVal Value As Integer)
            ' Negative widths are ignored. The width also shrinks the fill, moves the tick ring
            ' and colour bands inward and shifts right-aligned value text.
            If Value >= 0 Then
                pBorderWidth = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return pBorderColor
        End Get
        Set(ByVal Value As Color)
            pBorderColor = Value
            Repaint()
        End Set
    End Property
    Public Property BorderFillColor() As Color
        Get
            Return pBorderFillColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then
                pBorderFillColor = Value
                Repaint()
            End If
        End Set
    End Property
#End Region
#Region "Sweep Properties"
    Public Property SweepShow() As Boolean
        Get
            Return pSweepShow
        End Get
        Set(ByVal Value As Boolean)
            pSweepShow = Value
            Repaint()
        End Set
    End Property
    Public Property SweepStyle() As eSweepStyle
        Get
            Return pSweepStyle
        End Get
        Set(ByVal Value As eSweepStyle)
            pSweepStyle = Value
            Repaint()
        End Set
    End Property
    Public Property SweepWidth() As Integer
        Get
            Return pSweepWidth
        End Get
        Set(ByVal Value As Integer)
            ' Only positive widths are taken; anything else is ignored.
            If Value > 0 Then
                pSweepWidth = Value
                Repaint()
            End If
        End Set
    End Property
    Public Property SweepComplete() As Boolean
        Get
            Return pSweepComplete
        End Get
        Set(ByVal Value As Boolean)
            pSweepComplete = Value
            Repaint()
        End Set
    End Property
#End Region
#Region "Focus Properties"
    Public Property FocusWidth() As Integer
        Get
            Return pFocusWidth
        End Get
        Set(ByVal Value As Integer)
            ' 0 hides the focus rectangle and negative values are ignored. Neither this setter nor
            ' FocusColor repaints.
            If Value > -1 Then pFocusWidth = Value
        End Set
    End Property
    Public Property FocusColor() As Color
        Get
            Return pFocusColor
        End Get
        Set(ByVal Value As Color)
            If Not IsNothing(Value) Then pFocusColor = Value
        End Set
    End Property
#End Region
#End Region
#Region "Public Overridable Properties"
#Region "BackColor"
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            ' Repaints because MaleBild clears with BackColor and the line needle's gradient
            ' starts from it.
            MyBase.BackColor = Value
            Repaint()
        End Set
    End Property
#End Region
#Region "DecimalCount"
    Public Property DecimalCount() As Byte
        Get
            Return pDecimalCount
        End Get
        Set(ByVal value As Byte)
            ' Digits allowed after the comma while typing; 0 blocks the comma. No repaint.
            pDecimalCount = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Hidden from the property grid; MaleBild never draws this text.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
#End Region
#Region "Public Overrides Properties"
    ''' <summary>
    ''' Declared Overloads, so it hides the base property only for calls through an fbTacho
    ''' reference. Disabling drops the focus flag, and FillBorder then uses
    ''' SystemColors.InactiveBorder.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
            If Not Value Then
                pFocused = False
            End If
            Repaint()
        End Set
    End Property
#End Region
#Region "Protected Overrides Properties"

    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            ' 151 by 151 fits the default Center (75, 75) with Radius 75.
            Return New System.Drawing.Size(151, 151)
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Hides the base Visible the same way Enabled does; becoming visible repaints, hiding does
    ''' not.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
            If Value Then
                Repaint()
            End If
        End Set
    End Property
#Region "Clone Funktion"
    ''' <summary>
    ''' Builds a disabled copy with the same size, position and look, hidden unless Visible is True.
    ''' _Design is set first because its SetDesign overwrites many fields, and the copies after it
    ''' restore this control's own settings. Three fonts become new Font objects, while the value
    ''' font and the colour band ArrayList are shared by reference, so adding or clearing bands on
    ''' either control changes both. Start and sweep angles come from the design, not from this
    ''' control.
    ''' </summary>
    Public Function Clone(ByVal Visible As Boolean) As fbTacho
        Dim tmpDateiBrowserTacho As fbTacho = Nothing
        tmpDateiBrowserTacho = New fbTacho(False)
        tmpDateiBrowserTacho.Enabled = False
        tmpDateiBrowserTacho.Size = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        tmpDateiBrowserTacho.Location = New System.Drawing.Point(Me.Left, Me.Top)
        tmpDateiBrowserTacho._Design = Me.pDesign
        tmpDateiBrowserTacho.pNeedle = Me.pNeedle
        tmpDateiBrowserTacho.pNeedleColor = Me.pNeedleColor
        tmpDateiBrowserTacho.pNeedleCenterColor = Me.pNeedleCenterColor
        tmpDateiBrowserTacho.pAngle = Me.pAngle
        tmpDateiBrowserTacho.pAngleLast = Me.pAngleLast
        tmpDateiBrowserTacho.pMinValue = Me.pMinValue
        tmpDateiBrowserTacho.pMaxValue = Me.pMaxValue
        tmpDateiBrowserTacho.pValue = Me.pValue
        tmpDateiBrowserTacho.pValueHide = Me.pValueHide
        tmpDateiBrowserTacho.pValuePos = Me.pValuePos
        tmpDateiBrowserTacho.pValueAlign = Me.pValueAlign
        tmpDateiBrowserTacho.pValueDigits = Me.pValueDigits
        tmpDateiBrowserTacho.pValueFont = Me.pValueFont
        tmpDateiBrowserTacho.pValueFontColor = Me.pValueFontColor
        tmpDateiBrowserTacho.pSmallChange = Me.pSmallChange
        tmpDateiBrowserTacho.pLargeChange = Me.pLargeChange
        tmpDateiBrowserTacho.pSkalMainAnz = Me.pSkalMainAnz
        tmpDateiBrowserTacho.pSkalMainLen = Me.pSkalMainLen
        tmpDateiBrowserTacho.pSkalMainWidth = Me.pSkalMainWidth
        tmpDateiBrowserTacho.pSkalMainColor = Me.pSkalMainColor
        tmpDateiBrowserTacho.pSkalMainDigits = Me.pSkalMainDigits
        tmpDateiBrowserTacho.pSkalMainFont = New Font(Me.pSkalMainFont, Me.pSkalMainFont.Style)
        tmpDateiBrowserTacho.pSkalMainFontColor = Me.pSkalMainFontColor
        tmpDateiBrowserTacho.pSkalSubAnz = Me.pSkalSubAnz
        tmpDateiBrowserTacho.pSkalSubLen = Me.pSkalSubLen
        tmpDateiBrowserTacho.pSkalSubWidth = Me.pSkalSubWidth
        tmpDateiBrowserTacho.pSkalSubColor = Me.pSkalSubColor
        tmpDateiBrowserTacho.pBorder = Me.pBorder
        tmpDateiBrowserTacho.pBorderWidth = Me.pBorderWidth
        tmpDateiBrowserTacho.pBorderColor = Me.pBorderColor
        tmpDateiBrowserTacho.pBorderFillColor = Me.pBorderFillColor
        tmpDateiBrowserTacho.pFocusWidth = Me.pFocusWidth
        tmpDateiBrowserTacho.pFocusColor = Me.pFocusColor
        tmpDateiBrowserTacho.pMainText = Me.pMainText
        tmpDateiBrowserTacho.pMainTextMirror = Me.pMainTextMirror
        tmpDateiBrowserTacho.pMainTextPos = Me.pMainTextPos
        tmpDateiBrowserTacho.pMainTextFont = New Font(Me.pMainTextFont, Me.pMainTextFont.Style)
        tmpDateiBrowserTacho.pMainTextFontColor = Me.pMainTextFontColor
        tmpDateiBrowserTacho.pSubText = Me.pSubText
        tmpDateiBrowserTacho.pSubTextPos = Me.pSubTextPos
        tmpDateiBrowserTacho.pSubTextFont = New Font(Me.pSubTextFont, Me.pSubTextFont.Style)
        tmpDateiBrowserTacho.pSubTextFontColor = Me.pSubTextFontColor
        tmpDateiBrowserTacho.pSweepComplete = Me.pSweepComplete
        ' SweepShow and SweepWidth go through their setters, each of which repaints the hidden
        ' copy.
        tmpDateiBrowserTacho.SweepShow = Me.pSweepShow
        tmpDateiBrowserTacho.pSweepStyle = Me.pSweepStyle
        tmpDateiBrowserTacho.SweepWidth = Me.pSweepWidth
        tmpDateiBrowserTacho.pLstSweepColor = Me.pLstSweepColor
        tmpDateiBrowserTacho.pSweepRest = Me.pSweepRest
        tmpDateiBrowserTacho.pCenter = Me.pCenter
        tmpDateiBrowserTacho.pMitte = New Point(Me.pMitte.X, Me.pMitte.Y)
        tmpDateiBrowserTacho.pRadius = Me.pRadius
        tmpDateiBrowserTacho.pFocused = Me.pFocused
        ' The final Repaint draws the visible copy once with all copied fields in place.
        If Visible Then
            tmpDateiBrowserTacho.Visible = True
            tmpDateiBrowserTacho.Repaint()
        End If
        Return tmpDateiBrowserTacho
    End Function
#End Region
End Class
