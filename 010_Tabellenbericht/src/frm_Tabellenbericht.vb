' Produces a trip's table report as a PDF with no user interaction. On load the form reads its
' command-line switches, opens the database and loads the translations, ship data and configured
' units. It then loads each embedded report definition with translated texts and options patched
' into its XML. Log-entry datasets are filled before rendering, while crew, sail and distance data
' are fetched on demand in the subreport-processing handler, keyed by the subreport names
' registered at load. The rendered bytes go to a temp file that is opened with its associated
' program, after which the calling window, if one was named, is sent a close message and the form
' disposes itself.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Reporting.WinForms
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.DBConnector.converter

Public Class frm_Tabellenbericht

#Region "Declares"
    ''' <summary>
    ''' Default trip used when no -TripID switch is given; Load overwrites it from the command line
    ''' before any query runs.
    ''' </summary>
    Friend _TripID As Integer = 92
    ''' <summary>
    ''' Passed to the log-detail query; the -ViewAutolog switch sets it to True only for the value
    ''' 1.
    ''' </summary>
    Friend _ViewAutolog As Boolean = True
    Friend _ViewWetter As Integer = 1
    ''' <summary>
    ''' Only the value 1 makes Load build the changed and deleted log datasets, which in turn switch
    ''' on the ShowChanged and ShowDeleted report parameters.
    ''' </summary>
    Friend _Revision As Integer = 0
    ''' <summary>
    ''' Load replaces all six unit fields with the configured units before any definition or dataset
    ''' is built, so these initial values are not used in a normal run.
    ''' </summary>
    Friend _DistanceUnit As eLabelID = eLabelID.Unit_Distance_nm
    Friend _LuftdruckUnit As eLabelID = eLabelID.Unit_Luftdruck_Torr
    Friend _TemperaturUnit As eLabelID = eLabelID.Unit_Temperatur_C
    Friend _WaterDepthUnit As eLabelID = eLabelID.Unit_Depth_Meter
    Friend _WindspeedUnit As eLabelID = eLabelID.Unit_WindSpeed_kn
    Friend _SpeedUnit As eLabelID = eLabelID.Unit_Speed_kmh
    ''' <summary>
    ''' Filled in Load by the ship lookup; its drive type picks the title label, the distance
    ''' subreport layout and the TypeOfDrive column.
    ''' </summary>
    Private ShipInfo As New TShipInfo
    ''' <summary>
    ''' 1 makes the comment textbox non-growing (CanGrow false) in every customized report
    ''' definition; any other value lets it grow.
    ''' </summary>
    Friend _LockComment As Integer = 1


    ''' <summary>
    ''' Holds the report label range plus the labels loaded with "(11, 12)". GetTranslation reads
    ''' it, and its entries are written into textboxes named edt_&lt;LabelID&gt;.
    ''' </summary>
    Private _Translations As New List(Of DV_Translation)
    ''' <summary>
    ''' Set by the -Enterprise switch (value 1); only then can the cover image be replaced by an
    ''' external file.
    ''' </summary>
    Private _Enterprise As Boolean = False
