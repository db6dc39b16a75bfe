' Holds the style and HTML-building pieces for map output: StyleUrl bundles optional icon, label,
' balloon and line styles under one ID name, and the nested style classes are simple holders of
' colours, scales, widths and text. TFontDetails turns its font settings into an inline CSS style
' string, and HTMLTable uses that string to style rows as it builds an HTML table. Each row is
' rendered to text when added, so later changes to a TFontDetails object do not alter rows already
' stored. ToString then joins the stored rows into one table element, or returns an empty string
' when no rows exist.
Imports System.Xml, System.Drawing

Namespace GoogleEarth
    ''' <summary>
    ''' A style referenced by its ID
    ''' </summary>
    Public Class StyleUrl
        ''' <summary>
        ''' Empty until a constructor sets it; the copy constructor leaves it empty when given
        ''' Nothing.
        ''' </summary>
        Private _Name As String = String.Empty
        Private _IconStyle As IconStyle
        Private _LabelStyle As LabelStyle
        Private _BalloonStyle As BalloonStyle
        ''' <summary>
        ''' Get the name for the ID attribute<para/>
        ''' See Google KML documentation
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property
        Public ReadOnly Property GetIconStyle() As IconStyle
            Get
                Return _IconStyle
            End Get
        End Property
        Public ReadOnly Property GetLabelStyle() As LabelStyle
            Get
                Return _LabelStyle
            End Get
        End Property
        Public ReadOnly Property GetBalloonStyle() As BalloonStyle
            Get
                Return _BalloonStyle
            End Get
        End Property
        Public ReadOnly Property GetLineStyle() As LineStyle
            Get
                Return _LineStyle
            End Get
        End Property
        ''' <summary>
        ''' Holds only an icon file name; the value is fixed at construction.
        ''' </summary>
        Public Class IconStyle
            Implements IIconStyle
            Private _Filename As String = String.Empty
            Public Sub New(ByVal Filename As String)
                _Filename = Filename
            End Sub
            Public ReadOnly Property Filename As String Implements IIconStyle.Filename
                Get
                    Return _Filename
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Details for the name font like color or scale
        ''' </summary>
        Public Class LabelStyle
            Implements ILabelStyle
            ''' <summary>
            ''' Only a default, since the sole constructor always overwrites it with the passed
            ''' colour.
            ''' </summary>
            Private _Color As Color = SystemColors.WindowText
            ''' <summary>
            ''' Relative size of the label, 1 meaning normal size unless the caller passes another
            ''' factor.
            ''' </summary>
            Private _Scale As Double = 1
            Public Sub New(ByVal LabelColor As Color, Optional ByVal LabelScale As Double = 1)
                _Color = LabelColor
                _Scale = LabelScale
            End Sub
            Public ReadOnly Property Color() As Color Implements ILabelStyle.Color
                Get
                    Return _Color
                End Get
            End Property
            Public ReadOnly Property Scale() As Double Implements ILabelStyle.Scale
                Get
                    Return _Scale
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Details for a balloon shown on the map
        ''' </summary>
        Public Class BalloonStyle
            Implements IBalloonStyle
            Private _Color As Color = SystemColors.Info
            Private _Text As String = String.Empty
            Public Sub New(ByVal BalloonColor As Color, ByVal BalloonText As String)
                _Color = BalloonColor
                _Text = BalloonText
            End Sub
            Public ReadOnly Property Color() As Color Implements IBalloonStyle.Color
                Get
                    Return _Color
                End Get
            End Property
            Public ReadOnly Property Text() As String Implements IBalloonStyle.Text
                Get
                    Return _Text
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Only the two constructors that take a line colour or a LineStyle fill this; the
        ''' name-and-styles constructor leaves it Nothing.
        ''' </summary>
        Private _LineStyle As LineStyle
        ''' <summary>
        ''' Any style left out stays Nothing, so callers of the Get properties must expect Nothing
        ''' for parts that were not given.
        ''' </summary>
        Public Sub New(ByVal Name As String, Optional ByVal IconStyle As IconStyle = Nothing, Optional ByVal LabelStyle As LabelStyle = Nothing, Optional ByVal BalloonStyle As BalloonStyle = Nothing)
            _Name = Name
            _IconStyle = IconStyle
            _LabelStyle = LabelStyle
            _BalloonStyle = BalloonStyle
        End Sub
        ''' <summary>
        ''' Builds a line-styled variant of an existing style: the name and the icon, label and
        ''' balloon objects are shared by reference with Style, and a new LineStyle with the default
        ''' width of 2 is added. If Style is Nothing, nothing is set and even the line colour is
        ''' ignored.
        ''' </summary>
        Public Sub New(ByVal Style As StyleUrl, ByVal LineColor As Color)
            If Style IsNot Nothing Then
                _Name = Style.Name
                _IconStyle = Style.GetIconStyle
                _LabelStyle = Style.GetLabelStyle
                _BalloonStyle = Style.GetBalloonStyle
                _LineStyle = New LineStyle(LineColor)
            End If
        End Sub
        ''' <summary>
        ''' Creates a style with only a line part; icon, label and balloon stay Nothing.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal LineStyle As LineStyle)
            _Name = Name
            _LineStyle = LineStyle
        End Sub
        ''' <summary>
        ''' Unlike the other nested styles, colour and width can be changed after construction.
        ''' </summary>
        Public Class LineStyle
            Implements ILineStyle
            Private _Color As Color = SystemColors.WindowFrame
            Private _Width As Integer = 2
            Public Sub New(ByVal LineColor As Color)
                _Color = LineColor
            End Sub
            Public Property Color() As Color Implements ILineStyle.Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                End Set
            End Property
            Public Property Width() As Integer Implements ILineStyle.Width
                Get
                    Return _Width
                End Get
                Set(ByVal value As Integer)
                    _Width = value
                End Set
            End Property
        End Class
    End Class
