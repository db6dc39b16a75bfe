' Renders a trip's stage report as JPEG pages and writes them into a new folder. Main reads the
' command-line switches, opens the database, loads display units and label translations, and looks
' up the ship before any report is built. Three local reports are then rendered (cover sheet, log
' details, stage photo). Each one loads an embedded RDLC definition that
' GetCustomizedReportDefinition rewrites with translations, and gets its subreport data from
' Handle_SubReportProcessing. GenerateReport turns each rendered page into a byte array in a
' per-report queue. Main writes the queues out as consecutively numbered files, opens the first
' one and can post a close message to a calling window.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports System.IO
Imports System.Reflection
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Reporting
Imports System.Windows.Forms

Module mStart
    Private _LangID As Integer
    ''' <summary>
    ''' Win32 message number for WM_CLOSE. Main posts it to the window handle given with -Sender
    ''' once the files are written.
    ''' </summary>
    Private Const WM_CLOSE = 16
    ''' <summary>
    ''' Trip record loaded in Main. Only its ship ID is used here, to fill ShipInfo.ShipID.
    ''' </summary>
    Private TripDetails As DV_Trip
    Private db As DatabaseConnectorBase
    ''' <summary>
    ''' Cache for getDatasetTripDetails. After the first call, that method returns this dataset
    ''' whatever trip ID it is given.
    ''' </summary>
    Private trip_details As ds_Deckblatt
    Private Declare Auto Function PostMessage Lib "user32" Alias "PostMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    ''' <summary>
    ''' Defaults in effect when no -TripID switch is passed. Main overwrites them from the command
    ''' line.
    ''' </summary>
    Friend _TripID As Integer = 46
    Friend _ViewAutolog As Boolean = True
    Friend _ViewWetter As Integer = 1
    Friend _TargetPath As String = "C:\Temp"

    Private _Translations As New List(Of DV_Translation)

    ''' <summary>
    ''' Start values only. Main replaces all six units from the database configuration before any
    ''' report is rendered, and the log-details formatters and the LogUnit parameter read them then.
    ''' </summary>
    Friend _DistanceUnit As def.eLabelID = def.eLabelID.Unit_Distance_nm ' Label_NM = 102,
    Friend _LuftdruckUnit As def.eLabelID = def.eLabelID.Unit_Luftdruck_hPa ' Luftdruck_hPa = 121,
    Friend _TemperaturUnit As def.eLabelID = def.eLabelID.Unit_Temperatur_C ' Temperatur_C = 131,
    Friend _WaterDepthUnit As def.eLabelID = def.eLabelID.Unit_Depth_Meter ' WaterDepth_m = 251,
    Friend _WindspeedUnit As def.eLabelID = def.eLabelID.Unit_WindSpeed_kn ' Beaufort = 144,
    Friend _SpeedUnit As def.eLabelID = def.eLabelID.Unit_Speed_kn ' Knots = 112,

    ''' <summary>
    ''' Added to the motor miles for the cover totals (getDatasetGesamtKilometer). GesMotor_NM is
    ''' also what the GesamtKilometerTrip branch passes as the total argument of
    ''' getDatasetSegelkilometer.
    ''' </summary>
    Private GesMotor_NM As Double = 0.0
    Private GesSegel_NM As Double = 0.0

    ''' <summary>
    ''' Set by -Enterprise. It turns on external images in every ReportViewer and lets
    ''' SetExternalPicture swap in custom pictures from disk.
    ''' </summary>
    Private _Enterprise As Boolean = False
    ''' <summary>
    ''' Handle of the window that started the program, parsed from -Sender. Zero means no close
    ''' message is posted at the end.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Rendering with the "Image" format and these settings makes each report page come out as a
    ''' separate JPEG at 200 dpi horizontally and vertically.
    ''' </summary>
    Private deviceInfo As String = "<DeviceInfo>" +
        "<OutputFormat>JPEG</OutputFormat>" +
        "<DpiX>200</DpiX>" +
        "<DpiY>200</DpiY>" +
        "</DeviceInfo>"

    ''' <summary>
    ''' Assembly whose manifest resources hold the embedded .rdlc report definitions read by
    ''' GetCustomizedReportDefinition.
    ''' </summary>
    Private asm As Assembly = Assembly.GetExecutingAssembly()

    ''' <summary>
    ''' Ship data gathered in Main before rendering. DriveType picks the sail or motor layouts,
    ''' ShipID feeds getDatasetSchiffe, and ShipName goes into the ship row.
    ''' </summary>
    Private Structure TShipInfo
        Dim ShipName As String
        Dim ShipID As Integer
        Dim DriveType As def.eDriveType
    End Structure

    Private ShipInfo As New TShipInfo

    Private RegSoftware As String = "SOFTWARE"
    Private Manufacturer As String = "OBLEVIO GmbH"
    Private ProduktName As String = "TripCon"
    Private KeyPath As String = RegSoftware & "\" & Manufacturer & "\" & ProduktName

    ''' <summary>
    ''' Returns the folder of the first module of the running assembly, which is the folder the
    ''' program's file sits in.
    ''' </summary>
    Private Function AppPath() As String
        Return Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)
    End Function

    ''' <summary>
    ''' Builds the drive rows for one log entry. On the first call for the current trip, the whole
    ''' trip's drive map is fetched once and cached in dictAntrieb. Every later call, one per log
    ''' row that shows the "Antrieb" subreport, is just a lookup. A log ID with no drive entries
    ''' gives an empty table rather than an error.
    ''' </summary>
    Private Function getDatasetAntrieb(ByVal logid As Integer) As ds_Antrieb

        Dim ds As New ds_Antrieb
        If Not dictAntrieb.ContainsKey(_TripID) Then
            dictAntrieb.Add(_TripID, db.Logentries.getAntriebByTripId(_TripID))
        End If

        If dictAntrieb.ContainsKey(_TripID) AndAlso dictAntrieb(_TripID).ContainsKey(logid) Then
            Dim lst As List(Of TDrive) = dictAntrieb(_TripID)(logid)
            Dim dt As DataTable = ds.Tables(0)
            For Each drive As TDrive In lst
                Dim dr As DataRow = dt.NewRow
                dr("LogID") = drive.LogID
                dr("Header") = drive.Comment
                dr("Status") = drive.Status
                dr("Anzeigen") = drive.Type
                dt.Rows.Add(dr)
            Next
        End If
        Return ds
    End Function

    ''' <summary>
    ''' Cache for getDatasetAntrieb: trip ID, then log ID, then the drive entries for that log
    ''' entry.
    ''' </summary>
    Private dictAntrieb As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of TDrive)))

    ''' <summary>
    ''' One row per configured sail of the ship. When the sail has a reef type other than
    ''' Label_Reff_None, that type is appended after " - ".
    ''' </summary>
    Private Function getDatasetBesegelung(ByVal ShipID As Integer) As DataSet
        Dim ds As New ds_Besegelung
        Dim lstShipSails As List(Of DV_ShipSail) = db.ShipSails.GetListeShipSails(ShipID)
        Dim dt As DataTable = ds.Tables(0)
        For Each s As DV_ShipSail In lstShipSails
            Dim dr As DataRow = dt.NewRow
            Dim segel As String = s.SailNameReduced.Sail
            If s.SailNameReduced.ReefTypeLabelID <> OBLEVIO.DBConnector.def.eLabelID.Label_Reff_None Then
                segel += " - " + s.SailNameReduced.ReefType
            End If
            dr("Segel") = segel
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' One row per engine of the ship, holding only the engine's comment text.
    ''' </summary>
    Private Function getDatasetEngine(ByVal ShipID As Integer) As ds_Engine
        Dim lst As List(Of DC_Engine) = db.Engine.GetListeEngine(ShipID)
        Dim ds As New ds_Engine
        Dim dt As DataTable = ds.Tables(0)
        For Each s As DC_Engine In lst
            Dim dr As DataRow = dt.NewRow
            dr("Engine") = s.Comment
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Always returns exactly one row, with all equipment items joined by ", ". The loop writes
    ''' every item except the last followed by a separator, and the last item is added without one.
    ''' Three items A, B, C become "A, B, C". An empty list still gives one row with an empty
    ''' string.
    ''' </summary>
    Private Function getDatasetEquipment(ByVal ShipID As Integer) As ds_Equipment
        Dim lst As List(Of OBLEVIO.DBConnector.def.DV_ShipConfig) = db.ShipConfig.GetListeShipConfigByShip(ShipID)
        Dim ds As New ds_Equipment
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        Dim equipments As String = String.Empty
        For ndx As Integer = 0 To lst.Count - 2
            equipments += lst(ndx).Equipment.ToString + ", "
        Next
        If lst.Count > 0 Then
            equipments += lst(lst.Count - 1).Equipment.ToString
        End If
        dr("Equipment") = equipments
        dt.Rows.Add(dr)

        Return ds
    End Function

    ''' <summary>
    ''' Single-row dataset for the stage-photo page. An empty photo stream is stored as Nothing, so
    ''' the report gets no image bytes. Dates go through converter.convertDateTime like the other
    ''' datasets.
    ''' </summary>
    Private Function getDatasetEtappenfoto(ByVal TripID As Integer) As ds_Etappenfoto

        Dim etf As Def.DC_Etappenfoto = db.Binary.GetEtappenfotoByTripID(TripID)
        Dim ds As New ds_Etappenfoto
        Dim dt As DataTable = ds.Tables(0)

        Dim dr As DataRow = dt.NewRow
        If etf.Foto.Length > 0 Then
            dr("Value") = etf.Foto.ToArray
        Else
            dr("Value") = Nothing
        End If

        dr("Trip_Startzeit") = converter.convertDateTime(etf.Trip_Startzeit)
        dr("Trip_Endezeit") = converter.convertDateTime(etf.Trip_EndeZeit)
        dr("Trip_Startort") = etf.Trip_Startort
        dr("Trip_Zielort") = etf.Trip_Zielort
        dr("Revier") = etf.Revier
        dr("Comment") = etf.Comment
        dt.Rows.Add(dr)

        Return ds

    End Function

    ''' <summary>
    ''' One row per crew member of the current trip (_TripID, not a parameter). A missing or empty
    ''' photo stream becomes Nothing instead of an empty byte array.
    ''' </summary>
    Private Function getDatasetMannschaft() As ds_Mannschaft
        Dim lst As List(Of DC_Person) = db.Crew.GetListeCrewByTripID(_TripID)
        Dim ds As New ds_Mannschaft
        Dim dt As DataTable = ds.Tables(0)
        For Each mitglied As DC_Person In lst
            Dim dr As DataRow = dt.NewRow
            dr("ID") = mitglied.ID
            dr("Lastname") = mitglied.LastName
            dr("FirstName") = mitglied.FirstName
            Dim ms As System.IO.MemoryStream = mitglied.Foto
            If ms IsNot Nothing AndAlso ms.Length > 0 Then
                dr("Picture") = ms.ToArray
            Else
                dr("Picture") = Nothing
            End If
            dr("Email") = mitglied.Email
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Fetches the log entries of the trip, including auto-log entries only when _ViewAutolog is
    ''' set. Each entry is mapped to one report row.
    ''' </summary>
    Private Function getDatasetLogDetails(TripID As Integer, filter As eLCLogentryFilter) As ds_LogDetails
        Dim lst As List(Of LC_LogDetails) = db.Logentries.LC_GetLogDetailsByTripId(TripID, _ViewAutolog, filter)
        Dim ds As New ds_LogDetails
        If lst.Count = 0 Then Return ds
        Dim dt As DataTable = ds.Tables(0)
        For Each entry As LC_LogDetails In lst
            ' With the Current filter, inactive entries are skipped here, so they never reach the
            ' report.
            If entry.Active = 0 And filter = eLCLogentryFilter.Current Then Continue For
            Dim dr As DataRow = dt.NewRow
            dr("TripID") = entry.TripID
            dr("LogID") = entry.LogID
            dr("Triplog_NM") = entry.Triplog_NM
            ' Nullable values are written as DBNull so the report sees a database-style empty
            ' field instead of a default number.
            If entry.MotorStatus.HasValue Then
                dr("MotorStatus") = entry.MotorStatus.Value
            Else
                dr("MotorStatus") = DBNull.Value
            End If
            dr("Trip_Startzeit") = converter.convertDateTime(entry.Trip_Startzeit)
            dr("Trip_Endezeit") = converter.convertDateTime(entry.Trip_Endezeit)
            dr("Trip_Startort") = entry.Trip_Startort
            dr("Trip_Zielort") = entry.Trip_Zielort
            dr("Revier") = entry.Revier
            dr("TripDZ") = converter.convertDateTime(entry.TripDZ)
            dr("Logevent") = entry.Logevent
            dr("Logwriter_Lastname") = entry.Logwriter_Lastname
            dr("Logwriter_Firstname") = entry.Logwriter_Firstname
            If entry.Latitude.HasValue Then
                dr("Latitude") = entry.Latitude.Value
            Else
                dr("Latitude") = DBNull.Value
            End If
            If entry.Longitude.HasValue Then
                dr("Longitude") = entry.Longitude.Value
            Else
                dr("Longitude") = DBNull.Value
            End If
            dr("CoG") = entry.CoG
            dr("Seegang") = entry.Seegang
            dr("Bewoelkung") = entry.Bewoelkung
            dr("Niederschlag") = entry.Niederschlag
            dr("Sicht") = entry.Sicht
            If entry.FirstSnapShot.Length < 1 Then
                dr("FirstSnapshot") = Nothing
            Else
                dr("FirstSnapshot") = entry.FirstSnapShot
            End If
            dr("Status") = entry.Status
            dr("Comment") = entry.Comment
            ' These columns are display strings formatted in the units read from the database
            ' configuration in Main, not raw numbers.
            dr("View_Triplog") = entry.getFormattedDistance(_DistanceUnit)
            dr("SoG") = entry.getFormattedSpeed(_SpeedUnit)
            dr("Wind") = entry.getWindspeedAndDirection(_WindspeedUnit)
            dr("Wassertiefe") = entry.getFormattedWassertiefe(_WaterDepthUnit)
            dr("Luftdruck") = entry.getFormattedLuftdruck(_LuftdruckUnit)
            dr("Lufttemp") = entry.getFormattedLuftTemperature(_TemperaturUnit)
            Dim tmp = entry.Active
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Single-row ship dataset built from ShipInfo, which Main must have filled first. The ship
    ''' name comes from ShipInfo, not from the ship record. An empty image stream is stored as
    ''' Nothing.
    ''' </summary>
    Private Function getDatasetSchiffe() As ds_Schiffe
        Dim ship As def.DC_Ship = db.Ships.GetShipById(ShipInfo.ShipID, _TripID)

        Dim ds As New ds_Schiffe
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow

        dr("ShipID") = ship.ID
        dr("TypeOfDrive") = ship.TypeOfDrive
        dr("ShipName") = ShipInfo.ShipName
        dr("ShipType") = ship.ShipType
        dr("Number") = ship.Number
        dr("WoA") = ship.WoA
        dr("LoA") = ship.LoA
        dr("Kielart") = ship.Keeltype
        dr("Tiefgang") = ship.Draft_Max
        dr("PassHeight") = ship.PassHeight

        Dim ms As MemoryStream = db.Ships.getShipImage(ship.ID)
        If ms.Length > 0 Then
            dr("Picture") = ms.ToArray
        Else
            dr("Picture") = Nothing
        End If
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' Single row with the motor total, the sail total and their sum, all taken from the
    ''' module-level mile counters.
    ''' </summary>
    Private Function getDatasetGesamtKilometer() As ds_Segelkilometer
        Dim ds As New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow

        dr("GesMotor_NM") = GesMotor_NM
        dr("GesSegel_NM") = GesSegel_NM
        dr("Gesamt_NM") = GesMotor_NM + GesSegel_NM
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' Single row for the distance subreport. Gesamt_NM is written as Segel_NM + Motor_NM; the
    ''' Gesamt_NM argument is not used for it.
    ''' </summary>
    Private Function getDatasetSegelkilometer(Gesamt_NM As Double, Segel_NM As Double, Motor_NM As Double) As ds_Segelkilometer
        Dim ds As New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow

        dr("Gesamt_NM") = Segel_NM + Motor_NM
        dr("Segel_NM") = Segel_NM
        dr("Motor_NM") = Motor_NM
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' One row per tank-type reservoir of the ship, holding only its name.
    ''' </summary>
    Private Function getDatasetTanks(ShipID As Integer) As ds_Tanks
        Dim lst As List(Of DV_Reservoir) = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Tanks)
        Dim ds As New ds_Tanks
        Dim dt As DataTable = ds.Tables(0)
        For Each s As DV_Reservoir In lst
            Dim dr As DataRow = dt.NewRow
            dr("Tanks") = s.Name
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' One row per power-supply reservoir of the ship, holding only its name.
    ''' </summary>
    Private Function getDatasetStrom(ShipID As Integer) As ds_Strom
        Dim lst As List(Of DV_Reservoir) = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Stromversorgung)
        Dim ds As New ds_Strom
        Dim dt As DataTable = ds.Tables(0)
        For Each s As DV_Reservoir In lst
            Dim dr As DataRow = dt.NewRow
            dr("Strom") = s.Name
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    Private Function getDatasetTripDetails(ByVal TripID As Integer) As ds_Deckblatt
        If Not IsNothing(trip_details) Then

            Return trip_details
        End If
        ' Ship-type labels in the current report language. They prefix the ship name below.
        Dim TXT_MITSEGEL As String = converter.GetText(def.eLabelID.YachtType_SY) 'MITSEGEL = LabelId = 10601 Reportübersetzung ='mit Segel'
        Dim TXT_YACHT As String = converter.GetText(def.eLabelID.YachtType_MY) 'YACHT = LabelId = 10600 Reportübersetzung ='Schiff'

        Dim details As def.DV_TripDetails = db.Trips.GetTripDetails(TripID)
        Dim ds As New ds_Deckblatt
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        dr("VonDZ") = converter.convertDateTime(details.StartDZ)
        dr("BisDZ") = converter.convertDateTime(details.ZielDZ)
        dr("Startort") = details.FromLocation
        dr("Zielort") = details.ToLocation
        dr("Revier") = details.Revier
        ' A motor ship gets the YachtType_MY text, any other drive type gets the YachtType_SY
        ' text, followed by a space and the ship name.
        dr("ShipName") = IIf(details.TypeOfDrive = OBLEVIO.DBConnector.def.eDriveType.Motor, TXT_YACHT + " " + details.ShipName, TXT_MITSEGEL + " " + details.ShipName)
        dr("HasEtappenfoto") = True
        dt.Rows.Add(dr)
        ' Stores the result so later calls skip the database query.
        trip_details = ds
        Return ds
    End Function

    ''' <summary>
    ''' An image value takes priority. Only when there is no image are the text value and the txt
    ''' value type used, so each row carries exactly one of the two kinds.
    ''' </summary>
    Private Function getDatasetWetterImage_Text(WetterID As Integer) As ds_WetterValue
        Dim weather As DC_Weather = db.Weather.GetWeather(WetterID)
        Dim ds As New ds_WetterValue
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        If weather.ValueImage IsNot Nothing Then
            dr("ValueType") = OBLEVIO.DBConnector.def.eWeatherValueType.image
            dr("Value") = weather.ValueImage.ToArray
        Else
            dr("ValueType") = OBLEVIO.DBConnector.def.eWeatherValueType.txt
            dr("TextValue") = weather.ValueTxt
        End If
        dr("ReportDZ") = converter.convertDateTime(weather.ReportDZ)
        dr("Comment") = weather.Comment
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' Splits the trip's log distance into miles under motor (MotorOn) and without motor
    ''' (MotorOff). Both outputs are reset to zero first. Each positive triplog reading adds its
    ''' difference from the previous reading to the bucket of the motor status that held before that
    ''' entry. Then the trip's starting baseline is taken off again.
    ''' </summary>
    Private Sub GetMotorMiles(TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)

        MotorOn = 0.0
        MotorOff = 0.0

        'Ermittle alle Motordaten aus dem Logbuch
        'Speichere diese in einer MotorStatus Liste
        Dim LstTriplogInfo As List(Of TTriplogInfo) = db.Logentries.getTriplogInfo(TripID)
        ' MotorOldStatus is the status in effect since the last entry with a driven value.
        ' MotorNewStatus only changes until the first positive triplog reading is seen, so it ends
        ' as the status in force when the distance count began.
        Dim MotorOldStatus As eMotorStatus = eMotorStatus.off
        Dim MotorNewStatus As eMotorStatus = eMotorStatus.off

        Dim triplog As Double = 0.0
        ' Smallest positive reading of the trip, used as the baseline. It stays at infinity when
        ' no entry has a positive reading, and then no correction is made.
        Dim triplogStart As Double = Double.PositiveInfinity

        For Each m As TTriplogInfo In LstTriplogInfo

            'Merke den kleinsten Triplogwert der Etappe --> Wird in der Summenabfrage berücksichtig
            If m.triplog.HasValue AndAlso m.triplog.Value > 0 Then
                triplogStart = Math.Min(triplogStart, m.triplog.Value)
            End If

            If Double.IsPositiveInfinity(triplogStart) Then
                'Kein triplogneintrag vorhanden
                If m.driven.HasValue Then
                    MotorNewStatus = m.driven.Value
                Else
                    MotorNewStatus = MotorOldStatus  'kein Trip Eintrag
                End If

            End If

            'Wurde ein Triplog-Wert erfasst?
            If m.triplog.HasValue AndAlso m.triplog.Value > 0 Then

                'Der erste Wert ist die Differenz von Null zu Triplog Startwert
                'Die folgenden Differenzen sind Triplogwert zu Vorgänger Triplogwert

                Select Case MotorOldStatus
                    ' Example: readings 5 (motor turns on), 12 (motor off), 20. The entry at 5
                    ' adds 5-0=5 to MotorOff, the one at 12 adds 7 to MotorOn, and the one at 20
                    ' adds 8 to MotorOff, giving 13. The final correction then removes the
                    ' baseline of 5.
                    Case eMotorStatus.off
                        'Der Motor lief vorher nicht
                        'Aufzeichnung der Triplogmeilen ohne Motor
                        MotorOff += m.triplog.Value - triplog
                        ' Math.Max keeps the previous reading as the reference if a reading goes
                        ' backwards. The difference already added is negative in that case.
                        triplog = Math.Max(m.triplog.Value, triplog)

                    Case eMotorStatus.on
                        'Der Motor lief vorher
                        'Aufzeichnung der Triplogmeilen unter Motor
                        MotorOn += m.triplog.Value - triplog
                        triplog = Math.Max(m.triplog.Value, triplog)

                End Select
            End If

            ' The status change takes effect after this entry's miles are counted, so the miles up
            ' to this reading go to the old status.
            If m.driven.HasValue Then
                'Der Motoranteil hat sich geändert
                MotorOldStatus = m.driven.Value
            End If

        Next

        'Korrektur der eingetragenen Triplogmeile
        If triplogStart <> Double.PositiveInfinity Then
            ' The first difference was measured from zero, so it included the starting baseline.
            ' That difference went to the status in force at the start, and the baseline is taken
            ' off that bucket. In the example, MotorOff 13-5=8 and MotorOn 7, so 15 miles from 5
            ' to 20.
            Select Case MotorNewStatus
                Case eMotorStatus.off
                    If MotorOff > 0 Then MotorOff -= triplogStart
                Case eMotorStatus.on
                    If MotorOn > 0 Then MotorOn -= triplogStart
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Collects the page streams created during one Render call. GenerateReport empties it after
    ''' each report, so pages never carry over into the next report.
    ''' </summary>
    Private _Streams As New List(Of Stream)

    ''' <summary>
    ''' Stream factory passed to LocalReport.Render. The renderer asks for one stream per rendered
    ''' page, and each gets a fresh MemoryStream that is recorded in _Streams in page order.
    ''' </summary>
    Private Function CreateStream(name As String, fileNameExtension As String, encoding As System.Text.Encoding, mimeType As String, willSeek As Boolean) As Stream
        Dim stream As Stream = New MemoryStream()
        _Streams.Add(stream)
        Return stream
    End Function

    ''' <summary>
    ''' Renders the report so each page lands in its own stream, then copies every stream, rewound
    ''' to the start, into a byte array in PageQueue in page order.
    ''' </summary>
    Private Sub GenerateReport(rv As ReportViewer, PageQueue As Queue(Of Byte()))

        rv.LocalReport.Render("Image", deviceInfo, AddressOf CreateStream, Nothing)
        For Each stream As MemoryStream In _Streams
            stream.Position = 0
            Dim img(CInt(stream.Length) - 1) As Byte
            stream.Read(img, 0, img.Length)
            PageQueue.Enqueue(img)
        Next
        'Exportierte Seiten freigeben
        Do While _Streams.Count > 0
            _Streams(0).Dispose()
            _Streams.RemoveAt(0)
        Loop
    End Sub

    Private _Pages As New Queue(Of Byte())
    ''' <summary>
    ''' One queue of JPEG pages per report. Main writes them in the order cover, stage photo, log
    ''' details.
    ''' </summary>
    Private _Deckblatt As New Queue(Of Byte())
    Private _Etappenfoto As New Queue(Of Byte())
    Private _LogDetails As New Queue(Of Byte())

    ''' <summary>
    ''' Renders the cover sheet. Its main data is the cached trip details, and its ship, crew,
    ''' equipment, engine, sail, tank and power subreports are filled by Handle_SubReportProcessing
    ''' during rendering.
    ''' </summary>
    Private Sub GenerateDeckblatt()

        Using rv As New ReportViewer()
            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim rds As New ReportDataSource
            ' The data source name must equal the dataset name inside the RDLC definition, or the
            ' report finds no data.
            rds.Name = "ds_Deckblatt_LC_GetDeckblatt_EB"
            rds.Value = getDatasetTripDetails(_TripID).Tables(0)
            rv.LocalReport.DataSources.Add(rds)

            LoadReportDeckblatt(rv)
            rv.LocalReport.DisplayName = "Etappenbericht"

            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            GenerateReport(rv, _Deckblatt)

        End Using

    End Sub

    ''' <summary>
    ''' Renders the stage-photo page with its distance subreport. TripID and LogUnit are passed as
    ''' report parameters, and a failure to set them is shown in a message box while rendering goes
    ''' on.
    ''' </summary>
    Private Sub GenerateEtappenfoto()

        Using rv As New ReportViewer()
            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim rds As New ReportDataSource
            rds.Name = "ds_Etappenfoto_LC_GetEtappenfoto"
            rds.Value = getDatasetEtappenfoto(_TripID).Tables(0)
            rv.LocalReport.DataSources.Add(rds)

            LoadReportEtappenfoto(rv)
            rv.LocalReport.DisplayName = "Etappenbericht"

            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            With rv.LocalReport
                Dim params As New List(Of ReportParameter)
                params.Add(New ReportParameter("TripID", _TripID.ToString))
                params.Add(New ReportParameter("LogUnit", converter.GetText(_DistanceUnit)))
                Try
                    .SetParameters(params)
                Catch ex As Exception
                    ' Shows the inner exception's message when there is one, since it usually
                    ' holds the actual reason.
                    MsgBox(If(ex.InnerException, ex).Message)
                End Try
            End With
            GenerateReport(rv, _Etappenfoto)
        End Using
    End Sub

    ''' <summary>
    ''' Renders the log-detail pages. The Current filter leaves out inactive entries, and each row's
    ''' drive subreport is served through the Antrieb case of the handler.
    ''' </summary>
    Private Sub GenerateLogDetails()

        Using rv As New ReportViewer()
            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim rds As New ReportDataSource
            rds.Name = "ds_LogDetails_LC_GetLogDetails"
            rds.Value = getDatasetLogDetails(_TripID, eLCLogentryFilter.Current).Tables(0)
            rv.LocalReport.DataSources.Add(rds)

            LoadReportLogDetails(rv)
            rv.LocalReport.DisplayName = "Etappenbericht"

            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            With rv.LocalReport
                Dim params As New List(Of ReportParameter)
                params.Add(New ReportParameter("LogUnit", converter.GetText(_DistanceUnit)))
                Try
                    .SetParameters(params)
                Catch ex As Exception
                    MsgBox(If(ex.InnerException, ex).Message)
                End Try
            End With
            GenerateReport(rv, _LogDetails)
        End Using

    End Sub

    ''' <summary>
    ''' Subreport names given here must match the cases in Handle_SubReportProcessing and the
    ''' subreport references in the RDLC. The ship layout depends on ShipInfo.DriveType, which Main
    ''' sets before rendering.
    ''' </summary>
    Private Sub LoadReportDeckblatt(rv As ReportViewer)
        rv.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Etappenbericht_JPG.Deckblatt.rdlc"))

        rv.LocalReport.LoadSubreportDefinition("Besegelung", GetCustomizedReportDefinition("Etappenbericht_JPG.Besegelung.rdlc"))
        rv.LocalReport.LoadSubreportDefinition("Engine", GetCustomizedReportDefinition("Etappenbericht_JPG.Engine.rdlc"))
        rv.LocalReport.LoadSubreportDefinition("Equipment", GetCustomizedReportDefinition("Etappenbericht_JPG.Equipment.rdlc"))
        rv.LocalReport.LoadSubreportDefinition("Mannschaft", GetCustomizedReportDefinition("Etappenbericht_JPG.Mannschaft.rdlc"))
        If ShipInfo.DriveType = eDriveType.Segel Then
            rv.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Etappenbericht_JPG.Schiffe_Sail.rdlc"))
        Else
            rv.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Etappenbericht_JPG.Schiffe_Motor.rdlc"))
        End If
        rv.LocalReport.LoadSubreportDefinition("Strom", GetCustomizedReportDefinition("Etappenbericht_JPG.Strom.rdlc"))
        rv.LocalReport.LoadSubreportDefinition("Tanks", GetCustomizedReportDefinition("Etappenbericht_JPG.Tanks.rdlc"))
    End Sub

    ''' <summary>
    ''' The distance subreport layout for sailing ships differs from the motor one. Both use the
    ''' name GesamtKilometerTrip, so the same handler case serves them.
    ''' </summary>
    Private Sub LoadReportEtappenfoto(rv As ReportViewer)
        rv.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Etappenbericht_JPG.Etappenfoto.rdlc"))
        If ShipInfo.DriveType = eDriveType.Segel Then
            rv.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Etappenbericht_JPG.GesamtKilometerTrip_Sail.rdlc"))
        Else
            rv.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Etappenbericht_JPG.GesamtKilometerTrip_Motor.rdlc"))

        End If
    End Sub

    Private Sub LoadReportLogDetails(rv As ReportViewer)
        rv.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Etappenbericht_JPG.LogDetails_pic.rdlc"))
        rv.LocalReport.LoadSubreportDefinition("Antrieb", GetCustomizedReportDefinition("Etappenbericht_JPG.Antrieb.rdlc"))
    End Sub

    ''' <summary>
    ''' Loads an embedded RDLC as XML and adapts it before handing it to the report engine. It
    ''' applies optional custom images and puts translated text into text boxes named
    ''' edt_&lt;LabelID&gt;, the footer, a LabelID_248 filter value and the "bis" literal in the
    ''' report code. XPath queries need the RDL 2008/01 namespace bound to a prefix, because the
    ''' definition's elements live in that default namespace.
    ''' </summary>
    Private Function GetCustomizedReportDefinition(rdlc As String) As TextReader
        Dim doc As New Xml.XmlDocument
        Dim fs As Stream = asm.GetManifestResourceStream(rdlc)
        doc.Load(fs)
        fs.Dispose()


        Dim node As Xml.XmlNode
        Dim nsmgr As New Xml.XmlNamespaceManager(doc.NameTable)
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition")
        SetExternalPicture(doc, nsmgr)

        For Each trans As DV_Translation In _Translations
            ' A translation whose text box does not exist in this definition yields Nothing, and
            ' SetNodeValue then ignores it. So one translation list serves every report file.
            node = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", trans.LabelID), nsmgr)
            SetNodeValue(node, trans.Label)
        Next
        node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        SetNodeValue(node, GetTranslation(LabelID:=57504))     'Report erzeugt am: 
        node = doc.SelectSingleNode("//dns:FilterValues//dns:FilterValue[text()='LabelID_248']", nsmgr)
        SetNodeValue(node, GetTranslation(LabelID:=248))     'Report erzeitraum
        node = doc.SelectSingleNode("//dns:Code", nsmgr)
        If Not node Is Nothing Then
            Dim tmp As String = node.InnerText
            ' Only the exact text + "bis" + in the embedded code is replaced, keeping the quotes
            ' and plus signs so the expression stays valid.
            tmp = tmp.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(LabelID:=57510)))     'bis
            node.InnerText = tmp
        End If

        ' The edited XML goes back as a TextReader because LoadReportDefinition and
        ' LoadSubreportDefinition accept readers.
        Return New StringReader(doc.OuterXml)
    End Function

    ''' <summary>
    ''' Returns the label of the first translation with this ID, or an empty string when there is
    ''' none.
    ''' </summary>
    Private Function GetTranslation(LabelID As Integer) As String
        Dim ret As String = String.Empty
        For Each drUebersetzung As DV_Translation In _Translations
            If drUebersetzung.LabelID = LabelID Then
                ret = drUebersetzung.Label
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Skipping a Nothing node lets callers write to optional elements without checking whether the
    ''' query found anything.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As Xml.XmlNode, Value As String)
        If node Is Nothing Then Exit Sub
        node.InnerText = Value
    End Sub


    Private Sub SetExternalPicture(ByRef doc As Xml.XmlDocument, nsmgr As Xml.XmlNamespaceManager)
        If doc Is Nothing Then Exit Sub
        If Not _Enterprise Then Exit Sub
        Dim img As String = Path.Combine(Application.StartupPath, "Custom\Deckblatt-Dia.png")
        Dim node As Xml.XmlNode
        If File.Exists(img) Then
            img = "file://" & img
            node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
            SetNodeValue(node, "External")
            node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
            SetNodeValue(node, img)
        End If

        img = Path.Combine(Application.StartupPath, "Custom\Background-Dia.png")
        If File.Exists(img) Then
            img = "file://" & img
            node = doc.SelectSingleNode("//dns:Body//dns:Style//dns:BackgroundImage/dns:Source", nsmgr)
            SetNodeValue(node, "External")
            node = doc.SelectSingleNode("//dns:Body//dns:Style//dns:BackgroundImage/dns:Value", nsmgr)
            SetNodeValue(node, img)
        End If

    End Sub

    ''' <summary>
    ''' Supplies data each time the engine renders a subreport, dispatched by the subreport name.
    ''' Parameters arrive as strings and are converted implicitly to Integer. Each data source name
    ''' must match the dataset inside that subreport's definition.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(sender As Object, e As SubreportProcessingEventArgs)
        Select Case e.ReportPath
            Case "Besegelung"
                Dim segel As Integer = e.Parameters("ShipID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Besegelung_LC_GetSegel"
                rds.Value = getDatasetBesegelung(segel).Tables(0)
                e.DataSources.Add(rds)
            Case "Antrieb"
                Dim logid As Integer = e.Parameters("LogID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Antrieb_LC_GetLogDrive"
                rds.Value = getDatasetAntrieb(logid).Tables(0)
                e.DataSources.Add(rds)
            Case "Engine"
                Dim engine As Integer = e.Parameters("ShipID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Engine_LC_GetEngine"
                rds.Value = getDatasetEngine(engine).Tables(0)
                e.DataSources.Add(rds)
            Case "Equipment"
                Dim equipment As Integer = e.Parameters("ShipID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Equipment_LC_GetEquipment"
                rds.Value = getDatasetEquipment(equipment).Tables(0)
                e.DataSources.Add(rds)
            Case "Tanks"
                Dim shipId As Integer = e.Parameters("ShipID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Tanks_LC_GetTanks"
                rds.Value = getDatasetTanks(shipId).Tables(0)
                e.DataSources.Add(rds)
            Case "Strom"
                Dim shipId As Integer = e.Parameters("ShipID").Values(0)
                Dim rds As New ReportDataSource
                rds.Name = "ds_Strom_LC_GetStrom"
                rds.Value = getDatasetStrom(shipId).Tables(0)
                e.DataSources.Add(rds)
            Case "Mannschaft"
                Dim rds As New ReportDataSource
                rds.Name = "ds_Mannschaft_LC_GetCrew"
                rds.Value = getDatasetMannschaft().Tables(0)
                e.DataSources.Add(rds)
            Case "Schiffe"
                Dim rds As New ReportDataSource
                rds.Name = "ds_Schiffe_LC_GetShips_EB"
                rds.Value = getDatasetSchiffe().Tables(0)
                e.DataSources.Add(rds)
            Case "GesamtKilometerTrip"
                ' The trip's sail and motor miles are worked out again on every rendering of this
                ' subreport.
                Dim tripid As Integer = e.Parameters("TripID").Values(0)

                Dim Segel_NM As Double = 0.0
                Dim Motor_NM As Double = 0.0
                GetSegelKilometer(tripid, Segel_NM, Motor_NM)

                Dim rds As New ReportDataSource
                rds.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ' The row total is computed in getDatasetSegelkilometer as Segel_NM + Motor_NM.
                rds.Value = getDatasetSegelkilometer(GesMotor_NM, Segel_NM, Motor_NM).Tables(0)
                e.DataSources.Add(rds)

            Case Else
                ' An unknown subreport name is reported in a message box and on the console, and
                ' the subreport gets no data.
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))
                Console.WriteLine(String.Format("Subreport '{0}' not found", e.ReportPath))
        End Select
    End Sub

    ''' <summary>
    ''' Fills the two outputs through GetMotorMiles. The miles without motor go into Segel_NM and
    ''' the miles under motor into Motor_NM.
    ''' </summary>
    Private Sub GetSegelKilometer(TripID As Integer, ByRef Segel_NM As Double, ByRef Motor_NM As Double)
        Dim SegelDs As New ds_Segelkilometer

        GetMotorMiles(TripID, Motor_NM, Segel_NM)

        Dim triplog_NM As Double = db.Trips.GetTripDistance(TripID)

        Dim dt As DataTable = SegelDs.Tables(0)
        Dim dr As DataRow = dt.NewRow

        dr("Gesamt_NM") = Segel_NM + Motor_NM
        dr("Segel_NM") = Segel_NM
        dr("Motor_NM") = Motor_NM
        dt.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Entry point. Switches come as name/value pairs from index 1 on (index 0 is the program
    ''' path), and names are matched without regard to case. The order afterwards matters: database
    ''' and translations first, because every report definition is translated when loaded, then
    ''' ShipInfo, because layouts and ship data depend on it, then rendering, then file output.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim objCommands = System.Environment.GetCommandLineArgs
        Dim cmd As String
        Dim DBPath As String = String.Empty

        If Not IsNothing(objCommands) Then
            If objCommands.Length > 1 Then
                For i As Integer = 1 To objCommands.Length - 1 Step 2

                    cmd = objCommands(i).ToLower
                    Select Case cmd
                        Case "-TripID".ToLower
                            _TripID = CInt(objCommands(i + 1))

                        Case "-ViewAutolog".ToLower
                            _ViewAutolog = (CInt(objCommands(i + 1)) = 1)

                        Case "-Sender".ToLower
                            HWND_Sender = New IntPtr(CInt(objCommands(i + 1)))

                        Case "-ViewWetter".ToLower
                            _ViewWetter = CInt(objCommands(i + 1))

                        Case "-TargetPath".ToLower
                            ' The target path is passed hex-encoded and decoded by
                            ' NormalizeString.
                            _TargetPath = NormalizeString(objCommands(i + 1))

                        Case "-LangID".ToLower
                            _LangID = CInt(objCommands(i + 1))

                        Case "-Enterprise".ToLower
                            _Enterprise = (CInt(objCommands(i + 1)) = 1)
                        Case "-db".ToLower
                            DBPath = objCommands(i + 1)

                        Case Else
                            Console.WriteLine(String.Format("unbekannter Parameter '{0}'", cmd))
                    End Select
                Next
            End If
        End If

        ' An empty DBPath is passed on unchanged when no -db switch was given.
        db = New DatabaseConnectorBase(DBPath)
        db.InitTranslations()

        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed

        '' Über-/Unteritel
        _Translations = db.ReportTableReport.loadReportTranslation(57500, 57599)

        ' Ortsnamen
        _Translations.AddRange(db.ReportTableReport.loadReportTranslation("(248)"))

        ' ShipName and DriveType are filled through the ByRef arguments. The ship ID is taken from
        ' the trip record below.
        db.Ships.getShipInfoByTripId(_TripID, ShipInfo.ShipName, ShipInfo.DriveType)

        TripDetails = db.Trips.GetTrip(_TripID)
        ShipInfo.ShipID = TripDetails.Ship.ID

        ' Rendering order does not set file order. Pages are numbered later in the order cover,
        ' stage photo, log details.
        GenerateDeckblatt()

        GenerateLogDetails()

        GenerateEtappenfoto()


        Dim details = db.Trips.GetTrip(_TripID)
        ' Folder name is the current time followed by start and destination, for example
        ' 20240101_120000_Kiel-Laboe. Characters not allowed in a folder name become "_".
        Dim newpath As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}-{2}", Now, details.FromLocation, details.ToLocation)
        ' Every character not allowed in a file name is replaced by an underscore. Path separators
        ' are among them, so the location names cannot create subfolders.
        For Each c As Char In Path.GetInvalidFileNameChars()
            newpath = newpath.Replace(c, "_"c)
        Next
        newpath = Path.Combine(_TargetPath, newpath)
        If Not Directory.Exists(newpath) Then
            System.IO.Directory.CreateDirectory(newpath)
        End If

        ' One counter runs across all three queues, so file names continue 001, 002, … from the
        ' cover pages through the photo and log pages. FileMode.Create overwrites a file with the
        ' same name.
        Dim ndx As Integer = 1
        For Each img As Byte() In _Deckblatt
            Dim fn As String = Path.Combine(newpath, String.Format("{0:000}.jpg", ndx))
            Using fs As New FileStream(fn, FileMode.Create)
                fs.Write(img, 0, img.Length)
                fs.Close()
            End Using
            ndx += 1
        Next
        For Each img As Byte() In _Etappenfoto
            Dim fn As String = Path.Combine(newpath, String.Format("{0:000}.jpg", ndx))
            Using fs As New FileStream(fn, FileMode.Create)
                fs.Write(img, 0, img.Length)
                fs.Close()
            End Using
            ndx += 1
        Next
        For Each img As Byte() In _LogDetails
            Dim fn As String = Path.Combine(newpath, String.Format("{0:000}.jpg", ndx))
            Using fs As New FileStream(fn, FileMode.Create)
                fs.Write(img, 0, img.Length)
                fs.Close()
            End Using
            ndx += 1
        Next
        ' Opens the first page with the program the shell associates with .jpg files, but only if
        ' at least one page was written.
        Dim OpenFirstFile As String = Path.Combine(newpath, "001.jpg")
        If File.Exists(OpenFirstFile) Then
            System.Diagnostics.Process.Start(OpenFirstFile)
        End If

        If HWND_Sender <> IntPtr.Zero Then
            PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Decodes a string of two-digit hexadecimal codes into characters, for example "4142" into
    ''' "AB". Mid is 1-based, so sChar walks positions 1, 3, 5 and so on. An empty input or one of
    ''' odd length returns an empty string.
    ''' </summary>
    Friend Function NormalizeString(ByVal Code As String) As String
        Dim ret As String = ""
        If Code = String.Empty Then Return ret

        Dim i As Integer
        If Code.Length Mod 2 = 0 Then

            Dim sChar As Integer = 1
            For i = 1 To Code.Length Step 2
                ret = ret & Chr(System.Convert.ToInt32(Mid(Code, sChar, 2), 16))
                sChar += 2
            Next
        End If

        Return ret
    End Function

End Module