#End Region

    Private Structure TShipInfo
        Public ShipName As String
        Public DriveType As eDriveType
    End Structure

    'Kommunikation mit TripCon als handle:
    Const WM_CLOSE As Integer = 16 'Windows Event für 'Schliessen'
    ''' <summary>
    ''' Posts without waiting for the receiver; used once, at the end of Load, to send WM_CLOSE to
    ''' the caller's window.
    ''' </summary>
    <DllImport("user32", _
               CharSet:=CharSet.Auto, _
               EntryPoint:="PostMessage", SetLastError:=True)> _
    Private Shared Function PostMessage(ByVal hWnd As IntPtr, _
                                    ByVal Msg As Int32, _
                                    ByVal wParam As Int32, _
                                    ByVal lParam As Int32) As Boolean
    End Function

    ''' <summary>
    ''' Caller's window handle from -Sender; zero means no caller is notified.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero
    Private DeviceInfo As String = "<DeviceInfo><StartPage >0</StartPage ></DeviceInfo>"
    ''' <summary>
    ''' Assembly whose embedded resources hold the .rdlc definitions loaded by
    ''' GetCustomizedReportDefinition.
    ''' </summary>
    Private asm As Assembly = Assembly.GetExecutingAssembly

    Private db As DatabaseConnectorBase
    ''' <summary>
    ''' Built lazily by the first getDatasetLogDetails call that finds entries and reused by all
    ''' later calls, so all log tables carry the same title.
    ''' </summary>
    Private ReportTitle As String

    ''' <summary>
    ''' Builds one row per crew member of the current trip; an empty list yields an empty table, not
    ''' Nothing. Called anew for each crew subreport instance.
    ''' </summary>
    Private Function getDatasetCrewInfo() As ds_CrewInfo

        Dim ds As New ds_CrewInfo
        Dim CrewInfos As List(Of DV_TableReportCrewInfo) = db.ReportTableReport.getCrewInfo(_TripID)
        Dim dt As DataTable = ds.Tables(0)

        For Each crew As DV_TableReportCrewInfo In CrewInfos
            Dim dr As DataRow = dt.NewRow()
            dr.Item("Lastname") = crew.Lastname
            dr.Item("Firstname") = crew.Firstname
            dr.Item("Job") = crew.Job
            dr.Item("Index") = crew.Index

            dt.Rows.Add(dr)
        Next

        Return ds

    End Function

    ''' <summary>
    ''' One row per sail record of the given log entry; called from the Antrieb subreport with that
    ''' instance's LogID parameter.
    ''' </summary>
    Private Function getDatasetSails(logid As Integer) As ds_Sails

        Dim ds As New ds_Sails()
        Dim lSails As List(Of DV_TableReportSails) = db.ReportTableReport.getSails(logid)
        Dim dt As DataTable = ds.Tables(0)

        For Each s As DV_TableReportSails In lSails
            Dim dr As DataRow = dt.NewRow()
            dr.Item("ID") = s.ID
            dr.Item("SegelStatus") = s.SegelStatus
            dr.Item("Anzeigen") = s.Anzeigen

            dt.Rows.Add(dr)
        Next

        Return ds

    End Function

    ''' <summary>
    ''' Splits the trip's logged distance into motor and sail miles. Each positive triplog reading
    ''' adds its increase over the highest earlier reading to the bucket of the motor status in
    ''' force before that entry; afterwards the lowest positive reading is removed as the starting
    ''' offset. Example: entries (no reading, on), (10, off), (15, on), (22, no status) give MotorOn
    ''' 10 then 17 and MotorOff 5; subtracting 10 from MotorOn leaves 7 on and 5 off, together 22
    ''' minus 10.
    ''' </summary>
    Private Sub GetMotorMiles(ByRef MotorOn As Double, ByRef MotorOff As Double)
        MotorOn = 0 : MotorOff = 0
        Dim d As List(Of TTriplogInfo) = db.Logentries.getTriplogInfo(_TripID)
        ' Status carried forward between entries; entries without a driven value keep the previous
        ' one.
        Dim motorstatus_vorher As eMotorStatus = eMotorStatus.off
        ' Status in force just before the first positive reading; that bucket received the
        ' reading's full value, so it loses the offset at the end.
        Dim motorstatus_vorher_null As eMotorStatus = eMotorStatus.off
        ' Infinity marks that no positive reading has been seen yet; triplog_vorher starts at 0,
        ' so the first reading is booked in full.
        Dim triplog_vorher As Double = 0, triplog_vorher_null As Double = Double.PositiveInfinity

        For Each i As TTriplogInfo In d
            ' The lowest positive reading is the trip's starting offset; zero readings count as
            ' missing, as below.
            If i.triplog.HasValue AndAlso i.triplog.Value > 0 Then triplog_vorher_null = Math.Min(triplog_vorher_null, i.triplog.Value)
            ' True only for entries before the first positive reading, so the captured status
            ' stops changing once a reading appears.
            If Double.IsPositiveInfinity(triplog_vorher_null) Then
                If i.driven.HasValue Then
                    motorstatus_vorher_null = i.driven.Value
                Else
                    motorstatus_vorher_null = motorstatus_vorher
                End If
            End If

            ' Missing or zero readings book nothing and leave triplog_vorher unchanged.
            If i.triplog.HasValue AndAlso i.triplog.Value > 0 Then
                Select Case motorstatus_vorher
                    Case eMotorStatus.off
                        MotorOff = MotorOff + (i.triplog.Value - triplog_vorher)
                        triplog_vorher = Math.Max(i.triplog.Value, triplog_vorher)
                    Case eMotorStatus.on
                        MotorOn = MotorOn + (i.triplog.Value - triplog_vorher)
                        triplog_vorher = Math.Max(i.triplog.Value, triplog_vorher)
                End Select
            End If

            ' Updated after the distance is booked, so an entry's own status applies to the
            ' distance logged after it.
            If i.driven.HasValue Then motorstatus_vorher = i.driven.Value
        Next

        ' Without any positive reading both results stay 0.
        If triplog_vorher_null <> Double.PositiveInfinity Then
            Select Case motorstatus_vorher_null
                ' The > 0 guard leaves a bucket untouched when nothing was booked to it.
                Case eMotorStatus.off : If MotorOff > 0 Then MotorOff = MotorOff - triplog_vorher_null
                Case eMotorStatus.on : If MotorOn > 0 Then MotorOn = MotorOn - triplog_vorher_null
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Single-row dataset for the distance subreport; the caller passes the motor-off share as sail
    ''' miles, and the trip's start and end dates come from a separate trip lookup.
    ''' </summary>
    Private Function getDatasetSegelkilometer(Gesamt_NM As Double, Segel_NM As Double, Motor_NM As Double) As ds_Segelkilometer

        Dim ds As New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow()
        dr.Item("Gesamt_NM") = Gesamt_NM
        dr.Item("Segel_NM") = Segel_NM
        dr.Item("Motor_NM") = Motor_NM


        'bis & von:
        Dim trip As DV_Trip = db.Trips.GetTrip(_TripID)
        dr.Item("ToernVon") = convertDateTime(trip.FromDZ)
        dr.Item("ToernBis") = convertDateTime(trip.ToDZ)
        dt.Rows.Add(dr)

        Return ds

    End Function

    ''' <summary>
    ''' Returns Nothing when the filter matches no entries. For the changed and deleted filters this
    ''' sets the matching Show parameter to 0 in Load, and the handler then adds no data source.
    ''' </summary>
    Private Function getDatasetLogDetails(filter As eLCLogentryFilter) As ds_LogDetails

        Dim lLogDetails As List(Of LC_LogDetails) = db.Logentries.LC_GetLogDetailsByTripId(_TripID, _ViewAutolog, filter)
        If lLogDetails.Count = 0 Then Return Nothing

        Dim ds As New ds_LogDetails

        ' The title joins the translation of label 57591, the yacht type label chosen by drive
        ' type and the ship name with spaces. ShipInfo must already be loaded.
        If String.IsNullOrEmpty(ReportTitle) Then
            Dim s1 As String = GetTranslation(57591)
            Dim s2 As String
            If ShipInfo.DriveType = eDriveType.Segel Then
                s2 = GetText(eLabelID.YachtType_SY)
            Else
                ' Motor boats get the motor yacht label.
                s2 = GetText(eLabelID.YachtType_MY)
            End If
            ReportTitle = String.Format("{0} {1} {2}", s1, s2, ShipInfo.ShipName)
        End If

        Dim dt As DataTable = ds.Tables(0)
        For Each d As LC_LogDetails In lLogDetails
            Dim dr As DataRow = dt.NewRow()

            ' Autoroutenberechnung
            dr.Item("TripID") = d.TripID

            dr.Item("LogID") = d.LogID ' WP Nummer
            dr.Item("Triplog_NM") = d.Triplog_NM ' Triplog in nm

            ' Nullable values become DBNull so the report sees an empty field rather than zero.
            If d.MotorStatus.HasValue Then
                dr("MotorStatus") = d.MotorStatus.Value ' Motorstatus
            Else
                dr("MotorStatus") = DBNull.Value
            End If

            dr.Item("Trip_Startzeit") = d.Trip_Startzeit ' Startzeit
            dr.Item("Trip_Endezeit") = d.Trip_Endezeit ' Endezeit
            dr.Item("Trip_Startort") = d.Trip_Startort ' Startort
            dr.Item("Trip_Zielort") = d.Trip_Zielort ' Zielort
            dr.Item("Revier") = d.Revier ' Schiffsrevier
            dr.Item("TripDZ") = convertDateTime(d.TripDZ) ' Datum Erstellung
            dr.Item("Logevent") = d.Logevent ' Eintrag
            dr.Item("Logwriter_Lastname") = d.Logwriter_Lastname ' Nachname LocalEdit
            dr.Item("Logwriter_Firstname") = d.Logwriter_Firstname ' Vorname LocalEdit

            If d.Latitude.HasValue Then
                dr.Item("Latitude") = d.Latitude.Value ' Breitengrad
            Else : dr.Item("Latitude") = DBNull.Value
            End If
            If d.Longitude.HasValue Then
                dr.Item("Longitude") = d.Longitude.Value ' Längengrad
            Else : dr.Item("Longitude") = DBNull.Value
            End If

            dr.Item("CoG") = d.CoG ' Kurs
            dr.Item("Seegang") = d.Seegang ' Seegang
            dr.Item("Bewoelkung") = d.Bewoelkung ' Bewölkung
            dr.Item("Niederschlag") = d.Niederschlag ' Niederschlag
            dr.Item("Sicht") = d.Sicht ' Sicht
            dr.Item("FirstSnapShot") = d.FirstSnapShot ' Datum Erster Screenshot
            dr.Item("Status") = d.Status ' Eintragsstatus 
            dr.Item("Comment") = d.Comment ' Kommentar
            dr.Item("WaterTemp") = d.WaterTemp ' Wassertemperatur
            ' Same drive type on every row, taken from ShipInfo rather than from the entry.
            dr.Item("TypeOfDrive") = CInt(ShipInfo.DriveType) ' Antriebstyp
            dr.Item("Title") = ReportTitle ' Tagesbericht Text mit Schiffsname

            ' Autoroute Updates
            dr.Item("View_Triplog") = d.getFormattedDistance(_DistanceUnit) 'LOGGE_distance + LOGGE_Unit
            dr.Item("SoG") = d.getFormattedSpeed(_SpeedUnit) 'SoG/kn + Unit
            If d.SoG_kn.HasValue Then
                dr.Item("SoG_kn") = d.SoG_kn.Value ' SOG in Knoten
            Else : dr.Item("SoG_kn") = DBNull.Value
            End If
            dr.Item("Wind") = d.getWindspeedAndDirection(_WindspeedUnit) 'WindSpeed+WindDir+Unit
            dr.Item("Wassertiefe") = d.getFormattedWassertiefe(_WaterDepthUnit) 'Wassertiefe
            dr.Item("Luftdruck") = d.getFormattedLuftdruck(_LuftdruckUnit) 'Luftdruck + Unit
            dr.Item("Lufttemp") = d.getFormattedLuftTemperature(_TemperaturUnit) 'Lufttemperatur +Unit

            ' Dataset füllen
            dt.Rows.Add(dr)

        Next

        Return ds

    End Function

    ''' <summary>
    ''' Runs the whole job, and the steps must stay in this order. The definitions and datasets need
    ''' the database, translations and units, and the datasets and handler must exist before Render
    ''' pulls subreport data.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles Me.Load
        'Settings einlesen
        Dim s As New Settings(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), Application.CompanyName, Application.ProductName, "Settings.xml"))

        Dim args() As String
        args = System.Environment.GetCommandLineArgs
        Dim param As String
        Dim db_from_cmdline As String = String.Empty

        ' Switches come as name-value pairs after the program path at index 0 and are matched
        ' case-insensitively. Each name must be followed by its value, and a non-numeric value for
        ' a numeric switch makes CInt throw.
        If Not IsNothing(args) AndAlso args.Length > 1 Then
            For i As Integer = 1 To args.Length - 1 Step 2
                param = args(i).ToLower
                Select Case param
                    Case "-TripID".ToLower : _TripID = CInt(args(i + 1))
                    Case "-ViewAutolog".ToLower : _ViewAutolog = CInt(args(i + 1)) = 1
                    Case "-Sender".ToLower : HWND_Sender = New IntPtr(CInt(args(i + 1)))
                    Case "-ViewWetter".ToLower : _ViewWetter = CInt(args(i + 1))
                    Case "-LockComment".ToLower : _LockComment = CInt(args(i + 1))
                    Case "-Enterprise".ToLower : _Enterprise = CInt(args(i + 1)) = 1
                    Case "-Revision".ToLower : _Revision = CInt(args(i + 1))
                    Case "-db".ToLower : db_from_cmdline = args(i + 1)
                    ' An unknown name is shown in the window title, and the argument after it is
                    ' still skipped as its value.
                    Case Else : Me.Text = String.Format("unbekannter Parameter '{0}'", param)
                End Select
            Next
        End If

        ' db_from_cmdline stays empty when no -db switch is given and is passed on as is.
        db = New DatabaseConnectorBase(db_from_cmdline)
        db.InitTranslations()
        ' The label range is loaded first and the "(11, 12)" labels are appended. GetTranslation
        ' returns the first match, so this order decides duplicates.
        _Translations = db.ReportTableReport.loadReportTranslation(57500, 57599)
        _Translations.AddRange(db.ReportTableReport.loadReportTranslation("(11, 12)")) 'aus, ein

        ' Must run before the definitions are loaded, because the drive type picks the distance
        ' layout and the title.
        db.Ships.getShipInfoByTripId(_TripID, ShipInfo.ShipName, ShipInfo.DriveType)

        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed

        ReportViewer1.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Tabellenbericht.Bericht.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetails1", GetCustomizedReportDefinition("Tabellenbericht.LogDetails.rdlc"))
        ' LogDetails2 and LogDetails3 reuse the log layout with a revision title. The names given
        ' here are the ReportPath values matched in Handle_SubReportProcessing.
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetails2", GetCustomizedReportDefinition("Tabellenbericht.LogDetails.rdlc", eReport.RevisionChangedEntries))
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetails3", GetCustomizedReportDefinition("Tabellenbericht.LogDetails.rdlc", eReport.RevisionDeletedEntries))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Antrieb", GetCustomizedReportDefinition("Tabellenbericht.Antrieb.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Left", GetCustomizedReportDefinition("Tabellenbericht.Crew.rdlc"))
        ' Both crew subreports share one layout and receive the same crew data.
        ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Right", GetCustomizedReportDefinition("Tabellenbericht.Crew.rdlc"))
        'Gesamtkilometer: motor vs sail:
        If ShipInfo.DriveType = eDriveType.Segel Then
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Tabellenbericht.GesamtKilometerTrip_Sail.rdlc"))
        Else
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Tabellenbericht.GesamtKilometerTrip_Motor.rdlc"))
        End If

        ReportViewer1.LocalReport.DisplayName = "Tabellenbericht"

        ' The current entries are always built; the changed and deleted entries are built only
        ' with -Revision 1 and otherwise stay Nothing.
        ds_logdetails_Current = getDatasetLogDetails(eLCLogentryFilter.Current)
        If _Revision = 1 Then
            ds_logdetails_changed = getDatasetLogDetails(eLCLogentryFilter.Changed)
            ds_logdetails_deleted = getDatasetLogDetails(eLCLogentryFilter.Deleted)
        End If

        'Dataset für Tabelle Logdetails wird in diesem Event übergeben:
        AddHandler ReportViewer1.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

        ' Convert.ToInt32 of the Boolean gives "1" when the dataset exists and "0" when it is
        ' Nothing. A revision filter with no entries is therefore hidden just like a disabled
        ' revision.
        ReportViewer1.LocalReport.SetParameters(New List(Of ReportParameter) From {New ReportParameter("ShowDeleted", Convert.ToInt32(Not ds_logdetails_deleted Is Nothing).ToString),
                                                                                   New ReportParameter("ShowChanged", Convert.ToInt32(Not ds_logdetails_changed Is Nothing).ToString),
                                                                                   New ReportParameter("LogUnit", GetText(_DistanceUnit))})

        Dim mimeType As String = String.Empty
        Dim encoding As String = String.Empty
        Dim extension As String = String.Empty
        Dim streams() As String = Nothing
        Dim warnings() As Warning = Nothing

        ' Render raises SubreportProcessing for each subreport instance, so crew, sail and
        ' distance queries run during this call; extension receives the extension used in the file
        ' name below.
        Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF",
                                                               DeviceInfo,
                                                               mimeType,
                                                               encoding,
                                                               extension,
                                                               streams,
                                                               warnings)
        If Not IsNothing(bytes) AndAlso bytes.Length > 0 Then
            'Datei abspeichern
            Dim Tempdir As String = System.IO.Path.GetTempPath
            Dim t As DV_TripDetails = db.Trips.GetTripDetails(_TripID)
            ' Uses the start and end locations plus a timestamp to the second. Characters invalid
            ' in file names, including path separators inside the locations, become underscores
            ' before the temp folder is prepended.
            Dim FileName As String = String.Format("TabEtappe_{0}_{1}_{2:yyyyMMdd_HHmmss}.{3}", t.FromLocation, t.ToLocation, Now, extension)
            For Each ch As Char In IO.Path.GetInvalidFileNameChars()
                FileName = FileName.Replace(ch, "_"c)
            Next
            FileName = IO.Path.Combine(Tempdir, FileName)
            Dim FileInfo As New System.IO.FileInfo(FileName)
            ' FileInfo.Create overwrites an existing file of the same name.
            Dim fs As System.IO.FileStream = FileInfo.Create
            fs.Write(bytes, 0, bytes.Length)
            fs.Close()
            fs.Dispose()

            ' Opens the PDF with the program associated with its extension.
            System.Diagnostics.Process.Start(FileName)

        End If

        'Aufrufer informieren, daß Datei abgespeichert
        If HWND_Sender <> IntPtr.Zero Then
            ' Sent whether or not a file was produced, so the caller learns the run has ended.
            PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
        End If

        ' The form disposes itself once the report has been handled, so all the work happens
        ' inside Load.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Selects the revision title GetCustomizedReportDefinition writes; egal and Deckblatt get an
    ''' empty title.
    ''' </summary>
    Private Enum eReport
        egal
        Deckblatt
        RevisionDeletedEntries
        RevisionChangedEntries
    End Enum
    ''' <summary>
    ''' Loads an embedded .rdlc and patches its XML: the cover image source, translated textbox
    ''' values, the revision title, the footer, comment growth and literal strings in the report's
    ''' code block. The result is returned as a reader for LoadReportDefinition.
    ''' </summary>
    Private Function GetCustomizedReportDefinition(rdlc As String, Optional Report As eReport = eReport.egal) As TextReader

        Dim doc As New Xml.XmlDocument()
        Dim manifestResourceStream As Stream = asm.GetManifestResourceStream(rdlc)
        doc.Load(manifestResourceStream)
        manifestResourceStream.Dispose()

        Dim node As Xml.XmlNode
        Dim nsmgr As New Xml.XmlNamespaceManager(doc.NameTable)
        ' RDL elements live in this namespace, so every XPath must use the dns prefix to match
        ' them.
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition")

        'Bildquelle auf extern setzen:
        Me.SetExternalPicture(doc, nsmgr)

        'Alle Texte setzen
        For Each trans As DV_Translation In _Translations
            ' Only the first matching textbox is patched. When no textbox is named edt_<LabelID>,
            ' node is Nothing and SetNodeValue ignores it.
            node = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", trans.LabelID), nsmgr)
            Dim Text As String = trans.Label

            Select Case trans.LabelID
                Case 57560
                    ' Turns the label into an RDL expression, so the date is evaluated per row.
                    ' Label "X" becomes ="X: " +
                    ' FormatDateTime(Fields!TripDZ.Value,DateFormat.ShortDate).
                    Text = String.Format("=""{0}: "" + FormatDateTime(Fields!TripDZ.Value,DateFormat.ShortDate)", Text)
                Case 57564
                    ' These labels carry a {0} placeholder that is filled with a line break and
                    ' the configured unit text in parentheses. "X {0}" becomes "X ", a new line,
                    ' then the unit in parentheses.
                    Text = String.Format(Text, vbCrLf & "(" & GetText(_DistanceUnit) & ")")
                Case 57565
                    Text = String.Format(Text, vbCrLf & "(" & GetText(_SpeedUnit) & ")")
            End Select

            Me.SetNodeValue(node, Text)
        Next

        'Revisionstitel setzen
        Dim Revisionstitel As String = String.Empty
        Select Case Report
            Case eReport.RevisionDeletedEntries : Revisionstitel = GetTranslation(57589)
            Case eReport.RevisionChangedEntries : Revisionstitel = GetTranslation(57590)
        End Select

        ' An empty title is written too, which clears the textbox for non-revision reports.
        node = doc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_Revisionstitel']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        Me.SetNodeValue(node, Revisionstitel)

        'Footer setzen:
        node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        Me.SetNodeValue(node, GetTranslation(57504))

        'Kommentar als canGrow -> false/true:
        node = doc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_Comment']/dns:CanGrow", nsmgr)
        If _LockComment = 1 Then
            Me.SetNodeValue(node, "false")
        Else
            Me.SetNodeValue(node, "true")
        End If

        'Übersetzte Texte im Code setzen.
        node = doc.SelectSingleNode("//dns:Code", nsmgr)
        If Not node Is Nothing Then
            Dim s As String = node.InnerText

            ' These replacements match exact literal text in the embedded code, so differently
            ' written code stays untranslated. The motor texts come from the Label_Motor_Aus and
            ' Label_Motor_Ein translations.
            s = s.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(57510)))

            s = s.Replace("Return ""aus""", String.Format("Return ""{0}""", GetTranslation(eLabelID.Label_Motor_Aus)))
            s = s.Replace("Return ""ein""", String.Format("Return ""{0}""", GetTranslation(eLabelID.Label_Motor_Ein)))

            node.InnerText = s
        End If

        ' Serialised back to a string so that the patched document, not the raw resource, is
        ' loaded.
        Return New StringReader(doc.OuterXml)

    End Function

    ''' <summary>
    ''' Linear search returning the first label with that ID, or an empty string when none is
    ''' loaded.
    ''' </summary>
    Private Function GetTranslation(LabelID As Integer) As String
        Dim ret As String = String.Empty
        For Each Translation As DV_Translation In _Translations
            If Translation.LabelID = LabelID Then
                ret = Translation.Label
                Exit For
            End If
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Tolerates Nothing so callers can pass unmatched XPath results directly.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As Xml.XmlNode, Value As String)
        If Not node Is Nothing Then
            node.InnerText = Value
        End If
    End Sub

    Private Sub SetExternalPicture(ByRef doc As Xml.XmlDocument, nsmgr As Xml.XmlNamespaceManager)

        If Not doc Is Nothing And _Enterprise Then

            Dim ImagePath As String = Path.Combine(Application.StartupPath, "Custom\Deckblatt-Dia.png")
            If File.Exists(ImagePath) Then
                ImagePath = "file://" & ImagePath

                Dim node As Xml.XmlNode
                'Bildquelle auf extern setzen:
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
                Me.SetNodeValue(node, "External")

                'Bildpfad setzen:
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
                Me.SetNodeValue(node, ImagePath)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Filled in Load before rendering; Nothing means the matching LogDetails subreport gets no
    ''' data source.
    ''' </summary>
    Private ds_logdetails_Current As ds_LogDetails
    Private ds_logdetails_changed As ds_LogDetails
    Private ds_logdetails_deleted As ds_LogDetails

    ''' <summary>
    ''' Called by the report engine for each subreport instance; ReportPath is the name registered
    ''' with LoadSubreportDefinition.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)
        Select Case e.ReportPath
            Case "LogDetails1"
                If Not ds_logdetails_Current Is Nothing Then
                    Dim ds As New ReportDataSource
                    ' All three log subreports share one layout, so they use the same data source
                    ' name with different tables.
                    ds.Name = "ds_Logdetails"
                    ds.Value = ds_logdetails_Current.Tables(0)
                    e.DataSources.Add(ds)
                End If

            Case "LogDetails2"
                If Not ds_logdetails_changed Is Nothing Then
                    Dim ds As New ReportDataSource
                    ds.Name = "ds_Logdetails"
                    ds.Value = ds_logdetails_changed.Tables(0)
                    e.DataSources.Add(ds)
                End If


            Case "LogDetails3"
                If Not ds_logdetails_deleted Is Nothing Then
                    Dim ds As New ReportDataSource
                    ds.Name = "ds_Logdetails"
                    ds.Value = ds_logdetails_deleted.Tables(0)
                    e.DataSources.Add(ds)
                End If


            Case "Antrieb"
                ' The parameter value is converted implicitly to Integer; the sail query runs once
                ' per subreport instance.
                Dim i As Integer = e.Parameters("LogID").Values(0)
                Dim ds As New ReportDataSource
                ds.Name = "ds_Sails"
                ds.Value = getDatasetSails(i).Tables(0)
                e.DataSources.Add(ds)

            Case "Crew_Left", "Crew_Right"
                Dim ds As New ReportDataSource
                ds.Name = "ds_Crew"
                ' Re-queries the crew for every crew subreport instance.
                ds.Value = getDatasetCrewInfo.Tables(0)
                e.DataSources.Add(ds)

            Case "GesamtKilometerTrip"
                Dim motoronnm As Double = 0
                Dim motoroffnm As Double = 0
                Me.GetMotorMiles(motoronnm, motoroffnm)

                Dim ds As New ReportDataSource
                ds.Name = "ds_Segelkilometer"
                ' The total is motor-on plus motor-off miles, and the motor-off share counts as
                ' sail distance.
                ds.Value = getDatasetSegelkilometer(motoronnm + motoroffnm, motoroffnm, motoronnm).Tables(0)
                e.DataSources.Add(ds)

            Case Else
                ' A subreport name without a case here shows a message box and gets no data
                ' source.
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))
        End Select

    End Sub

End Class
