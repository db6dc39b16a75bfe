' Renders a multi-part trip report for a date range to PDF from database data and then closes.
' Form load reads command-line options, opens the database connector, loads translations and unit
' settings, then loads the main report and its subreport definitions from embedded RDLC resources
' after rewriting them with translated labels and layout switches. During rendering the viewer
' raises a subreport event, and the handler maps each subreport name to a builder that queries the
' database and returns a one-table dataset. Distance subreports share running totals kept in the
' form, and trip details are cached so the main report and its detail subreport read the same
' rows. After the render the file is saved and optionally opened, a caller window given on the
' command line is posted a close message, and the form disposes itself.
Imports System.Xml
Imports System.ComponentModel
Imports System.IO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Microsoft.Reporting.WinForms
Imports System.Runtime.InteropServices

Public Class frm_Main
    ''' <summary>
    ''' Owner and club are held hex-encoded as produced by SerializeString. NormalizeString decodes
    ''' them before they reach the report or the file name, so values passed via -Inhaber and
    ''' -Verein must be in the same hex form.
    ''' </summary>
    Friend _Inhaber As String = SerializeString("Paul Mustermann")
    Friend _Verein As String = SerializeString("Seglerverein am See e.V.")
    ''' <summary>
    ''' Default reporting range, replaced by -VonDZ and -BisDZ, which are parsed with
    ''' converter.UtcStringToDateTime.
    ''' </summary>
    Friend _VonDZ As Date = New Date(2009, 11, 1)
    Friend _BisDZ As Date = New Date(2009, 12, 31)
    ''' <summary>
    ''' Passed unchanged, as a string, to the report parameter ViewWetter.
    ''' </summary>
    Friend _ViewWetter As Integer = 1
    ''' <summary>
    ''' True saves the PDF to the temp folder and starts it with its associated program. False saves
    ''' it to the configured directory without opening it. Set by -OpenPDF, where only the value 1
    ''' gives True.
    ''' </summary>
    Private _OpenPDF As Boolean = True
    Private _LangID As Integer
    ''' <summary>
    ''' Labels applied to the report definitions and searched by GetTranslation. Form1_Load fills
    ''' this before any definition is loaded.
    ''' </summary>
    Private _Translations As New List(Of DV_Translation)
    ''' <summary>
    ''' Switches on both the custom cover image and the viewer's external images. Set by
    ''' -Enterprise, where only the value 1 gives True.
    ''' </summary>
    Private _Enterprise As Boolean = False
    '~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=
    Friend _DistanceUnit As eLabelID = eLabelID.Unit_Distance_nm
    ''' <summary>
    ''' These unit defaults, and the distance unit above, are overwritten from db.Config in
    ''' Form1_Load before rendering. The formatting calls in the dataset builders read them.
    ''' </summary>
    Friend _LuftdruckUnit As eLabelID = eLabelID.Unit_Luftdruck_hPa
    Friend _TemperaturUnit As eLabelID = eLabelID.Unit_Temperatur_C
    Friend _WaterDepthUnit As eLabelID = eLabelID.Unit_Depth_Meter
    Friend _WindspeedUnit As eLabelID = eLabelID.Unit_WindSpeed_kn
    Friend _SpeedUnit As eLabelID = eLabelID.Unit_Speed_kn
    '~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=~=
    Friend _PageBreakAtStart As Integer = 0
    ''' <summary>
    ''' Running totals of motor and sail distance. The Segelkilometer subreport handler adds to them
    ''' trip by trip, and the GesamtKilometer subreport reads them. ReportViewer1_ReportRefresh
    ''' resets them so a re-render starts from zero.
    ''' </summary>
    Private GesMotor_NM As Double = 0
    Private GesSegel_NM As Double = 0
    Private GesLTSegel_NM As Double = 0
    Private GesLTMotor_NM As Double = 0
    ''' <summary>
    ''' Window message posted to the -Sender window after the export.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
