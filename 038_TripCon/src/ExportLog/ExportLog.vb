' Builds an in-memory XML document of trip log entries and writes it either to a file or to a
' string. Each constructor creates the single container root. AddLogEntry then finds or creates a
' trip element for the entry's trip id and appends one entry to that trip's entries element, with
' position, weather, sail and engine children. Element and attribute names come from enum members
' through ToString. Save and GetXML serialize the same document with the same writer settings:
' UTF-8, tab indentation and a standalone declaration.
Imports System.IO
Imports System.Xml

Imports OBLEVIO.DBConnector.def

Namespace ExportLog
Public Class ExportLog
    Implements IDisposable

#Region "Enums"
    ''' <summary>
    ''' Each member's name, via ToString, is the literal element name written to the XML, so
    ''' renaming a member changes the output format; the bracketed members [to] and [event] are
    ''' escaped keywords whose ToString still yields "to" and "event".
    ''' </summary>
    Enum eXMLTag
        container
        trip
        ship
        from
        [to]
        entries
        entry
        dt
        [event]
        sog
        cog
        lat
        lon
        triplog_nm
        weather
        airpressure
        airtemperature
        watertemperature
        waterdepth
        clouds
        precipitation
        sight
        sails
        sail
        name
        state
        engines
        engine
        comment
        wind
        style
        sea
        piccount
    End Enum

    Enum eXMLAttribute
        _none
        id
        standalone
        encoding
        version
    End Enum
#End Region

#Region "Properties"
    Dim _fn As String
    ''' <summary>
    ''' The document lives as long as the object, and every AddLogEntry call appends into it, so
    ''' entries accumulate until Save or GetXML serializes them.
    ''' </summary>
    Dim doc As New XmlDocument
#End Region

#Region "Methods"
    Sub New()
        ' The root must be named container because AddLogEntry finds trips and their entries
        ' through XPath paths that start at //container.
        Dim root As XmlNode = doc.CreateElement(eXMLTag.container.ToString)

        doc.AppendChild(root)

    End Sub

    Sub New(FileName As String)
        _fn = FileName
        Dim root As XmlNode = doc.CreateElement(eXMLTag.container.ToString)

        doc.AppendChild(root)

    End Sub


    ''' <summary>
    ''' Creating the writer on a path creates or overwrites that file; WriteStartDocument(True)
    ''' emits a declaration with standalone="yes", and Indentation set to vbTab.Length gives one tab
    ''' per nesting level.
    ''' </summary>
    Sub Save(Filename As String)
        Dim XMLWrite As New XmlTextWriter(Filename, System.Text.Encoding.UTF8)
        XMLWrite.WriteStartDocument(True)
        XMLWrite.IndentChar = vbTab
        XMLWrite.Indentation = vbTab.Length
        XMLWrite.Formatting = Formatting.Indented

        doc.WriteTo(XMLWrite)
        XMLWrite.Close()
    End Sub

    Function GetXML() As String
        Dim m_stream As MemoryStream = New MemoryStream()
        Dim XMLWrite As New XmlTextWriter(m_stream, System.Text.Encoding.UTF8)
        XMLWrite.WriteStartDocument(True)
        XMLWrite.IndentChar = vbTab
        XMLWrite.Indentation = vbTab.Length
        XMLWrite.Formatting = Formatting.Indented

        doc.WriteTo(XMLWrite)
        ' Flush pushes buffered writer output into the memory stream before it is rewound; without
        ' it the read could return an incomplete document.
        XMLWrite.Flush()
        m_stream.Seek(0, SeekOrigin.Begin)
        ' Reading from position 0 returns the whole serialized text including the declaration; the
        ' writer is closed only after this read.
        Dim XmlString As String = New StreamReader(m_stream).ReadToEnd()
        XMLWrite.Close
        Return XmlString
    End Function

    Public Sub AddLogEntry(log As DC_GoogleLog)
        Dim log_entry, child_Entry As XmlNode
        Dim xn As XmlElement
        Dim sails, engines As XmlNode
        ' A trip element is created only the first time a given TripID is seen; later calls for
        ' the same trip skip this block and reuse its entries element. The id is inserted unquoted
        ' into the XPath predicate.
        If doc.SelectSingleNode($"//container//trip[@id={log.TripID}]") Is Nothing Then
            Dim trip As XmlNode = doc.SelectSingleNode($"//container")
            xn = doc.CreateElement(eXMLTag.trip.ToString)
            xn.SetAttribute(eXMLAttribute.id.ToString, log.TripID.ToString)
            ' Despite its name, ship holds the appended trip element, and the ship, from, to and
            ' entries elements all become its children.
            Dim ship As XmlNode = trip.AppendChild(xn)

            xn = doc.CreateElement(eXMLTag.ship.ToString)
            ' A name that is Nothing or empty leaves the element present but without text, so
            ' every trip has the same child structure.
            If Not String.IsNullOrEmpty(log.TripInfo.Shipname) Then
                xn.InnerText = log.TripInfo.Shipname
            End If
            ship.AppendChild(xn)

            xn = doc.CreateElement(eXMLTag.from.ToString)
            If Not String.IsNullOrEmpty(log.TripInfo.StartOrt) Then
                xn.InnerText = log.TripInfo.StartOrt
            End If
            ship.AppendChild(xn)
            xn = doc.CreateElement(eXMLTag.to.ToString)
            If Not String.IsNullOrEmpty(log.TripInfo.ZielOrt) Then
                xn.InnerText = log.TripInfo.ZielOrt
            End If
            ship.AppendChild(xn)

            xn = doc.CreateElement(eXMLTag.entries.ToString)
            ship.AppendChild(xn)
        End If

        ' This lookup finds an element after the block above, because either an earlier call or
        ' this one created entries under the matching trip.
        Dim entries As XmlNode = doc.SelectSingleNode($"//container//trip[@id={log.TripID}]//entries")

        xn = doc.CreateElement(eXMLTag.entry.ToString)
        ' The entry id is the timestamp as 14 digits: four for the year, then two each for month,
        ' day, 24-hour hour, minute and second. Two entries in the same second get equal ids, and
        ' nothing here checks for that.
        xn.SetAttribute(eXMLAttribute.id.ToString, $"{log.TripDZ:yyyyMMddHHmmss}")
        log_entry = entries.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.dt.ToString)
        xn.InnerText = $"{log.TripDZ:yyyyMMddHHmmss}"
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.piccount.ToString)
        xn.InnerText = log.PicCount.ToString
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.event.ToString)
        xn.InnerText = log.LogEvent
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.style.ToString)
        ' Style is written as its underlying integer value, not as its member name.
        xn.InnerText = CInt(log.Style).ToString
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.sog.ToString)
        xn.InnerText = log.SoG
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.cog.ToString)
        xn.InnerText = log.CoG
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.lat.ToString)
        xn.InnerText = log.Latitude.ToString
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.lon.ToString)
        xn.InnerText = log.Longitude.ToString
        log_entry.AppendChild(xn)


        xn = doc.CreateElement(eXMLTag.triplog_nm.ToString)
        xn.InnerText = log.Triplog_NM.ToString
        log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.weather.ToString)
        Dim weather As XmlNode = log_entry.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.wind.ToString)
        xn.InnerText = log.Wind
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.airpressure.ToString)
        xn.InnerText = log.Luftdruck
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.airtemperature.ToString)
        xn.InnerText = log.Lufttemp
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.sea.ToString)
        xn.InnerText = log.Seegang
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.clouds.ToString)
        xn.InnerText = log.Bewoelkung
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.precipitation.ToString)
        xn.InnerText = log.Niederschlag
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.sight.ToString)
        xn.InnerText = log.Sicht
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.waterdepth.ToString)
        xn.InnerText = log.Waterdepth.ToString
        weather.AppendChild(xn)

        xn = doc.CreateElement(eXMLTag.watertemperature.ToString)
        xn.InnerText = log.Watertemp.ToString
        weather.AppendChild(xn)


        ' The drive list for this trip and log is fetched once and walked twice, first for sail
        ' drives and then for motor drives, so sails always precede engines within an entry;
        ' drives of any other type appear in neither list.
        Dim energy As List(Of TDrive) = db.DK_Log.GetDrive(log.TripID, log.LogID)

        xn = doc.CreateElement(eXMLTag.sails.ToString)
        ' The sails container is appended even when no sail drive exists, which leaves an empty
        ' sails element; engines behaves the same way.
        sails = log_entry.AppendChild(xn)
        For Each drive As TDrive In energy
            If drive.Type = eDriveType.Segel Then
                xn = doc.CreateElement(eXMLTag.sail.ToString)
                child_Entry = sails.AppendChild(xn)

                xn = doc.CreateElement(eXMLTag.name.ToString)
                ' The drive's Comment becomes the name child and its Status the state child.
                xn.InnerText = drive.Comment
                child_Entry.AppendChild(xn)
                xn = doc.CreateElement(eXMLTag.state.ToString)
                xn.InnerText = drive.Status
                child_Entry.AppendChild(xn)
            End If
        Next drive

        xn = doc.CreateElement(eXMLTag.engines.ToString)
        engines = log_entry.AppendChild(xn)
        For Each drive As TDrive In energy
            If drive.Type = eDriveType.Motor Then
                xn = doc.CreateElement(eXMLTag.engine.ToString)
                child_Entry = engines.AppendChild(xn)

                xn = doc.CreateElement(eXMLTag.name.ToString)
                xn.InnerText = drive.Comment
                child_Entry.AppendChild(xn)
                xn = doc.CreateElement(eXMLTag.state.ToString)
                xn.InnerText = drive.Status
                child_Entry.AppendChild(xn)
            End If
        Next drive


        xn = doc.CreateElement(eXMLTag.comment.ToString)
        xn.InnerText = log.Comment
        log_entry.AppendChild(xn)


    End Sub

    Friend ReadOnly Property DecSep As Char
        Get
            ' Takes the first character of the current culture's currency decimal separator, for
            ' example a comma in cultures that write 1,5.
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator(0)
        End Get
    End Property

    ''' <summary>
    ''' Swaps the culture's separator in the default ToString output for the requested one: with
    ''' DecSep "," the value 1.5 first renders as "1,5" and becomes "1.5" with the default argument.
    ''' Any exception yields "0.0".
    ''' </summary>
    Friend Function DblToStr(Value As Double, Optional DecimalSeparator As String = ".") As String
        Dim ret As String
        Try
            ret = Value.ToString.Replace(DecSep, DecimalSeparator)
        Catch ex As Exception
            ret = "0.0"
        End Try
        Return ret
    End Function

#End Region


#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode oben in der Dispose(disposing As Boolean)-Überladung ein.
        Dispose(True)
        ' Finalization is suppressed because disposal has already run through Dispose(True).
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
