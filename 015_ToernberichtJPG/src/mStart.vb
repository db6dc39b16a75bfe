' Renders a sailing-tour report as a numbered series of JPEG pages built from the trip database.
' Main reads command-line switches, opens the database, loads unit settings and label
' translations, then renders one cover report for the whole date range. For each trip it also
' renders a stage-photo report and a log-details report through ReportViewer local reports. Each
' report definition is read from an embedded RDLC, rewritten with translated labels and optional
' custom pictures, and loaded; one shared handler gives every subreport its table from a dataset
' builder. The rendered pages collect in queues, and Main writes them out in order as 001.jpg,
' 002.jpg and so on.
#Region "Imports"

Imports System.IO
Imports System.Reflection
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Microsoft.Reporting.WinForms
Imports System.Xml
Imports System.IO.Path
Imports System.Text


#End Region

Module mStart

#Region "Windows API"
    ''' <summary>
    ''' Win32 PostMessage, used only in Main's Finally block to tell the window whose handle came in
    ''' with -Sender that generation has ended. It queues the message and returns without waiting
    ''' for the window.
    ''' </summary>
    Private Declare Auto Function PostMessage Lib "user32" (
                                      ByVal hWnd As IntPtr,
                                      ByVal Msg As Integer,
                                      ByVal wParam As Integer,
                                      ByVal lParam As Integer) As Boolean

    ''' <summary>
    ''' Standard window message that asks the target window to close.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
#End Region

#Region "Members"

    Private _LangID As Integer

    ''' <summary>
    ''' Tour name kept in the hex form that SerializeString produces. -Toern must supply the same
    ''' encoding, and every use passes the value through NormalizeString first. For example, "Ab" is
    ''' stored as "4162".
    ''' </summary>
    Friend _Toern As String = SerializeString("Mallorca")
    ''' <summary>
    ''' Default range, replaced by -VonDZ and -BisDZ. The range selects the trips, crew, ships and
    ''' weather used in every report.
    ''' </summary>
    Friend _VonDZ As DateTime = New DateTime(2008, 5, 2)
    Friend _BisDZ As DateTime = New DateTime(2008, 5, 10)
    ''' <summary>
    ''' Passed to the log-details query as the autolog switch. -ViewAutolog 1 sets it, and any other
    ''' number clears it.
    ''' </summary>
    Friend _ViewAutolog As Boolean = True
    ''' <summary>
    ''' 1: Icon, 2: Pfeile vollständig, 3: Pfeile reduziert, 4: Numerischer Wert
    ''' </summary>
    ''' <remarks></remarks>
    Friend _ViewWetter As Integer = 1
    ''' <summary>
    ''' Root folder for output; Main creates a timestamped subfolder beneath it. -TargetPath is
    ''' decoded with NormalizeString when parsed, so that switch must be hex-encoded in the same way
    ''' as the tour name.
    ''' </summary>
    Friend _TargetPath As String = "C:\Temp"
    ''' <summary>
    ''' Label texts that Main loads. They are used both to patch report definitions and by
    ''' GetTranslation, so report definitions built before Main loads them would stay untranslated.
    ''' </summary>
    Private _Translations As List(Of DV_Translation) = New List(Of DV_Translation)

    ''' <summary>
    ''' Trips in the date range, in the order the database returns them. That order fixes the order
    ''' of the stage-photo and log pages.
    ''' </summary>
    Private Trips As List(Of DV_TripDetails)
    ''' <summary>
    ''' Set by -Enterprise 1. It enables external images in every report and lets SetExternalPicture
    ''' substitute custom pictures.
    ''' </summary>
    Private _Enterprise As Boolean = False
    Private _Debug As Integer = 0
    ''' <summary>
    ''' Connector opened in Main from the -db path. Every dataset builder uses it, so none of them
    ''' may run before Main creates it.
    ''' </summary>
    Private db As DatabaseConnectorBase
    ''' <summary>
    ''' Window handle from -Sender. It stays zero when the switch is missing, and then no close
    ''' message is posted.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero
#End Region

#Region "Global Members"

    ''' <summary>
    ''' These are defaults only. Main overwrites all six units with the configured values before any
    ''' report renders, and the log-details builder formats its display columns with them.
    ''' </summary>
    Friend _DistanceUnit As eLabelID = eLabelID.Unit_Distance_nm
    Friend _LuftdruckUnit As eLabelID = eLabelID.Unit_Luftdruck_hPa
    Friend _TemperaturUnit As eLabelID = eLabelID.Unit_Temperatur_C
    Friend _WaterDepthUnit As eLabelID = eLabelID.Unit_Depth_Feet
    Friend _WindspeedUnit As eLabelID = eLabelID.Unit_WindSpeed_kn
    Friend _SpeedUnit As eLabelID = eLabelID.Unit_Speed_kn

    ''' <summary>
    ''' Typed datasets created and initialised in InitializeComponent. The builders below create
    ''' fresh instances of the same types and fill those instead.
    ''' </summary>
    Friend WithEvents ds_TripDetails As ds_TripDetails
    Friend WithEvents ds_LogDetails As ds_LogDetails
    Friend WithEvents ds_Equipment As ds_Equipment
    Friend WithEvents ds_Tanks As ds_Tanks
    Friend WithEvents ds_GesCrew As ds_Mannschaft
    Friend WithEvents ds_Besegelung As ds_Besegelung
    Friend WithEvents ds_Strom As ds_Strom
    Friend WithEvents ds_Schiffe As ds_Schiffe
    Friend WithEvents ds_Deckblatt As ds_Deckblatt
    Friend WithEvents ds_Antrieb As ds_Antrieb
    Friend WithEvents ds_Wetter As ds_Wetter
    Friend WithEvents ds_WetterValue As ds_WetterValue
    Friend WithEvents ds_Segelkilometer As ds_Segelkilometer
    Friend WithEvents ds_Etappenfoto As ds_Etappenfoto
    Friend WithEvents ds_Engine As ds_Engine

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Ship name and drive type for the whole range. Main passes its two fields to the ship-info
    ''' query; the name then becomes the Ship parameter, and the drive type picks the sail or motor
    ''' subreport layouts.
    ''' </summary>
    Private ShipInfo As TShipInfo = New TShipInfo

    Private RegSoftware As String = "SOFTWARE"
    Private Manufacturer As String = "OBLEVIO GmbH"
    Private ProduktName As String = "TripCon"
    Private KeyPath As String = RegSoftware & "\" & Manufacturer & "\" & ProduktName

    ''' <summary>
    ''' Running totals across trips. They grow only when a Segelkilometer subreport is processed,
    ''' and the GesamtKilometer subreport reads them. They are never reset.
    ''' </summary>
    Private GesMotor_NM As Double = 0
    Private GesSegel_NM As Double = 0


    ''' <summary>
    ''' Each inner queue holds the JPEG pages of one rendered report in page order, and the outer
    ''' queue holds one entry per rendered report. The cover queue gets a single entry, while the
    ''' stage-photo and log queues get one entry per trip, both in the same trip order.
    ''' </summary>
    Private _Deckblatt As Queue(Of Queue(Of Byte())) = New Queue(Of Queue(Of Byte()))
    Private _Etappenfoto As Queue(Of Queue(Of Byte())) = New Queue(Of Queue(Of Byte()))
    Private _LogDetails As Queue(Of Queue(Of Byte())) = New Queue(Of Queue(Of Byte()))
    ''' <summary>
    ''' Settings for the image renderer: JPEG output at 200 dpi horizontally and vertically. The
    ''' renderer asks CreateStream for a separate stream for each page.
    ''' </summary>
    Dim deviceInfo As String = "<DeviceInfo>" +
        "<OutputFormat>JPEG</OutputFormat>" +
        "<DpiX>200</DpiX>" +
        "<DpiY>200</DpiY>" +
        "</DeviceInfo>"
    ''' <summary>
    ''' Source of the embedded RDLC resources loaded by GetCustomizedReportDefinition.
    ''' </summary>
    Dim asm As Assembly = Assembly.GetExecutingAssembly()

#End Region

#Region "Designer generated code"

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim ReportDataSource4 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        ds_TripDetails = New ds_TripDetails()
        ds_LogDetails = New ds_LogDetails()
        ds_Equipment = New ds_Equipment()
        ds_Tanks = New ds_Tanks()
        ds_GesCrew = New ds_Mannschaft()
        ds_Besegelung = New ds_Besegelung()
        ds_Strom = New ds_Strom()
        ds_Schiffe = New ds_Schiffe()
        ds_Deckblatt = New ds_Deckblatt()
        ds_Antrieb = New ds_Antrieb()
        ds_Wetter = New ds_Wetter()
        ds_WetterValue = New ds_WetterValue()
        ds_Segelkilometer = New ds_Segelkilometer()
        ds_Etappenfoto = New ds_Etappenfoto()
        ds_Engine = New ds_Engine()
        CType(ds_TripDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_LogDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Equipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Tanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_GesCrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Besegelung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Strom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Schiffe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Deckblatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Antrieb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Wetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_WetterValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Segelkilometer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Etappenfoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ds_Engine, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ds_TripDetails
        '
        ds_TripDetails.DataSetName = "ds_TripDetails"
        ds_TripDetails.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_LogDetails
        '
        ds_LogDetails.DataSetName = "ds_LogDetails"
        ds_LogDetails.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Equipment
        '
        ds_Equipment.DataSetName = "ds_Equipment"
        ds_Equipment.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Tanks
        '
        ds_Tanks.DataSetName = "ds_Tanks"
        ds_Tanks.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_GesCrew
        '
        ds_GesCrew.DataSetName = "ds_GesCrew"
        ds_GesCrew.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Besegelung
        '
        ds_Besegelung.DataSetName = "ds_Besegelung"
        ds_Besegelung.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Strom
        '
        ds_Strom.DataSetName = "ds_Strom"
        ds_Strom.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Schiffe
        '
        ds_Schiffe.DataSetName = "ds_Schiffe"
        ds_Schiffe.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Deckblatt
        '
        ds_Deckblatt.DataSetName = "ds_Deckblatt"
        ds_Deckblatt.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Antrieb
        '
        ds_Antrieb.DataSetName = "ds_Antrieb"
        ds_Antrieb.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Wetter
        '
        ds_Wetter.DataSetName = "ds_Wetter"
        ds_Wetter.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_WetterValue
        '
        ds_WetterValue.DataSetName = "ds_WetterValue"
        ds_WetterValue.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Segelkilometer
        '
        ds_Segelkilometer.DataSetName = "ds_Segelkilometer"
        ds_Segelkilometer.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Etappenfoto
        '
        ds_Etappenfoto.DataSetName = "ds_Etappenfoto"
        ds_Etappenfoto.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ds_Engine
        '
        ds_Engine.DataSetName = "ds_Engine"
        ds_Engine.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        CType(ds_TripDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_LogDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Equipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Tanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_GesCrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Besegelung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Strom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Schiffe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Deckblatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Antrieb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Wetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_WetterValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Segelkilometer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Etappenfoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ds_Engine, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Releases the component container only when called with True. Main calls it from its Finally
    ''' block, so it runs both after success and after a caught error.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
    End Sub