#Region "HTML Stuff"

    ''' <summary>
    ''' Details about the font
    ''' </summary>
    Public Class TFontDetails
        ''' <summary>
        ''' Friend fields with defaults, so code in the same assembly sets only what differs before
        ''' calling GetStyle.
        ''' </summary>
        Friend FontFamily As String = "Arial"
        Friend FontSize As Decimal = 1.02D
        Friend Color As Color = SystemColors.WindowText
        Friend FontWeight As eFontWeight = eFontWeight.fw500
        Friend FontStyle As eFontStyle = eFontStyle.normal
        Friend Underline As Boolean = False
        Friend StrikeOut As Boolean = False
        Friend TextAlign As eTextAlign = eTextAlign.left
        Friend TextDecoration As eTextDecoration = eTextDecoration.none
        ''' <summary>
        ''' HTML line break for joining text lines inside cells.
        ''' </summary>
        Public Shared ReadOnly NewLine As String = "<br/>"
        ''' <summary>
        ''' Wraps the inner CSS in a single-quoted style attribute, ready to be placed inside an
        ''' HTML tag.
        ''' </summary>
        Public Function GetStyle() As String
            Return $"style='{ GetInnerStyle()}'"
        End Function

        ''' <summary>
        ''' Builds the CSS declarations in a fixed order, joined by semicolons. For example,
        ''' Color.Red with the other defaults gives
        ''' text-align:left;font-weight:500;font-style:normal;font-family:Arial;color:#FF0000, then
        ''' the font size in em and text-decoration:none.
        ''' </summary>
        Public Function GetInnerStyle() As String
            Dim Result As String = "text-align:" & TextAlign.ToString
            ' The enum value is the numeric CSS weight, so fw700 writes 700.
            Result &= ";font-weight:" & CInt(FontWeight)
            Result &= ";font-style:" & FontStyle.ToString
            Result &= ";font-family:" & FontFamily
            ' Each channel is written as two upper-case hex digits; alpha is dropped.
            Result &= $";color:#{Color.R.ToString("X2")}{Color.G.ToString("X2")}{Color.B.ToString("X2")}"
            Result &= $";font-size:{OBLEVIO.Tools.tools.DblToStr(FontSize)}em"
            Select Case TextDecoration
                ' The enum name has no hyphen, so the CSS keyword is written out here; the other
                ' names already match their CSS keywords.
                Case eTextDecoration.linethrough
                    Result &= ";text-decoration:line-through"
                Case Else
                    Result &= ";text-decoration:" & TextDecoration.ToString
            End Select
            Return Result
        End Function

        Public Enum eFontStyle
            italic
            oblique
            normal
        End Enum

        Public Enum eFontWeight
            fw100 = 100
            fw200 = 200
            fw300 = 300
            fw400 = 400
            fw500 = 500
            fw600 = 600
            fw700 = 700
            fw800 = 800
            fw900 = 900
        End Enum

        Public Enum eTextAlign
            left
            center
            right
            justify
        End Enum

        Public Enum eTextDecoration
            underline
            overline
            linethrough
            none
        End Enum

    End Class
    ''' <summary>
    ''' Details about a HTML Table
    ''' </summary>
    Public Class HTMLTable
        ''' <summary>
        ''' Each entry is a finished tr element; rows cannot be edited once added.
        ''' </summary>
        Private Rows As New List(Of String)
        Private _ColCount As Integer
        Private _TableWidth As Integer
        ''' <summary>
        ''' Is equal to the rows written to the table
        ''' </summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' A width of zero or less is clamped to 0, which later means no width attribute; a column
        ''' count below 1 is rejected.
        ''' </summary>
        Public Sub New(ByVal Width As Integer, ByVal ColCount As Integer)
            If ColCount <= 0 Then Throw New NotSupportedException
            _ColCount = ColCount
            _TableWidth = Math.Max(0, Width)
        End Sub
        ''' <summary>
        ''' Adds a row to the table
        ''' </summary>
        ''' <param name="Columns">Should contain ColCount items; missing cells are left empty</param>
        Friend Sub AddRow(ByVal Columns As String(), ByVal Style As TFontDetails)
            ' Nothing becomes an empty array, so every cell of the row is written as an empty td.
            If Columns Is Nothing Then ReDim Columns(-1)
            Dim Result As String = String.Empty
            If Style Is Nothing Then
                Result = "<tr>{0}</tr>"
            Else
                ' The doubled braces leave a literal {0} in the template for the String.Format
                ' call below.
                Result = $"<tr {Style.GetStyle}>{{0}}</tr>"
            End If
            Dim Inner As String = String.Empty
            ' Always writes exactly ColCount cells: extra items are dropped and missing ones
            ' become empty cells. With ColCount 3 and {"a","b"} the row is
            ' <td>a</td><td>b</td><td/>.
            For i As Integer = 1 To _ColCount
                If i - 1 <= Columns.Length - 1 Then
                    Inner &= $"<td>{Columns(i - 1)}</td>"
                Else
                    Inner &= "<td/>"
                End If
            Next
            ' Cell text is passed as a format argument, so braces in cell content are not treated
            ' as placeholders.
            Rows.Add(String.Format(Result, Inner))
        End Sub
        ''' <summary>
        ''' Returns the table as an HTML string
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = "<table>{0}</table>"
            If _TableWidth > 0 Then
                Result = $"<table width='{_TableWidth}'>{{0}}</table>"
            End If
            Dim Inner As String = String.Empty
            For Each Row As String In Rows
                Inner &= Row
            Next
            ' A table with no rows gives an empty string instead of an empty table element.
            If String.IsNullOrEmpty(Inner) Then
                Result = String.Empty
            Else
                Result = String.Format(Result, Inner)
            End If
            Return Result
        End Function
    End Class
#End Region
End Namespace