''' <summary>
''' Win32 PostMessage queues the message and returns without waiting for the target window to handle
''' it.
''' </summary>
<DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function PostMessage(ByVal hWnd As IntPtr, _
               ByVal Msg As Integer, ByVal wParam As Integer, _
               ByVal lParam As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Handle of the calling window taken from -Sender. Zero means no window is notified.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Device info handed to LocalReport.Render for the PDF export.
    ''' </summary>
    Private DeviceInfo As String = "<DeviceInfo><StartPage >0</StartPage ></DeviceInfo>"
    ''' <summary>
    ''' Assembly whose embedded resources hold the RDLC files. GetCustomizedReportDefinition loads
    ''' them by names such as "Fahrtenbuch.Deckblatt.rdlc".
    ''' </summary>
    Private asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    ''' <summary>
    ''' Created in Form1_Load from the -db value. Every dataset builder queries through it, so none
    ''' may run before Load sets it.
    ''' </summary>
    Private db As DatabaseConnectorReportBase
    ''' <summary>
    ''' Filled by the ship info lookup in Form1_Load. Its DriveType decides whether the motor or
    ''' sail distance layouts are loaded.
    ''' </summary>
    Private ShipInfo As New TShipInfo
    ''' <summary>
    ''' Cache for getDatasetTripDetails. While it is not Nothing the trips are not queried again, so
    ''' setting it to Nothing forces a fresh load.
    ''' </summary>
    Public trip_details As ds_TripDetails
    ''' <summary>
    ''' Builds one row per sail of the ship for the Besegelung subreport. A sail whose
    ''' ReefTypeLabelID is 291 shows its name alone. Any other gets " - " and the reef type, so sail
    ''' "A" with reef type "B" becomes "A - B".
    ''' </summary>
    Private Function getDatasetBesegelung(ByVal ShipID As Integer) As ds_Besegelung
        Dim DSB As New ds_Besegelung
        Dim Liste As List(Of DV_ShipSail) = db.ShipSails.GetListeShipSails(ShipID)
        With DSB.Tables(0)
            For Each MyRecord As DV_ShipSail In Liste
                Dim MyRow As DataRow = .NewRow
                Dim str As String = MyRecord.SailNameReduced.Sail
                If MyRecord.SailNameReduced.ReefTypeLabelID <> 291 Then
                    str &= " - " & MyRecord.SailNameReduced.ReefType
                End If
                MyRow("Segel") = str
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetBesegelung = DSB
    End Function
    ''' <summary>
    ''' One row per cloud label the database returns for the trip, for the MM_Clouds subreport.
    ''' </summary>
    Private Function getDatasetClouds(ByVal TripId As Integer) As ds_Clouds
        Dim DSC As New ds_Clouds
        Dim liste As List(Of DV_Translation) = db.getCloudLabelByTripID(TripId)
        With DSC.Tables(0)
            For Each CloudRecord As DV_Translation In liste
                Dim MyRow As DataRow = .NewRow()
                MyRow("Bewoelkung") = CloudRecord.Label
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetClouds = DSC
    End Function
    ''' <summary>
    ''' Crew rows with ID, names and job, an empty picture and a null sort value.
    ''' </summary>
    Private Function getDatasetCrew_Links(ByVal TripID As Integer) As ds_CrewInfo
        Dim DS As New ds_CrewInfo()
        Dim listCrewinfo As List(Of DV_TableReportCrewInfo) = db.ReportTableReport.getCrewInfo(TripID)
        With DS.Tables(0)
            For Each CrewInfo As DV_TableReportCrewInfo In listCrewinfo
                Dim MyRow As DataRow = .NewRow()
                MyRow("ID") = CrewInfo.ID
                MyRow("Lastname") = CrewInfo.Lastname
                MyRow("Firstname") = CrewInfo.Firstname
                MyRow("Job") = CrewInfo.Job
                MyRow("Picture") = Nothing
                MyRow("Sort") = DBNull.Value
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetCrew_Links = DS
    End Function
    ''' <summary>
    ''' Crew rows with only last name, first name and job.
    ''' </summary>
    Private Function getDatasetCrew_Rechts(ByVal TripID As Integer) As ds_CrewInfo
        Dim DS As New ds_CrewInfo()
        Dim listCrewinfo As List(Of DV_TableReportCrewInfo) = db.ReportTableReport.getCrewInfo(TripID)
        With DS.Tables(0)
            For Each CrewInfo As DV_TableReportCrewInfo In listCrewinfo
                Dim MyRow As DataRow = .NewRow()
                MyRow("Lastname") = CrewInfo.Lastname
                MyRow("Firstname") = CrewInfo.Firstname
                MyRow("Job") = CrewInfo.Job
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetCrew_Rechts = DS
    End Function
    ''' <summary>
    ''' Crew rows for both crew subreports, carrying the crew Index beside names and job.
    ''' </summary>
    Private Function getDatasetCrewInfo(ByVal TripID As Integer) As ds_CrewInfo
        Dim DS As New ds_CrewInfo()
        Dim listCrewinfo As List(Of DV_TableReportCrewInfo) = db.ReportTableReport.getCrewInfo(TripID)
        With DS.Tables(0)
            For Each CrewInfo As DV_TableReportCrewInfo In listCrewinfo
                Dim MyRow As DataRow = .NewRow()
                MyRow("Lastname") = CrewInfo.Lastname
                MyRow("Firstname") = CrewInfo.Firstname
                ' In VB a string compared with = Nothing is also equal when it is empty, so both a
                ' null and an empty job end up as "" in the row.
                If CrewInfo.Job = Nothing Then
                    MyRow("Job") = ""
                Else
                    MyRow("Job") = CrewInfo.Job
                End If
                MyRow("Index") = CrewInfo.Index
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetCrewInfo = DS
    End Function
    ''' <summary>
    ''' One row per engine of the ship, showing the engine's comment text.
    ''' </summary>
    Private Function getDatasetEngine(ByVal ShipID As Integer) As ds_Engine
        Dim DS As New ds_Engine()
        Dim Liste As List(Of DC_Engine) = db.Engine.GetListeEngine(ShipID)
        With DS.Tables(0)
            For Each Engine As DC_Engine In Liste
                Dim MyRow As DataRow = .NewRow()
                MyRow("Engine") = Engine.Comment
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetEngine = DS

    End Function
    ''' <summary>
    ''' Builds a single row whose Equipment column joins all equipment names of the ship with ", ".
    ''' The loop adds every item but the last with a trailing separator, and the last is appended
    ''' bare, so items A, B, C give "A, B, C". An empty list still yields one row, with an empty
    ''' string.
    ''' </summary>
    Private Function getDatasetEquipment(ByVal ShipID As Integer) As ds_Equipment
        Dim DS As New ds_Equipment()
        Dim Liste As List(Of DV_ShipConfig) = db.ShipConfig.GetListeShipConfigByShip(ShipID)
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            Dim str As String = String.Empty
            Dim i As Integer
            For i = 0 To Liste.Count - 2
                str &= Liste.Item(i).Equipment.ToString & ", "
            Next
            If Liste.Count > 0 Then
                str &= Liste.Item(Liste.Count - 1).Equipment.ToString
            End If
            MyRow("Equipment") = str
            .Rows.Add(MyRow)
        End With
        getDatasetEquipment = DS
    End Function
    ''' <summary>
    ''' Formats the trip's air pressure range for MM_Luftdruck from a database answer of the form
    ''' "low|high". A bare "|" is shown as "---". Equal values show once; otherwise "1008|1015"
    ''' becomes the formatted low, " - " and the formatted high, all in _LuftdruckUnit. Both halves
    ''' must parse as integers.
    ''' </summary>
    Private Function getDatasetLuftdruck(ByVal TripID As Integer) As ds_Luftdruck
        Dim DS As New ds_Luftdruck()
        Dim val As String = db.VAirPressure.GetAirPressureByTrip(TripID)
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            If val = "|" Then
                val = "---"
            Else
                Dim s() As String = val.Split("|"c)
                Dim low As Integer = Integer.Parse(s(0))
                Dim high As Integer = Integer.Parse(s(1))
                If low = high Then
                    val = db.getFormattedLuftdruck(low, _LuftdruckUnit)
                Else
                    val = db.getFormattedLuftdruck(low, _LuftdruckUnit)
                    val &= " - "
                    val &= db.getFormattedLuftdruck(high, _LuftdruckUnit)
                End If
            End If
            MyRow("Luftdruck") = val
            .Rows.Add(MyRow)
        End With
        getDatasetLuftdruck = DS
    End Function
    ''' <summary>
    ''' One row per ship active in the range, for the Schiffe subreport. Each row carries the ship
    ''' count, the drive type label, the dimensions and the image bytes.
    ''' </summary>
    Private Function getDatasetSchiffe(ByVal vondz As Date, ByVal bisdz As Date) As ds_Schiffe
        Dim DS As New ds_Schiffe
        Dim Liste As List(Of DC_Ship) = db.Ships.GetActiveShipByFromTo(vondz, bisdz)
        With DS.Tables(0)
            For Each Sail As DC_Ship In Liste
                Dim MyRow As DataRow = .NewRow()
                ' The count covers the whole range, so every row holds the same number.
                ' GetCustomizedReportDefinition turns label 57576 into an IIF that tests this
                ' column for 1.
                Dim ct As Integer = db.Ships.GetShipCount(vondz, bisdz)
                If Not IsNothing(ct) Then
                    MyRow("ShipCount") = ct
                Else
                    MyRow("ShipCount") = Nothing
                End If
                MyRow("ShipID") = Sail.ID
                ' Every drive type other than Motor is labelled as sail.
                Select Case Sail.TypeOfDrive
                    Case eAntriebsArt.Motor
                        MyRow("TypeOfDrive") = OBLEVIO.DBConnector.converter.GetText(eLabelID.YachtType_MY)
                    Case Else
                        MyRow("TypeOfDrive") = OBLEVIO.DBConnector.converter.GetText(eLabelID.YachtType_SY)
                End Select
                MyRow("ShipName") = Sail.ShipName
                MyRow("ShipType") = Sail.ShipType
                MyRow("Number") = Sail.Number
                ' Dimensions use two decimals plus the Unit_m label text, so 3.5 gives "3.50 "
                ' followed by that label.
                MyRow("WoA") = String.Format("{0:0.00} {1}", Sail.WoA, OBLEVIO.DBConnector.converter.GetText(eLabelID.Unit_m))
                MyRow("LoA") = String.Format("{0:0.00} {1}", Sail.LoA, OBLEVIO.DBConnector.converter.GetText(eLabelID.Unit_m))
                MyRow("Kielart") = Sail.Keeltype

                MyRow("Tiefgang") = String.Format("{0:0.00} {1}", Sail.Draft_Max, OBLEVIO.DBConnector.converter.GetText(eLabelID.Unit_m))
                MyRow("PassHeight") = String.Format("{0:0.00} {1}", Sail.PassHeight, OBLEVIO.DBConnector.converter.GetText(eLabelID.Unit_m))
                ' An empty image stream leaves Picture as Nothing, so the report gets no image
                ' bytes for that ship.
                Dim ms As MemoryStream = db.Ships.getShipImage(Sail.ID)
                If ms.Length > 0 Then
                    MyRow("Picture") = ms.ToArray()
                Else
                    MyRow("Picture") = Nothing
                End If
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetSchiffe = DS
    End Function
    ''' <summary>
    ''' Builds the per-trip distance row for the Segelkilometer subreport. Gesamt is computed here
    ''' as Segel_NM plus Motor_NM, and all three values are formatted in _DistanceUnit.
    ''' </summary>
    Private Function getDatasetSegelKilometer(ByVal Gesamt_NM As Double, ByVal Segel_NM As Double, ByVal Motor_NM As Double) As ds_Segelkilometer
        Dim DS As New ds_Segelkilometer
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            MyRow("Gesamt") = db.getFormattedDistance2(Segel_NM + Motor_NM, _DistanceUnit)
            MyRow("Segel") = db.getFormattedDistance2(Segel_NM, _DistanceUnit)
            MyRow("Motor") = db.getFormattedDistance2(Motor_NM, _DistanceUnit)
            .Rows.Add(MyRow)
        End With
        getDatasetSegelKilometer = DS
    End Function
    ''' <summary>
    ''' Builds the overall distance row from the running totals. It shows whatever the
    ''' Segelkilometer handler has summed by the time the GesamtKilometer subreport is processed.
    ''' </summary>
    Private Function getDatasetGesamtKilometer() As ds_Segelkilometer
        Dim DS As New ds_Segelkilometer
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            MyRow("Motor") = db.getFormattedDistance2(GesMotor_NM, _DistanceUnit)
            MyRow("Segel") = db.getFormattedDistance2(GesSegel_NM, _DistanceUnit)
            MyRow("Gesamt") = db.getFormattedDistance2(GesMotor_NM + GesSegel_NM, _DistanceUnit)
            .Rows.Add(MyRow)
        End With
        Return DS
    End Function
    ''' <summary>
    ''' One row per reservoir of type Stromversorgung, showing its name.
    ''' </summary>
    Private Function getDatasetStrom(ByVal ShipID As Integer) As ds_Strom
        Dim DS As New ds_Strom
        Dim Liste As List(Of DV_Reservoir) = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Stromversorgung)
        With DS.Tables(0)
            For Each island As DV_Reservoir In Liste
                Dim MyRow As DataRow = .NewRow()
                MyRow("Strom") = island.Name
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetStrom = DS
    End Function
    ''' <summary>
    ''' One row per reservoir of type Tanks, showing its name.
    ''' </summary>
    Private Function getDatasetTanks(ByVal ShipID As Integer) As ds_Tanks
        Dim DS As New ds_Tanks
        Dim Liste As List(Of DV_Reservoir) = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Tanks)
        With DS.Tables(0)
            For Each tank As DV_Reservoir In Liste
                Dim MyRow As DataRow = .NewRow()
                MyRow("Tanks") = tank.Name
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetTanks = DS
    End Function
    ''' <summary>
    ''' Returns the trips between _VonDZ and _BisDZ, built on the first call and cached in
    ''' trip_details. Form1_Load binds the result to the main report, and the FB_Details subreport
    ''' reuses it, so both read the same rows and the trips are queried once.
    ''' </summary>
    Private Function getDatasetTripDetails() As ds_TripDetails
        If IsNothing(trip_details) Then
            Dim SailS As String = converter.GetText(eLabelID.YachtType_SY)
            Dim Engine As String = converter.GetText(eLabelID.YachtType_MY)
            Dim DS As New ds_TripDetails
            Dim Liste As List(Of DV_TripDetails) = db.Trips.GetListeTrips(_VonDZ, _BisDZ)
            With DS.Tables(0)
                For Each Trip As DV_TripDetails In Liste
                    Dim MyRow As DataRow = .NewRow()
                    MyRow("TripID") = Trip.ID
                    MyRow("VonDZ") = converter.convertDateTime(Trip.StartDZ)
                    MyRow("BisDZ") = converter.convertDateTime(Trip.ZielDZ)
                    MyRow("Startort") = Trip.FromLocation
                    MyRow("Zielort") = Trip.ToLocation
                    MyRow("HasEngines") = Convert.ToInt32(Trip.HasEngines)
                    MyRow("Revier") = Trip.Revier
                    ' The ship name is prefixed with the YachtType_MY label when the drive is
                    ' Motor and with the YachtType_SY label otherwise.
                    MyRow("Schiffsname") = IIf(Trip.TypeOfDrive = eDriveType.Motor, Engine & " " & Trip.ShipName, SailS & " " & Trip.ShipName)
                    .Rows.Add(MyRow)
                Next
            End With
            trip_details = DS
        End If
        Return trip_details
    End Function
    ''' <summary>
    ''' One row per weather report in the given range. Every row repeats the requested range bounds
    ''' as Trip_FromDZ and Trip_ToDZ, not dates of its own trip.
    ''' </summary>
    Private Function getDatasetWetter(ByVal vondz As Date, ByVal bisdz As Date) As ds_Wetter
        Dim DS As New ds_Wetter
        Dim Liste As List(Of DC_Weather) = db.Weather.GetWeatherByDZ(vondz, bisdz)
        With DS.Tables(0)
            For Each Wetter As DC_Weather In Liste
                Dim MyRow As DataRow = .NewRow()
                MyRow("ID") = Wetter.ID
                MyRow("ReportDZ") = Wetter.ReportDZ
                MyRow("ValueType") = Convert.ToInt32(Wetter.ValueType)
                MyRow("Comment") = Wetter.Comment
                MyRow("Trip_Revier") = Wetter.Revier
                MyRow("Trip_Startort") = Wetter.Startort
                MyRow("Trip_Zielort") = Wetter.ZielOrt
                MyRow("Trip_FromDZ") = converter.convertDateTime(vondz)
                MyRow("Trip_ToDZ") = converter.convertDateTime(bisdz)
                .Rows.Add(MyRow)
            Next
        End With
        getDatasetWetter = DS
    End Function
    ''' <summary>
    ''' Loads one weather report and branches on its content. With image data, ValueType is image
    ''' and Value holds the bytes; otherwise ValueType is txt and TextValue holds the text. The
    ''' WetterImage and WetterText subreports both use it.
    ''' </summary>
    Private Function getDatasetWetterImage(ByVal WetterID As Integer) As ds_WetterValue
        Dim DS As New ds_WetterValue
        Dim Wetter As DC_Weather = db.Weather.GetWeather(WetterID)
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            If Wetter.ValueImage IsNot Nothing Then
                MyRow("ValueType") = eWeatherValueType.image
                MyRow("Value") = Wetter.ValueImage.ToArray()
            Else
                MyRow("ValueType") = eWeatherValueType.txt
                MyRow("TextValue") = Wetter.ValueTxt
            End If
            MyRow("ReportDZ") = converter.convertDateTime(Wetter.ReportDZ)
            MyRow("Comment") = Wetter.Comment
            .Rows.Add(MyRow)
        End With
        getDatasetWetterImage = DS
    End Function
    ''' <summary>
    ''' Single row with the trip's true wind minimum and maximum, formatted by the database
    ''' connector in _WindspeedUnit.
    ''' </summary>
    Private Function getDatasetWind(ByVal TripID As Integer) As ds_Wind
        Dim DS As New ds_Wind
        Dim val As String = db.getFormattedWind(db.VTrueWind.GetTrueWindMinMaxByTripID(TripID), _WindspeedUnit)
        With DS.Tables(0)
            Dim MyRow As DataRow = .NewRow()
            MyRow("Wind") = val
            .Rows.Add(MyRow)
        End With
        getDatasetWind = DS
    End Function

    ''' <summary>
    ''' Does the whole job of the form: parse options, prepare the report, render it to PDF, save
    ''' and optionally open the file, notify the caller and dispose. The order matters. Translations
    ''' and units must be loaded before definitions are customized and datasets are formatted, and
    ''' the subreport handler must be attached before Render.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Settings file at CompanyName\ProductName\Settings.xml under the common application data
        ' folder. It is read only when the PDF is not opened directly.
        Dim settings As New Settings(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), Application.CompanyName, Application.ProductName, "Settings.xml"))
        Dim _Parts() As String = Environment.GetCommandLineArgs
        Dim parameter As String
        Dim DBname As String = String.Empty
        If Not IsNothing(_Parts) Then
            If _Parts.Length > 1 Then
                Dim i As Integer
                ' Arguments come as name/value pairs after the program path, so i walks 1, 3, 5
                ' and reads each value at i + 1. Names match case-insensitively because both sides
                ' are lowercased. For example "-OpenPDF 0 -LangID 7" sets _OpenPDF to False and
                ' _LangID to 7.
                For i = 1 To _Parts.Length - 1 Step 2
                    parameter = _Parts(i).ToLower
                    Select Case parameter
                        Case "-VonDZ".ToLower
                            _VonDZ = converter.UtcStringToDateTime(_Parts(i + 1))
                        Case "-BisDZ".ToLower
                            _BisDZ = converter.UtcStringToDateTime(_Parts(i + 1))
                        Case "-Inhaber".ToLower
                            _Inhaber = _Parts(i + 1)
                        Case "-Verein".ToLower
                            _Verein = _Parts(i + 1)
                        Case "-Sender".ToLower
                            ' The handle arrives as a decimal number and goes through CInt, so it
                            ' must fit in a 32-bit integer.
                            HWND_Sender = New IntPtr(CInt((_Parts(i + 1))))
                        Case "-ViewWetter".ToLower
                            _ViewWetter = CInt(_Parts(i + 1))
                        Case "-PageBreakAtStart".ToLower
                            _PageBreakAtStart = CInt(_Parts(i + 1))
                        Case "-OpenPDF".ToLower
                            _OpenPDF = CInt(_Parts(i + 1)) = 1
                        Case "-LangID".ToLower
                            _LangID = CInt(_Parts(i + 1))
                        Case "-Enterprise".ToLower
                            _Enterprise = CInt(_Parts(i + 1)) = 1
                        Case "-db".ToLower
                            DBname = _Parts(i + 1)
                        Case Else
                            ' An unknown name only shows up in the window caption, and parsing
                            ' goes on with the next pair.
                            Text = String.Format("unbekannter Parameter '{0}'", parameter)
                    End Select
                Next
            End If
        End If
        db = New DatabaseConnectorReportBase(DBname)
        db.InitTranslations()
        ' Labels selected by an ID range and by an explicit ID list are merged into one list.
        ' GetTranslation returns the first match in that list.
        _Translations = db.ReportLegReport.loadReportTranslation(57500, 57599)
        _Translations.AddRange(db.ReportLegReport.loadReportTranslation("(248,59011,62015,71022)"))
        ' This lookup runs before any definition is chosen, because DriveType decides between the
        ' motor and sail distance layouts below.
        db.Ships.getShipInfoByTripFromToDZ(_VonDZ, _BisDZ, ShipInfo.ShipName, ShipInfo.DriveType)

        ' Units from the configuration replace the field defaults. The getFormatted calls in the
        ' dataset builders use them during Render.
        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed
        Dim d1 As New ReportDataSource()
        d1.Name = "ds_TripDetails"
        ' This call fills the trip_details cache that the FB_Details subreport later reuses.
        d1.Value = getDatasetTripDetails.Tables(0)

        Me.ReportViewer1.LocalReport.EnableExternalImages = _Enterprise

        Me.ReportViewer1.LocalReport.DataSources.Add(d1)

        ' Every definition passes through GetCustomizedReportDefinition. Translations, footer
        ' visibility and the page break switch therefore apply to the main report and each
        ' subreport alike.
        Me.ReportViewer1.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Fahrtenbuch.Deckblatt.rdlc"))


        ' The first argument is the subreport name that SubreportProcessing later reports in
        ' e.ReportPath. Crew_Links and Crew_Rechts share one layout under two names.
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Besegelung", GetCustomizedReportDefinition("Fahrtenbuch.Besegelung.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Links", GetCustomizedReportDefinition("Fahrtenbuch.Crew.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Rechts", GetCustomizedReportDefinition("Fahrtenbuch.Crew.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Engine", GetCustomizedReportDefinition("Fahrtenbuch.Engine.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Equipment", GetCustomizedReportDefinition("Fahrtenbuch.Equipment.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("FB_Details", GetCustomizedReportDefinition("Fahrtenbuch.FB_Details.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Clouds", GetCustomizedReportDefinition("Fahrtenbuch.MM_Clouds.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Luftdruck", GetCustomizedReportDefinition("Fahrtenbuch.MM_Luftdruck.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Wind", GetCustomizedReportDefinition("Fahrtenbuch.MM_Wind.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Fahrtenbuch.Schiffe.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Strom", GetCustomizedReportDefinition("Fahrtenbuch.Strom.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Tanks", GetCustomizedReportDefinition("Fahrtenbuch.Tanks.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Wetter", GetCustomizedReportDefinition("Fahrtenbuch.Wetter.rdlc"))

        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("WetterImage", GetCustomizedReportDefinition("Fahrtenbuch.WetterImage.rdlc"))
        Me.ReportViewer1.LocalReport.LoadSubreportDefinition("WetterText", GetCustomizedReportDefinition("Fahrtenbuch.WetterText.rdlc"))

        ' Motor-driven ships get the _Motor variants of both distance subreports, and every other
        ' drive type gets the _Sail variants. The names stay the same, so the handler serves both.
        If ShipInfo.DriveType = eDriveType.Motor Then
            Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Fahrtenbuch.Segelkilometer_Motor.rdlc"))
            Me.ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Fahrtenbuch.GesamtKilometer_Motor.rdlc"))
        Else
            Me.ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Fahrtenbuch.Segelkilometer_Sail.rdlc"))
            Me.ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Fahrtenbuch.GesamtKilometer_Sail.rdlc"))
        End If


        Me.ReportViewer1.LocalReport.DisplayName = "Fahrtenbuch"
        ' Subreports receive their data only through this handler, which the viewer calls during
        ' Render.
        AddHandler Me.ReportViewer1.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing
        ' Owner and club are decoded from hex here, and the dates are passed as strings.
        ReportViewer1.LocalReport.SetParameters(New List(Of Microsoft.Reporting.WinForms.ReportParameter) From {
                                                        New Microsoft.Reporting.WinForms.ReportParameter("Inhaber", NormalizeString(_Inhaber)),
                                                        New Microsoft.Reporting.WinForms.ReportParameter("Verein", NormalizeString(_Verein)),
                                                        New Microsoft.Reporting.WinForms.ReportParameter("VonDZ", converter.convertDateTime(_VonDZ).ToString()),
                                                        New Microsoft.Reporting.WinForms.ReportParameter("BisDZ", converter.convertDateTime(_BisDZ).ToString()),
                                                        New Microsoft.Reporting.WinForms.ReportParameter("ViewWetter", _ViewWetter.ToString())
                                                       })


        Dim mimeType As String = String.Empty
        Dim encoding As String = String.Empty
        Dim extension As String = String.Empty
        Dim streams() As String = Nothing
        Dim warnings() As Warning = Nothing
        Dim renderedBytes() As Byte
        ' Render calls Handle_SubReportProcessing for each subreport instance, which also
        ' accumulates the distance totals. mimeType, extension and the other ByRef arguments are
        ' filled by Render.
        renderedBytes = Me.ReportViewer1.LocalReport.Render("PDF", DeviceInfo, mimeType, encoding, extension, streams, warnings)

        ' No file is written when Render returns no bytes, but the close message and the disposal
        ' below still happen.
        If Not renderedBytes Is Nothing Then
            If renderedBytes.Length > 0 Then
                Dim DirExportHostDiashow As String = String.Empty
                If _OpenPDF Then
                    DirExportHostDiashow = System.IO.Path.GetTempPath
                Else
                    ' Without direct opening, the target directory comes from the DirDiashow entry
                    ' in the settings file.
                    settings.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirDiashow, DirExportHostDiashow)
                End If
                ' The name is built from the decoded owner and the current time. Characters in the
                ' owner that are invalid in file names become "_".
                Dim full_filename As String = String.Format("Fahrtenbuch_{0}_{1:yyyyMMdd_HHmmss}.{2}", NormalizeString(_Inhaber), Now, extension)
                For Each ch As Char In IO.Path.GetInvalidFileNameChars()
                    full_filename = full_filename.Replace(ch, "_"c)
                Next
                full_filename = System.IO.Path.Combine(DirExportHostDiashow, full_filename)
                ' FileInfo.Create creates or overwrites the file. The bytes are written in one
                ' call, and the stream is closed before the file is started.
                Dim fi As New IO.FileInfo(full_filename)
                Dim myFile As IO.FileStream = fi.Create
                myFile.Write(renderedBytes, 0, renderedBytes.Length)
                myFile.Close()
                myFile.Dispose()
                If _OpenPDF Then
                    ' Process.Start with a file path opens it with the program associated with its
                    ' extension.
                    System.Diagnostics.Process.Start(full_filename)
                End If
            End If
        End If
        ' Posts WM_CLOSE to the window given by -Sender once the export is done.
        If HWND_Sender <> IntPtr.Zero Then
            PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
        End If

        ' The form disposes itself at the end of Load, so it serves only as a host for the render.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Loads an embedded RDLC by resource name and rewrites it as XML before the viewer sees it.
    ''' Textboxes named edt_&lt;LabelID&gt; receive the matching translation, and the footer text
    ''' and the word between dates in the Code block are translated. The page break and footer
    ''' visibility follow _PageBreakAtStart. Queries that find nothing are ignored through
    ''' SetNodeValue, so one routine serves the main report and every subreport. The result is a
    ''' reader over the modified XML.
    ''' </summary>
    Private Function GetCustomizedReportDefinition(ByVal rdlc As String) As IO.TextReader
        Dim doc As XmlDocument = New XmlDocument()
        Dim manifestResourceStream As Stream = asm.GetManifestResourceStream(rdlc)
        doc.Load(manifestResourceStream)
        manifestResourceStream.Dispose()
        Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
        ' XPath needs a prefix for the report definition namespace, and the queries below use dns
        ' for it. A resource written against another schema namespace would match none of them.
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2016/01/reportdefinition")
        SetExternalPicture(doc, nsmgr)
        Dim node As XmlNode
        For Each trans As DV_Translation In _Translations
            ' For LabelID 57510, for example, the query targets the Value of the TextRun inside
            ' the Textbox named edt_57510.
            node = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", trans.LabelID), nsmgr)
            Dim str As String = trans.Label
            Select Case trans.LabelID
                ' Labels 57574 and 57575 become expressions. A label "X" turns into ="X: " +
                ' Code.GetZeitraum(Parameters!VonDZ.Value, Parameters!BisDZ.Value), so the period
                ' text is computed at render time.
                Case 57574, 57575
                    str = String.Format("=""{0}: "" + Code.GetZeitraum(Parameters!VonDZ.Value, Parameters!BisDZ.Value)", str)
                ' Label 57576 becomes =IIF(Fields!ShipCount.Value=1, "X", "Y"), where "Y" is the
                ' text of label 57577. The shown text therefore depends on the ship count from
                ' getDatasetSchiffe.
                Case 57576
                    str = String.Format("=IIF(Fields!ShipCount.Value=1, ""{0}"", ""{1}"")", str, GetTranslation(57577))
            End Select


            SetNodeValue(node, str)
        Next
        node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        SetNodeValue(node, GetTranslation(57552))

        ' In the embedded Code block, the literal + "bis" + is replaced by + "<text of label
        ' 57510>" +, translating the word placed between two dates.
        node = doc.SelectSingleNode("//dns:Code", nsmgr)
        If Not node Is Nothing Then
            Dim code As String = node.InnerText
            code = code.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(57510)))
            node.InnerText = code
        End If
        ' With _PageBreakAtStart = 1, the rectangle rec_ForcePageBreak starts a new page and all
        ' four footer elements are hidden on pages 1 and 2. Any other value turns the break off
        ' and hides them on page 1 only.
        node = doc.SelectSingleNode("//dns:Body//dns:Rectangle[@Name='rec_ForcePageBreak']/dns:PageBreakAtStart", nsmgr)
        If _PageBreakAtStart = 1 Then
            SetNodeValue(node, "true")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Line[@Name='FooterLine']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Image[@Name='FooterImage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterPage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")
        Else
            SetNodeValue(node, "false")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Line[@Name='FooterLine']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 1)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Image[@Name='FooterImage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 1)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 1)")
            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterPage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 1)")
        End If
        ' OuterXml serializes the whole modified document into the form that LoadReportDefinition
        ' and LoadSubreportDefinition read through the StringReader.
        Return New System.IO.StringReader(doc.OuterXml)
    End Function
    ''' <summary>
    ''' Linear search returning the first label with the given ID, or an empty string if none
    ''' exists.
    ''' </summary>
    Private Function GetTranslation(ByVal LabelID As Integer) As String
        GetTranslation = String.Empty
        For Each t As DV_Translation In _Translations
            If t.LabelID = LabelID Then
                GetTranslation = t.Label
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Skips Nothing, so callers can pass XPath results directly even when a node is absent from a
    ''' given definition.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As XmlNode, ByVal Value As String)
        If Not node Is Nothing Then
            node.InnerText = Value
        End If
    End Sub
    Private Sub SetExternalPicture(ByRef doc As XmlDocument, ByVal nsmgr As System.Xml.XmlNamespaceManager)
        If Not doc Is Nothing And _Enterprise Then
            Dim node As XmlNode
            Dim fn As String = Path.Combine(Application.StartupPath, "Custom\Deckblatt.png")
            If File.Exists(fn) Then
                fn = "file://" & fn
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
                SetNodeValue(node, "External")
                node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
                SetNodeValue(node, fn)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Called by the viewer once for each subreport instance during Render, with e.ReportPath set
    ''' to the name given to LoadSubreportDefinition. Each branch reads its parameters, builds a
    ''' dataset and adds its first table under the dataset name the RDLC expects. An unknown name
    ''' only shows a message box.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)
        Select Case e.ReportPath
            Case "Schiffe"
                ' VonDZ and BisDZ arrive as strings and are parsed with Date.Parse, which uses the
                ' current culture's date format.
                Dim vonDZ As Date = Date.Parse(e.Parameters("VonDZ").Values(0))
                Dim bisDZ As Date = Date.Parse(e.Parameters("BisDZ").Values(0))
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Schiffe"
                Dataset.Value = getDatasetSchiffe(vonDZ, bisDZ).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Besegelung"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Besegelung"
                Dataset.Value = getDatasetBesegelung(ShipID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Engine"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Engine"
                Dataset.Value = getDatasetEngine(ShipID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Equipment"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Equipment"
                Dataset.Value = getDatasetEquipment(ShipID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Tanks"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Tanks"
                Dataset.Value = getDatasetTanks(ShipID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Strom"
                Dim ShipID As Integer = e.Parameters("ShipID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Strom"
                Dataset.Value = getDatasetStrom(ShipID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "FB_Details"
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_TripDetails"
                Dataset.Value = getDatasetTripDetails.Tables(0)
                e.DataSources.Add(Dataset)
            Case "Segelkilometer"
                ' The trip's motor and sail distances are added to the running totals before the
                ' row is built, so the totals grow with each trip processed. For example, trips
                ' with 10/15 and 5/20 motor/sail miles leave GesMotor_NM at 15 and GesSegel_NM at
                ' 35 for GesamtKilometer.
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Segel_km2 As Double = 0
                Dim Motor_km2 As Double = 0
                GetSegelKilometer(TripID, Segel_km2, Motor_km2)
                GesMotor_NM += Motor_km2
                GesSegel_NM += Segel_km2
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Segelkilometer"
                Dataset.Value = getDatasetSegelKilometer(GesMotor_NM, Segel_km2, Motor_km2).Tables(0)
                e.DataSources.Add(Dataset)
            Case "GesamtKilometer"
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Segelkilometer"
                Dataset.Value = getDatasetGesamtKilometer.Tables(0)
                e.DataSources.Add(Dataset)
            Case "MM_Wind"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Wind"
                Dataset.Value = getDatasetWind(TripID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "MM_Clouds"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Clouds"
                Dataset.Value = getDatasetClouds(TripID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "MM_Luftdruck"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Luftdruck"
                Dataset.Value = getDatasetLuftdruck(TripID).Tables(0)
                e.DataSources.Add(Dataset)
            ' Both crew subreports use the same builder and dataset name; only their RDLC layouts
            ' differ.
            Case "Crew_Rechts", "Crew_Links"
                Dim TripID As Integer = e.Parameters("TripID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_CrewInfo"
                Dataset.Value = getDatasetCrewInfo(TripID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "Wetter"
                Dim vonDZ As Date = Date.Parse(e.Parameters("VonDZ").Values(0))
                Dim bisDZ As Date = Date.Parse(e.Parameters("BisDZ").Values(0))
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_Wetter"
                Dataset.Value = getDatasetWetter(vonDZ, bisDZ).Tables(0)
                e.DataSources.Add(Dataset)
            ' WetterImage and WetterText share getDatasetWetterImage and differ only in the data
            ' source name, which must match the name in each RDLC.
            Case "WetterImage"
                Dim WetterID As Integer = e.Parameters("WetterID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_WetterValueImage"
                Dataset.Value = getDatasetWetterImage(WetterID).Tables(0)
                e.DataSources.Add(Dataset)
            Case "WetterText"
                Dim WetterID As Integer = e.Parameters("WetterID").Values(0)
                Dim Dataset As New ReportDataSource()
                Dataset.Name = "ds_WetterValueText"
                Dataset.Value = getDatasetWetterImage(WetterID).Tables(0)
                e.DataSources.Add(Dataset)
            Case Else
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))
        End Select

    End Sub
    ''' <summary>
    ''' Fills Segel_NM and Motor_NM through GetMotorMiles, which takes them in the other order. Its
    ''' MotorOn lands in Motor_NM and its MotorOff in Segel_NM.
    ''' </summary>
    Private Sub GetSegelKilometer(ByVal TripID As Integer, ByRef Segel_NM As Double, ByRef Motor_NM As Double)
        Dim s As New ds_Segelkilometer
        GetMotorMiles(TripID, Motor_NM, Segel_NM)
        Dim Trip_km As Double = db.Trips.GetTripDistance(TripID)
        With s.Tables(0)

            Dim MyRow As DataRow = .NewRow()
            MyRow("Gesamt") = db.getFormattedDistance2(Segel_NM + Motor_NM, _DistanceUnit)
            MyRow("Segel") = db.getFormattedDistance2(Segel_NM, _DistanceUnit)
            MyRow("Motor") = db.getFormattedDistance2(Motor_NM, _DistanceUnit)
            .Rows.Add(MyRow)
        End With
    End Sub
    ''' <summary>
    ''' Splits a trip's distance by engine state, walking the log entries in the order returned.
    ''' Each positive reading adds its difference from the previous reading to the bucket of the
    ''' state known before that entry, and the entry's driven value then sets the state for the next
    ''' one. The first reading is counted from zero, so at the end the lowest reading is subtracted
    ''' from the starting state's bucket. Example: readings 100 (on), 110 (off), 125: off gets 100,
    ''' on 10, off 15, then off loses 100, leaving on 10 and off 15.
    ''' </summary>
    Private Sub GetMotorMiles(ByVal TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)
        MotorOn = 0
        MotorOff = 0
        Dim triplog As List(Of TTriplogInfo) = db.Logentries.getTriplogInfo(TripID)
        Dim LastDriven As eMotorStatus = eMotorStatus.off
        Dim firstDriven As eMotorStatus = eMotorStatus.off
        Dim LastLogValue As Double = 0
        ' PositiveInfinity marks that no positive reading has been seen yet. Math.Min then keeps
        ' the smallest positive reading.
        Dim firstLogValue As Double = Double.PositiveInfinity
        For Each triplogInfo As TTriplogInfo In triplog
            If triplogInfo.triplog.HasValue AndAlso triplogInfo.triplog.Value > 0 Then
                firstLogValue = Math.Min(firstLogValue, triplogInfo.triplog.Value)
            End If
            ' Until the first positive reading appears, firstDriven follows the latest known
            ' state. It therefore equals the state in force when the first reading is counted.
            If Double.IsPositiveInfinity(firstLogValue) Then
                If triplogInfo.driven.HasValue Then
                    firstDriven = triplogInfo.driven.Value
                Else
                    firstDriven = LastDriven
                End If
            End If
            ' Entries without a reading, or with zero, add nothing. A reading below the highest so
            ' far adds a negative difference, while LastLogValue keeps the highest.
            If triplogInfo.triplog.HasValue AndAlso triplogInfo.triplog.Value > 0 Then
                Select Case LastDriven
                    Case eMotorStatus.off
                        MotorOff += triplogInfo.triplog.Value - LastLogValue
                        LastLogValue = System.Math.Max(triplogInfo.triplog.Value, LastLogValue)
                    Case eMotorStatus.on
                        MotorOn += triplogInfo.triplog.Value - LastLogValue
                        LastLogValue = System.Math.Max(triplogInfo.triplog.Value, LastLogValue)
                End Select
            End If
            ' An entry without a driven value keeps the previous state.
            If triplogInfo.driven.HasValue Then
                LastDriven = triplogInfo.driven.Value
            End If
        Next
        ' The subtraction is skipped when the starting state's bucket is not positive.
        If firstLogValue <> Double.PositiveInfinity Then
            Select Case firstDriven
                Case eMotorStatus.off
                    If MotorOff > 0 Then
                        MotorOff -= firstLogValue
                    End If
                Case eMotorStatus.on
                    If MotorOn > 0 Then
                        MotorOn -= firstLogValue
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Encodes each character as its Asc code in two hex digits, so "Hi" becomes "4869". An empty
    ''' string becomes "0". NormalizeString reverses the encoding.
    ''' </summary>
    Private Function SerializeString(ByVal Text As String) As String
        Dim sb As String = ""
        If Text <> String.Empty Then
            For i As Integer = 1 To Text.Length
                sb &= Asc(Mid(Text, i, 1)). _
                    ToString("X2")
            Next
        Else
            sb = "0"
        End If
        Return sb
    End Function
    ''' <summary>
    ''' Decodes pairs of hex digits back to characters with Chr, so "4869" gives "Hi". Odd-length
    ''' input, including the "0" that SerializeString produces for an empty string, decodes to an
    ''' empty string.
    ''' </summary>
    Private Function NormalizeString(ByVal Code As String) As String
        Dim ret As String = ""
        If Code <> String.Empty Then
            If Code.Length Mod 2 = 0 Then
                For i As Integer = 1 To Code.Length Step 2
                    ret &= Chr(Convert.ToInt32(Mid(Code, i, 2), 16))
                Next
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Clears the running distance totals so a refreshed report sums the trips again from zero.
    ''' </summary>
    Private Sub ReportViewer1_ReportRefresh(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ReportViewer1.ReportRefresh
        GesMotor_NM = 0
        GesSegel_NM = 0
        GesLTSegel_NM = 0
        GesLTMotor_NM = 0
    End Sub
    ''' <summary>
    ''' Returns 0 when the value is not a valid integer. For example "12a" gives 0 and "42" gives
    ''' 42.
    ''' </summary>
    Friend Function StrToInt(ByVal Value As String) As Integer
        StrToInt = 0
        Integer.TryParse(Value, StrToInt)
    End Function
    Private Function GetBFT(ByVal kn As String) As Integer
        GetBFT = 0
        Dim knots As Double = Convert.ToDouble(kn)
        If knots <= 1 Then
            GetBFT = 0
        ElseIf knots <= 3 Then
            GetBFT = 1
        ElseIf knots <= 6 Then
            GetBFT = 2
        ElseIf knots <= 10 Then
            GetBFT = 3
        ElseIf knots <= 15 Then
            GetBFT = 4
        ElseIf knots <= 21 Then
            GetBFT = 5
        ElseIf knots <= 27 Then
            GetBFT = 6
        ElseIf knots <= 33 Then
            GetBFT = 7
        ElseIf knots <= 40 Then
            GetBFT = 8
        ElseIf knots <= 47 Then
            GetBFT = 9
        ElseIf knots <= 55 Then
            GetBFT = 10
        ElseIf knots <= 63 Then
            GetBFT = 11
        Else
            GetBFT = 12
        End If
    End Function
    ''' <summary>
    ''' Receives the ship name and drive type from the ship info lookup in Form1_Load.
    ''' </summary>
    Private Structure TShipInfo
        Public ShipName As String
        Public DriveType As eDriveType
    End Structure
End Class
