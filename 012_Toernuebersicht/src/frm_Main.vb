' Builds a cruise overview report as a PDF in one pass inside the form's Load handler.
' Command-line arguments set the period, cruise name, layout type and output options. A
' DatabaseConnectorReportBase connection supplies the data, and embedded RDLC definitions are
' rewritten in memory with translated labels and visibility rules before ReportViewer1's
' LocalReport loads them. The main dataset comes from getDatasetTripDetails, and each subreport
' gets its own DataTable through Handle_SubReportProcessing, keyed by the name registered in
' Form1_Load. getDatasetTripDetails must run before the parameters are set and before
' GesamtKilometer is processed, because it fills _Revier and the distance totals; afterwards the
' PDF is saved, the sender window is closed and the form disposes itself.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Public Class frm_Main
    ''' <summary>
    ''' Kilometres per nautical mile, 1852 m / 1000 = 1.852.
    ''' </summary>
    Friend NmToKm As Double = 1852 / 1000
    ''' <summary>
    ''' Holds the cruise name hex-encoded as SerializeString produces it; -Toern must pass the same
    ''' encoding, because NormalizeString decodes it for the report parameter and the file name.
    ''' </summary>
    Friend _Toern As String = SerializeString("Mallorca")
    ''' <summary>
    ''' Default start of the report period; the -VonDZ argument replaces it.
    ''' </summary>
    Friend _VonDZ As DateTime = New DateTime(2008, 1, 1, 13, 30, 0)
    Friend _BisDZ As DateTime = New DateTime(2008, 7, 8)
    Private _OpenPDF As Boolean = True
    ''' <summary>
    ''' Set by -seb; when 1 it forces the illustrated TU_Details layout whatever _Type says.
    ''' </summary>
    Private _showEtappenbilder As Boolean = False
    ''' <summary>
    ''' Path of an overview picture file from -tb; when the file exists, the Overview subreport is
    ''' shown and GesamtKilometer is removed from the definition.
    ''' </summary>
    Private _toernBild As String = String.Empty
    Private _LangID As Integer
    ''' <summary>
    ''' Label texts loaded in Form1_Load; GetCustomizedReportDefinition and GetTranslation read
    ''' them, so they must be loaded before any report definition is built.
    ''' </summary>
    Private _Translations As New List(Of DV_Translation)
    ''' <summary>
    ''' Unit defaults; Form1_Load overwrites each of them from the database configuration before any
    ''' value is formatted.
    ''' </summary>
    Friend _DistanceUnit As eLabelID = eLabelID.Unit_Distance_nm
    Friend _LuftdruckUnit As eLabelID = eLabelID.Unit_Luftdruck_hPa
    Friend _TemperaturUnit As eLabelID = eLabelID.Unit_Temperatur_C
    Friend _WaterDepthUnit As eLabelID = eLabelID.Unit_Depth_Meter
    Friend _WindspeedUnit As eLabelID = eLabelID.Unit_WindSpeed_kn
    Friend _SpeedUnit As eLabelID = eLabelID.Unit_Speed_kn
    ''' <summary>
    ''' Set by -Enterprise; it enables external images in the LocalReport and lets
    ''' SetExternalPicture swap in a custom cover picture.
    ''' </summary>
    Private _Enterprise As Boolean = False
    ''' <summary>
    ''' 1 forces the page break rectangle on and hides the footer on the first two pages; any other
    ''' value keeps one footer-less page.
    ''' </summary>
    Friend _PageBreakAtStart As Integer = 0
    Private db As DatabaseConnectorReportBase
    Friend _Revier As String = String.Empty

    ' totale Motoren und Segelmeilen
    Private GesMotor_NM As Double = 0
    ''' <summary>
    ''' Both totals only grow through calcTotalDistance, once per trip, while getDatasetTripDetails
    ''' first builds its table; the ReportRefresh handler resets them to zero.
    ''' </summary>
    Private GesSegel_NM As Double = 0

    ''' <summary>
    ''' Filled from the database for the whole period; DriveType picks the Sail or Motor variants of
    ''' the GesamtKilometer, Schiffe and Segelkilometer subreports.
    ''' </summary>
    Private Structure TShipInfo
        Public ShipName As String
        Public DriveType As eDriveType
    End Structure

    Private ShipInfo As TShipInfo

    ''' <summary>
    ''' Chosen by -Type; the member name is formatted into the TU_Details resource name, e.g. Crew
    ''' gives Toernuebersicht.TU_Details_Crew.rdlc.
    ''' </summary>
    Private Enum eType
        Full = 0
        Crew = 1
        Weather = 2
        Small = 3
    End Enum

    Private _Type As eType = eType.Full


    ''' <summary>
    ''' Win32 PostMessage, used only to send WM_CLOSE to the window handle passed with -Sender once
    ''' the PDF is done.
    ''' </summary>
    Private Declare Auto Function PostMessage Lib "user32" (ByVal hWnd As IntPtr, _
                                                            ByVal Msg As Int32, _
                                                            ByVal wParam As Int32, _
                                                            ByVal lParam As Int32) As Boolean

    Const WM_CLOSE As Int32 = &H10
    ''' <summary>
    ''' IntPtr.Zero means no caller window was given, so no close message is posted.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Device settings handed to LocalReport.Render for the PDF export.
    ''' </summary>
    Private DeviceInfo As String = "<DeviceInfo>" & _
            "<StartPage >0</StartPage >" & _
            "</DeviceInfo>"

    ''' <summary>
    ''' Source of the embedded RDLC resources read in GetCustomizedReportDefinition.
    ''' </summary>
    Private asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

    ''' <summary>
    ''' Splits one trip's distance into motor-on and motor-off parts by walking its log entries in
    ''' the order getTriplogInfo returns them. Each positive triplog reading adds its increase over
    ''' the highest reading seen so far to the bucket of the motor status in force before that
    ''' entry. Example: on with no reading, then 10 with off, then 25 with on, then 30 gives MotorOn
    ''' 10 + 5 and MotorOff 15; the final step subtracts the minimum 10 from MotorOn, leaving on 5
    ''' and off 15. Callers treat MotorOff as sailing distance.
    ''' </summary>
    Private Sub GetMotorMiles(TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)
        ' hier wird berechnet, wie hoch der Wert beim Motorstart beim letzten Trip war
        ' Dazu muss ich erst alle triplogs holen, nach datum sortieren, jeden Logeintrag durchlaufen und bei jedem Statuswechsel
        ' die Diefferenz des Trioplogs zum letzten Eintrag speichern.

        MotorOn = 0
        MotorOff = 0
        ' The first positive reading is counted against a starting value of 0, so its full
        ' odometer value lands in one bucket until the correction after the loop removes it.
        Dim ll = db.Logentries.getTriplogInfo(TripID)
        Dim vor As eMotorStatus = eMotorStatus.off
        Dim aktuell As eMotorStatus = eMotorStatus.off
        Dim last_TripLogValue As Double = 0
        ' Stays at positive infinity while no positive triplog reading has been seen; after the
        ' loop that marks a trip without readings, whose results stay 0.
        Dim min_TripLogValue As Double = Double.PositiveInfinity
        For Each t In ll
            If t.triplog.HasValue AndAlso t.triplog.Value > 0 Then
                min_TripLogValue = Math.Min(min_TripLogValue, t.triplog.Value)
            End If

            ' aktuell follows the status only for entries before the first positive reading,
            ' because min_TripLogValue is already updated on the entry that has one. It ends up
            ' equal to the status that received that first full reading, so the correction below
            ' hits the right bucket.
            If Double.IsPositiveInfinity(min_TripLogValue) Then
                If t.driven.HasValue Then
                    aktuell = t.driven.Value
                Else
                    aktuell = vor
                End If
            End If
            ' Entries without a positive reading add no distance but can still change the status
            ' below. A smaller reading adds a negative difference, and last_TripLogValue keeps the
            ' maximum so that later increases are measured from the highest value.
            If t.triplog.HasValue AndAlso t.triplog.Value > 0 Then
                If vor = eMotorStatus.off Then
                    MotorOff = MotorOff + (t.triplog.Value - last_TripLogValue)
                    last_TripLogValue = Math.Max(t.triplog.Value, last_TripLogValue)
                ElseIf vor = eMotorStatus.on Then
                    MotorOn = MotorOn + (t.triplog.Value - last_TripLogValue)
                    last_TripLogValue = Math.Max(t.triplog.Value, last_TripLogValue)
                End If
            End If
            If t.driven.HasValue Then
                vor = t.driven.Value
            End If
        Next

        ' Removes the offset of the starting reading from the bucket that took it. The bucket is
        ' left alone when it is not positive, so it never goes below 0 from this step.
        If min_TripLogValue <> Double.PositiveInfinity Then
            Select Case aktuell
                Case eMotorStatus.off
                    If MotorOff > 0 Then
                        MotorOff = MotorOff - min_TripLogValue
                    End If
                Case eMotorStatus.on
                    If MotorOn > 0 Then
                        MotorOn = MotorOn - min_TripLogValue
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a single-row table with total, sailing and motor distance, each formatted by the
    ''' database connector in the configured distance unit; the total is the plain sum of both
    ''' inputs.
    ''' </summary>
    Private Function getDatasetDistance(Segel_NM As Double, Motor_NM As Double) As ds_Segelkilometer
        Dim ds As New ds_Segelkilometer
        Dim dt As DataTable = ds.Tables(0)
        Dim r As DataRow = dt.NewRow

        r("distGesamt") = db.getFormattedDistance2(Segel_NM + Motor_NM, _DistanceUnit)
        r("distSegel") = db.getFormattedDistance2(Segel_NM, _DistanceUnit)
        r("distMotor") = db.getFormattedDistance2(Motor_NM, _DistanceUnit)
        dt.Rows.Add(r)
        Return ds
    End Function

    ''' <summary>
    ''' Lists the ships active in the period, one row per ship. Each row also carries the ship count
    ''' that GetShipCount returns for the same period.
    ''' </summary>
    Private Function getDatasetSchiffe(vondz As DateTime, bisdz As DateTime) As ds_Schiffe
        Dim ds As New ds_Schiffe
        Dim ll = db.Ships.GetActiveShipByFromTo(vondz, bisdz)
        Dim dt As DataTable = ds.Tables(0)
        For Each s In ll
            Dim r As DataRow = dt.NewRow
            Dim count As Integer = db.Ships.GetShipCount(vondz, bisdz)
            If Not IsNothing(count) Then
                r("ShipCount") = count
            Else
                r("ShipCount") = Nothing
            End If

            r("ShipID") = s.ID
            ' Only the sail drive type gets the SY label; every other drive type is labelled MY.
            Select Case s.TypeOfDrive
                Case eAntriebsArt.Segel
                    r("TypeOfDrive") = converter.GetText(eLabelID.YachtType_SY)
                Case Else
                    r("TypeOfDrive") = converter.GetText(eLabelID.YachtType_MY)
            End Select
            r("ShipName") = s.ShipName
            r("ShipType") = s.ShipType
            r("Number") = s.Number
            ' Widths, lengths, draft and height get two decimals plus the translated metre label,
            ' e.g. 12.5 becomes "12.50" followed by the unit text, with the decimal separator of
            ' the current culture.
            r("WoA") = String.Format("{0:0.00} {1}", s.WoA, converter.GetText(eLabelID.Unit_m))
            r("LoA") = String.Format("{0:0.00} {1}", s.LoA, converter.GetText(eLabelID.Unit_m))
            r("Kielart") = s.Keeltype
            r("Tiefgang") = String.Format("{0:0.00} {1}", s.Draft_Max, converter.GetText(eLabelID.Unit_m))
            r("PassHeight") = String.Format("{0:0.00} {1}", s.PassHeight, converter.GetText(eLabelID.Unit_m))
            Dim ms As IO.MemoryStream = db.Ships.getShipImage(s.ID)
            ' An empty image stream leaves the picture column empty instead of storing a
            ' zero-length array.
            If ms.Length > 0 Then
                r("Picture") = ms.ToArray()
            Else
                r("Picture") = Nothing
            End If
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' One row per sail of the ship. The reef type is appended after " - " unless its label ID
    ''' equals 291, in which case the sail name stands alone.
    ''' </summary>
    Private Function getDatasetBesegelung(ShipID As Integer) As ds_Besegelung
        Dim ds As New ds_Besegelung
        Dim ll = db.ShipSails.GetListeShipSails(ShipID)
        Dim dt As DataTable = ds.Tables(0)
        For Each s In ll
            Dim r As DataRow = dt.NewRow
            Dim segel As String = s.SailNameReduced.Sail
            If s.SailNameReduced.ReefTypeLabelID <> 291 Then
                segel &= " - " & s.SailNameReduced.ReefType
            End If
            r("Segel") = segel
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    Private Function getDatasetEngine(ShipID As Integer) As ds_Engine
        Dim ds As New ds_Engine
        Dim ll = db.Engine.GetListeEngine(ShipID)
        Dim dt As DataTable = ds.Tables(0)
        For Each c In ll
            Dim r As DataRow = dt.NewRow
            r("Engine") = c.Comment
            dt.Rows.Add(r)
        Next
        Return ds
    End Function
    ''' <summary>
    ''' Joins the ship's equipment into one comma-separated string in a single row, e.g. three items
    ''' A, B, C give "A, B, C". With no equipment the row still exists and holds an empty string.
    ''' </summary>
    Private Function getDatasetEquipment(ShipID As Integer) As ds_Equipment
        Dim ds As New ds_Equipment
        Dim ll = db.ShipConfig.GetListeShipConfigByShip(ShipID)
        Dim dt As DataTable = ds.Tables(0)

        Dim r As DataRow = dt.NewRow
        Dim str As String = String.Empty
        ' Every item except the last is followed by ", "; the last is added separately so the
        ' string has no trailing separator.
        For i As Integer = 0 To ll.Count - 2
            str &= ll(i).Equipment.ToString & ", "
        Next
        If ll.Count > 0 Then
            str &= ll(ll.Count - 1).Equipment.ToString
        End If
        r("Equipment") = str
        dt.Rows.Add(r)
        Return ds
    End Function
    ''' <summary>
    ''' One row per reservoir of the tank type; getDatasetStrom uses the same query with the power
    ''' supply type.
    ''' </summary>
    Private Function getDatasetTanks(ShipID As Integer) As ds_Tanks
        Dim ds As New ds_Tanks
        Dim ll = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Tanks)
        Dim dt As DataTable = ds.Tables(0)
        For Each t In ll
            Dim r As DataRow = dt.NewRow
            r("Tanks") = t.Name
            dt.Rows.Add(r)
        Next
        Return ds
    End Function
    Private Function getDatasetStrom(ShipID As Integer) As ds_Strom
        Dim ds As New ds_Strom
        Dim ll = db.Reservoir.getReservoirByShipAndType(ShipID, TParameter.Stromversorgung)
        Dim dt As DataTable = ds.Tables(0)
        For Each t In ll
            Dim r As DataRow = dt.NewRow
            r("Strom") = t.Name
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    Private Function getDatasetWind(TripID As Integer) As ds_Wind
        Dim ds As New ds_Wind
        ' Wind min and max for the trip are turned into one string in the configured wind speed
        ' unit.
        Dim s As String = db.getFormattedWind(db.VTrueWind.GetTrueWindMinMaxByTripID(TripID), _WindspeedUnit)
        Dim dt As DataTable = ds.Tables(0)
        Dim r As DataRow = dt.NewRow
        r("Wind") = s
        dt.Rows.Add(r)
        Return ds
    End Function

    Private Function getDatasetClouds(TripID As Integer) As ds_Clouds
        Dim ds As New ds_Clouds
        Dim ll = db.getCloudLabelByTripID(TripID)
        Dim dt As DataTable = ds.Tables(0)
        For Each c In ll
            Dim r As DataRow = dt.NewRow
            r("Bewoelkung") = c.Label
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    Private Function getDatasetLuftdruck(TripID As Integer) As ds_Luftdruck
        Dim ds As New ds_Luftdruck
        ' The pressure comes as "min|max"; a bare "|" means no readings and is shown as "---".
        ' Equal values print once, otherwise as a range, e.g. "1012|1018" gives the formatted 1012
        ' and 1018 joined by " - ". Integer.Parse throws if either part is not an integer.
        Dim s As String = db.VAirPressure.GetAirPressureByTrip(TripID)
        Dim dt As DataTable = ds.Tables(0)
        Dim r As DataRow = dt.NewRow
        If s = "|" Then
            s = "---"
        Else
            Dim sa() As String = s.Split("|"c)
            Dim p1 As Integer = Integer.Parse(sa(0))
            Dim p2 As Integer = Integer.Parse(sa(1))
            If p1 = p2 Then
                s = db.getFormattedLuftdruck(p1, _LuftdruckUnit)
            Else
                s = db.getFormattedLuftdruck(p1, _LuftdruckUnit)
                s &= " - "
                s &= db.getFormattedLuftdruck(p2, _LuftdruckUnit)
            End If
        End If
        r("Luftdruck") = s
        dt.Rows.Add(r)
        Return ds
    End Function

    ''' <summary>
    ''' Crew rows for one trip; both Crew_Links and Crew_Rechts receive this same table.
    ''' </summary>
    Private Function getDatasetCrewInfo(TripID As Integer) As ds_Crew
        Dim ds As New ds_Crew
        Dim ll = db.ReportTableReport.getCrewInfo(TripID)
        Dim dt As DataTable = ds.Tables(0)
        For Each c In ll
            Dim r As DataRow = dt.NewRow
            r("Lastname") = c.Lastname
            r("Firstname") = c.Firstname
            ' In Visual Basic a string compared with Nothing also matches the empty string, so a
            ' missing and an empty job both end up as "".
            If c.Job = Nothing Then
                r("Job") = ""
            Else
                r("Job") = c.Job
            End If
            r("Email") = c.Email
            r("ID") = c.ID
            r("Index") = c.Index
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Crew of the whole period with optional photo bytes; a missing or empty photo leaves the
    ''' picture column empty.
    ''' </summary>
    Private Function getDatasetMannschaft(vondz As DateTime, bisdz As DateTime) As ds_Mannschaft
        Dim ds As New ds_Mannschaft
        Dim ll = db.Crew.GetListeCrew(vondz, bisdz)
        Dim dt As DataTable = ds.Tables(0)
        For Each c In ll
            Dim r As DataRow = dt.NewRow
            r("ID") = c.ID
            r("Lastname") = c.LastName
            r("FirstName") = c.FirstName
            Dim foto As IO.MemoryStream = c.Foto
            If Not foto Is Nothing AndAlso foto.Length > 0 Then
                r("Picture") = foto.ToArray()
            Else
                r("Picture") = Nothing
            End If

            r("Email") = c.Email
            dt.Rows.Add(r)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Returns a new dataset without adding any rows.
    ''' </summary>
    Private Function getDatasetGesamtKilometerTrip() As ds_Segelkilometer
        Return New ds_Segelkilometer
    End Function

    ''' <summary>
    ''' Single row holding the bytes of the overview picture file, or no image when the path does
    ''' not exist.
    ''' </summary>
    Private Function getDatasetOverview() As ds_Overview
        Dim ds As New ds_Overview
        Dim dt As DataTable = ds.Tables(0)
        Dim r As DataRow = dt.NewRow
        If IO.File.Exists(_toernBild) Then
            r("Image") = IO.File.ReadAllBytes(_toernBild)
        Else
            r("Image") = Nothing
        End If
        dt.Rows.Add(r)
        Return ds
    End Function

    ''' <summary>
    ''' Cache for getDatasetTripDetails; because it is built only once, the totals and _Revier are
    ''' not added to a second time when TU_Details asks for the table again.
    ''' </summary>
    Private trip_details As ds_TripDetails

    ''' <summary>
    ''' Builds one row per trip of the period on the first call and returns the cached table
    ''' afterwards. While it builds, it adds each trip's motor and sail distance to the totals and
    ''' collects the territories into _Revier, so the report parameters and the GesamtKilometer
    ''' subreport depend on it having run first.
    ''' </summary>
    Private Function getDatasetTripDetails(vondz As DateTime, bisdz As DateTime) As ds_TripDetails
        If IsNothing(trip_details) Then
            Dim Motor As String = converter.GetText(eLabelID.YachtType_MY)
            Dim Sail As String = converter.GetText(eLabelID.YachtType_SY)

            Dim ds As New ds_TripDetails
            Dim ll = db.Trips.GetListeTrips(vondz, bisdz)
            Dim dt As DataTable = ds.Tables(0)
            For Each t As DV_TripDetails In ll
                'Distanz Trip
                calcTotalDistance(t.ID)
                ' Each trip row carries its ID, which the trip-level subreports (Segelkilometer,
                ' MM_Wind, MM_Clouds, MM_Luftdruck, crew) receive back as their TripID parameter.
                Dim r As DataRow = dt.NewRow
                r("TripID") = t.ID
                r("VonDZ") = converter.convertDateTime(t.StartDZ)
                r("BisDZ") = converter.convertDateTime(t.ZielDZ)
                r("Startort") = t.FromLocation
                r("Zielort") = t.ToLocation
                r("Territory") = t.Revier
                ' A territory is skipped when its text already occurs anywhere in the list, as a
                ' substring check. Example: Mallorca, Menorca, Mallorca gives ", Mallorca,
                ' Menorca" here and "Mallorca, Menorca" after the leading separator is cut below.
                If Not _Revier.Contains(t.Revier) Then
                    _Revier &= ", " & t.Revier
                End If
                r("Revier") = t.Revier
                ' The ship name is prefixed with the translated SY label for sail drive and the MY
                ' label for everything else.
                r("Schiffsname") = IIf(t.TypeOfDrive = eAntriebsArt.Segel, Sail & " " & t.ShipName, Motor & " " & t.ShipName)
                Dim foto As DC_Etappenfoto = db.Binary.GetEtappenfotoByTripID(t.ID)
                ' A trip photo is taken only when its stream has content; otherwise the image
                ' column is left empty.
                If foto.Foto.Length > 0 Then
                    r("Image") = foto.Foto.ToArray
                Else
                    r("Image") = Nothing
                End If

                dt.Rows.Add(r)
            Next
            ' Cuts the leading ", " that the first appended territory brought in; an empty list
            ' stays empty.
            If Not String.IsNullOrEmpty(_Revier) Then
                _Revier = _Revier.Substring(2)
            End If
            trip_details = ds

        End If
        Return trip_details
    End Function

    ''' <summary>
    ''' Does the whole job at load time: read arguments, connect, prepare definitions, render, save,
    ''' notify the caller and dispose the form.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load



        ' The settings file sits under the common application data folder, in a subfolder for
        ' company name and product name. It is read only to find the output folder when the PDF is
        ' not opened.
        Dim sets = New Settings(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), Application.CompanyName, Application.ProductName, "Settings.xml"))

        Dim ca() As String = Environment.GetCommandLineArgs()
        Dim serverName As String = String.Empty
        If IsNothing(ca) = False AndAlso ca.Length > 1 Then

            ' Arguments come in name/value pairs from index 1. Names match case-insensitively, and
            ' each value is read from the next slot. An unknown name only shows up in the form
            ' title, a missing final value raises an index error, and non-numeric values for CInt
            ' arguments throw.
            For c As Integer = 1 To ca.Length - 1 Step 2
                Dim para As String = ca(c).ToLower
                Select Case para
                    Case "-Toern".ToLower
                        _Toern = ca(c + 1)
                    Case "-VonDZ".ToLower
                        _VonDZ = converter.UtcStringToDateTime(ca(c + 1))
                    Case "-BisDZ".ToLower
                        _BisDZ = converter.UtcStringToDateTime(ca(c + 1))
                    Case "-Sender".ToLower
                        HWND_Sender = New IntPtr(CInt(ca(c + 1)))
                    Case "-Type".ToLower
                        Dim v As String = ca(c + 1).ToLower
                        ' Unrecognised -Type values leave _Type at its current value, which is
                        ' Full by default.
                        Select Case v
                            Case "Full".ToLower
                                _Type = eType.Full
                            Case "Crew".ToLower
                                _Type = eType.Crew
                            Case "Weather".ToLower
                                _Type = eType.Weather
                            Case "Small".ToLower
                                _Type = eType.Small
                        End Select
                    Case "-PageBreakAtStart".ToLower
                        _PageBreakAtStart = CInt(ca(c + 1))
                    Case "-OpenPDF".ToLower
                        _OpenPDF = (CInt(ca(c + 1)) = 1)
                    Case "-LangID".ToLower
                        _LangID = CInt(ca(c + 1))
                    Case "-Enterprise".ToLower
                        _Enterprise = (CInt(ca(c + 1)) = 1)
                    Case "-db".ToLower
                        serverName = ca(c + 1)
                    Case "-seb".ToLower
                        _showEtappenbilder = (CInt(ca(c + 1)) = 1)
                    Case "-tb".ToLower
                        _toernBild = ca(c + 1)
                    Case Else
                        Me.Text = String.Format("unbekannter Parameter '{0}'", para)
                End Select
            Next
        End If

        ' An empty server name is passed through when no -db argument was given. Translations and
        ' units must be loaded before datasets and definitions are built, because both format and
        ' label values with them.
        db = New DatabaseConnectorReportBase(serverName)
        db.InitTranslations()
        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed

        ' Loads labels with IDs 57500 to 57599 plus the listed extra IDs.
        ' GetCustomizedReportDefinition replaces edt_ textboxes by these IDs, and GetTranslation
        ' looks up footer and code texts among them.
        _Translations = db.ReportLegReport.loadReportTranslation(57500, 57599)
        _Translations.AddRange(db.ReportLegReport.loadReportTranslation("(248,59011,62015,62016,71022)"))

        'Datasets erstellen
        Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
        ' The data source name must match the dataset name inside the RDLC. Building the value
        ' here also fills _Revier and the distance totals before the parameters and subreports
        ' need them.
        ds.Name = "ds_TripDetails_LC_GetTripDetails_TU"
        ds.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)

        'Report erzeugen
        ReportViewer1.LocalReport.EnableExternalImages = _Enterprise
        ReportViewer1.LocalReport.DataSources.Add(ds)

        ' Daten für Deckblatt ermitteln
        db.Ships.getShipInfoByTripFromToDZ(_VonDZ, _BisDZ, ShipInfo.ShipName, ShipInfo.DriveType)

        ' Each subreport definition is registered under the name that Handle_SubReportProcessing
        ' later receives as ReportPath, so those names and the Select Case branches must stay in
        ' step.
        ReportViewer1.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Toernuebersicht.Deckblatt.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Besegelung", GetCustomizedReportDefinition("Toernuebersicht.Besegelung.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Links", GetCustomizedReportDefinition("Toernuebersicht.Crew_Links.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Crew_Rechts", GetCustomizedReportDefinition("Toernuebersicht.Crew_Rechts.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Engine", GetCustomizedReportDefinition("Toernuebersicht.Engine.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Equipment", GetCustomizedReportDefinition("Toernuebersicht.Equipment.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Mannschaft", GetCustomizedReportDefinition("Toernuebersicht.Mannschaft.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Clouds", GetCustomizedReportDefinition("Toernuebersicht.MM_Clouds.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Luftdruck", GetCustomizedReportDefinition("Toernuebersicht.MM_Luftdruck.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("MM_Wind", GetCustomizedReportDefinition("Toernuebersicht.MM_Wind.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Strom", GetCustomizedReportDefinition("Toernuebersicht.Strom.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Tanks", GetCustomizedReportDefinition("Toernuebersicht.Tanks.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Overview", GetCustomizedReportDefinition("Toernuebersicht.Overview.rdlc"))

        If _showEtappenbilder Then
            ReportViewer1.LocalReport.LoadSubreportDefinition("TU_Details", GetCustomizedReportDefinition("Toernuebersicht.TU_Details_Full_Bebildert.rdlc"))
        Else
            ' The enum member name becomes part of the resource name, so every eType member needs
            ' a matching embedded RDLC.
            ReportViewer1.LocalReport.LoadSubreportDefinition("TU_Details", GetCustomizedReportDefinition(String.Format("Toernuebersicht.TU_Details_{0}.rdlc", _Type)))
        End If

        ' Any drive type other than sail loads the motor layouts.
        If ShipInfo.DriveType = eDriveType.Segel Then
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernuebersicht.GesamtKilometer_Sail.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernuebersicht.Schiffe_Sail.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernuebersicht.Segelkilometer_Sail.rdlc"))
        Else
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernuebersicht.GesamtKilometer_Motor.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernuebersicht.Schiffe_Motor.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernuebersicht.Segelkilometer_Motor.rdlc"))
        End If

        ReportViewer1.LocalReport.DisplayName = "Törnübersicht"
        ' The handler must be attached before Render, which raises SubreportProcessing for each
        ' subreport instance it fills.
        AddHandler ReportViewer1.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

        Dim rp As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        rp.Add(New Microsoft.Reporting.WinForms.ReportParameter("Toern", NormalizeString(_Toern)))
        rp.Add(New Microsoft.Reporting.WinForms.ReportParameter("VonDZ", converter.convertDateTime(_VonDZ).ToString))
        rp.Add(New Microsoft.Reporting.WinForms.ReportParameter("BisDZ", converter.convertDateTime(_BisDZ).ToString))
        ' "n.A." stands in for the territory list when no trip had a new territory.
        rp.Add(New Microsoft.Reporting.WinForms.ReportParameter("Revier", IIf(_Revier.ToString = "", "n.A.", _Revier).ToString))
        ReportViewer1.LocalReport.SetParameters(rp)

        Dim mimereport As String = String.Empty
        Dim encodingReport As String = String.Empty
        Dim extensionReport As String = String.Empty
        Dim streamIdsReport() As String = Nothing
        Dim warningsReport() As Microsoft.Reporting.WinForms.Warning = Nothing

        ' Rendering runs the whole report, including all subreport callbacks; the viewer is
        ' disposed right after because the form is never used interactively.
        Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", DeviceInfo, mimereport, encodingReport, extensionReport, streamIdsReport, warningsReport)
        ReportViewer1.Dispose()

        ' Only a non-empty result is saved; an empty render skips file, opening and saving, but
        ' the caller is still notified below.
        If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
            Dim path As String = String.Empty
            If _OpenPDF Then
                path = IO.Path.GetTempPath
            Else
                sets.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirDiashow, path)
            End If
            ' The file name combines the decoded cruise name, a yyyyMMdd_HHmmss time stamp and the
            ' extension the renderer reported. Invalid file name characters are replaced by "_"
            ' before the folder is prefixed, so the path separators of the folder are kept.
            Dim dn As String = String.Format("Törnübersicht_{0}_{1:yyyyMMdd_HHmmss}.{2}", NormalizeString(_Toern), Now, extensionReport)
            For Each ch As Char In IO.Path.GetInvalidFileNameChars()
                dn = dn.Replace(ch, "_"c)
            Next
            dn = IO.Path.Combine(path, dn)
            Dim fn As New IO.FileInfo(dn)
            Dim wr As IO.FileStream = fn.Create
            wr.Write(bytes, 0, bytes.Length)
            wr.Close()
            wr.Dispose()
            If _OpenPDF Then
                ' Opens the PDF with whatever program the shell associates with the file.
                Process.Start(dn)
            End If
        End If
        ' Tells the launching window this run is finished.
        If HWND_Sender <> IntPtr.Zero Then
            PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
        End If
        ' The form is disposed at the end of Load, so the program ends without showing an
        ' interactive window.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns 0 for anything Integer.TryParse rejects, e.g. "12a" gives 0, since TryParse sets the
    ''' output to 0 on failure.
    ''' </summary>
    Friend Function StrToInt(Value As String) As Integer
        Dim res As Integer = 0
        Integer.TryParse(Value, res)
        Return res
    End Function

    ''' <summary>
    ''' Turns one embedded RDLC into a TextReader for LocalReport, applied to the main report and
    ''' every subreport alike. Missing elements are silently skipped through SetNodeValue, so the
    ''' same rules fit every definition. The resource name must match exactly; otherwise no stream
    ''' is returned and loading the XML fails.
    ''' </summary>
    Private Function GetCustomizedReportDefinition(rdlc As String) As IO.TextReader
        Dim doc As New Xml.XmlDocument
        Dim stream As IO.Stream = asm.GetManifestResourceStream(rdlc)
        doc.Load(stream)
        stream.Dispose()

        Dim nsmgr As New Xml.XmlNamespaceManager(doc.NameTable)
        ' XPath queries need this prefix because RDLC elements live in the 2008 report definition
        ' namespace.
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition")

        ' Externes Bild setzen
        SetExternalPicture(doc, nsmgr)

        For Each t In _Translations
            ' A textbox named edt_ plus the label ID receives the translated text. Labels without
            ' such a textbox do nothing in this definition.
            Dim n As Xml.XmlNode = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", t.LabelID), nsmgr)
            Dim text As String = t.Label

            Select Case t.LabelID
                Case 57508 ' Törnübersicht
                    ' The title only becomes an expression appending the Revier parameter when the
                    ' placeholder is exactly "57508+Code"; otherwise the plain translation
                    ' replaces it.
                    If Not n Is Nothing AndAlso n.InnerText = "57508+Code" Then
                        text = String.Format("=""{0} "" + Parameters!Revier.Value", text)
                    End If
                Case 57574, 57575 ' Überschrift Törnübersicht vom xx.xx.xxxx xx:xx Uhr bis xx.xx.xxxx xx:xx Uhr
                    ' These headings turn into expressions that append the period, formatted by
                    ' the report's own embedded GetZeitraum code function.
                    text = String.Format("=""{0} "" + Code.GetZeitraum(Parameters!VonDZ.Value, Parameters!BisDZ.Value)", text)
            End Select
            SetNodeValue(n, text)
        Next

        ' Seite ... von ...

        Dim xe As Xml.XmlNode = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        ' The page footer text gets translation 57571, or an empty string if that label was not
        ' loaded.
        SetNodeValue(xe, GetTranslation(57571))

        xe = doc.SelectSingleNode("//dns:Code", nsmgr)
        If Not xe Is Nothing Then
            Dim s As String = xe.InnerText
            ' Replaces the literal "bis" inside the report's embedded code with translation 57510.
            ' The match needs the exact spacing + "bis" +.
            s = s.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(57510)))
            xe.InnerText = s
        End If




        ' Subreport Overview 
        If _toernBild.Length > 0 AndAlso IO.File.Exists(_toernBild) Then
            ' With an existing overview picture, Overview is shown and GesamtKilometer is removed
            ' from the definition entirely rather than hidden; without one, Overview is hidden and
            ' GesamtKilometer shown.
            xe = doc.SelectSingleNode("//dns:Subreport[@Name='sr_Overview']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "false")
            xe = doc.SelectSingleNode("//dns:Subreport[@Name='sr_GesamtKilometer']", nsmgr)
            removeNode(xe)
        Else
            xe = doc.SelectSingleNode("//dns:Subreport[@Name='sr_Overview']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "true")
            xe = doc.SelectSingleNode("//dns:Subreport[@Name='sr_GesamtKilometer']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "false")
        End If


        ' The same node is used by both branches: true for a forced break, false otherwise. The
        ' footer's hidden expressions then cover pages up to 2 or up to 1, so the footer stays off
        ' the cover page and, with the break, off the page after it too.
        xe = doc.SelectSingleNode("//dns:Body//dns:Rectangle[@Name='rec_ForcePageBreak']/dns:PageBreakAtStart", nsmgr)
        If _PageBreakAtStart = 1 Then
            SetNodeValue(xe, "true")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Line[@Name='FooterLine']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 2)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Image[@Name='FooterImage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 2)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 2)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterPage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 2)")
        Else
            SetNodeValue(xe, "false")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Line[@Name='FooterLine']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 1)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Image[@Name='FooterImage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 1)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 1)")
            xe = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterPage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(xe, "=(Globals!PageNumber <= 1)")
        End If

        ' The modified XML is returned as text, so the resource stream is no longer needed.
        Return New IO.StringReader(doc.OuterXml)

    End Function

    ''' <summary>
    ''' A missing node is ignored, so removing an element that a definition lacks is harmless.
    ''' </summary>
    Private Sub removeNode(node As Xml.XmlNode)
        If Not node Is Nothing Then
            node.ParentNode.RemoveChild(node)
        End If
    End Sub

    ''' <summary>
    ''' Linear search returning the first label with the ID, or an empty string when none was
    ''' loaded.
    ''' </summary>
    Private Function GetTranslation(LabelID As Integer) As String
        Dim res As String = String.Empty
        For Each t In _Translations
            If t.LabelID = LabelID Then
                res = t.Label
                Exit For
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Does nothing for a node the XPath did not find.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As Xml.XmlNode, Value As String)
        If Not node Is Nothing Then
            node.InnerText = Value
        End If
    End Sub

    Private Sub SetExternalPicture(ByRef doc As Xml.XmlDocument, nsmgr As Xml.XmlNamespaceManager)
        If Not doc Is Nothing And _Enterprise Then

            Dim fn As String = IO.Path.Combine(Application.StartupPath, "Custom\Deckblatt.png")
            If IO.File.Exists(fn) Then
                fn = "file://" & fn
                Dim xe As Xml.XmlNode
                xe = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
                SetNodeValue(xe, "External")
                xe = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
                SetNodeValue(xe, fn)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Supplies data each time the report engine processes a subreport instance, selected by the
    ''' name it was registered under. Ship-level subreports read ShipID and trip-level ones TripID
    ''' from their first parameter value, converted implicitly to Integer. Each data source name
    ''' must match the dataset inside the corresponding RDLC.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(sender As Object, e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)

        Select Case e.ReportPath
            Case "Schiffe"
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Schiffe_LC_GetShips_FB"
                ds.Value = getDatasetSchiffe(_VonDZ, _BisDZ).Tables(0)
                e.DataSources.Add(ds)
            Case "Besegelung"
                Dim shipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Besegelung_LC_GetSegel"
                ds.Value = getDatasetBesegelung(shipID).Tables(0)
                e.DataSources.Add(ds)
            Case "Engine"
                Dim shipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Engine_LC_GetEngine"
                ds.Value = getDatasetEngine(shipID).Tables(0)
                e.DataSources.Add(ds)
            Case "Equipment"
                Dim shipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Equipment_LC_GetEquipment"
                ds.Value = getDatasetEquipment(shipID).Tables(0)
                e.DataSources.Add(ds)
            Case "Tanks"
                Dim shipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Tanks_LC_GetTanks"
                ds.Value = getDatasetTanks(shipID).Tables(0)
                e.DataSources.Add(ds)
            Case "Strom"
                Dim shipID As Integer = e.Parameters("ShipID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Strom_LC_GetStrom"
                ds.Value = getDatasetStrom(shipID).Tables(0)
                e.DataSources.Add(ds)
            Case "TU_Details"
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_TripDetails_LC_GetTripDetails_TU"
                ' Returns the cached table, so repeated calls do not add to the totals again.
                ds.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)
                e.DataSources.Add(ds)

            Case "Segelkilometer"
                Dim tripID As Integer = e.Parameters("TripID").Values(0)

                Dim distMotor As Double = 0
                Dim distSegel As Double = 0


                ' MotorOn goes to distMotor and MotorOff to distSegel; the motor-off part is shown
                ' as sailing distance.
                GetMotorMiles(tripID, distMotor, distSegel)

                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ds.Value = getDatasetDistance(distSegel, distMotor).Tables(0)
                e.DataSources.Add(ds)
            Case "MM_Wind"
                Dim tripID As Integer = e.Parameters("TripID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Wind_LC_GetWind_FB"
                ds.Value = getDatasetWind(tripID).Tables(0)
                e.DataSources.Add(ds)
            Case "MM_Clouds"
                Dim tripID As Integer = e.Parameters("TripID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Clouds_LC_GetClouds_FB"
                ds.Value = getDatasetClouds(tripID).Tables(0)
                e.DataSources.Add(ds)
            Case "MM_Luftdruck"
                Dim tripID As Integer = e.Parameters("TripID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Luftdruck_LC_GetLuftdruck_FB"
                ds.Value = getDatasetLuftdruck(tripID).Tables(0)
                e.DataSources.Add(ds)
            ' Both crew columns get the full crew table for the trip.
            Case "Crew_Rechts", "Crew_Links"
                Dim tripID As Integer = e.Parameters("TripID").Values(0)
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Crew_LC_GetCrew"
                ds.Value = getDatasetCrewInfo(tripID).Tables(0)
                e.DataSources.Add(ds)

            ' Uses the totals added up for every trip when the trip details were first built.
            Case "GesamtKilometer"
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Segelkilometer_LC_GetSegelkilometer"
                ds.Value = getDatasetDistance(GesSegel_NM, GesMotor_NM).Tables(0)
                e.DataSources.Add(ds)
            Case "Mannschaft"
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_GesCrew_LC_GetCrew_TU"
                ds.Value = getDatasetMannschaft(_VonDZ, _BisDZ).Tables(0)
                e.DataSources.Add(ds)

            Case "Overview"
                Dim ds As New Microsoft.Reporting.WinForms.ReportDataSource
                ds.Name = "ds_Overview_tbl_Overview"
                ds.Value = getDatasetOverview().Tables(0)
                e.DataSources.Add(ds)
            Case Else
                ' An unmatched name shows a message box and leaves the subreport without data.
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))
        End Select
    End Sub


    ''' <summary>
    ''' Adds one trip's motor and motor-off distance to the totals. It is only called while the trip
    ''' details table is first built, which GesamtKilometer relies on.
    ''' </summary>
    Private Sub calcTotalDistance(tripId As Integer)
        Dim distMotor As Double = 0
        Dim distSegel As Double = 0
        GetMotorMiles(tripId, distMotor, distSegel)

        GesMotor_NM += distMotor
        GesSegel_NM += distSegel
    End Sub

    ''' <summary>
    ''' Encodes each character's Asc code as two uppercase hex digits, e.g. "Ab" gives "4162". An
    ''' empty text becomes the code of a space, "20".
    ''' </summary>
    Private Function SerializeString(Text As String) As String
        Dim res As String = ""
        If Text <> String.Empty Then
            For i As Integer = 1 To Text.Length
                res &= Asc(Mid(Text, i, 1)).ToString("X2")
            Next
        Else
            res &= CInt(Asc(" ")).ToString("X2")
        End If
        Return res
    End Function

    ''' <summary>
    ''' Reverses SerializeString by reading two hex digits per character, e.g. "4162" gives "Ab". An
    ''' empty string or one with odd length yields "".
    ''' </summary>
    Private Function NormalizeString(Code As String) As String
        Dim res As String = ""
        If Code <> String.Empty AndAlso Code.Length Mod 2 = 0 Then
            For i As Integer = 1 To Code.Length Step 2
                res &= Chr(Convert.ToInt32(Mid(Code, i, 2), 16))
            Next
        End If
        Return res
    End Function

    ''' <summary>
    ''' Clears the distance totals whenever the viewer refreshes.
    ''' </summary>
    Private Sub ReportViewer1_ReportRefresh(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ReportViewer1.ReportRefresh
        GesMotor_NM = 0
        GesSegel_NM = 0
    End Sub

End Class
