' Writes a KML document through an XmlTextWriter and builds the HTML balloon text for logged
' positions. The constructor opens the file and the kml and Document elements. AddStyleUrl and
' AddPlacemark then append Style and Placemark elements through the private OpenElement,
' AddElement and CloseElement helpers, whose start and end tags must stay balanced. Close or
' Dispose writes the two outstanding end tags and releases the writer. GetSingleDescription and
' GetMultiDescription turn one log record into HTML descriptions, the latter into a visible main
' placemark plus hidden ones linked to it by ID. gglLine collects track positions that
' AddPlacemark writes as one LineString.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.Tools

Namespace GoogleEarth
Public Class GoogleEarth
    Implements IDisposable

	''' <summary>
	''' The writer shared by every writing method; once it is set to Nothing, OpenElement,
	''' CloseElement and AddElement silently write nothing.
	''' </summary>
	Private _xw As Xml.XmlTextWriter
	Private disposedValue As Boolean = False        ' Dient zur Erkennung redundanter Aufrufe.

	''' <summary>
	''' Writes the XML declaration and leaves kml and Document open, so every later Add call lands
	''' inside Document until close or Dispose ends both elements.
	''' </summary>
	Public Sub New(ByVal FileName As String)

		_xw = New Xml.XmlTextWriter(FileName, System.Text.Encoding.UTF8)
		_xw.IndentChar = ControlChars.Tab
		_xw.Indentation = 1
		_xw.Formatting = Xml.Formatting.Indented

		_xw.WriteStartDocument()

		'Write kml
		OpenElement(eKMLTag.kml, eKMLAttribute.xmlns, "http://earth.google.com/kml/2.1")
		OpenElement(eKMLTag.Document)

	End Sub

	''' <summary>
	''' Same as the UTF-8 constructor except that the caller chooses the file encoding.
	''' </summary>
	Public Sub New(ByVal FileName As String, ByVal enc As System.Text.Encoding)

		_xw = New Xml.XmlTextWriter(FileName, enc)
		_xw.IndentChar = ControlChars.Tab
		_xw.Indentation = 1
		_xw.Formatting = Xml.Formatting.Indented

		_xw.WriteStartDocument()

		'Write kml
		OpenElement(eKMLTag.kml, eKMLAttribute.xmlns, "http://earth.google.com/kml/2.1")
		OpenElement(eKMLTag.Document)

	End Sub

	''' <summary>
	''' Ends Document and kml in reverse order of opening, then releases the writer; the following
	''' Dispose finds _xw already Nothing and only marks the object disposed, so no end tags are
	''' written twice.
	''' </summary>
	Public Sub close()

		If Not IsNothing(_xw) Then

			CloseElement() 'Document

			CloseElement() 'kml

			_xw.Close()

			_xw = Nothing

		End If
		Me.Dispose()

	End Sub

	''' <summary>
	''' Writes a shared Style whose id is obj.Name; AddPlacemark refers to it as "#" plus the same
	''' name, so the names must match. A Nothing argument writes nothing.
	''' </summary>
	Public Sub AddStyleUrl(ByVal obj As StyleUrl)
		If obj IsNot Nothing Then
			OpenElement(eKMLTag.Style, eKMLAttribute.id, obj.Name)
			'IconStyle
			If Not IsNothing(obj.GetIconStyle) Then
				' An icon is only written when a file name is set; an empty IconStyle object adds
				' no element.
				If obj.GetIconStyle.Filename <> String.Empty Then AddIconStyle(obj.GetIconStyle.Filename)
			End If
			'LableStyle
			If Not IsNothing(obj.GetLabelStyle) Then
				AddLabelStyle(obj.GetLabelStyle.Color, obj.GetLabelStyle.Scale)
			End If
			'BalloonStyle
			If Not IsNothing(obj.GetBalloonStyle) Then
				AddBalloonStyle(obj.GetBalloonStyle.Color, obj.GetBalloonStyle.Text)
			End If
			'LineStyle
			If Not IsNothing(obj.GetLineStyle) Then
				AddLineStyle(obj.GetLineStyle.Color, obj.GetLineStyle.Width)
			End If
			CloseElement()
		End If
	End Sub

	''' <summary>
	''' Writes one Placemark in a fixed child order: visibility, styleUrl with an optional inline
	''' Style, name, description, LookAt, and a MultiGeometry holding the point and, when present,
	''' the track line.
	''' </summary>
	Public Sub AddPlacemark(ByVal Placemark As TPlacemark,
											ByVal StyleUrl As StyleUrl,
											ByVal Name As String,
											ByVal Latitude As Double,
											ByVal Longitude As Double,
										 ByVal gglLines As gglLine)

		' The id attribute is what the "#pm_...;balloon" links built in GetMultiDescription point
		' at.
		OpenElement(eKMLTag.Placemark, eKMLAttribute.id, Placemark.ID)

		' eVisibility declares hidden before visible, so CInt yields 0 for hidden and 1 for
		' visible.
		AddElement(eKMLTag.visibility, CInt(Placemark.Visibility).ToString)

		'StyleUrl
		If Not IsNothing(StyleUrl) Then
			AddElement(eKMLTag.styleUrl, "#" & StyleUrl.Name)

			' Besides the shared style reference, the line style is repeated inline inside this
			' Placemark when the StyleUrl carries one.
			Dim Style As StyleUrl.LineStyle = StyleUrl.GetLineStyle
			If Style IsNot Nothing Then
				OpenElement(eKMLTag.Style)
				AddLineStyle(Style.Color, Style.Width)
				CloseElement()
			End If
		End If
		'name
		AddElement(eKMLTag.name, Name)
		'description
		OpenElement(eKMLTag.description)
		' An empty or Nothing description still leaves an empty description element, because the
		' element is opened and closed regardless; only the CDATA is skipped.
		If Placemark.Description <> "" Then
			_xw.WriteCData(Placemark.Description)
		End If
		CloseElement()

		'LookAt
		AddLookAt(Latitude, Longitude)

		'MultiGeometry
		OpenElement(eKMLTag.MultiGeometry)

		'Point
		AddPoint(Latitude, Longitude)

		'LineString
		If gglLines IsNot Nothing Then
			' A gglLine with no positions writes no LineString at all, so the MultiGeometry then
			' holds only the point.
			If gglLines.Count() > 0 Then

				OpenElement(eKMLTag.LineString)

				AddElement(eKMLTag.tesselate, "1")

				' GetLines divides each stored value by 60, while AddPoint writes Latitude and
				' Longitude unchanged, so line positions must be added in units sixty times those
				' passed here.
				AddElement(eKMLTag.coordinates, gglLines.GetLines)

				CloseElement()

			End If
		End If

		CloseElement() ' MultiGeometry
		CloseElement() 'Placemark

	End Sub


	''' <summary>
	''' The element name is the enum member's text, so enum spellings must match KML element names
	''' exactly, case included; _none means no attribute is written.
	''' </summary>
	Private Sub OpenElement(ByVal ElementName As eKMLTag, Optional ByVal AttributeName As eKMLAttribute = eKMLAttribute._none, Optional ByVal AttributeValue As String = "")

		If Not IsNothing(_xw) Then
			_xw.WriteStartElement(ElementName.ToString)
			If AttributeName <> eKMLAttribute._none Then _xw.WriteAttributeString(AttributeName.ToString, AttributeValue)
		End If

	End Sub

	''' <summary>
	''' Ends whichever element is innermost, so callers must pair every OpenElement with exactly one
	''' CloseElement.
	''' </summary>
	Private Sub CloseElement()

		If Not IsNothing(_xw) Then _xw.WriteEndElement()

	End Sub

	''' <summary>
	''' Writes a camera view centred on the position, with fixed altitude, range, tilt and heading
	''' values and relativeToGround altitude mode.
	''' </summary>
	Private Sub AddLookAt(ByVal Latitude As Double, ByVal Longitude As Double)

		OpenElement(eKMLTag.LookAt)

		AddElement(eKMLTag.longitude, DblToStr(Longitude))
		AddElement(eKMLTag.latitude, DblToStr(Latitude))
		AddElement(eKMLTag.altitude, "0")
		AddElement(eKMLTag.range, "1500")
		AddElement(eKMLTag.tilt, "0")
		AddElement(eKMLTag.heading, "0")
		AddElement(eKMLTag.altitudeMode, "relativeToGround")

		CloseElement()

	End Sub

	Private Sub AddPoint(ByVal Latitude As Double, ByVal Longitude As Double)

		OpenElement(eKMLTag.Point)
		' KML coordinates are ordered longitude, latitude, altitude, the reverse of this method's
		' parameters; for Latitude 54.5 and Longitude 10.25 the text is "10.25,54.5,0".
		AddElement(eKMLTag.coordinates, $"{DblToStr(Longitude)},{DblToStr(Latitude)},0")
		CloseElement()

	End Sub

	''' <summary>
	''' The balloon text goes into CDATA so the HTML built by the description methods reaches the
	''' file without escaping.
	''' </summary>
	Private Sub AddBalloonStyle(ByVal bgColor As System.Drawing.Color, ByVal Text As String)

		If Not IsNothing(_xw) Then
			OpenElement(eKMLTag.BalloonStyle)

			AddElement(eKMLTag.bgColor, ColorToKMLColor(bgColor))

			OpenElement(eKMLTag.text)
			_xw.WriteCData(Text)
			CloseElement()

			CloseElement()
		End If

	End Sub

	''' <summary>
	''' WriteValue escapes markup characters, unlike the CDATA written for descriptions and balloon
	''' text.
	''' </summary>
	Private Sub AddElement(ByVal Elementname As eKMLTag, ByVal Value As String)

		If Not IsNothing(_xw) Then
			_xw.WriteStartElement(Elementname.ToString)
			_xw.WriteValue(Value)
			_xw.WriteEndElement()
		End If

	End Sub

	''' <summary>
	''' Nests Icon inside IconStyle, with the file name as href.
	''' </summary>
	Private Sub AddIconStyle(ByVal Filename As String)

		OpenElement(eKMLTag.IconStyle)
		OpenElement(eKMLTag.Icon)
		AddElement(eKMLTag.href, Filename)
		CloseElement()
		CloseElement()

	End Sub

	Private Sub AddLabelStyle(ByVal TextColor As System.Drawing.Color, ByVal TextScale As Double)

		OpenElement(eKMLTag.LabelStyle)
		AddElement(eKMLTag.color, ColorToKMLColor(TextColor))
		AddElement(eKMLTag.scale, DblToStr(TextScale))
		CloseElement()

	End Sub

	''' <summary>
	''' Width is written as a plain integer, while colour goes through ColorToKMLColor.
	''' </summary>
	Private Sub AddLineStyle(ByVal LineColor As System.Drawing.Color, ByVal Width As Integer)

		OpenElement(eKMLTag.LineStyle)
		AddElement(eKMLTag.color, ColorToKMLColor(LineColor))
		AddElement(eKMLTag.width, Width.ToString)
		CloseElement()

	End Sub

	Public Enum eStyleUrl
		BeginTrip
		Autolog
		Logentry
		Line_MotorOn
		Line_MotorOff
	End Enum

	''' <summary>
	''' Members are written via ToString as tag names, so their spelling, e.g. tesselate, is what
	''' appears in the file.
	''' </summary>
	Public Enum eKMLTag
		name
		Placemark
		LineString
		Point
		kml
		Document
		Style
		BalloonStyle
		text
		Icon
		IconStyle
		LineStyle
		LabelStyle
		styleUrl
		description
		tesselate
		coordinates
		bgColor
		href
		color
		scale
		MultiGeometry
		LookAt
		longitude
		latitude
		altitude
		altitudeMode
		range
		tilt
		heading
		width
		visibility
	End Enum

	Public Enum eKMLAttribute
		_none
		id
		xmlns
	End Enum

	Public Enum eVisibility
		hidden
		visible
	End Enum

	''' <summary>
	''' Carries what AddPlacemark needs beyond name and position; the description methods fill a
	''' list of these.
	''' </summary>
	Public Structure TPlacemark
		Friend ID As String
		Friend Description As String
		Friend Visibility As eVisibility
	End Structure

	''' <summary>
	''' Collects an ordered list of positions that AddPlacemark turns into one LineString.
	''' </summary>
	Public Class gglLine
		Implements IDisposable

		Private _Lines As New List(Of TgglPosition)

		Private disposedValue As Boolean = False        ' Dient zur Erkennung redundanter Aufrufe.

		Public Structure TgglPosition

			Public Latitude As Double
			Public Longitude As Double

			Public Sub New(ByVal Lat As Double, ByVal Lon As Double)
				Latitude = Lat
				Longitude = Lon
			End Sub

		End Structure

		''' <summary>
		''' Returns the zero-based index of the new position, e.g. 0 for the first call and 1 for
		''' the second.
		''' </summary>
		Public Function AddLine(ByVal Latitude As Double, ByVal Longitude As Double) As Integer

			Return AddLine(New TgglPosition(Latitude, Longitude))

		End Function

		Public Function AddLine(ByVal Line As TgglPosition) As Integer

			_Lines.Add(Line)

			Return _Lines.Count - 1

		End Function

		Public Sub Clear()

			_Lines.Clear()

		End Sub

		''' <summary>
		''' Joins all positions into one coordinates text; an empty list yields an empty string.
		''' </summary>
		Public Function GetLines() As String

			Dim str As String = String.Empty
			Dim cr As Boolean = False

			For Each line As TgglPosition In _Lines

				' Each value is divided by 60 before formatting, so a stored latitude of 3240 and
				' longitude of 600 become "10,54,0 ".
				str &= $"{tools.DblToStr(line.Longitude / 60)},{tools.DblToStr(line.Latitude / 60)},0 "
				' cr flips after each position, so a line break follows every second one:
				' positions a, b, c give "a b \r\n c ".
				If cr Then str &= vbCrLf
				cr = Not cr

			Next

			Return str

		End Function

		Public Function Count() As Integer

			Return _Lines.Count

		End Function

#Region "IDisposable Support"
		' IDisposable
		Protected Overridable Sub Dispose(ByVal disposing As Boolean)
			' Clearing only happens on the first explicit Dispose; the flag below is set either
			' way.
			If Not Me.disposedValue Then
				If disposing Then
					_Lines.Clear()
				End If
			End If
			Me.disposedValue = True
		End Sub

		' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
		Public Sub Dispose() Implements IDisposable.Dispose
			' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(ByVal disposing As Boolean) weiter oben ein.
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region

	End Class

	''' <summary>
	''' Builds one HTML description for a log entry: date and event, position with speed and course,
	''' an optional weather table, optional picture, comment and drive tables. Without both
	''' coordinates it returns an empty string.
	''' </summary>
	Friend Shared Function GetSingleDescription(ByVal log As def.DC_GoogleLog, ByVal UTC As Boolean, ByVal ViewPic As Boolean) As String

		' And evaluates both HasValue checks; if either coordinate is missing there is nothing to
		' place, so no description is built.
		If Not (log.Latitude.HasValue And log.Longitude.HasValue) Then Return String.Empty

		'Date + Time
		Dim f As New TFontDetails With {.FontSize = 1.5D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
		Dim DateTime As String = String.Empty
		If UTC Then
			Dim f1 As New TFontDetails With {.FontSize = 0.5D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
			' With UTC set, the stored time is shown as is, followed by a small localised label;
			' otherwise it is first passed through TT.convertDateTime.
			DateTime = $"<div {f.GetStyle}>{log.TripDZ:dd.MM.yyyy HH:mm}<font {f1.GetStyle}>{TT.GetText(def.eLabelID.kml_local)}</font></div>"
		Else
			DateTime = $"<div {f.GetStyle}>{TT.convertDateTime(log.TripDZ):dd.MM.yyyy HH:mm}</div>"
		End If

		'Eventname
		Dim EventName As String = $"<div {f.GetStyle}>{log.LogEvent}</div>"

		'Latitude, Longitude
		f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
		' The stored values are multiplied by 60 before formatting, the inverse of the division in
		' gglLine.GetLines.
		Dim Latitude As String = m_Tools.FormatLatitude(log.Latitude.Value * 60, String.Empty)
		Dim Longitude As String = m_Tools.FormatLongitude(log.Longitude.Value * 60, String.Empty)
		Dim SoG As String = $"{TT.GetText(def.eLabelID.GLT_SOG)}: {log.SoG}"
		Dim CoG As String = $"{TT.GetText(def.eLabelID.GLT_COG)}: {log.CoG}"
		Dim LatLon As String = $"{Latitude}, {Longitude}<br/>{SoG}, {CoG}"
		Dim Position As String = $"<p {f.GetStyle}>{LatLon}</p>"

		Dim TemplateName As String = TT.GetText(def.eLabelID.GLT_Template)

		f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
		Dim table As New HTMLTable(333, 2)
		table.AddRow({TemplateName, ""}, f)

		'Wind
		f = New TFontDetails With {.FontSize = 1.2D}
		' A value that is empty, Nothing or made only of "---" adds no row; "--- kn" still adds a
		' row, showing the original text.
		If Replace(log.Wind, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Wind), log.Wind}, f)

		'AirTemp
		If ((Replace(log.Lufttemp, "---", "") <> String.Empty) And (Replace(log.Luftdruck, "---", "") <> String.Empty)) Then
			' When both values exist they share one combined row; otherwise whichever exists gets
			' its own row, or neither appears.
			table.AddRow({TT.GetText(def.eLabelID.LuftTempDruck), log.Lufttemp & ", " & log.Luftdruck}, f)
		ElseIf Replace(log.Lufttemp, "---", "") <> String.Empty Then
			table.AddRow({TT.GetText(def.eLabelID.LuftTemp), log.Lufttemp}, f)
		ElseIf Replace(log.Luftdruck, "---", "") <> String.Empty Then
			table.AddRow({TT.GetText(def.eLabelID.LuftDruck), log.Luftdruck}, f)
		End If

		'Swell
		If Replace(log.Seegang, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Seegang), log.Seegang}, f)

		'Clouds
		If Replace(log.Bewoelkung, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Bewoelkung), log.Bewoelkung}, f)

		'Precipitation
		If Replace(log.Niederschlag, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Niederschlag), log.Niederschlag}, f)

		'Sight
		If Replace(log.Sicht, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Sichtweite), log.Sicht}, f)

		Dim template As String = String.Empty
		' The heading row counts as one, so the weather table is only used when at least one value
		' row was added.
		If table.RowCount > 1 Then template = table.ToString

		Dim LargePic As String = String.Empty
		Dim Pic As String = String.Empty
		If ViewPic Then
			' SaveImage returns two img tags, small first, full size second; both are empty when
			' the log has no usable picture.
			Dim Imgs As String() = SaveImage(log)
			Pic = $"<table><tr><td><a href='#pm_{log.LogID}_LargePic;balloon'>{Imgs(0)}</a></td></tr></table>"
			LargePic = $"<table><tr><td><a href='#pm_{log.LogID};balloon'>{Imgs(1)}</a></td></tr></table>"
		End If

		Dim comment As String = String.Empty
		If log.Comment <> String.Empty Then
			f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
			table = New HTMLTable(300, 1)
			table.AddRow({TT.GetText(def.eLabelID.Kommentar)}, f)

			f = New TFontDetails With {.FontSize = 1.2D}
			table.AddRow({log.Comment}, f)
			comment = table.ToString
		End If

		' Drive data is read from the database for this trip and log entry; an empty list leaves
		' drivevalue empty.
		Dim drive As List(Of def.TDrive) = db.DK_Log.GetDrive(log.TripID, log.LogID)
		Dim drivevalue As String = String.Empty
		If drive.Count > 0 Then
			table = New HTMLTable(300, 2)
			f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
			table.AddRow({TT.GetText(def.eLabelID.DriveInfo)}, f)
			f = New TFontDetails With {.FontSize = 1.2D}
			' Diesel entries are listed first, then an empty separator row, then transmission
			' entries; entries of other types are not shown.
			For Each trans In drive
				If trans.Type = def.eDriveType.Diesel Then
					table.AddRow({trans.Comment, trans.Status}, f)
				End If
			Next
			table.AddRow({"", ""}, f)
			For Each trans In drive
				If trans.Type = def.eDriveType.Transmission Then
					table.AddRow({trans.Comment, trans.Status}, f)
				End If
			Next
			drivevalue = table.ToString
		End If

		' The parts are joined in a fixed order, and any part left empty simply drops out.
		Return DateTime & EventName & Position & template & Pic & comment & drivevalue

	End Function

	''' <summary>
	''' Splits one log entry into several placemarks: a visible main one plus hidden ones for
	''' comment, drive data and the large picture, linked by "#id;balloon" anchors built from
	''' log.LogID. Without both coordinates the list is empty.
	''' </summary>
	Friend Shared Function GetMultiDescription(ByVal log As def.DC_GoogleLog, ByVal UTC As Boolean, ByVal ViewPic As Boolean) As List(Of TPlacemark)

		Dim pm As New List(Of TPlacemark)
		If Not (log.Latitude.HasValue And log.Longitude.HasValue) Then Return pm

		' Read early because drive.Count decides both the link row on the main balloon and whether
		' a drive placemark is added.
		Dim drive As List(Of def.TDrive) = db.DK_Log.GetDrive(log.TripID, log.LogID)

		'Date + Time
		Dim f As New TFontDetails With {.FontSize = 1.5D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
		Dim DateTime As String = String.Empty
		If UTC Then
			Dim f1 As New TFontDetails With {.FontSize = 0.5D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
			DateTime = $"<div {f.GetStyle}>{log.TripDZ:dd.MM.yyyy HH:mm}<font {f1.GetStyle}>{TT.GetText(def.eLabelID.kml_local)}</font></div>"
		Else
			DateTime = $"<div {f.GetStyle}>{TT.convertDateTime(log.TripDZ):dd.MM.yyyy HH:mm}</div>"
		End If

		'Eventname
		Dim EventName As String = $"<div {f.GetStyle}>{log.LogEvent}</div>"

		'Latitude, Longitude
		f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextAlign = TFontDetails.eTextAlign.center}
		Dim Latitude As String = m_Tools.FormatLatitude(log.Latitude.Value * 60, String.Empty)
		Dim Longitude As String = m_Tools.FormatLongitude(log.Longitude.Value * 60, String.Empty)
		Dim Direction As String = String.Empty
		Dim SoG As String = $"{TT.GetText(def.eLabelID.GLT_SOG)}: {log.SoG}"
		Dim CoG As String = $"{TT.GetText(def.eLabelID.GLT_COG)}: {log.CoG}"
		Dim LatLon As String = $"{Latitude}, {Longitude}<br/>{SoG}, {CoG}"
		Dim Position As String = $"<p {f.GetStyle}>{LatLon}</p>"

		Dim TemplateName As String = TT.GetText(def.eLabelID.GLT_Template)

		f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
		Dim table As New HTMLTable(310, 2)
		table.AddRow({TemplateName, ""}, f)

		'Wind
		f = New TFontDetails With {.FontSize = 1.2D}
		If Replace(log.Wind, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Wind), log.Wind}, f)

		'AirTemp
		If ((Replace(log.Lufttemp, "---", "") <> String.Empty) And (Replace(log.Luftdruck, "---", "") <> String.Empty)) Then
			table.AddRow({TT.GetText(def.eLabelID.LuftTempDruck), log.Lufttemp & ", " & log.Luftdruck}, f)
		ElseIf Replace(log.Lufttemp, "---", "") <> String.Empty Then
			table.AddRow({TT.GetText(def.eLabelID.LuftTemp), log.Lufttemp}, f)
		ElseIf Replace(log.Luftdruck, "---", "") <> String.Empty Then
			table.AddRow({TT.GetText(def.eLabelID.LuftDruck), log.Luftdruck}, f)
		End If

		'Swell
		If Replace(log.Seegang, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Seegang), log.Seegang}, f)

		'Clouds
		If Replace(log.Bewoelkung, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Bewoelkung), log.Bewoelkung}, f)

		'Precipitation
		If Replace(log.Niederschlag, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Niederschlag), log.Niederschlag}, f)

		'Sight
		If Replace(log.Sicht, "---", "") <> String.Empty Then table.AddRow({TT.GetText(def.eLabelID.Sichtweite), log.Sicht}, f)

		Dim template As String = String.Empty
		If table.RowCount > 1 Then template = table.ToString

		Dim link2Cdrive As String = String.Empty
		' The link row offers only the targets that will exist: a comment link if there is a
		' comment, a drive link if there are drive rows, both or neither.
		If log.Comment <> String.Empty And drive.Count > 0 Then
			link2Cdrive = $"<table width=310><tr {f.GetStyle}><td><a href='#pm_{log.LogID}_comment;balloon'>{TT.GetText(def.eLabelID.Kommentar)}</a></td><td style='text-align:right'><a href='#pm_{log.LogID}_drive;balloon'>{TT.GetText(def.eLabelID.DriveInfo)}</a></td></tr></table>"
		ElseIf log.Comment <> String.Empty Then
			link2Cdrive = $"<table width=310><tr {f.GetStyle}><td><a href='#pm_{log.LogID}_comment;balloon'>{TT.GetText(def.eLabelID.Kommentar)}</a></td><td/></tr></table>"
		ElseIf drive.Count > 0 Then
			link2Cdrive = $"<table width=310><tr {f.GetStyle}><td/><td style='text-align:right'><a href='#pm_{log.LogID}_drive;balloon'>{TT.GetText(def.eLabelID.DriveInfo)}</a></td></tr></table>"
		End If

		Dim LargePic As String = String.Empty
		Dim Pic As String = String.Empty
		If ViewPic Then
			Dim Imgs As String() = SaveImage(log)
			Pic = $"<table><tr><td><a href='#pm_{log.LogID}_LargePic;balloon'>{Imgs(0)}</a></td></tr></table>"
			LargePic = $"<table><tr><td><a href='#pm_{log.LogID};balloon'>{Imgs(1)}</a></td></tr></table>"
		End If

		'Main sign
		Dim n As New TPlacemark With {.Visibility = eVisibility.visible, .ID = "pm_" & log.LogID}
		n.Description = DateTime & EventName & Position & template & link2Cdrive & Pic
		pm.Add(n)

		'Back link for comment and drive
		link2Cdrive = $"<table width=310><tr {f.GetStyle}><td><a href='#pm_{log.LogID};balloon'>{TT.GetText(def.eLabelID.GLT_BacktoMain)}</a></td><td/></tr></table>"
		'Comment
		If log.Comment <> String.Empty Then

			' The back link reuses link2Cdrive, so the comment and drive placemarks both point
			' back to the main one.
			f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
			table = New HTMLTable(300, 1)
			table.AddRow({TT.GetText(def.eLabelID.Kommentar)}, f)

			f = New TFontDetails With {.FontSize = 1.2D}
			' Line breaks in the comment become HTML breaks here, unlike in GetSingleDescription.
			table.AddRow({log.Comment.Replace(vbNewLine, "<br/>")}, f)
			template = table.ToString

			' Hidden placemarks carry the same header as the main one, so each balloon still shows
			' date, event and position.
			n = New TPlacemark With {.Visibility = eVisibility.hidden, .ID = $"pm_{log.LogID}_comment"}
			n.Description = DateTime & EventName & Position & template & link2Cdrive
			pm.Add(n)
		End If

		'Drive
		If drive.Count > 0 Then
			table = New HTMLTable(300, 2)
			f = New TFontDetails With {.FontSize = 1.2D, .FontWeight = TFontDetails.eFontWeight.fw700, .TextDecoration = TFontDetails.eTextDecoration.underline}
			table.AddRow({TT.GetText(def.eLabelID.DriveInfo)}, f)
			f = New TFontDetails With {.FontSize = 1.2D}
			For Each trans In drive
				If trans.Type = def.eDriveType.Diesel Then
					table.AddRow({trans.Comment, trans.Status}, f)
				End If
			Next
			table.AddRow({"", ""}, f)
			For Each trans In drive
				If trans.Type = def.eDriveType.Transmission Then
					table.AddRow({trans.Comment, trans.Status}, f)
				End If
			Next
			template = table.ToString

			n = New TPlacemark With {.Visibility = eVisibility.hidden, .ID = $"pm_{log.LogID}_drive"}
			n.Description = DateTime & EventName & Position & template & link2Cdrive
			pm.Add(n)
		End If

		'LargePic
		If LargePic <> String.Empty Then
			' The large picture placemark holds only the picture, whose link leads back to the
			' main placemark.
			n = New TPlacemark With {.Visibility = eVisibility.hidden, .ID = $"pm_{log.LogID}_LargePic"}
			n.Description = LargePic
			pm.Add(n)
		End If

		Return pm

	End Function

	''' <summary>
	''' Writes the log's default picture into the export folder's Temp subfolder and returns img
	''' tags for a small and a full-size view.
	''' </summary>
	Private Shared Function SaveImage(ByVal Log As def.DC_GoogleLog) As String()

		Dim Imgs As String() = {"", ""}

		' A missing or zero-length picture leaves both tags as empty strings.
		If Not IsNothing(Log.DefaultPicture) AndAlso Log.DefaultPicture.Length > 0 Then

			Dim CameraFileName As String = IO.Path.Combine(m_Tools.DirExportGoogleEarth, $"Temp\Log{Log.LogID}.{TT.GetText(def.eLabelID.Bildername_erweiterung)}")

			Dim pic As Bitmap = GetImageFromStream(Log.DefaultPicture)

			If Not IsNothing(pic) Then

				pic.Save(IO.Path.GetFullPath(CameraFileName)) ' GDI+ takes the path as it is (Mono maps no backslashes there)
				' The small size is integer-divided by 10 and then tripled, so 1024 by 768 pixels
				' gives 306 by 228.
				Imgs(0) = GetImageData($"Log{Log.LogID}.{TT.GetText(def.eLabelID.Bildername_erweiterung)}", pic.Width \ 10 * 3, pic.Height \ 10 * 3)
				Imgs(1) = GetImageData($"Log{Log.LogID}.{TT.GetText(def.eLabelID.Bildername_erweiterung)}", pic.Width, pic.Height)
				pic.Dispose()

			End If

		End If

		Return Imgs

	End Function

	Private Shared Function GetImageData(ByVal Filename As String, ByVal w As Integer, ByVal h As Integer) As String

		Return $"<img src=""{Filename}"" width=""{w}"" height=""{h}""/>"

	End Function

	''' <summary>
	''' KML colours are ordered alpha, blue, green, red; opaque red (A 255, R 255, G 0, B 0) becomes
	''' "ff0000FF", with only the alpha digits lowercased.
	''' </summary>
	Friend Shared Function ColorToKMLColor(ByVal cl As System.Drawing.Color) As String

		Return $"{cl.A.ToString("X2").ToLower}{cl.B.ToString("X2").ToUpper}{cl.G.ToString("X2").ToUpper}{cl.R.ToString("X2").ToUpper}"

	End Function

	''' <summary>
	''' Takes the first character of the current culture's decimal separator, e.g. ',' under German
	''' settings.
	''' </summary>
	Friend ReadOnly Property DecSep As Char
		Get
			Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
		End Get
	End Property

	''' <summary>
	''' Under German settings 12.5 is first rendered "12,5" and then returned as "12.5".
	''' </summary>
	Friend Function DblToStr(ByVal Value As Double, Optional ByVal DecimalSeparator As String = ".") As String

		Try
			' Value.ToString follows the current culture. The first character of its number
			' decimal separator is replaced so that KML receives DecimalSeparator, a point by
			' default. On any exception the text "0.0" is returned instead.
			Return Value.ToString.Replace(DecSep, DecimalSeparator)

		Catch Ex As Exception
			Return "0.0"
		End Try

	End Function

#Region "IDisposable Support"
	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' Mirrors close(): the end tags for Document and kml are written only while the writer
		' still exists and Dispose was called explicitly.
		If Not Me.disposedValue Then
			If disposing AndAlso Not IsNothing(_xw) Then

				CloseElement() 'Document

				CloseElement() 'kml

				_xw.Close()

				_xw = Nothing

			End If
		End If
		' Set even when disposing is False, so later calls do nothing.
		Me.disposedValue = True
	End Sub

	' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
	Public Sub Dispose() Implements IDisposable.Dispose
		' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(ByVal disposing As Boolean) weiter oben ein.
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

End Class
End Namespace