#End Region

#Region "Data Sets"


    ''' <summary>
    ''' Cache of drive entries keyed first by trip ID and then by log ID. Each trip is loaded from
    ''' the database once and reused for every log entry's Antrieb subreport.
    ''' </summary>
    Private dictAntrieb As Dictionary(Of Integer, Dictionary(Of Integer, List(Of TDrive))) = New Dictionary(Of Integer, Dictionary(Of Integer, List(Of TDrive)))
    ''' <summary>
    ''' Builds the table for the Antrieb subreport of one log entry. The first request for a trip
    ''' loads all of that trip's drives, and later requests for that trip read from the cache.
    ''' </summary>
    Private Function getDatasetAntrieb(TripID As Integer, logid As Integer) As ds_Antrieb
        Dim ds As ds_Antrieb = New ds_Antrieb

        If Not dictAntrieb.ContainsKey(TripID) Then
            dictAntrieb.Add(TripID, db.Logentries.getAntriebByTripId(TripID))
        End If

        ' A log ID without drive entries yields an empty table rather than an error.
        If dictAntrieb.ContainsKey(TripID) AndAlso dictAntrieb(TripID).ContainsKey(logid) Then
            Dim lstDrive = dictAntrieb(TripID)(logid)
            Dim dt As DataTable = ds.Tables(0)
            For Each drv As TDrive In lstDrive
                Dim dr As DataRow = dt.NewRow
                dr("LogID") = drv.LogID
                dr("Header") = drv.Comment
                dr("Status") = drv.Status
                dr("Anzeigen") = drv.Type
                dt.Rows.Add(dr)
            Next

        End If

        Return ds
    End Function

    ''' <summary>
    ''' Produces one row per sail of the ship, holding the sail name and, where set, its reef type.
    ''' </summary>
    Private Function getDatasetBesegelung(ShipID As Integer) As ds_Besegelung
        Dim ds As ds_Besegelung = New ds_Besegelung

        Dim lstSegel As List(Of DV_ShipSail) = db.ShipSails.GetListeShipSails(ShipID)

        Dim dt As DataTable = ds.Tables(0)
        For Each Sail As DV_ShipSail In lstSegel
            Dim dr As DataRow = dt.NewRow
            ' The reef type is appended unless its label is Label_Reff_None.
            Dim Segelbez As String = Sail.SailNameReduced.Sail
            If Not Sail.SailNameReduced.ReefTypeLabelID = eLabelID.Label_Reff_None Then
                Segelbez = Segelbez & " - " & Sail.SailNameReduced.ReefType
            End If
            dr("Segel") = Segelbez
            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Produces one row per engine of the ship, holding only its comment text.
    ''' </summary>
    Private Function getDatasetEngine(ShipID As Integer) As ds_Engine
        Dim ds As ds_Engine = New ds_Engine

        Dim lstEngine As List(Of DC_Engine) = db.Engine.GetListeEngine(ShipID)
        Dim dt As DataTable = ds.Tables(0)
        For Each e As DC_Engine In lstEngine
            Dim dr As DataRow = dt.NewRow
            dr("Engine") = e.Comment
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Produces a single row whose Equipment column joins all equipment entries with a comma and a
    ''' space, so entries A, B and C give "A, B, C".
    ''' </summary>
    Private Function getDatasetEquipment(ShipID As Integer) As ds_Equipment
        Dim ds As ds_Equipment = New ds_Equipment
        Dim lstShipconfig As List(Of DV_ShipConfig) = db.ShipConfig.GetListeShipConfigByShip(ShipID)
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        Dim InpString = String.Empty

        ' The loop stops one item short of the end so that the last item gets no separator. With
        ' one item, 0 To -1 runs no iterations and only the line after the loop adds it.
        For counter As Integer = 0 To lstShipconfig.Count - 2
            InpString = InpString & lstShipconfig(counter).Equipment.ToString & ", "
        Next
        ' An empty list still yields one row, holding an empty string.
        If lstShipconfig.Count > 0 Then
            InpString = InpString & lstShipconfig(lstShipconfig.Count - 1).Equipment.ToString
        End If


        dr("Equipment") = InpString
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' Builds the single row for a trip's stage-photo page: photo bytes, start and end times,
    ''' places, area and comment.
    ''' </summary>
    Private Function getDatasetEtappenfoto(ByVal TripID As Integer) As ds_Etappenfoto

        Dim ds As ds_Etappenfoto = New ds_Etappenfoto
        Dim etf As DC_Etappenfoto = db.Binary.GetEtappenfotoByTripID(TripID)

        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow

        ' An empty photo stream is stored as Nothing, so the report shows no image instead of
        ' trying to decode zero bytes.
        If (etf.Foto.Length > 0) Then
            dr("Value") = etf.Foto.ToArray()
        Else
            dr("Value") = Nothing
        End If

        dr("Trip_Startzeit") = etf.Trip_Startzeit
        dr("Trip_Endezeit") = etf.Trip_EndeZeit
        dr("Trip_Startort") = etf.Trip_Startort
        dr("Trip_Zielort") = etf.Trip_Zielort
        dr("Revier") = etf.Revier
        dr("Comment") = etf.Comment
        dt.Rows.Add(dr)

        Return ds

    End Function

    ''' <summary>
    ''' Produces one row per crew member found for the date range. A missing or empty photo stream
    ''' becomes Nothing.
    ''' </summary>
    Private Function getDatasetMannschaft(ByVal vondz As DateTime, ByVal bisdz As DateTime) As ds_Mannschaft
        Dim ds As ds_Mannschaft = New ds_Mannschaft

        Dim lstCrewEB As List(Of DC_Person) = db.Crew.GetListeCrew(vondz, bisdz)

        Dim dt As DataTable = ds.Tables(0)
        For Each person As DC_Person In lstCrewEB
            Dim dr As DataRow = dt.NewRow
            dr("ID") = person.ID
            dr("Lastname") = person.LastName

            dr("FirstName") = person.FirstName
            Dim ms As MemoryStream = person.Foto
            If (Not ms Is Nothing) AndAlso (ms.Length > 0) Then
                dr("Picture") = ms.ToArray()
            Else
                dr("Picture") = Nothing
            End If
            dr("Email") = person.Email
            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Builds the log-details table for one trip. The query receives the autolog switch and the
    ''' filter, and with the Current filter any inactive entries that still come back are dropped
    ''' here as well.
    ''' </summary>
    Private Function getDatasetLogDetails(ByVal TripID As Integer, ByVal filter As eLCLogentryFilter) As ds_LogDetails
        Dim lstLogDetails As List(Of LC_LogDetails) = db.Logentries.LC_GetLogDetailsByTripId(TripID, _ViewAutolog, filter)
        Dim ds As ds_LogDetails = New ds_LogDetails
        ' No entries gives an empty table, and the report then renders without detail rows.
        If lstLogDetails.Count = 0 Then Return ds

        Dim dt As DataTable = ds.Tables(0)

        For Each ld As LC_LogDetails In lstLogDetails
            If ld.Active = eActive.INactive And filter = eLCLogentryFilter.Current Then
                Continue For
            End If

            Dim dr As DataRow = dt.NewRow
            dr("TripID") = ld.TripID
            dr("LogID") = ld.LogID
            dr("Triplog_NM") = ld.Triplog_NM
            ' Nullable values are written as DBNull when absent, so report expressions can test
            ' them for null.
            If ld.MotorStatus.HasValue Then
                dr("MotorStatus") = ld.MotorStatus.Value
            Else
                dr("MotorStatus") = DBNull.Value
            End If

            dr("Trip_Startzeit") = ld.Trip_Startzeit
            dr("Trip_Endezeit") = ld.Trip_Endezeit
            dr("Trip_Startort") = ld.Trip_Startort
            dr("Trip_Zielort") = ld.Trip_Zielort
            dr("Revier") = ld.Revier
            dr("TripDZ") = ld.TripDZ
            dr("Logevent") = ld.Logevent
            dr("Logwriter_Lastname") = ld.Logwriter_Lastname
            dr("Logwriter_Firstname") = ld.Logwriter_Firstname
            If ld.Latitude.HasValue Then
                dr("Latitude") = ld.Latitude.Value
            Else
                dr("Latitude") = DBNull.Value
            End If
            If ld.Longitude.HasValue Then
                dr("Longitude") = ld.Longitude.Value
            Else
                dr("Longitude") = DBNull.Value
            End If
            dr("CoG") = ld.CoG
            dr("Seegang") = ld.Seegang
            dr("Bewoelkung") = ld.Bewoelkung
            dr("Niederschlag") = ld.Niederschlag
            dr("Sicht") = ld.Sicht

            ' A zero-length snapshot is stored as Nothing, so no image is rendered for it.
            If (ld.FirstSnapShot.Length < 1) Then
                dr("FirstSnapShot") = Nothing
            Else
                dr("FirstSnapshot") = ld.FirstSnapShot
            End If

            dr("Status") = ld.Status
            dr("Comment") = ld.Comment

            ' The entry itself produces these display strings in the units loaded from the
            ' configuration in Main. Changing a unit there therefore changes every formatted
            ' column.
            dr("View_Triplog") = ld.getFormattedDistance(_DistanceUnit)
            dr("SoG") = ld.getFormattedSpeed(_SpeedUnit)
            dr("Wind") = ld.getWindspeedAndDirection(_WindspeedUnit)
            dr("Wassertiefe") = ld.getFormattedWassertiefe(_WaterDepthUnit)
            dr("Luftdruck") = ld.getFormattedLuftdruck(_LuftdruckUnit)
            dr("Lufttemp") = ld.getFormattedLuftTemperature(_TemperaturUnit)
            dt.Rows.Add(dr)
        Next

        Return ds

    End Function

    ''' <summary>
    ''' Produces one row per ship active within the range. Dimensions are formatted to two decimals
    ''' followed by the unit text, so a width of 3.5 becomes "3.50" plus that text.
    ''' </summary>
    Private Function getDatasetSchiffe(ByVal vondz As DateTime, ByVal bisdz As DateTime) As ds_Schiffe
        Dim ds As ds_Schiffe = New ds_Schiffe
        Dim lstSchiffe As List(Of DC_Ship) = db.Ships.GetActiveShipByFromTo(vondz, bisdz)

        Dim dt As DataTable = ds.Tables(0)
        For Each Schiff As DC_Ship In lstSchiffe
            Dim dr As DataRow = dt.NewRow
            Dim SchiffCounter As Integer = db.Ships.GetShipCount(vondz, bisdz)
            dr("ShipID") = Schiff.ID
            dr("TypeOfDrive") = Schiff.TypeOfDrive
            dr("ShipName") = Schiff.ShipName
            dr("ShipType") = Schiff.ShipType
            dr("Number") = Schiff.Number
            dr("WoA") = String.Format("{0:0.00} {1}", Schiff.WoA, Converter.GetText(eLabelID.Unit_m))
            dr("LoA") = String.Format("{0:0.00} {1}", Schiff.LoA, Converter.GetText(eLabelID.Unit_m))
            dr("Kielart") = Schiff.Keeltype
            dr("Tiefgang") = String.Format("{0:0.00} {1}", Schiff.Draft_Max, Converter.GetText(eLabelID.Unit_m))
            dr("PassHeight") = String.Format("{0:0.00} {1}", Schiff.PassHeight, Converter.GetText(eLabelID.Unit_m))

            ' Ship image bytes. A zero-length stream becomes Nothing, so the picture stays empty.
            Dim ms As MemoryStream = db.Ships.getShipImage(Schiff.ID)
            If ms.Length > 0 Then
                dr("Picture") = ms.ToArray()
            Else
                dr("Picture") = Nothing
            End If
            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Builds a single row from the running totals, with Gesamt_NM as their sum; 12.5 motor and 30
    ''' sail give 42.5. The values depend on how many Segelkilometer subreports were processed
    ''' before this call.
    ''' </summary>
    Private Function getDatasetGesamtKilometer() As DataSet
        Dim ds As ds_Segelkilometer = New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        dr("Motor_NM") = GesMotor_NM
        dr("Segel_NM") = GesSegel_NM
        dr("Gesamt_NM") = GesMotor_NM + GesSegel_NM
        dt.Rows.Add(dr)
        Return ds
    End Function

    ''' <summary>
    ''' Builds a single row whose total is computed from the sail and motor parts, so 20 sail and 5
    ''' motor give a total of 25.
    ''' </summary>
    Private Function getDatasetSegelkilometer(ByVal Gesamt_NM As Double, ByVal Segel_NM As Double, ByVal Motor_NM As Double) As ds_Segelkilometer
        Dim ds As ds_Segelkilometer = New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        dr("Gesamt_NM") = Segel_NM + Motor_NM
        dr("Segel_NM") = Segel_NM
        dr("Motor_NM") = Motor_NM
        dt.Rows.Add(dr)
        Return ds

    End Function

    ''' <summary>
    ''' Produces one row per tank reservoir of the ship, holding its name.
    ''' </summary>
    Private Function getDatasetTanks(ByVal ShipID As Integer) As ds_Tanks
        Dim ds As ds_Tanks = New ds_Tanks

        Dim lstTanks As List(Of DV_Reservoir) = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Tanks)

        Dim dt As DataTable = ds.Tables(0)
        For Each Tank As DV_Reservoir In lstTanks
            Dim dr As DataRow = dt.NewRow

            dr("Tanks") = Tank.Name

            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Produces one row per power-supply reservoir of the ship, holding its name.
    ''' </summary>
    Private Function getDatasetStrom(ByVal ShipID As Integer) As ds_Strom
        Dim ds As ds_Strom = New ds_Strom

        Dim lstStrom As List(Of DV_Reservoir) = _
            db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Stromversorgung)

        Dim dt As DataTable = ds.Tables(0)
        For Each Strom As DV_Reservoir In lstStrom
            Dim dr As DataRow = dt.NewRow

            dr("Strom") = Strom.Name

            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Cache for getDatasetTripDetails. It is filled on the first call and reused by the cover
    ''' report and the TU_Details subreport.
    ''' </summary>
    Dim trip_details As ds_TripDetails

    Private Function getDatasetTripDetails(ByVal vondz As DateTime, ByVal bisdz As DateTime) As ds_TripDetails
        ' After the first call the cached dataset is returned, so later calls ignore their date
        ' arguments. Every caller in this module passes the same range.
        If IsNothing(trip_details) Then

            Dim TU As String = Converter.GetText(eLabelID.YachtType_SY)
            Dim Alpha As String = Converter.GetText(eLabelID.YachtType_MY)
            Dim ds As ds_TripDetails = New ds_TripDetails
            Dim lstTrips As List(Of DV_TripDetails) = db.Trips.GetListeTrips(vondz, bisdz)

            Dim dt As DataTable = ds.Tables(0)
            For Each Trip As DV_TripDetails In lstTrips
                Dim dr As DataRow = dt.NewRow
                dr("TripID") = Trip.ID
                dr("VonDZ") = Trip.StartDZ
                dr("BisDZ") = Trip.ZielDZ
                dr("Startort") = Trip.FromLocation
                dr("Zielort") = Trip.ToLocation
                dr("Revier") = Trip.Revier
                ' Motor trips get the motor yacht text before the ship name. All other drive
                ' types get the sailing yacht text.
                dr("Schiffsname") = IIf(Trip.TypeOfDrive = eDriveType.Motor, Alpha & " " & Trip.ShipName, TU & " " & Trip.ShipName)
                dr("Territory") = Trip.Revier
                dr("TypeOfDrive") = Trip.TypeOfDrive
                dt.Rows.Add(dr)
            Next

            trip_details = ds
        End If
        Return trip_details
    End Function

    ''' <summary>
    ''' Builds a single row for one weather report. When an image exists the row holds the image
    ''' bytes with the image value type; otherwise it holds the text value with the text type.
    ''' </summary>
    Private Function getDatasetWetterImage_Text(ByVal WetterID As Integer) As ds_WetterValue
        Dim ds As ds_WetterValue = New ds_WetterValue
        Dim wea As DC_Weather = db.Weather.GetWeather(WetterID)

        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        If Not wea.ValueImage Is Nothing Then
            dr("ValueType") = eWeatherValueType.image
            dr("Value") = wea.ValueImage.ToArray()
        Else
            dr("ValueType") = eWeatherValueType.txt
            dr("TextValue") = wea.ValueTxt
        End If

        dr("ReportDZ") = wea.ReportDZ
        dr("Comment") = wea.Comment


        dt.Rows.Add(dr)

        Return ds
    End Function

    ''' <summary>
    ''' Produces one row per weather report in the range, with its time, value type, comment and ID.
    ''' </summary>
    Private Function getDatasetWetter(ByVal vondz As DateTime, ByVal bisdz As DateTime) As ds_Wetter
        Dim ds As ds_Wetter = New ds_Wetter

        Dim lstWetter As List(Of DC_Weather) = db.Weather.GetListeWeather(vondz, bisdz)

        Dim dt As DataTable = ds.Tables(0)
        For Each wea As DC_Weather In lstWetter
            Dim dr As DataRow = dt.NewRow
            dr("ReportDZ") = wea.ReportDZ
            dr("ValueType") = wea.ValueType
            dr("Comment") = wea.Comment
            dr("ID") = wea.ID
            dt.Rows.Add(dr)
        Next

        Return ds
    End Function

#End Region

#Region "Software Setup"

    ''' <summary>
    ''' Returns 0 when the text is not a valid integer, because TryParse leaves Result at 0 on
    ''' failure.
    ''' </summary>
    Friend Function StrToInt(ByVal Value As String) As Integer
        Dim Result As Integer = 0
        Int32.TryParse(Value, Result)

        Return Result
    End Function

    ''' <summary>
    ''' Encodes each character as two uppercase hex digits of its character code, so "Ab" becomes
    ''' "41" followed by "62", giving "4162".
    ''' </summary>
    Private Function SerializeString(ByVal Text As String) As String
        Dim Result As String = ""

        If Not Text = String.Empty Then
            For LCV As Integer = 1 To Text.Length
                Result &= Asc(Mid(Text, LCV, 1)).ToString("X2")
            Next
        Else
            ' An empty input encodes as "20", which NormalizeString turns back into a single
            ' space.
            Result = CInt(32).ToString("X2")
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Reverses SerializeString by reading two hex digits at a time with the 1-based Mid, so "4162"
    ''' gives "Ab". Empty input or an odd number of digits returns an empty string, and a pair that
    ''' is not valid hex throws.
    ''' </summary>
    Friend Function NormalizeString(ByVal Code As String) As String
        Dim Result As String = ""

        If Not Code = String.Empty AndAlso Code.Length Mod 2 = 0 Then
            For LCV As Integer = 1 To Code.Length Step 2
                Result &= Chr(Convert.ToInt32(Mid(Code, LCV, 2), 16))
            Next
        End If

        Return Result
    End Function

#End Region

#Region "Generator"

    ''' <summary>
    ''' Runs on a single-threaded apartment thread, which WinForms components such as ReportViewer
    ''' expect.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        ' The typed datasets are created before anything else runs.
        mStart.InitializeComponent()
        Dim asCmdLine() As String = Environment.GetCommandLineArgs()

        Dim dbPath As String = String.Empty
        Dim trip As DV_TripDetails = Nothing

        ' Arguments come in key/value pairs starting at index 1, because index 0 is the program
        ' path. Each key must be followed by its value, and keys match regardless of case, so
        ' "-VONDZ" selects the -VonDZ branch.
        If Not IsNothing(asCmdLine) AndAlso asCmdLine.Length > 1 Then
            Dim CmdLine As String
            Dim CmdCount As Integer = asCmdLine.Length - 1
            For LCV As Integer = 1 To CmdCount Step 2
                CmdLine = asCmdLine(LCV).ToLower
                Select Case CmdLine

                    Case "-Toern".ToLower
                        _Toern = asCmdLine(LCV + 1)

                    Case "-VonDZ".ToLower
                        ' Dates arrive as UTC strings and are turned into DateTime by the
                        ' converter.
                        _VonDZ = Converter.UtcStringToDateTime(asCmdLine(LCV + 1))

                    Case "-BisDZ".ToLower
                        _BisDZ = Converter.UtcStringToDateTime(asCmdLine(LCV + 1))

                    Case "-ViewAutolog".ToLower
                        ' Only the value 1 enables the flag; the value must still be numeric, or
                        ' CInt throws.
                        _ViewAutolog = CInt(asCmdLine(LCV + 1)) = 1

                    Case "-Sender".ToLower
                        ' The handle arrives as a decimal number that must fit into an Integer.
                        HWND_Sender = New IntPtr(CInt(asCmdLine(LCV + 1)))

                    Case "-ViewWetter".ToLower
                        _ViewWetter = CInt(asCmdLine(LCV + 1))

                    Case "-TargetPath".ToLower
                        ' The path is decoded here, so _TargetPath holds a plain path while _Toern
                        ' stays encoded.
                        _TargetPath = NormalizeString(asCmdLine(LCV + 1))

                    Case "-Debug".ToLower
                        _Debug = CInt(asCmdLine(LCV + 1))

                    Case "-LangID".ToLower
                        _LangID = CInt(asCmdLine(LCV + 1))

                    Case "-Enterprise".ToLower
                        _Enterprise = CInt(asCmdLine(LCV + 1)) = 1

                    Case "-db".ToLower
                        dbPath = asCmdLine(LCV + 1)

                    Case Else
                        ' An unknown key is reported and skipped together with the following
                        ' argument, which keeps the pairing intact.
                        Console.WriteLine(String.Format("unbekannter Parameter '{0}'", CmdLine))
                End Select
            Next

        End If

        ' When -db is missing, an empty path is passed and the connector decides what it means.
        db = New DatabaseConnectorBase(dbPath)
        db.InitTranslations()

        Console.WriteLine(String.Format("Toern: {0}", NormalizeString(_Toern)))
        Console.WriteLine(String.Format("VonDZ: {0:yyyy.MM.dd HH:mm:ss}", Converter.convertDateTime(_VonDZ)))
        Console.WriteLine(String.Format("BisDZ: {0:yyyy.MM.dd HH:mm:ss}", Converter.convertDateTime(_BisDZ)))
        Console.WriteLine(String.Format("ViewAutolog: {0}", _ViewAutolog))
        Console.WriteLine(String.Format("ViewWetter: {0}", _ViewWetter))
        Console.WriteLine(String.Format("OutPath: {0}", _TargetPath))


        ' Units come from the stored configuration and replace the defaults for all formatted log
        ' values.
        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed

        ' Loads the label texts by ID range, then adds a second set selected by the text "(248)".
        ' GetTranslation returns the first match, so an ID present in both sets uses the text from
        ' the range.
        _Translations = db.ReportTableReport.loadReportTranslation(57500, 57599)
        _Translations.AddRange(db.ReportTableReport.loadReportTranslation("(248)"))

        ' Errors during rendering or writing are printed, and the console waits for Enter. The
        ' Finally block still notifies the sender and disposes.
        Try


            ' With no trips in the range nothing is rendered or written, and no folder is created.
            Trips = db.Trips.GetListeTrips(_VonDZ, _BisDZ)
            If Trips.Count > 0 Then

                ' This must run before GenerateDeckblatt, because the ship name becomes a report
                ' parameter and the drive type chooses the subreport layouts.
                db.Ships.getShipInfoByTripFromToDZ(_VonDZ, _BisDZ, ShipInfo.ShipName, ShipInfo.DriveType)

                GenerateDeckblatt()

                Dim firstTripID As String = String.Empty

                ' The stage photo and the log details are rendered in turn for each trip, so their
                ' two queues hold entries in the same trip order.
                For Each trip In Trips
                    GenerateEtappenfoto(trip.ID)
                    GenerateLogDetails(trip.ID)
                Next

                ' The folder name is the local time as yyyyMMdd_HHmmss, an underscore and the
                ' decoded tour name. Characters that are invalid in file names become underscores,
                ' so a tour called "A/B" yields "A_B".
                Dim outPath As String = String.Format("{0:yyyyMMdd_HHmmss}_{1}", Now, NormalizeString(_Toern))
                For Each c As Char In GetInvalidFileNameChars()
                    outPath = outPath.Replace(c, "_"c)
                Next
                outPath = Combine(_TargetPath, outPath)

                ' CreateDirectory also creates any missing parent folders.
                If (Not Directory.Exists(outPath)) Then
                    Directory.CreateDirectory(outPath)
                End If

                Dim fi As String
                ' One counter numbers all pages across all reports, using three digits with
                ' leading zeros. Page 7 becomes "007.jpg", and above 999 the name grows to four
                ' digits.
                Dim counter As Integer = 1
                For Each Page As Queue(Of Byte()) In _Deckblatt
                    For Each bytes As Byte() In Page
                        fi = Combine(outPath, String.Format("{0:000}.jpg", counter))
                        ' FileMode.Create overwrites an existing file of the same name.
                        Using fs As FileStream = New FileStream(fi, FileMode.Create)
                            fs.Write(bytes, 0, bytes.Length)
                            fs.Close()
                        End Using
                        counter = counter + 1
                    Next
                Next

                ' For each trip the stage-photo pages come first, followed by the log-detail pages
                ' dequeued from the matching position of the log queue. This works because both
                ' queues hold one entry per trip in the same order.
                For Each Page As Queue(Of Byte()) In _Etappenfoto
                    Dim deque As Queue(Of Byte()) = _LogDetails.Dequeue
                    For Each bytes As Byte() In Page
                        fi = Combine(outPath, String.Format("{0:000}.jpg", counter))
                        Using fs As FileStream = New FileStream(fi, FileMode.Create)
                            fs.Write(bytes, 0, bytes.Length)
                            fs.Close()
                        End Using
                        counter = counter + 1
                    Next
                    For Each bytes As Byte() In deque
                        fi = Combine(outPath, String.Format("{0:000}.jpg", counter))
                        Using fs As FileStream = New FileStream(fi, FileMode.Create)
                            fs.Write(bytes, 0, bytes.Length)
                            fs.Close()
                        End Using
                        counter = counter + 1
                    Next
                Next

                ' Opens the first page with the shell's default program for JPEG files.
                fi = Combine(outPath, "001.jpg")
                If File.Exists(fi) Then
                    Process.Start(fi)
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(trip.ID)
            Console.WriteLine()
            Console.WriteLine(ex.ToString)
            Console.WriteLine()
            Console.WriteLine("Enter drücken, um fortzusetzen")
            Console.ReadLine()
        Finally
            ' Lets the launching window know that the generator has finished, whatever the
            ' outcome.
            If HWND_Sender <> IntPtr.Zero Then
                PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
            End If
            Dispose(True)
        End Try


    End Sub

    ' Routine to provide to the report renderer, in order to
    ' save an image for each page of the report.
    Private Function CreateStream(name As String, fileNameExtension As String, _
        encoding As System.Text.Encoding, _
        mimeType As String, willSeek As Boolean) As Stream

        ' Each page the renderer produces asks for a new stream, and adding it to _Streams keeps
        ' the pages in render order.
        Dim stream As Stream = New MemoryStream()
        _Streams.Add(stream)
        Return stream

    End Function

    ''' <summary>
    ''' Renders the report to images through CreateStream and copies every page stream into a byte
    ''' array appended to PageQueue. It then disposes and empties _Streams, so the next report
    ''' starts with none.
    ''' </summary>
    Private Sub GenerateReport(ByVal rv As ReportViewer, ByVal PageQueue As Queue(Of Byte()))
        Dim warnings As Warning() = Nothing

        ' Render the report to streams as specified in device info.
        rv.LocalReport.Render("Image", deviceInfo,
                            AddressOf CreateStream,
                            warnings)


        For Each stream As MemoryStream In _Streams

            ' Set the stream position to the beginning.
            stream.Position = 0
            ' VB array bounds are inclusive, so Length - 1 as the upper bound gives exactly Length
            ' bytes.
            Dim bytes(stream.Length - 1) As Byte
            stream.Read(bytes, 0, bytes.Length)
            PageQueue.Enqueue(bytes)

        Next

        ' The streams are disposed only after all pages have been copied, because the copy loop
        ' reads from them.
        While _Streams.Count > 0
            _Streams(0).Dispose()
            _Streams.RemoveAt(0)
        End While

    End Sub


    ''' <summary>
    ''' Shared between CreateStream and GenerateReport; it holds streams only while one report is
    ''' being rendered and copied.
    ''' </summary>
    Private _Streams As List(Of Stream) = New List(Of Stream)

    ''' <summary>
    ''' Renders the cover report for the whole range and queues its pages as the single entry of
    ''' _Deckblatt. Its main data source is the trip table, and its subreports get their data from
    ''' Handle_SubReportProcessing.
    ''' </summary>
    Private Sub GenerateDeckblatt()

        Using rv As ReportViewer = New ReportViewer

            ' Follows _Enterprise because SetExternalPicture may switch pictures to external file
            ' URLs, which render only with this enabled.
            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim ds As ReportDataSource = New ReportDataSource
            ' The data source name must equal the dataset name that the loaded RDLC expects.
            ds.Name = "ds_TripDetails_LC_GetTripDetails_TU"
            ds.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)
            rv.LocalReport.DataSources.Add(ds)

            LoadReportDeckblatt(rv)

            rv.LocalReport.DisplayName = "Toernbericht"
            ' Subreport data is supplied on demand during Render, so the handler must be attached
            ' before GenerateReport runs.
            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            With rv.LocalReport
                Dim params As List(Of ReportParameter) = New List(Of ReportParameter)

                ' The tour name is decoded for display, and the dates go through the converter's
                ' display conversion.
                params.Add(New ReportParameter("Toern", NormalizeString(_Toern)))
                params.Add(New ReportParameter("VonDZ", Converter.convertDateTime(_VonDZ).ToString))
                params.Add(New ReportParameter("BisDZ", Converter.convertDateTime(_BisDZ).ToString))
                params.Add(New ReportParameter("Ship", ShipInfo.ShipName))
                params.Add(New ReportParameter("LogUnit", Converter.GetText(_DistanceUnit)))
                ' A parameter error is shown in a message box, using the inner exception's text
                ' when there is one, and then rethrown to Main's handler.
                Try
                    .SetParameters(params)
                Catch ex As Exception
                    MsgBox(If(ex.InnerException, ex).Message)
                    Throw
                End Try
            End With

            Dim PageQueue As Queue(Of Byte()) = New Queue(Of Byte())
            GenerateReport(rv, PageQueue)
            _Deckblatt.Enqueue(PageQueue)

        End Using
    End Sub

    ''' <summary>
    ''' Renders one trip's stage-photo report, using the trip ID and distance unit as parameters,
    ''' and appends its pages to _Etappenfoto.
    ''' </summary>
    Private Sub GenerateEtappenfoto(ByVal TripID As Integer)

        Using rv As ReportViewer = New ReportViewer

            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim ds As ReportDataSource = New ReportDataSource
            ds.Name = "ds_Etappenfoto_LC_GetEtappenfoto"
            ds.Value = getDatasetEtappenfoto(TripID).Tables(0)
            rv.LocalReport.DataSources.Add(ds)

            LoadReportEtappenfoto(rv)

            rv.LocalReport.DisplayName = "Törnbericht"
            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            With rv.LocalReport
                Dim params As List(Of ReportParameter) = New List(Of ReportParameter)
                params.Add(New ReportParameter("TripID", TripID.ToString))
                params.Add(New ReportParameter("LogUnit", Converter.GetText(_DistanceUnit)))
                Try
                    .SetParameters(params)
                Catch ex As Exception
                    MsgBox(If(ex.InnerException, ex).Message)
                    Throw
                End Try
            End With

            Dim PageQueue As Queue(Of Byte()) = New Queue(Of Byte())
            GenerateReport(rv, PageQueue)
            _Etappenfoto.Enqueue(PageQueue)

        End Using
    End Sub

    ''' <summary>
    ''' Renders one trip's log details with the Current filter and appends the pages to _LogDetails.
    ''' This report sets no parameters.
    ''' </summary>
    Private Sub GenerateLogDetails(ByVal TripID As Integer)

        Using rv As ReportViewer = New ReportViewer

            rv.LocalReport.EnableExternalImages = _Enterprise

            Dim ds As ReportDataSource = New ReportDataSource
            ds.Name = "ds_LogDetails_LC_GetLogDetails"
            ds.Value = getDatasetLogDetails(TripID, eLCLogentryFilter.Current).Tables(0)
            rv.LocalReport.DataSources.Add(ds)

            LoadReportLogDetails(rv)

            rv.LocalReport.DisplayName = "Törnbericht"
            AddHandler rv.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

            Dim PageQueue As Queue(Of Byte()) = New Queue(Of Byte())
            GenerateReport(rv, PageQueue)
            _LogDetails.Enqueue(PageQueue)

        End Using
    End Sub

#End Region

#Region "ReportDefinition"

    ''' <summary>
    ''' Loads the cover definition and its subreports. Each subreport name is the ReportPath that
    ''' the handler switches on. Sailing ships get the sail layouts for the mileage and ship
    ''' subreports, and every other drive type gets the motor layouts.
    ''' </summary>
    Private Sub LoadReportDeckblatt(ByVal rv As ReportViewer)

        With rv.LocalReport
            .LoadReportDefinition(GetCustomizedReportDefinition("Toernbericht_JPG.Deckblatt.rdlc"))
            .LoadSubreportDefinition("Besegelung", GetCustomizedReportDefinition("Toernbericht_JPG.Besegelung.rdlc"))
            .LoadSubreportDefinition("Engine", GetCustomizedReportDefinition("Toernbericht_JPG.Engine.rdlc"))
            .LoadSubreportDefinition("Equipment", GetCustomizedReportDefinition("Toernbericht_JPG.Equipment.rdlc"))
            .LoadSubreportDefinition("Mannschaft", GetCustomizedReportDefinition("Toernbericht_JPG.Mannschaft.rdlc"))
            .LoadSubreportDefinition("TU_Details", GetCustomizedReportDefinition("Toernbericht_JPG.TU_Details.rdlc"))

            If ShipInfo.DriveType = eDriveType.Segel Then
                .LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernbericht_JPG.GesamtKilometer_Sail.rdlc"))
                .LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernbericht_JPG.Schiffe_Sail.rdlc"))
                .LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernbericht_JPG.Segelkilometer_Sail.rdlc"))
            Else
                .LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernbericht_JPG.GesamtKilometer_Motor.rdlc"))
                .LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernbericht_JPG.Schiffe_Motor.rdlc"))
                .LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernbericht_JPG.Segelkilometer_Motor.rdlc"))
            End If

            .LoadSubreportDefinition("Strom", GetCustomizedReportDefinition("Toernbericht_JPG.Strom.rdlc"))
            .LoadSubreportDefinition("Tanks", GetCustomizedReportDefinition("Toernbericht_JPG.Tanks.rdlc"))
        End With

    End Sub

    ''' <summary>
    ''' Only the GesamtKilometerTrip subreport varies with the drive type.
    ''' </summary>
    Private Sub LoadReportEtappenfoto(ByVal rv As ReportViewer)

        With rv.LocalReport
            .LoadReportDefinition(GetCustomizedReportDefinition("Toernbericht_JPG.Etappenfoto.rdlc"))

            If ShipInfo.DriveType = eDriveType.Segel Then
                .LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Toernbericht_JPG.GesamtKilometerTrip_Sail.rdlc"))
            Else
                .LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Toernbericht_JPG.GesamtKilometerTrip_Motor.rdlc"))
            End If

        End With
    End Sub

    ''' <summary>
    ''' Loads the log-details definition, which uses the Antrieb subreport for each entry's drive
    ''' data.
    ''' </summary>
    Private Sub LoadReportLogDetails(ByVal rv As ReportViewer)

        With rv.LocalReport
            .LoadReportDefinition(GetCustomizedReportDefinition("Toernbericht_JPG.LogDetails_pic.rdlc"))
            .LoadSubreportDefinition("Antrieb", GetCustomizedReportDefinition("Toernbericht_JPG.Antrieb.rdlc"))

        End With
    End Sub

    ''' <summary>
    ''' Load the Report-XML-Document from ressource
    ''' Replace all texts form DB-Translations
    ''' </summary>
    ''' <param name="rdlc">Name and path to rdlc</param>
    ''' <returns>TextReader</returns>
    Private Function GetCustomizedReportDefinition(ByVal rdlc As String) As TextReader
        Dim doc As XmlDocument = New XmlDocument()
        ' The resource name must match the embedded name exactly. For an unknown name
        ' GetManifestResourceStream returns Nothing, and Load then fails.
        Dim streamReport = asm.GetManifestResourceStream(rdlc)
        doc.Load(streamReport)
        streamReport.Dispose()


        Dim node As XmlNode
        Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
        ' The XPath queries need a prefix bound to the RDL 2008/01 namespace. Definitions in
        ' another schema version would match no nodes and stay unchanged.
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition")

        SetExternalPicture(doc, nsmgr)

        ' Every loaded label is tried against a textbox named "edt_" plus its ID, so ID 57510
        ' targets "edt_57510". Labels without such a textbox are skipped by SetNodeValue.
        For Each tran In _Translations
            node = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", tran.LabelID), nsmgr)
            Dim text As String = tran.Label
            Select Case tran.LabelID
                ' These two labels become report expressions that append the Zeitraum parameter,
                ' so a label "X" turns into ="X " + Parameters!Zeitraum.Value.
                Case 57574, 57575
                    text = String.Format("=""{0} "" + Parameters!Zeitraum.Value", text)
            End Select
            SetNodeValue(node, text)
        Next

        node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        SetNodeValue(node, GetTranslation(57568))

        ' A filter value written as the placeholder LabelID_248 is replaced by that label's text,
        ' so the filter compares against the translated string.
        node = doc.SelectSingleNode("//dns:FilterValues//dns:FilterValue[text()='LabelID_248']", nsmgr)
        SetNodeValue(node, GetTranslation(248))

        ' Fixed words inside the embedded code block are replaced textually. The search strings
        ' must match the code character for character, or nothing is replaced.
        node = doc.SelectSingleNode("//dns:Code", nsmgr)
        If Not node Is Nothing Then
            Dim str = node.InnerText
            str = str.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(57510)))
            str = str.Replace("Tag "", Dauer.Days", String.Format("{0} "", Dauer.Days", GetTranslation(57579)))
            str = str.Replace("Tage "", Dauer.Days", String.Format("{0} "", Dauer.Days", GetTranslation(57580)))
            node.InnerText = str
        End If

        ' The rewritten XML is returned as a reader, which is what LoadReportDefinition and
        ' LoadSubreportDefinition accept.
        Return New System.IO.StringReader(doc.OuterXml)
    End Function

    ''' <summary>
    ''' Searches linearly for the first label with the given ID. It returns an empty string when
    ''' none matches, which then blanks the target node.
    ''' </summary>
    Private Function GetTranslation(ByVal LabelID As Integer) As String
        Dim Result As String = String.Empty

        For Each tran In _Translations
            If tran.LabelID = LabelID Then
                Result = tran.Label
                Exit For
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Missing nodes are ignored, so definitions without a given textbox, filter or picture stay as
    ''' they are.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As XmlNode, ByVal Value As String)
        If Not node Is Nothing Then
            node.InnerText = Value
        End If
    End Sub

    Private Sub SetExternalPicture(ByRef doc As XmlDocument, ByVal nsmgr As XmlNamespaceManager)
        If Not doc Is Nothing And _Enterprise Then
            Dim node As XmlNode
            ' The cover picture replaces only an image named img_Deckblatt in the body.
            Dim picturePath = System.IO.Path.Combine(Application.StartupPath, "Custom\Deckblatt-Dia.png")
            If File.Exists(picturePath) Then
                picturePath = "file://" + picturePath
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
                SetNodeValue(node, "External")
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
                SetNodeValue(node, picturePath)
            End If

            ' The background picture replaces a BackgroundImage in a body style wherever the
            ' definition has one.
            picturePath = System.IO.Path.Combine(Application.StartupPath, "Custom\Background-Dia.png")
            If File.Exists(picturePath) Then
                picturePath = "file://" + picturePath
                node = doc.SelectSingleNode("//dns:Body//dns:Style//dns:BackgroundImage/dns:Source", nsmgr)
                SetNodeValue(node, "External")
                node = doc.SelectSingleNode("//dns:Body//dns:Style//dns:BackgroundImage/dns:Value", nsmgr)
                SetNodeValue(node, picturePath)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Filled in Main and read when choosing subreport layouts and setting the Ship parameter.
    ''' </summary>
    Private Structure TShipInfo
        Dim ShipName As String
        Dim DriveType As eDriveType
    End Structure

    ''' <summary>
    ''' Splits a trip's log distance into motor-on and motor-off miles. Each positive reading adds
    ''' its increase over the previous reading to the bucket of the motor status in force before
    ''' that entry, and then the entry's own status takes effect. Because the previous reading
    ''' starts at 0, the smallest positive reading is later taken off again. Example: readings 10
    ''' (OFF), 15 (set ON) and 22 give off 10+5-10 = 5 and on 7.
    ''' </summary>
    Private Sub GetMotorMiles(ByVal TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)
        MotorOn = 0
        MotorOff = 0
        Dim lstTriplogInfo As List(Of TTriplogInfo) = db.Logentries.getTriplogInfo(TripID)
        ' The status starts as OFF, so distance logged before any status entry counts as motor
        ' off.
        Dim MotorStatus As eMotorStatus = eMotorStatus.OFF
        Dim MotorStatusFirst As eMotorStatus = eMotorStatus.OFF
        Dim MotorLastEntry As Double = 0
        Dim MotorFirstEntry As Double = Double.PositiveInfinity

        For Each TriplogInfo As TTriplogInfo In lstTriplogInfo
            If Not TriplogInfo.triplog Is Nothing AndAlso TriplogInfo.triplog.Value > 0 Then
                MotorFirstEntry = Math.Min(MotorFirstEntry, TriplogInfo.triplog.Value)
            End If

            ' Only entries before the first positive reading set MotorStatusFirst, because the
            ' reading updates MotorFirstEntry just above in the same pass. If the very first entry
            ' has a positive reading, MotorStatusFirst stays OFF.
            If Double.IsPositiveInfinity(MotorFirstEntry) Then
                If Not TriplogInfo.driven Is Nothing Then
                    MotorStatusFirst = TriplogInfo.driven.Value
                Else
                    MotorStatusFirst = MotorStatus
                End If

            End If

            ' Readings of zero or less add nothing and do not count as the smallest reading.
            If Not TriplogInfo.triplog Is Nothing AndAlso TriplogInfo.triplog.Value > 0 Then
                Select Case MotorStatus
                    Case eMotorStatus.OFF
                        MotorOff = MotorOff + (TriplogInfo.triplog.Value - MotorLastEntry)
                        MotorLastEntry = Math.Max(TriplogInfo.triplog.Value, MotorLastEntry)

                    Case eMotorStatus.ON
                        MotorOn = MotorOn + (TriplogInfo.triplog.Value - MotorLastEntry)
                        MotorLastEntry = Math.Max(TriplogInfo.triplog.Value, MotorLastEntry)

                End Select
            End If

            If Not TriplogInfo.driven Is Nothing Then
                MotorStatus = TriplogInfo.driven.Value
            End If

        Next

        ' Without any positive reading both totals stay 0. The subtraction is skipped for a bucket
        ' that is still 0.
        If MotorFirstEntry <> Double.PositiveInfinity Then
            Select Case MotorStatusFirst
                Case eMotorStatus.OFF
                    If MotorOff > 0 Then
                        MotorOff = MotorOff - MotorFirstEntry
                    End If

                Case eMotorStatus.ON
                    If MotorOn > 0 Then
                        MotorOn = MotorOn - MotorFirstEntry
                    End If

            End Select
        End If
    End Sub

    Private Structure TSegelkilometer
        Friend SegelNM As Double
        Friend MotorNM As Double
    End Structure

    Dim lst As Hashtable = New Hashtable

    ''' <summary>
    ''' Fills Segel_NM with the motor-off miles and Motor_NM with the motor-on miles, because
    ''' GetMotorMiles receives them in that order.
    ''' </summary>
    Private Sub GetSegelKilometer(ByVal TripID As Integer, ByRef Segel_NM As Double, ByRef Motor_NM As Double)

        Dim ds As ds_Segelkilometer = New ds_Segelkilometer
        GetMotorMiles(TripID, Motor_NM, Segel_NM)
        Dim ges_Segel As Double = db.Trips.GetTripDistance(TripID)

        Dim dt As DataTable = ds.Tables(0)
        Dim dr As DataRow = dt.NewRow
        dr("Gesamt_NM") = Segel_NM + Motor_NM
        dr("Segel_NM") = Segel_NM
        dr("Motor_NM") = Motor_NM
        dt.Rows.Add(dr)
        Return

    End Sub

    ''' <summary>
    ''' Called by the renderer for each subreport instance; e.ReportPath is the name given in
    ''' LoadSubreportDefinition. Each branch adds the data source that the subreport's RDLC expects.
    ''' Parameter values arrive as strings and are converted implicitly to Integer, so a non-numeric
    ''' value throws.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)
        Select Case e.ReportPath
            Case "Besegelung"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Besegelung_LC_GetSegel"
                ds2.Value = getDatasetBesegelung(ShipID).Tables(0)
                e.DataSources.Add(ds2)

            Case "Antrieb"

                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim logid As Integer = e.Parameters("LogID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Antrieb_LC_GetLogDrive"
                ds2.Value = getDatasetAntrieb(TripID, logid).Tables(0)
                e.DataSources.Add(ds2)

            Case "Engine"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Engine_LC_GetEngine"
                ds2.Value = getDatasetEngine(ShipID).Tables(0)
                e.DataSources.Add(ds2)

            Case "Equipment"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Equipment_LC_GetEquipment"
                ds2.Value = getDatasetEquipment(ShipID).Tables(0)
                e.DataSources.Add(ds2)

            Case "Tanks"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Tanks_LC_GetTanks"
                ds2.Value = getDatasetTanks(ShipID).Tables(0)
                e.DataSources.Add(ds2)


            Case "Strom"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Strom_LC_GetStrom"
                ds2.Value = getDatasetStrom(ShipID).Tables(0)
                e.DataSources.Add(ds2)

            Case "Mannschaft"
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_GesCrew_LC_GetCrew_TU"
                ' The crew always uses the global range rather than subreport parameters.
                ds2.Value = getDatasetMannschaft(_VonDZ, _BisDZ).Tables(0)
                e.DataSources.Add(ds2)

            Case "Schiffe"
                ' The dates are parsed from the parameter strings using the current culture.
                Dim VonDZ As DateTime = DateTime.Parse(e.Parameters("VonDZ").Values(0))
                Dim BisDZ As DateTime = DateTime.Parse(e.Parameters("BisDZ").Values(0))

                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Schiffe_LC_GetShips_EB"
                ds2.Value = getDatasetSchiffe(VonDZ, BisDZ).Tables(0)
                e.DataSources.Add(ds2)

            Case "TU_Details"
                lst.Clear()
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_TripDetails_LC_GetTripDetails_TU"
                ds2.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)
                e.DataSources.Add(ds2)

            ' Besides supplying the trip's figures, this branch adds them to the running totals
            ' that GesamtKilometer shows later. A trip whose subreport is processed twice is
            ' counted twice.
            Case "Segelkilometer"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Segel_NM As Double = 0
                Dim Motor_NM As Double = 0
                GetSegelKilometer(TripID, Segel_NM, Motor_NM)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ds2.Value = getDatasetSegelkilometer(GesMotor_NM, Segel_NM, Motor_NM).Tables(0)
                e.DataSources.Add(ds2)
                GesMotor_NM = GesMotor_NM + Motor_NM
                GesSegel_NM = GesSegel_NM + Segel_NM

            ' Shows the same figures for one trip as Segelkilometer, but leaves the running totals
            ' untouched.
            Case "GesamtKilometerTrip"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Segel_NM As Double = 0
                Dim Motor_NM As Double = 0
                GetSegelKilometer(TripID, Segel_NM, Motor_NM)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ds2.Value = getDatasetSegelkilometer(GesMotor_NM, Segel_NM, Motor_NM).Tables(0)
                e.DataSources.Add(ds2)

            ' Reads the running totals as they stand at this moment, so it reflects only the
            ' Segelkilometer subreports already processed.
            Case "GesamtKilometer"
                Dim VonDZ As DateTime = New DateTime(1999, 12, 31)
                Dim ds2 As ReportDataSource = New ReportDataSource
                ds2.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ds2.Value = getDatasetGesamtKilometer().Tables(0)
                e.DataSources.Add(ds2)

            ' Unknown subreport names are reported in a message box and on the console, and the
            ' subreport gets no data.
            Case Else
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))
                Console.WriteLine(String.Format("Subreport '{0}' not found", e.ReportPath))

        End Select
    End Sub

#End Region

End Module
