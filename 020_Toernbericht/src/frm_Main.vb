' Builds a sailing-trip report as a PDF from logbook data and opens it in the default viewer.
' Form1_Load reads command-line options, opens the database connector, loads translations and unit
' settings, and loads the main report and every subreport from embedded RDLC resources after
' patching their XML. While rendering, the report viewer asks Handle_SubReportProcessing for each
' subreport's data, and it dispatches on the subreport path to the getDataset builders. Trip
' details and drive lists are cached in fields across those calls. The Segelkilometer case adds
' into running distance totals that the GesamtKilometer case reads, so those totals hold only what
' earlier Segelkilometer calls added. On failure a text error report with the collected SQL and
' database errors is written to the temp folder and opened instead of the PDF.
Imports System.ComponentModel
Imports System.Xml
Imports Microsoft.Reporting.WinForms

Imports OBLEVIO

Imports OBLEVIO.GraphicStuff
Imports OBLEVIO.DBConnector

''' <summary>
''' Form that only hosts ReportViewer1; all work happens in Form1_Load, which disposes the form when
''' it ends.
''' </summary>
Public Class frm_Main

    ''' <summary>
    ''' Defaults below stay in effect only when the matching command-line argument is missing.
    ''' </summary>
    Friend _TripID As Integer = 92
    ''' <summary>
    ''' The trip name is kept hex-encoded, the same form in which the -Toern argument arrives;
    ''' NormalizeString decodes it wherever it is shown.
    ''' </summary>
    Friend _Toern As String = SerializeString("Mallorca")
    Friend _VonDZ As DateTime = #4/7/2008 7:30:00 AM#
    Friend _BisDZ As DateTime = #4/8/2008 12:00:00 AM#
    ''' <summary>
    ''' Passed to the log query to decide whether automatic log entries are included; "-ViewAutolog
    ''' 1" sets it true and any other number sets it false.
    ''' </summary>
    Friend _ViewAutolog As Boolean = True
    Friend _ViewWetter As Integer = 1
    ''' <summary>
    ''' Unit fields hold label IDs, not numbers to compute with; Form1_Load replaces all six from
    ''' db.Config before any dataset is built, and the formatting calls take them to pick unit and
    ''' text.
    ''' </summary>
    Friend _DistanceUnit As def.eLabelID = 102
    Friend _LuftdruckUnit As def.eLabelID = 121
    Friend _TemperaturUnit As def.eLabelID = 131
    Friend _WaterDepthUnit As def.eLabelID = 251
    Friend _WindspeedUnit As def.eLabelID = 144
    Friend _SpeedUnit As def.eLabelID = 112
    ''' <summary>
    ''' Filled by getDatasetTripDetails as a comma-separated list of regions; it must be built
    ''' before the report definitions are patched, because label 57508 and the RevierList report
    ''' parameter both use it.
    ''' </summary>
    Friend _RevierList As String = String.Empty

    Private ShipInfo As New TShipInfo
    Private _Translations As New List(Of def.DV_Translation)
    ''' <summary>
    ''' True only when "-Enterprise 1" is passed; it enables external images in the viewer and lets
    ''' SetExternalPicture swap in a custom cover picture.
    ''' </summary>
    Private _Enterprise As Boolean = False
    ''' <summary>
    ''' Switches the footer title between labels 57504 and 57568 and selects which cover textboxes
    ''' GetCustomizedReportDefinition makes visible.
    ''' </summary>
    Private _Etappenbericht As Boolean = False

    Private Titel As String = String.Empty
    ''' <summary>
    ''' A value of 1 turns on the forced page break on the cover and hides the footer on the first
    ''' two pages instead of only the first.
    ''' </summary>
    Friend _PageBreakAtStart As Integer = 0
    Friend _Revision As Integer = 0

    Private Structure TSegelkilometer
        Friend SegelNM As Double
        Friend MotorNM As Double
    End Structure

    ''' <summary>
    ''' Running sums in nautical miles: the Segelkilometer subreport case adds each trip's values,
    ''' getDatasetGesamtKilometer reads them, and ReportRefresh sets them back to zero.
    ''' </summary>
    Private GesMotor_NM As Double = 0
    Private GesSegel_NM As Double = 0

    ''' <summary>
    ''' Window message posted to the calling program once the PDF has been produced.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10

    ''' <summary>
    ''' PostMessage queues the message for the target window and returns without waiting for it to
    ''' be handled.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Set from "-Sender"; it stays IntPtr.Zero when no caller window is given, and then no close
    ''' message is sent.
    ''' </summary>
    Private HWND_Sender As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' First and last engine-hour reading of one engine, kept per engine ID when hours are summed
    ''' over a date range.
    ''' </summary>
    Private Structure Motorstunden
        Public amStart As Decimal
        Public amZiel As Decimal
        Public Engine As def.DC_Engine
    End Structure

    ''' <summary>
    ''' Ship name and drive type for the report window; the drive type picks the Sail or Motor
    ''' layouts and fills TypeOfDrive in the log rows.
    ''' </summary>
    Private Structure TShipInfo
        Public ShipName As String
        Public DriveType As def.eDriveType
    End Structure


    ''' <summary>
    ''' DeviceInfo is handed unchanged to the PDF render call; asm is the assembly whose embedded
    ''' resources hold the RDLC files.
    ''' </summary>
    Private DeviceInfo As String = "<DeviceInfo><StartPage>0</StartPage></DeviceInfo>", _
    asm As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()


    ''' <summary>
    ''' Chooses the extra patches GetCustomizedReportDefinition applies: egal applies none,
    ''' Deckblatt adds the cover layout, and the two revision values set the revision title.
    ''' </summary>
    Private Enum eReport
        egal
        Deckblatt
        RevisionDeletedEntries
        RevisionChangedEntries
    End Enum


#Region "Declaration Region"

    Private db As DatabaseConnectorReportBase
    ''' <summary>
    ''' Each trip's drive list is fetched once and reused for every log entry of that trip that an
    ''' Antrieb subreport asks for.
    ''' </summary>
    Private dictAntrieb As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of def.TDrive)))   ' first key is TripID, key of sub dictionary is LogID
    ''' <summary>
    ''' Cached trip-details dataset; once set, getDatasetTripDetails returns it without querying
    ''' again.
    ''' </summary>
    Private trip_details As ds_TripDetails
    ''' <summary>
    ''' Rows behind trip_details; the error report reads its Count, so it must be filled before a
    ''' failure is logged.
    ''' </summary>
    Private lst_TripDetails As List(Of def.DV_TripDetails)
    ''' <summary>
    ''' sb_sql and sb_error are filled by the event handlers attached in Form1_Load and are written
    ''' into the error report.
    ''' </summary>
    Private sb_sql As New Text.StringBuilder
    Private sb_error As New Text.StringBuilder

#End Region


    ''' <summary>
    ''' Returns the drive rows of one log entry. The first request for a trip loads every drive
    ''' entry of that trip into dictAntrieb, so later requests for other log entries of the same
    ''' trip read from memory. A log ID with no entry yields a dataset with an empty table.
    ''' </summary>
    Private Function getDatasetAntrieb(TripID As Integer, logid As Integer) As ds_Antrieb
        Dim ds As New ds_Antrieb, lst As List(Of def.TDrive), tbl As DataTable, row As DataRow

        If Not dictAntrieb.ContainsKey(TripID) Then
            dictAntrieb.Add(TripID, db.Logentries.getAntriebByTripId(TripID))
        End If

        If dictAntrieb.ContainsKey(TripID) Then
            If dictAntrieb(TripID).ContainsKey(logid) Then
                lst = dictAntrieb(TripID).Item(logid)

                tbl = ds.Tables(0)

                ' Each drive entry becomes one row; the Comment goes into Header and the Type into
                ' Anzeigen.
                For Each dr As def.TDrive In lst
                    row = tbl.NewRow
                    row("LogID") = dr.LogID
                    row("Header") = dr.Comment
                    row("Status") = dr.Status
                    row("Anzeigen") = dr.Type

                    tbl.Rows.Add(row)
                Next
            End If
        End If

        Return ds
    End Function


    ' LC_GetLogEntryDetails
    ' 1. neue Dateiporperty: HasEtappenfoto
    Private Function getDatasetLogDetails(filter As def.eLCLogentryFilter) As ds_Logdetails

        ' Loads all log entries between _VonDZ and _BisDZ in one call; the filter chooses current,
        ' deleted or changed entries.
        Dim collection As List(Of def.LC_LogDetails) = db.Logentries.LC_GetLogDetailsByFromTo(_VonDZ, _BisDZ, _ViewAutolog, filter)
        Dim ds As New ds_Logdetails, tbl As DataTable, row As DataRow

        ' With no entries the empty typed dataset is returned, so the subreport still receives a
        ' table.
        If collection.Count = 0 Then Return ds

        tbl = ds.Tables(0)

        For Each log As def.LC_LogDetails In collection

            ' nur deleted löschen:
            If log.Active = 0 And filter = 1 Then Continue For

            ' One row per kept entry, with nullable values written as DBNull so that the report
            ' shows an empty field.
            row = tbl.NewRow

            row("TripID") = log.TripID

            row("LogID") = log.LogID
            row("Triplog_NM") = log.Triplog_NM

            ' MotorStatus 30.10.2013
            If log.MotorStatus.HasValue Then
                row("MotorStatus") = log.MotorStatus.Value
            Else
                row("MotorStatus") = DBNull.Value
            End If

            row("Trip_Startzeit") = log.Trip_Startzeit
            row("Trip_Endezeit") = log.Trip_Endezeit
            row("Trip_Startort") = log.Trip_Startort
            row("Trip_Zielort") = log.Trip_Zielort
            row("Revier") = log.Revier

            ' The entry timestamp passes through converter.convertDateTime, as every other date in
            ' the report does.
            row("TripDZ") = converter.convertDateTime(log.TripDZ)
            row("Logevent") = log.Logevent

            row("Logwriter") = getPersonName(log.Logwriter_Lastname, log.Logwriter_Firstname)

            ' Latitude & Longitude
            If log.Latitude.HasValue Then
                row("Latitude") = log.Latitude.Value
            Else
                row("Latitude") = DBNull.Value
            End If
            If log.Longitude.HasValue Then
                row("Longitude") = log.Longitude.Value
            Else
                row("Longitude") = DBNull.Value
            End If

            row("Seegang") = log.Seegang
            row("CoG") = log.CoG

            ' Empty or null weather texts become the "---" placeholder through the three Get
            ' helpers.
            row("Bewoelkung") = GetBewoelkung(log.Bewoelkung)
            row("Niederschlag") = GetNiederschlag(log.Niederschlag)
            row("Sicht") = GetSicht(log.Sicht)

            ' The first snapshot is shrunk by ShrinkImage before its bytes go into the row,
            ' keeping a small image per log entry.
            row("FirstSnapshot") = ShrinkImage(New IO.MemoryStream(log.FirstSnapShot, False), 74).GetBuffer
            row("Status") = log.Status
            row("Comment") = log.Comment
            row("WaterTemp") = log.WaterTemp

            ' The drive type comes from ShipInfo, so every row of this report carries the same
            ' value.
            row("TypeOfDrive") = CInt(ShipInfo.DriveType)

            ' Booleans are stored as 0 or 1 so the report can test them as numbers.
            row("HasEtappenfoto") = Convert.ToInt32(log.hasEtappenfoto)
            row("HasEngines") = Convert.ToInt32(log.hasEngines)

            ' 1.9.2014
            row("View_Triplog") = log.getFormattedDistance(_DistanceUnit)
            ' Speed, wind, water depth and air values are formatted as text in the units loaded
            ' from db.Config in Form1_Load.
            row("SoG") = log.getFormattedSpeed(_SpeedUnit)
            row("Wind") = log.getWindspeedAndDirection(_WindspeedUnit)
            ' ''upd, 3.12.2014
            row("Wassertiefe") = log.getFormattedWassertiefe(_WaterDepthUnit)
            ' ''upd, 23.1.2015
            row("Luft") = getFormattedLuft(log.getFormattedLuftdruck(_LuftdruckUnit), log.getFormattedLuftTemperature(_TemperaturUnit))

            ' 13.06.2020, upd
            Dim activeState = log.Active

            ' Changes to this row must be made before the row is added to the table.
            tbl.Rows.Add(row)

        Next

        Return ds
    End Function

    ''' <summary>
    ''' Joins the formatted air pressure and temperature, skipping any part that is the "---"
    ''' placeholder. Examples: "1013 hPa" and "---" give "1013 hPa"; "---" and "18 °C" give "18 °C";
    ''' both present give "1013 hPa, 18 °C"; both "---" give "---".
    ''' </summary>
    Private Function getFormattedLuft(luftdruck As String, lufttemp As String) As String

        Dim retval = luftdruck

        If lufttemp <> "---" Then
            If retval <> "---" Then
                retval &= ", " & lufttemp
            Else
                retval = lufttemp
            End If
        End If

        Return retval

    End Function

#Region "getPersonName"
    ''' <summary>
    ''' Builds "Lastname, Firstname", or just whichever part is present; when both are empty the
    ''' result is "---". Because VB compares Nothing as equal to "", null names are handled the same
    ''' way as empty ones.
    ''' </summary>
    Private Function getPersonName(Lastname As String, Firstname As String) As String
        Dim PName As String = Lastname
        If Firstname <> "" Then
            If PName <> "" Then PName &= String.Format(", {0}", Firstname) Else PName = Firstname
        End If
        If PName = "" Then PName = "---"
        Return PName
    End Function
#End Region

#Region "GetSicht"
    ''' <summary>
    ''' Replaces a null or empty visibility text with the "---" placeholder used across the log
    ''' rows.
    ''' </summary>
    Function GetSicht(Sicht As String) As String
        If String.IsNullOrEmpty(Sicht) Then Return "---"
        Return Sicht
    End Function
#End Region

#Region "GetNiederschlag"
    ''' <summary>
    ''' Replaces a null or empty precipitation text with "---".
    ''' </summary>
    Function GetNiederschlag(Niederschlag As String) As String
        If String.IsNullOrEmpty(Niederschlag) Then Return "---"
        Return Niederschlag
    End Function
#End Region

#Region "GetBewoelkung"
    ''' <summary>
    ''' Replaces a null or empty cloud-cover text with "---".
    ''' </summary>
    Function GetBewoelkung(Bewoelkung As String) As String
        If String.IsNullOrEmpty(Bewoelkung) Then Return "---"
        Return Bewoelkung
    End Function
#End Region

    ''' <summary>
    ''' Splits a trip's distance into motor-on and motor-off miles from the cumulative triplog
    ''' readings. Each positive reading adds its difference from the last counted reading to the
    ''' bucket of the motor status in force before that row, so a row's status governs the distance
    ''' run after it. Both ByRef results are reset to 0 first, so the values passed in are ignored.
    ''' </summary>
    Private Sub GetMotorMiles(TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)

        MotorOn = 0
        MotorOff = 0

        Dim LogIDArray() As Integer, Distanz As Double
        ' Rows are processed in the order getTriplogInfo returns them, and that order is what ties
        ' each distance to the preceding status.
        Dim lst = db.Logentries.getTriplogInfo(TripID)

        ' ************************************************************************************

        Dim driveOld As def.eMotorStatus = def.eMotorStatus.off
        Dim Triplog_Old As Double = 0.0
        ' MaxTriplog actually tracks the smallest positive reading and stays +infinity while no
        ' positive reading has been seen; driveFirst is the status in force when the first
        ' positive reading appears.
        Dim MaxTriplog As Double = Double.PositiveInfinity, driveFirst As def.eMotorStatus = def.eMotorStatus.off

        ' Trace: rows (0, on), (5, off), (12, none), (20, on). The first row sets driveFirst to
        ' on; reading 5 adds 5 to MotorOn; 12 adds 7 to MotorOff; 20 adds 8 more to MotorOff. At
        ' the end 5 is subtracted from MotorOn, giving 0 on and 15 off.
        For Each row In lst

            If row.triplog.HasValue AndAlso row.triplog.Value > 0 Then
                MaxTriplog = Math.Min(MaxTriplog, row.triplog.Value)
            End If

            ' driveFirst is only updated until the first positive reading; a row without a status
            ' keeps the status inherited from earlier rows.
            If Double.IsPositiveInfinity(MaxTriplog) Then
                If row.driven.HasValue Then driveFirst = row.driven.Value Else driveFirst = driveOld
            End If

            ' Nach dem Verschieben des Triplogs (einer Etappe) und dem Einfügen einer Etappe
            ' am Anfang kann der erste Triplog größer Null sein.
            ' 'Reset' ...
            If row.triplog.HasValue AndAlso row.triplog.Value > 0 Then
                ' Readings of 0 or null are skipped entirely, so they neither add distance nor
                ' move the baseline.
                If driveOld = def.eMotorStatus.off Then
                    MotorOff += row.triplog.Value - Triplog_Old
                    ' Math.Max keeps the baseline from moving backwards: a lower reading adds a
                    ' negative difference but leaves Triplog_Old at the higher value.
                    Triplog_Old = Math.Max(row.triplog.Value, Triplog_Old)
                ElseIf driveOld = def.eMotorStatus.on Then
                    MotorOn += row.triplog.Value - Triplog_Old
                    Triplog_Old = Math.Max(row.triplog.Value, Triplog_Old)
                End If
            End If

            ' A row without a motor status leaves the previous status in force for the next
            ' distance.
            If row.driven.HasValue Then driveOld = row.driven.Value

        Next

        ' ************************************************************************************

        If Not Double.IsPositiveInfinity(MaxTriplog) Then
            ' Removes the smallest positive reading from the bucket of the first status, taking
            ' away the distance counted from zero up to where the triplog starts; it is skipped
            ' when that bucket is not above 0.
            Select Case driveFirst
                Case def.eMotorStatus.off
                    If MotorOff > 0 Then MotorOff -= MaxTriplog
                Case def.eMotorStatus.on
                    If MotorOn > 0 Then MotorOn -= MaxTriplog
            End Select
        End If

    End Sub

#Region "getDatasetSegelkilometer"
    ''' <summary>
    ''' Builds the one-row per-trip distance dataset, with the total computed as Segel_NM plus
    ''' Motor_NM, each formatted by db.getFormattedDistance2 in the selected unit, and with the
    ''' trip's start and end taken from db.Trips.GetTrip.
    ''' </summary>
    Private Function getDatasetSegelkilometer(Gesamt_NM As Double, Segel_NM As Double, Motor_NM As Double, TripID As Integer) As ds_Segelkilometer

        Dim ds As New ds_Segelkilometer, tbl As DataTable, row As DataRow

        tbl = ds.Tables(0)
        row = tbl.NewRow

        row("Gesamt") = db.getFormattedDistance2(Segel_NM + Motor_NM, _DistanceUnit)
        row("Segel") = db.getFormattedDistance2(Segel_NM, _DistanceUnit)
        row("Motor") = db.getFormattedDistance2(Motor_NM, _DistanceUnit)

        Dim t As def.DV_Trip = db.Trips.GetTrip(TripID)

        row("ToernVon") = t.FromDZ
        row("ToernBis") = t.ToDZ

        tbl.Rows.Add(row)

        Return ds
    End Function
#End Region

#Region "getDatasetSchiffe"
    ''' <summary>
    ''' Builds the one-row ship dataset for the report window from the first active ship returned
    ''' for it. The ship name is taken from ShipInfo, loaded in Form1_Load, rather than from the
    ''' ship record. Measurements get two decimals plus the metre label text, and a ship image with
    ''' zero bytes is stored as Nothing.
    ''' </summary>
    Private Function getDatasetSchiffe(vondz As DateTime, bisdz As DateTime) As DataSet

        Dim ds As New ds_Schiffe, ship As def.DC_Ship, ByteArr As Byte(), tbl As DataTable, row As DataRow
        Dim SC As Integer
        ' Only element 0 of the active-ship list is used; any further ships returned for the
        ' window are ignored here.
        ship = db.Ships.GetActiveShipByFromTo(vondz, bisdz)(0)

        tbl = ds.Tables(0)
        row = tbl.NewRow

        SC = db.Ships.GetShipCount(vondz, bisdz)
        If Not IsNothing(SC) Then
            row("ShipCount") = SC
        Else
            row("ShipCount") = Nothing
        End If

        row("ShipID") = ship.ID
        row("TypeOfDrive") = ship.TypeOfDrive
        row("ShipName") = ShipInfo.ShipName

        row("ShipType") = ship.ShipType
        row("Number") = ship.Number
        ' Example: a width of 3.5 becomes "3.50" followed by a space and the text of the metre
        ' label.
        row("WoA") = String.Format("{0:0.00} {1}", ship.WoA, converter.GetText(def.eLabelID.Unit_m))
        row("LoA") = String.Format("{0:0.00} {1}", ship.LoA, converter.GetText(def.eLabelID.Unit_m))
        row("Kielart") = ship.Keeltype
        row("Tiefgang") = String.Format("{0:0.00} {1}", ship.Draft_Max, converter.GetText(def.eLabelID.Unit_m))
        row("PassHeight") = String.Format("{0:0.00} {1}", ship.PassHeight, converter.GetText(def.eLabelID.Unit_m))

        ByteArr = db.Ships.getShipImage(ship.ID).ToArray
        If ByteArr.Length > 0 Then
            row("Picture") = ByteArr
        Else
            row("Picture") = Nothing
        End If

        row("VonDZ") = converter.convertDateTime(vondz)
        row("BisDZ") = converter.convertDateTime(bisdz)

        tbl.Rows.Add(row)

        Return ds
    End Function
#End Region

#Region "getDatasetBesegelung"
    ''' <summary>
    ''' Returns one row per sail of the ship. A reef type is appended as "Sail - ReefType" unless
    ''' its label is Label_Reff_None.
    ''' </summary>
    Private Function getDatasetBesegelung(ShipID As Integer) As DataSet
        Dim ds As New ds_Besegelung, tbl As DataTable, row As DataRow, sailname As String
        Dim sails = db.ShipSails.GetListeShipSails(ShipID)

        tbl = ds.Tables(0)

        For Each s As def.DV_ShipSail In sails
            row = tbl.NewRow
            sailname = s.SailNameReduced.Sail
            If s.SailNameReduced.ReefTypeLabelID <> def.eLabelID.Label_Reff_None Then
                sailname &= " - " & s.SailNameReduced.ReefType
            End If

            row("Segel") = sailname

            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetEngine"
    ''' <summary>
    ''' One row per engine of the ship, holding only the engine comment.
    ''' </summary>
    Private Function getDatasetEngine(ShipID As Integer) As DataSet
        Dim ds As New ds_Engine, tbl As DataTable, row As DataRow
        Dim list = db.Engine.GetListeEngine(ShipID)

        tbl = ds.Tables(0)

        For Each engine In list
            row = tbl.NewRow
            row("Engine") = engine.Comment
            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region


#Region "getDatasetEquipment"
    ''' <summary>
    ''' Joins all equipment of the ship into a single row. Example: items A, B and C give "A, B, C".
    ''' An empty list still yields one row, with an empty string.
    ''' </summary>
    Private Function getDatasetEquipment(ShipID As Integer) As DataSet
        Dim ds As New ds_Equipment, tbl As DataTable, row As DataRow
        Dim equipment = db.ShipConfig.GetListeShipConfigByShip(ShipID)
        Dim strEquipment As String = String.Empty

        ' Every item except the last is followed by ", "; the last is appended separately so that
        ' no trailing separator remains.
        For i As Integer = 0 To equipment.Count - 2
            strEquipment &= equipment(i).Equipment.ToString & ", "
        Next

        If equipment.Count > 0 Then
            strEquipment &= equipment(equipment.Count - 1).Equipment.ToString()
        End If

        row = ds.Tables(0).NewRow
        row("Equipment") = strEquipment
        ds.Tables(0).Rows.Add(row)

        Return ds
    End Function
#End Region

#Region "getDatasetTanks"
    ''' <summary>
    ''' Tanks and power supply (getDatasetStrom) use the same reservoir query and differ only in the
    ''' type parameter; each returns one row per reservoir name.
    ''' </summary>
    Private Function getDatasetTanks(ShipID As Integer) As DataSet
        Dim ds As New ds_Tanks, tbl As DataTable, row As DataRow
        Dim list = db.Reservoir.getReservoirByShipAndType(ShipID, def.TParameter.Tanks)

        tbl = ds.Tables(0)

        For Each res In list
            row = tbl.NewRow
            row("Tanks") = res.Name
            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetStrom"
    ''' <summary>
    ''' Same shape as getDatasetTanks, with the Stromversorgung type selecting power-supply
    ''' reservoirs.
    ''' </summary>
    Private Function getDatasetStrom(ShipID As Integer) As DataSet
        Dim ds As New ds_Strom, tbl As DataTable, row As DataRow
        Dim list = db.Reservoir.getReservoirByShipAndType(ShipID, def.TParameter.Stromversorgung)

        tbl = ds.Tables(0)

        For Each res In list
            row = tbl.NewRow
            row("Strom") = res.Name
            tbl.Rows.Add(row)
        Next
        Return ds
    End Function
#End Region


#Region "getDatasetEtappenfoto"
    ''' <summary>
    ''' Always returns exactly one row; when the trip picture has no stream the Value column is
    ''' Nothing, otherwise it holds the stream's bytes.
    ''' </summary>
    Private Function getDatasetEtappenfoto(TripID As Integer) As DataSet

        Dim ds As New ds_Etappenfoto, tbl As DataTable, row As DataRow, pic As def.DV_BinDat
        Dim ms As IO.MemoryStream

        pic = db.Binary.GetTripPicture(TripID)

        tbl = ds.Tables(0)

        row = tbl.NewRow
        If Not IsNothing(pic.Value) Then
            ms = pic.Value
            row("Value") = ms.ToArray
        Else
            row("Value") = Nothing
        End If

        tbl.Rows.Add(row)

        Return ds
    End Function
#End Region


#Region "getDatasetWind"
    ''' <summary>
    ''' Collects true-wind speeds for the log entries of a trip. The comma-separated ID string is
    ''' split, each part that contains a space is stripped of spaces and parsed into windID, and
    ''' every slot of that array is then looked up and added as a row.
    ''' </summary>
    Private Function getDatasetWind(TripID As Integer) As ds_Wind

        Dim ds As New ds_Wind, tbl As DataTable, row As DataRow, windStr() As String, windID() As Integer, wind As def.DC_VWind, count As Integer

        ' The array is sized to the number of comma-separated parts, so it has one slot per part.
        windStr = db.Logentries.getLogIdsByTripId(TripID).Split(",")
        ReDim windID(windStr.Length - 1)

        count = 0
        For Each w As String In windStr
            If w.IndexOf(" ") >= 0 Then
                windID(count) = CInt(windStr(count).Replace(" ", ""))
            End If
            count += 1
        Next

        For Each wID As Integer In windID
            wind = db.VTrueWind.GetTrueWind(wID)
            tbl = ds.Tables(0)
            row = tbl.NewRow
            row("Wind") = wind.Speed
            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetClouds"
    ''' <summary>
    ''' One row per cloud label that db.getCloudLabelByTripID returns for the trip.
    ''' </summary>
    Private Function getDatasetClouds(TripID As Integer) As ds_Clouds
        Dim ds As New ds_Clouds, tbl As DataTable, row As DataRow
        Dim list = db.getCloudLabelByTripID(TripID)

        tbl = ds.Tables(0)

        For Each trans In list
            row = tbl.NewRow
            row("Bewoelkung") = trans.Label
            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetLuftdruck"

    ''' <summary>
    ''' Same ID parsing as getDatasetWind, but the value looked up is the air pressure; a missing
    ''' record gives a row holding a single space instead of a value.
    ''' </summary>
    Private Function getDatasetLuftdruck(TripID As Integer) As ds_Luftdruck

        Dim ds As New ds_Luftdruck, luftdruckId() As Integer, luft As def.DC_VAirPressure, windStr As String(), row As DataRow

        windStr = db.Logentries.getLogIdsByTripId(TripID).Split(",")
        ReDim luftdruckId(windStr.Length - 1)

        Dim count As Integer = 0
        For Each w As String In windStr
            If w.IndexOf(" ") >= 0 Then
                luftdruckId(count) = CInt(windStr(count).Replace(" ", ""))
            End If
            count += 1
        Next

        For Each wID As Integer In luftdruckId
            luft = db.VAirPressure.GetAirPressure(wID)

            row = ds.Tables(0).NewRow
            If Not IsNothing(luft) Then
                row("Luftdruck") = luft.Value
            Else
                row("Luftdruck") = " "
            End If
            ds.Tables(0).Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetGesamtKilometer"
    ''' <summary>
    ''' Builds the one-row grand total from GesMotor_NM and GesSegel_NM, so it shows only the sums
    ''' that earlier Segelkilometer subreports added. When the unit is not nautical miles, every
    ''' value is multiplied by Tools.tools.nmToKm.
    ''' </summary>
    Private Function getDatasetGesamtKilometer() As DataSet

        Dim ds As New ds_Segelkilometer, tbl As DataTable, row As DataRow, srtDistance As String, strFormat As String

        tbl = ds.Tables(0)
        row = tbl.NewRow

        Dim Unit = converter.GetText(_DistanceUnit)

        ' The doubled braces survive the first Format as a literal placeholder. Example: for a
        ' unit text "nm" strFormat becomes "{0:0.00} nm", and 12.5 then formats as "12.50 nm".
        strFormat = String.Format("{{0:0.00}} {0}", Unit)

        If _DistanceUnit = def.eLabelID.Unit_Distance_nm Then
            row("GesMotor") = String.Format(strFormat, GesMotor_NM)
            row("GesSegel") = String.Format(strFormat, GesSegel_NM)
            row("Gesamt") = String.Format(strFormat, GesMotor_NM + GesSegel_NM)
        Else
            row("GesMotor") = String.Format(strFormat, GesMotor_NM * Tools.tools.nmToKm)
            row("GesSegel") = String.Format(strFormat, GesSegel_NM * Tools.tools.nmToKm)
            row("Gesamt") = String.Format(strFormat, (GesMotor_NM + GesSegel_NM) * Tools.tools.nmToKm)
        End If

        tbl.Rows.Add(row)

        Return ds
    End Function
#End Region

#Region "getDatasetMannschaft"
    ''' <summary>
    ''' One row per crew member in the date window; the photo is stored as a byte array only when
    ''' the stream exists and is non-empty, otherwise as Nothing.
    ''' </summary>
    Private Function getDatasetMannschaft(vondz As DateTime, bisdz As DateTime) As DataSet

        Dim ds As New ds_Mannschaft, tbl As DataTable, row As DataRow, pictureByteArr As Byte(), ms As IO.MemoryStream

        Dim crew As List(Of def.DC_Person) = db.Crew.GetListeCrew(vondz, bisdz)

        tbl = ds.Tables(0)

        For Each person As def.DC_Person In crew
            row = tbl.NewRow
            row("ID") = person.ID
            row("Lastname") = person.LastName
            row("FirstName") = person.FirstName

            ms = person.Foto

            If Not ms Is Nothing AndAlso ms.Length > 0 Then
                pictureByteArr = ms.ToArray
                row("Picture") = pictureByteArr
            Else
                row("Picture") = Nothing
            End If

            row("Email") = person.Email

            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region

#Region "getDatasetWetterImage_Text"
    ''' <summary>
    ''' Builds one row for a weather report, holding either its image or its text. A non-null
    ''' ValueImage sets the type to image and stores its bytes; otherwise the type is text and
    ''' ValueTxt is stored.
    ''' </summary>
    Private Function getDatasetWetterImage_Text(WetterID As Integer) As ds_WetterValue

        Dim ds As New ds_WetterValue, tbl As DataTable, row As DataRow
        Dim wet As def.DC_Weather

        wet = db.Weather.GetWeather(WetterID)

        tbl = ds.Tables(0)

        row = tbl.NewRow
        If Not wet.ValueImage Is Nothing Then
            row("ValueType") = def.eWeatherValueType.image
            row("Value") = wet.ValueImage.ToArray
        Else
            row("ValueType") = def.eWeatherValueType.txt
            row("TextValue") = wet.ValueTxt
        End If
        row("ReportDZ") = converter.convertDateTime(wet.ReportDZ)
        row("Comment") = wet.Comment

        tbl.Rows.Add(row)

        Return ds
    End Function
#End Region

#Region "getDatasetWetter"
    ''' <summary>
    ''' Lists the weather reports in the window with their date, value type, comment and ID.
    ''' </summary>
    Private Function getDatasetWetter(vondz As DateTime, bisdz As DateTime) As ds_Wetter

        Dim ds As New ds_Wetter, tbl As DataTable, row As DataRow

        Dim list = db.Weather.GetListeWeather(vondz, bisdz)

        tbl = ds.Tables(0)

        For Each wet In list
            row = tbl.NewRow
            row("ReportDZ") = converter.convertDateTime(wet.ReportDZ)
            row("ValueType") = wet.ValueType
            row("Comment") = wet.Comment
            row("ID") = wet.ID

            tbl.Rows.Add(row)
        Next

        Return ds
    End Function
#End Region


    ''' <summary>
    ''' Adds one engine-hour row, where HoursOnTrip is the end reading minus the start reading.
    ''' Example: start 1520.5 and end 1526 give 5.5. The unit text is the hours label.
    ''' </summary>
    Private Sub addHoursOfMotoringRow(Table As DataTable, amStart As Decimal, amZiel As Decimal, Engine As def.DC_Engine, TripID As Integer)

        Dim row As DataRow = Table.NewRow

        row("HoursOnStart") = amStart
        row("HoursOnEnd") = amZiel
        row("HoursOnTrip") = amZiel - amStart

        row("Engine") = Engine
        row("TripID") = TripID
        row("Unit") = converter.GetText(def.eLabelID.Unit_h)

        Table.Rows.Add(row)
    End Sub

#Region "getHoursOfMotoring (Trip)"
    ''' <summary>
    ''' Pairs consecutive readings of the same engine within a trip into one row each. Trace for
    ''' A:100, A:104, B:50, C:30: A opens at 100 and closes at 104 (row 100 to 104); B opens; C
    ''' arrives, so B is written as 50 to 50 and C opens; after the loop C is written as 30 to 30.
    ''' </summary>
    Private Function getDatasetHoursOfMotoring(TripID As Integer) As DataSet
        Dim ds As New ds_HoursOfMotoring, tbl As DataTable

        Dim list = db.HoursOfMotoring.GetListeHoursOfMotoring(TripID)

        tbl = ds.Tables(0)

        Dim curEngine As def.DC_Engine = Nothing

        Dim amStart As Decimal = 0, amZiel As Decimal = 0

        For Each ho In list

            ' With no open engine the reading starts a new pair, with start and end both set to
            ' it.
            If IsNothing(curEngine) Then
                curEngine = ho.Engine
                amStart = ho.HoursOfMotoring
                amZiel = ho.HoursOfMotoring
            Else
                ' A second reading of the same engine closes the pair and clears curEngine, so a
                ' third reading of that engine opens a new pair.
                If ho.Engine.ID = curEngine.ID Then
                    amZiel = ho.HoursOfMotoring
                    addHoursOfMotoringRow(tbl, amStart, amZiel, curEngine, TripID)
                    curEngine = Nothing
                Else
                    ' A different engine first writes the open pair unchanged, so its hours on
                    ' trip are 0, then opens a new one.
                    addHoursOfMotoringRow(tbl, amStart, amZiel, curEngine, TripID)
                    curEngine = ho.Engine
                    amStart = ho.HoursOfMotoring
                    amZiel = ho.HoursOfMotoring
                End If
            End If
        Next

        ' A pair still open after the loop is written with start equal to end.
        If Not IsNothing(curEngine) Then
            addHoursOfMotoringRow(tbl, amStart, amZiel, curEngine, TripID)
        End If

        Return ds
    End Function
#End Region

#Region "getDatasetHoursOfMotoring"
    ''' <summary>
    ''' Sums engine hours over the whole date window: for each engine the first reading is the start
    ''' and the latest one the end. One row is produced per engine, with TripID 0 because no single
    ''' trip applies.
    ''' </summary>
    Private Function getDatasetHoursOfMotoring(FromDZ As DateTime, ToDZ As DateTime) As ds_HoursOfMotoring

        Dim ds As New ds_HoursOfMotoring, tbl As DataTable

        Dim list = db.HoursOfMotoring.GetListeHoursOfMotoring(FromDZ, ToDZ)

        tbl = ds.Tables(0)

        Dim dictHours As New Dictionary(Of Integer, Motorstunden),
            val As Motorstunden

        For Each ho In list
            If Not dictHours.ContainsKey(ho.Engine.ID) Then
                val = New Motorstunden
                val.amStart = ho.HoursOfMotoring
                val.amZiel = ho.HoursOfMotoring
                val.Engine = ho.Engine
                dictHours.Add(ho.Engine.ID, val)
            Else
                val = dictHours.Item(ho.Engine.ID)
                val.amZiel = ho.HoursOfMotoring
                ' Motorstunden is a structure, so val is a copy; it must be written back into the
                ' dictionary or the new end reading would be lost.
                dictHours(ho.Engine.ID) = val
            End If
        Next

        For Each pair In dictHours
            addHoursOfMotoringRow(tbl, pair.Value.amStart, pair.Value.amZiel, pair.Value.Engine, 0)
        Next

        Return ds
    End Function
#End Region


#Region "getDatasetTripDetails"
    ''' <summary>
    ''' Builds the trip list once and caches it in trip_details; later calls return the cached
    ''' dataset even when called with other dates. Filling it also builds _RevierList.
    ''' </summary>
    Private Function getDatasetTripDetails(vondz As DateTime, bisdz As DateTime) As ds_TripDetails

        If Not IsNothing(trip_details) Then Return trip_details

        Dim ds As New ds_TripDetails, tbl As DataTable, row As DataRow,
            driveS As String = converter.GetText(def.eLabelID.YachtType_SY),
            driveM As String = converter.GetText(def.eLabelID.YachtType_MY)

        ' lst_TripDetails is kept in a field because the error report in Form1_Load reads its
        ' Count.
        lst_TripDetails = db.Trips.GetListeTrips(vondz, bisdz)

        tbl = ds.Tables(0)

        For Each Toern As def.DV_TripDetails In lst_TripDetails
            row = tbl.NewRow
            row("TripID") = Toern.ID
            row("VonDZ") = converter.convertDateTime(Toern.StartDZ)
            row("BisDZ") = converter.convertDateTime(Toern.ZielDZ)
            row("Startort") = Toern.FromLocation
            row("Zielort") = Toern.ToLocation
            row("HasEngines") = Convert.ToInt32(Toern.HasEngines)
            row("Revier") = Toern.Revier

            ' Contains is a substring test on the whole list string, so a region whose name
            ' already occurs inside the list text, and an empty region, is not added again.
            If Not _RevierList.Contains(Toern.Revier) Then
                _RevierList &= ", " & Toern.Revier
            End If

            ' Any drive type other than Motor is labelled as a sailing boat.
            row("Schiffsname") = IIf(Toern.TypeOfDrive = def.eDriveType.Motor, driveM & " " & Toern.ShipName, driveS & " " & Toern.ShipName)
            tbl.Rows.Add(row)
        Next

        ' Every region was added with a leading ", ", so the first two characters are removed.
        ' Example: ", A, B" becomes "A, B".
        If Not String.IsNullOrEmpty(_RevierList) Then
            _RevierList = _RevierList.Remove(0, 2)
        End If

        trip_details = ds

        Return trip_details

    End Function
#End Region




#Region "Form1_Load"
    ''' <summary>
    ''' Runs the whole program. It parses options, connects to the database, loads translations and
    ''' units, builds the trip details and _RevierList, loads and patches every report definition,
    ''' sets the parameters, renders to PDF and opens the file. Subreport data is built during
    ''' Render through Handle_SubReportProcessing. Either the PDF or the error report is produced,
    ''' and then the form is disposed.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim args() As String = System.Environment.GetCommandLineArgs(), arg As String, dburl As String = String.Empty,
        ds_locationDetails As ReportDataSource, mimeType As String, encoding As String, extension As String,
        streams() As String, warnings() As Warning

        ' trip_details ist das Dataset
        ' lst_TripDetails die Liste der Rows

        ' ------------------------------------------------------------------------------------------------------
        ' Aufrufparameter an das Programm übergeben:
        '  -Toern <Törnname hexkodiert> -VonDZ "4/7/2008 7:30 AM" -BisDZ "4/12/2008 11:30 PM"
        ' ------------------------------------------------------------------------------------------------------

        If Not IsNothing(args) AndAlso args.Length > 1 Then

            ' Arguments are read as name and value pairs, so index 0 (the program path) is skipped
            ' and i advances by 2.
            For i As Integer = 1 To args.Length - 1 Step 2

                ' Names are compared in lower case, so "-VONDZ" and "-vondz" both match.
                arg = args(i).ToLower

                If arg = "-Toern".ToLower Then
                    _Toern = args(i + 1)

                ElseIf arg = "-VonDZ".ToLower Then
                    _VonDZ = converter.UtcStringToDateTime(args(i + 1))

                ElseIf arg = "-BisDZ".ToLower Then
                    _BisDZ = converter.UtcStringToDateTime(args(i + 1))

                ElseIf arg = "-ViewAutolog".ToLower Then
                    ' Only the value 1 means true; any other number sets the flag false.
                    _ViewAutolog = CInt(args(i + 1)) = 1

                ElseIf arg = "-Sender".ToLower Then
                    ' The caller's window handle arrives as a decimal integer.
                    HWND_Sender = New IntPtr(CInt(args(i + 1)))

                ElseIf arg = "-ViewWetter".ToLower Then
                    _ViewWetter = CInt(args(i + 1))

                ElseIf arg = "-PageBreakAtStart".ToLower Then
                    _PageBreakAtStart = CInt(args(i + 1))

                ElseIf arg = "-Enterprise".ToLower Then
                    _Enterprise = CInt(args(i + 1)) = 1

                ElseIf arg = "-Etappenbericht".ToLower Then
                    _Etappenbericht = CInt(args(i + 1)) = 1

                ElseIf arg = "-Revision".ToLower Then
                    _Revision = CInt(args(i + 1))

                ElseIf arg = "-db".ToLower Then
                    dburl = args(i + 1)

                Else
                    ' An unknown name does not stop parsing; it is only shown in the form title.
                    Me.Text = String.Format("unbekannter Parameter '{0}'", arg)

                End If

            Next

        End If


        ' The connector is created after parsing because the "-db" argument supplies its URL.
        db = New DatabaseConnectorReportBase(dburl)

        ' These handlers collect the SQL text and error messages of the connectors into sb_sql and
        ' sb_error for the error report.
        AddHandler db.ReportLegReport.OnSQLBeforeExec, AddressOf handle_BeforeSqlExec
        AddHandler db.Trips.OnSQLBeforeExec, AddressOf handle_BeforeSqlExec
        AddHandler db.OnErrorOccured, AddressOf handle_OnError
        AddHandler db.ReportLegReport.OnErrorOccured, AddressOf handle_OnError
        AddHandler db.Trips.OnErrorOccured, AddressOf handle_OnError

        ' Translations must be loaded before any report definition is patched, because
        ' GetCustomizedReportDefinition and GetTranslation read _Translations.
        db.InitTranslations()

        ' Loads a range of label IDs, then adds several individual ones given as a parenthesised
        ' list.
        _Translations = db.ReportLegReport.loadReportTranslation(57500, 57599)
        _Translations.AddRange(db.ReportLegReport.loadReportTranslation("(248,59011,62015,62016,71022)"))

        ' ShipInfo is passed here; its DriveType later chooses the Sail or Motor layouts and its
        ' ShipName goes into the ship rows.
        db.Ships.getShipInfoByTripFromToDZ(_VonDZ, _BisDZ, ShipInfo.ShipName, ShipInfo.DriveType)

        ' Titel becomes the footer text of every patched report definition.
        If _Etappenbericht Then
            Titel = GetTranslation(57504)       ' Etappenbericht (Törnname)
        Else
            Titel = GetTranslation(57568)       ' Törnbericht (Törnname) 
        End If

        ' Units are read before the trip details and any other dataset is built, since all
        ' distance and weather formatting depends on them.
        _DistanceUnit = db.Config.getUnitDistance
        _SpeedUnit = db.Config.getUnitSpeed
        _LuftdruckUnit = db.Config.getUnitLuftdruck
        _TemperaturUnit = db.Config.getUnitTemperature
        _WaterDepthUnit = db.Config.getUnitWassertiefe
        _WindspeedUnit = db.Config.getUnitWindspeed

        ds_locationDetails = New ReportDataSource

        ds_locationDetails.Name = "ds_Tripdetails"
        ' Building the trip details here also fills _RevierList before the report definitions and
        ' parameters that use it.
        ds_locationDetails.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)

        ' External images must be enabled for the file URI that SetExternalPicture may write into
        ' the cover definition.
        ReportViewer1.LocalReport.EnableExternalImages = _Enterprise

        ReportViewer1.LocalReport.DataSources.Add(ds_locationDetails)

        ' The main report is patched with the cover rules; subreports use the default rules.
        ReportViewer1.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("Toernbericht.Deckblatt.rdlc", eReport.Deckblatt))      ' Toernbericht_Main_Report_Deckblatt 

        ReportViewer1.LocalReport.LoadSubreportDefinition("Antrieb", GetCustomizedReportDefinition("Toernbericht.Antrieb.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Besegelung", GetCustomizedReportDefinition("Toernbericht.Besegelung.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Engine", GetCustomizedReportDefinition("Toernbericht.Engine.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Equipment", GetCustomizedReportDefinition("Toernbericht.Equipment.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Etappenfoto", GetCustomizedReportDefinition("Toernbericht.Etappenfoto.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("HoursOfMotoring", GetCustomizedReportDefinition("Toernbericht.HoursOfMotoring.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("HoursOfMotoringTrip", GetCustomizedReportDefinition("Toernbericht.HoursOfMotoringTrip.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetails", GetCustomizedReportDefinition("Toernbericht.LogDetails.rdlc"))
        ' The same RDLC resource serves both revision subreports; only the revision title patched
        ' into it differs.
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetailsDel", GetCustomizedReportDefinition("Toernbericht.LogDetails_Revision.rdlc", eReport.RevisionDeletedEntries))
        ReportViewer1.LocalReport.LoadSubreportDefinition("LogDetailsHistory", GetCustomizedReportDefinition("Toernbericht.LogDetails_Revision.rdlc", eReport.RevisionChangedEntries))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Mannschaft", GetCustomizedReportDefinition("Toernbericht.Mannschaft.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Strom", GetCustomizedReportDefinition("Toernbericht.Strom.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Tanks", GetCustomizedReportDefinition("Toernbericht.Tanks.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("TU_Details", GetCustomizedReportDefinition("Toernbericht.TU_Details.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("Wetter", GetCustomizedReportDefinition("Toernbericht.Wetter.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("WetterImage", GetCustomizedReportDefinition("Toernbericht.WetterImage.rdlc"))
        ReportViewer1.LocalReport.LoadSubreportDefinition("WetterText", GetCustomizedReportDefinition("Toernbericht.WetterText.rdlc"))

        ' 19.03.2011
        If ShipInfo.DriveType = def.eDriveType.Segel Then

            ' Sailing ships get the Sail variants of these four layouts; every other drive type
            ' gets the Motor variants.
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernbericht.GesamtKilometer_Sail.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Toernbericht.GesamtKilometerTrip_Sail.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernbericht.Schiffe_Sail.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernbericht.Segelkilometer_Sail.rdlc"))
        Else
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometer", GetCustomizedReportDefinition("Toernbericht.GesamtKilometer_Motor.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("GesamtKilometerTrip", GetCustomizedReportDefinition("Toernbericht.GesamtKilometerTrip_Motor.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Schiffe", GetCustomizedReportDefinition("Toernbericht.Schiffe_Motor.rdlc"))
            ReportViewer1.LocalReport.LoadSubreportDefinition("Segelkilometer", GetCustomizedReportDefinition("Toernbericht.Segelkilometer_Motor.rdlc"))
        End If

        Me.ReportViewer1.LocalReport.DisplayName = "Törnbericht"

        ' From here on, every subreport instance met while rendering asks this handler for its
        ' data.
        AddHandler ReportViewer1.LocalReport.SubreportProcessing, AddressOf Handle_SubReportProcessing

        ' The trip name parameter is passed decoded from its hex form, and both dates go through
        ' converter.convertDateTime.
        ReportViewer1.LocalReport.SetParameters(New ReportParameter() {
                            New ReportParameter("Toern", NormalizeString(_Toern)),
                            New ReportParameter("VonDZ", converter.convertDateTime(_VonDZ).ToString()),
                            New ReportParameter("BisDZ", converter.convertDateTime(_BisDZ).ToString), New ReportParameter("ViewWetter", _ViewWetter.ToString),
                            New ReportParameter("Revision", _Revision.ToString), New ReportParameter("Etappenbericht", _Etappenbericht.ToString),
                            New ReportParameter("RevierList", _RevierList)})

        ' These receive values back from Render; only the extension is used later, for the file
        ' name.
        mimeType = String.Empty
        encoding = String.Empty
        extension = String.Empty
        streams = Nothing
        warnings = Nothing

        Try

            ' Rendering triggers all subreport data calls, so a database or data error in any
            ' getDataset builder ends up in the Catch below.
            Dim ByteArr() As Byte = ReportViewer1.LocalReport.Render("PDF", DeviceInfo, mimeType, encoding, extension, streams, warnings)

            ' The viewer is disposed as soon as the bytes exist, since the PDF is opened outside
            ' this program.
            ReportViewer1.Dispose()

            ' Nothing is written when Render returns no bytes, but the caller window is still
            ' notified.
            If ByteArr IsNot Nothing AndAlso ByteArr.Length > 0 Then
                Dim FileDir As String = IO.Path.GetTempPath
                ' The name consists of the decoded trip name, the current time as yyyyMMdd_HHmmss,
                ' and the extension returned by Render.
                Dim FilePath As String = String.Format("Törn_{0}_{1:yyyyMMdd_HHmmss}.{2}", NormalizeString(_Toern), Now, extension)
                ' Every character that is invalid in a file name becomes "_". Example: "Nord?Süd"
                ' becomes "Nord_Süd".
                For Each c As Char In IO.Path.GetInvalidFileNameChars()
                    FilePath = FilePath.Replace(c, "_"c)
                Next

                FilePath = IO.Path.Combine(FileDir, FilePath)

                Dim FileInfo As New IO.FileInfo(FilePath)

                ' FileInfo.Create creates the file or overwrites an existing one of the same name.
                Dim s As IO.FileStream = FileInfo.Create()
                s.Write(ByteArr, 0, ByteArr.Length)
                s.Close()
                s.Dispose()

                ' Process.Start opens the PDF with the program associated with its extension.
                Process.Start(FilePath)
            End If

            ' The caller is told to close its window only after the PDF has been written and
            ' opened, and only when a handle was given.
            If HWND_Sender <> IntPtr.Zero Then
                PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
            End If

        Catch ex As Exception

            ' The error report lists the database URL, all parameters, the number of trips, the
            ' exception chain, the database errors and all SQL statements run.
            Dim logstr As New Text.StringBuilder(4000)

            logstr.AppendLine("Database: " & dburl)

            logstr.AppendLine(String.Format("Parameter 'Toern' = '{0}' ({1})", NormalizeString(_Toern), _Toern))
            logstr.AppendLine(String.Format("Parameter 'VonDZ' = '{0}'", converter.convertDateTime(_VonDZ).ToString()))
            logstr.AppendLine(String.Format("Parameter 'BisDZ' = '{0}'", converter.convertDateTime(_BisDZ).ToString()))
            logstr.AppendLine(String.Format("Parameter 'ViewWetter' = '{0}'", _ViewWetter.ToString()))
            logstr.AppendLine(String.Format("Parameter 'Revision' = '{0}'", _Revision.ToString()))
            logstr.AppendLine(String.Format("Parameter 'Etappenbericht' = '{0}'", _Etappenbericht.ToString()))
            logstr.AppendLine(String.Format("Parameter 'RevierList' = '{0}'", _RevierList))
            ' This reads lst_TripDetails, which getDatasetTripDetails fills earlier in Form1_Load.
            logstr.AppendLine(String.Format("Anzahl Einträge im Zeitraum: {0}", lst_TripDetails.Count))

            logstr.AppendLine(ex.Message)
            ' Walks the InnerException chain so that each nested message appears on its own line.
            Dim iex As Exception = ex
            Do
                iex = iex.InnerException
                If Not IsNothing(iex) Then logstr.AppendLine(iex.Message)
            Loop Until IsNothing(iex)

            logstr.AppendLine("DB-Fehler:")
            logstr.AppendLine(Me.sb_error.ToString)

            logstr.AppendLine("SQL-Statements:")
            logstr.AppendLine(Me.sb_sql.ToString)

            logstr.AppendLine("Senden Sie diesen Fehlerbericht bitte an support@logbook.example")

            ' The report goes to the temp folder under a time-stamped name, so repeated failures
            ' do not overwrite each other.
            Dim logFile As String = IO.Path.Combine(IO.Path.GetTempPath, String.Format("TripCon-Fehlerbericht_{0:yyyyMMdd_HHmmss}.txt", Date.Now))

            Using sw As New IO.StreamWriter(logFile)
                sw.WriteLine(logstr.ToString)
                sw.Flush()

            End Using

            ' Opens the text file with its associated program, then shows a message box asking the
            ' user to send it.
            Process.Start(logFile)
            MessageBox.Show("Senden Sie den Fehlerbericht bitte an support@logbook.example", "Fehlerbericht")

        End Try

        ' Disposing the form here ends it after either path, so no window remains open once Load
        ' returns.
        MyBase.Dispose()

    End Sub
#End Region

#Region "handle_BeforeSqlExec"
    ''' <summary>
    ''' Appends the SQL text of every statement raised by the attached connectors, one per line.
    ''' </summary>
    Private Function handle_BeforeSqlExec(sender As Object, args As StringEventArgs) As String
        sb_sql.AppendLine(args.Value)
    End Function
#End Region

#Region "handle_OnError"
    ''' <summary>
    ''' Appends every error message raised by the attached connectors, one per line.
    ''' </summary>
    Private Function handle_OnError(sender As Object, args As StringEventArgs) As String
        sb_error.AppendLine(args.Value)
    End Function
#End Region


#Region "GetCustomizedReportDefinition"

    ''' <summary>
    ''' Loads an embedded RDLC file as XML and patches it for this run: label translations, cover
    ''' visibility and positions, revision title, footer title, a filter value, a word in the report
    ''' code, and page-break and footer rules. It returns a reader over the patched XML. Any node
    ''' that cannot be found is skipped by SetNodeValue, so a layout without a given element still
    ''' loads.
    ''' </summary>
    Private Function GetCustomizedReportDefinition(rdlc As String, Optional Report As eReport = eReport.egal) As System.IO.TextReader

        Dim stream As System.IO.Stream = asm.GetManifestResourceStream(rdlc),
            doc As New XmlDocument, strMember As String, node As XmlNode, LabelID As Integer,
            nsmgr As New Xml.XmlNamespaceManager(doc.NameTable), Revisionsstr As String = String.Empty

        ' The resource stream is disposed even when loading the XML fails.
        Try
            doc.Load(stream)
        Finally
            stream.Dispose()
        End Try


        ' RDLC elements sit in this default namespace, so XPath can only reach them through a
        ' bound prefix, here "dns".
        nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2016/01/reportdefinition")

        ' The custom cover picture is applied before the text patches.
        SetExternalPicture(doc, nsmgr)

        ' Every loaded translation is written into the textbox named "edt_" plus its label ID, if
        ' the layout has one.
        For Each tr As def.DV_Translation In _Translations

            node = doc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", tr.LabelID), nsmgr)

            strMember = tr.Label
            LabelID = tr.LabelID

#Region "Edit Translations"
            Select Case LabelID
                Case 57508      ' Revierliste
                    ' Label 57508 gets the region list appended only when the textbox still holds
                    ' the placeholder "57508+Code". Example: label "X" with the list "A, B"
                    ' becomes "X A, B".
                    If Not node Is Nothing AndAlso node.InnerText = "57508+Code" Then
                        strMember = String.Format("{0} " & _RevierList, strMember)
                    End If
                ' For these two labels the textbox becomes an expression, e.g. ="X " +
                ' Code.GetZeitraum(...), so the period is computed from the VonDZ and BisDZ
                ' parameters at render time.
                Case 57574, 57575        ' Zeitraum: ..... bis .....
                    strMember = String.Format("=""{0} "" + Code.GetZeitraum(Parameters!VonDZ.Value, Parameters!BisDZ.Value)", strMember)
            End Select
#End Region
            SetNodeValue(node, strMember)
        Next

        ' Only the cover definition gets these visibility and position changes; a stage report
        ' shows its own textboxes and moves the log details and textbox5, while a trip report
        ' shows another set.
        If Report = eReport.Deckblatt Then
            If _Etappenbericht Then
                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_eb_57508']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
                SetNodeValue(node, GetTranslation(57508))       ' Revierliste

                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_57504']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_57506']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_57507']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_eb_57508']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='textbox8']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='textbox9']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='textbox10']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                ' Moves the log-details subreport and textbox5 for the stage-report cover.
                node = doc.SelectSingleNode("//dns:Subreport[@Name='sr_LogDetails']/dns:Top", nsmgr)
                SetNodeValue(node, "26.5cm")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='textbox5']/dns:Top", nsmgr)
                SetNodeValue(node, "14cm")

            Else
                ' Makes the trip-report title, textbox7, the region label and rectangle2 visible
                ' on the cover.
                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_57568']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='textbox7']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Textbox[@Name='edt_57508']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")

                node = doc.SelectSingleNode("//dns:Rectangle[@Name='rectangle2']/dns:Visibility/dns:Hidden", nsmgr)
                SetNodeValue(node, "false")
            End If
        End If

        ' Any report other than the two revision ones keeps an empty title, so the revision title
        ' textbox is cleared.
        Select Case Report
            Case eReport.RevisionDeletedEntries
                Revisionsstr = GetTranslation(57589)        ' Revision: Gelöschte Einträge

            Case eReport.RevisionChangedEntries
                Revisionsstr = GetTranslation(57590)        ' Revision: Geänderte Einträge

        End Select

        node = doc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_Revisionstitel']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        SetNodeValue(node, Revisionsstr)

        ' The footer shows the stage-report or trip-report title chosen in Form1_Load.
        node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
        SetNodeValue(node, Titel)

        ' A filter value that holds the literal placeholder "LabelID_248" is replaced by the
        ' translation of label 248.
        node = doc.SelectSingleNode("//dns:FilterValues//dns:FilterValue[text()='LabelID_248']", nsmgr)
        SetNodeValue(node, GetTranslation(248))

        node = doc.SelectSingleNode("//dns:Code", nsmgr)

        If Not node Is Nothing Then
            Dim txt As String = node.InnerText
            ' Replaces the literal word "bis" in the report's embedded code with the translation
            ' of label 57510.
            txt = txt.Replace("+ ""bis"" +", String.Format("+ ""{0}"" +", GetTranslation(57510)))
            node.InnerText = txt
        End If

        ' PageBreakAfter auf dem Deckblatt abschalten,
        ' PageFooter des Berichts auf Seite 1 ausblenden
        node = doc.SelectSingleNode("//dns:Body//dns:Rectangle[@Name='rec_ForcePageBreak']/dns:PageBreakAtStart", nsmgr)

        ' With 1, the cover forces a page break and the footer is hidden on pages 1 and 2;
        ' otherwise the page break is off and only page 1 hides the footer.
        If _PageBreakAtStart = 1 Then

            SetNodeValue(node, "true")

            node = doc.SelectSingleNode("//dns:PageFooter//dns:Line[@Name='FooterLine']/dns:Visibility/dns:Hidden", nsmgr)
            ' Hidden takes a report expression, so the footer line is hidden on pages up to 2 and
            ' shown from page 3 on.
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")

            node = doc.SelectSingleNode("//dns:PageFooter//dns:Image[@Name='FooterImage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")

            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterText']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")

            node = doc.SelectSingleNode("//dns:PageFooter//dns:Textbox[@Name='FooterPage']/dns:Visibility/dns:Hidden", nsmgr)
            SetNodeValue(node, "=(Globals!PageNumber <= 2)")

        Else
            ' Here node is still the PageBreakAtStart element selected above, so this sets it to
            ' false.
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

        ' The patched XML is handed back as text so the viewer can load it as a definition.
        Return New IO.StringReader(doc.OuterXml)
    End Function

#Region "GetTranslation"
    ''' <summary>
    ''' Returns the label of the first translation with this ID, or an empty string when none is
    ''' loaded.
    ''' </summary>
    Private Function GetTranslation(LabelID As Integer) As String
        Dim l As String = String.Empty

        For Each tr As def.DV_Translation In _Translations
            If tr.LabelID = LabelID Then
                l = tr.Label
                Exit For
            End If
        Next

        Return l
    End Function
#End Region

#Region "SetNodeValue"
    ''' <summary>
    ''' Writes the text only when the node exists, which lets callers pass XPath results that found
    ''' nothing.
    ''' </summary>
    Private Sub SetNodeValue(ByRef node As Xml.XmlNode, Value As String)
        If Not node Is Nothing Then
            node.InnerText = Value
        End If
    End Sub
#End Region

#Region "SetExternalPicture"

    ''' <summary>
    ''' Swaps the cover image for Custom\Deckblatt.png under the startup path, but only when
    ''' _Enterprise is set and the file exists; the image source becomes External and its value a
    ''' file URI.
    ''' </summary>
    Private Sub SetExternalPicture(ByRef doc As XmlDocument, nsmgr As XmlNamespaceManager)
        If Not doc Is Nothing And _Enterprise Then     ' nur für Enterprisevesion
            Dim nd As XmlNode, Image As String = IO.Path.Combine(Application.StartupPath, "Custom\Deckblatt.png")

            If IO.File.Exists(Image) Then
                Image = "file://" & Image

                nd = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
                SetNodeValue(nd, "External")

                nd = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
                SetNodeValue(nd, Image)
            End If

        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Returns 0 for text that is not an integer, since TryParse sets the result to 0 when it
    ''' fails.
    ''' </summary>
    Friend Function StrToInt(Value As String) As Integer
        Dim retval As Integer = 0
        Integer.TryParse(Value, retval)
        Return retval
    End Function


#Region "Handle_SubReportProcessing"
    ''' <summary>
    ''' Called by the viewer once for each subreport instance while rendering. The path selects the
    ''' data builder, and the data source name added must match the dataset name in that subreport's
    ''' RDLC. IDs and dates come from the subreport's own parameters or from the form fields.
    ''' </summary>
    Public Sub Handle_SubReportProcessing(sender As Object, e As SubreportProcessingEventArgs)

        Select Case e.ReportPath
            Case "Schiffe"
                ' The dates come back from the report as text and are parsed with the current
                ' culture.
                Dim VonDZ As DateTime = DateTime.Parse(e.Parameters("VonDZ").Values(0)),
                    BisDZ As DateTime = DateTime.Parse(e.Parameters("BisDZ").Values(0))

                Dim ds_Schiffe As ReportDataSource

                ds_Schiffe = New ReportDataSource

                ds_Schiffe.Name = "ds_Schiffe_LC_GetShips_FB"
                ds_Schiffe.Value = getDatasetSchiffe(VonDZ, BisDZ).Tables(0)

                e.DataSources.Add(ds_Schiffe)

            Case "Besegelung"
                Dim ShipID As Integer = CInt(e.Parameters("ShipID").Values(0))

                Dim ds_Besegelung As ReportDataSource

                ds_Besegelung = New ReportDataSource

                ds_Besegelung.Name = "ds_Besegelung_LC_GetSegel"
                ds_Besegelung.Value = getDatasetBesegelung(ShipID).Tables(0)

                e.DataSources.Add(ds_Besegelung)

            Case "Engine"
                Dim ShipID As Integer = CInt(e.Parameters("ShipID").Values(0))

                Dim ds_Engine As ReportDataSource

                ds_Engine = New ReportDataSource

                ds_Engine.Name = "ds_Engine_LC_GetEngine"
                ds_Engine.Value = getDatasetEngine(ShipID).Tables(0)

                e.DataSources.Add(ds_Engine)


            Case "Equipment"
                Dim ShipID As Integer = CInt(e.Parameters("ShipID").Values(0))

                Dim ds_Equipment As ReportDataSource

                ds_Equipment = New ReportDataSource

                ds_Equipment.Name = "ds_Equipment_LC_GetEquipment"
                ds_Equipment.Value = getDatasetEquipment(ShipID).Tables(0)

                e.DataSources.Add(ds_Equipment)

            Case "Etappenfoto"
                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0))

                Dim ds_Etappenfoto As ReportDataSource

                ds_Etappenfoto = New ReportDataSource

                ds_Etappenfoto.Name = "ds_Etappenfoto_LC_GetEtappenfoto"
                ds_Etappenfoto.Value = getDatasetEtappenfoto(TripID).Tables(0)

                e.DataSources.Add(ds_Etappenfoto)


            Case "Tanks"
                Dim ShipID As Integer = CInt(e.Parameters("ShipID").Values(0))

                Dim ds_Tanks As ReportDataSource

                ds_Tanks = New ReportDataSource

                ds_Tanks.Name = "ds_Tanks_LC_GetTanks"
                ds_Tanks.Value = getDatasetTanks(ShipID).Tables(0)

                e.DataSources.Add(ds_Tanks)

            Case "Strom"
                Dim ShipID As Integer = CInt(e.Parameters("ShipID").Values(0))

                Dim ds_Strom As ReportDataSource

                ds_Strom = New ReportDataSource

                ds_Strom.Name = "ds_Strom_LC_GetStrom"
                ds_Strom.Value = getDatasetStrom(ShipID).Tables(0)

                e.DataSources.Add(ds_Strom)

            Case "TU_Details"

                Dim ds_locationDetails As ReportDataSource


                ds_locationDetails = New ReportDataSource

                ds_locationDetails.Name = "ds_Tripdetails"
                ' Reuses the cached trip details, so this subreport shows the same rows as the
                ' main report.
                ds_locationDetails.Value = getDatasetTripDetails(_VonDZ, _BisDZ).Tables(0)

                e.DataSources.Add(ds_locationDetails)

            Case "GesamtKilometer"
                Dim SumEngines As Integer = CInt(e.Parameters("SumEngines").Values(0))

                Dim zero_date As New Date(1999, 12, 31)


                Dim ds_Segelkilometer As ReportDataSource

                ds_Segelkilometer = New ReportDataSource

                ds_Segelkilometer.Name = "ds_Segelkilometer"
                ' Shows only the sums that earlier Segelkilometer calls have added to GesMotor_NM
                ' and GesSegel_NM.
                ds_Segelkilometer.Value = getDatasetGesamtKilometer.Tables(0)

                e.DataSources.Add(ds_Segelkilometer)

            Case "GesamtKilometerTrip"
                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0))
                Dim Segel_NM As Double = 0, Motor_NM As Double = 0

                ' Computes the trip's sailing and motor miles the same way as Segelkilometer, but
                ' does not add them to the running totals.
                GetSegelKilometer(TripID, Segel_NM, Motor_NM)

                Dim ds_Segelkilometer As ReportDataSource

                ds_Segelkilometer = New ReportDataSource

                ds_Segelkilometer.Name = "ds_Segelkilometer"
                ds_Segelkilometer.Value = getDatasetSegelkilometer(GesMotor_NM, Segel_NM, Motor_NM, TripID).Tables(0)

                e.DataSources.Add(ds_Segelkilometer)

            Case "Segelkilometer"
                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0))
                Dim Segel_NM As Double = 0, Motor_NM As Double = 0

                GetSegelKilometer(TripID, Segel_NM, Motor_NM)

                Dim ds_Segelkilometer As ReportDataSource

                ds_Segelkilometer = New ReportDataSource

                ds_Segelkilometer.Name = "ds_Segelkilometer"
                ds_Segelkilometer.Value = getDatasetSegelkilometer(GesMotor_NM, Segel_NM, Motor_NM, TripID).Tables(0)

                e.DataSources.Add(ds_Segelkilometer)

                ' The totals grow with each Segelkilometer instance rendered; ReportRefresh sets
                ' them back to zero.
                GesMotor_NM += Motor_NM
                GesSegel_NM += Segel_NM

            Case "Mannschaft"

                Dim ds_Mannschaft As ReportDataSource


                ds_Mannschaft = New ReportDataSource

                ds_Mannschaft.Name = "ds_Mannschaft"
                ds_Mannschaft.Value = getDatasetMannschaft(_VonDZ, _BisDZ).Tables(0)

                e.DataSources.Add(ds_Mannschaft)


            Case "LogDetails"

                Dim ds_Logdetails As ReportDataSource

                ds_Logdetails = New ReportDataSource

                ds_Logdetails.Name = "ds_Logdetails"
                ' The three log-detail subreports use the same builder and data source name and
                ' differ only in the entry filter.
                ds_Logdetails.Value = getDatasetLogDetails(def.eLCLogentryFilter.Current).Tables(0)

                e.DataSources.Add(ds_Logdetails)

            Case "LogDetailsDel"

                Dim ds_Logdetails As ReportDataSource

                ds_Logdetails = New ReportDataSource

                ds_Logdetails.Name = "ds_Logdetails"
                ds_Logdetails.Value = getDatasetLogDetails(def.eLCLogentryFilter.Deleted).Tables(0)

                e.DataSources.Add(ds_Logdetails)


            Case "LogDetailsHistory"

                Dim ds_Logdetails As ReportDataSource

                ds_Logdetails = New ReportDataSource

                ds_Logdetails.Name = "ds_Logdetails"
                ds_Logdetails.Value = getDatasetLogDetails(def.eLCLogentryFilter.Changed).Tables(0)

                e.DataSources.Add(ds_Logdetails)


            Case "Antrieb"
                ' Drive entries are shown per log entry, so both the trip ID and the log ID are
                ' read from the subreport parameters.
                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0)), LogID As Integer = CInt(e.Parameters("LogID").Values(0)),
                    ds_Antrieb As ReportDataSource

                ds_Antrieb = New ReportDataSource

                ds_Antrieb.Name = "ds_Antrieb"
                ds_Antrieb.Value = getDatasetAntrieb(TripID, LogID).Tables(0)

                e.DataSources.Add(ds_Antrieb)


            Case "Wetter"
                ' Weather is selected by the trip's own from and to times, which are loaded again
                ' for each subreport call.
                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0)),
                    zeile As def.DV_Trip = db.Trips.GetTrip(TripID),
                    ds_Wetter As ReportDataSource


                ds_Wetter = New ReportDataSource

                ds_Wetter.Name = "ds_Wetter"
                ds_Wetter.Value = getDatasetWetter(zeile.FromDZ, zeile.ToDZ).Tables(0)

                e.DataSources.Add(ds_Wetter)

            Case "WetterImage"
                ' The image and text weather subreports are fed by the same builder; the ValueType
                ' column tells the layout which value is set.
                Dim WetterID As Integer = CInt(e.Parameters("WetterID").Values(0)),
                    ds_WetterValue As ReportDataSource


                ds_WetterValue = New ReportDataSource

                ds_WetterValue.Name = "ds_WetterValue"
                ds_WetterValue.Value = getDatasetWetterImage_Text(WetterID).Tables(0)

                e.DataSources.Add(ds_WetterValue)

            Case "WetterText"

                Dim WetterID As Integer = CInt(e.Parameters("WetterID").Values(0)),
                    ds_WetterValue As ReportDataSource


                ds_WetterValue = New ReportDataSource

                ds_WetterValue.Name = "ds_WetterValue"
                ds_WetterValue.Value = getDatasetWetterImage_Text(WetterID).Tables(0)

                e.DataSources.Add(ds_WetterValue)


#Region "Motorstunden"

            Case "HoursOfMotoring"

                Dim ds_HoursOfMotoring As ReportDataSource

                ds_HoursOfMotoring = New ReportDataSource

                ds_HoursOfMotoring.Name = "ds_HoursOfMotoring"
                ' The range variant sums per engine over the whole report window, while
                ' HoursOfMotoringTrip below pairs readings within one trip.
                ds_HoursOfMotoring.Value = getDatasetHoursOfMotoring(_VonDZ, _BisDZ).Tables(0)

                e.DataSources.Add(ds_HoursOfMotoring)

            Case "HoursOfMotoringTrip"

                'getHoursOfMotoring (Trip)

                Dim TripID As Integer = CInt(e.Parameters("TripID").Values(0))

                Dim ds_HoursOfMotoring As ReportDataSource

                ds_HoursOfMotoring = New ReportDataSource

                ds_HoursOfMotoring.Name = "ds_HoursOfMotoring"
                ds_HoursOfMotoring.Value = getDatasetHoursOfMotoring(TripID).Tables(0)

                e.DataSources.Add(ds_HoursOfMotoring)

#End Region

            ' An unknown subreport path is shown in a message box and gets no data source.
            Case Else
                MsgBox(String.Format("Subreport '{0}' not found", e.ReportPath))

        End Select

    End Sub
#End Region

#Region "GetSegelKilometer"
    ''' <summary>
    ''' Fills Segel_NM and Motor_NM through GetMotorMiles, using the formatting unit chosen for the
    ''' report.
    ''' </summary>
    Private Sub GetSegelKilometer(TripID As Integer, ByRef Segel_NM As Double, ByRef Motor_NM As Double)
        Dim ds_Segelkilometer As New ds_Segelkilometer, mt As Double, tbl As DataTable, row As DataRow, distance As Double

        ' The motor-on miles go to Motor_NM and the motor-off miles to Segel_NM, so every distance
        ' run without the engine counts as sailing.
        GetMotorMiles(TripID, Motor_NM, Segel_NM)

        distance = db.Trips.GetTripDistance(TripID)

        tbl = ds_Segelkilometer.Tables(0)
        row = tbl.NewRow

        Dim Unit As String = converter.GetText(_DistanceUnit)

        Dim strFormat As String = String.Format("{{0:0.00}} {0}", Unit)

        If _DistanceUnit = def.eLabelID.Unit_Distance_nm Then
            row("Gesamt") = String.Format(strFormat, Segel_NM + Motor_NM)
            row("Segel") = String.Format(strFormat, Segel_NM)
            row("Motor") = String.Format(strFormat, Motor_NM)
        Else
            row("Gesamt") = String.Format(strFormat, (Segel_NM + Motor_NM) * Tools.tools.nmToKm)
            row("Segel") = String.Format(strFormat, Segel_NM * Tools.tools.nmToKm)
            row("Motor") = String.Format(strFormat, Motor_NM * Tools.tools.nmToKm)
        End If

        tbl.Rows.Add(row)

    End Sub
#End Region


#Region "SerializeString"
    ''' <summary>
    ''' Encodes each character as its Asc code in two upper-case hex digits. Example: "Ab" gives
    ''' "4162". An empty string becomes the code of a single space, so the result is never empty.
    ''' </summary>
    Private Function SerializeString(Text As String) As String
        Dim str As String = ""

        If Not Text = String.Empty Then
            For Index As Integer = 1 To Text.Length
                str = String.Concat(str, Asc(Mid(Text, Index, 1)).ToString("X2"))
            Next
        Else
            str = Asc(" ").ToString("X2")
        End If

        Return str
    End Function
#End Region

#Region "NormalizeString"
    ''' <summary>
    ''' Reverses SerializeString by reading two hex digits per character. Example: "4162" gives
    ''' "Ab". Empty input or input of odd length returns an empty string.
    ''' </summary>
    Private Function NormalizeString(Code As String) As String
        Dim str As String = ""

        If Not Code = String.Empty AndAlso Code.Length Mod 2 = 0 Then
            For Index As Integer = 1 To Code.Length Step 2
                ' Mid is 1-based, so Index steps through 1, 3, 5 and so on, taking two characters
                ' each time.
                str = String.Concat(str, Chr(Convert.ToInt32(Mid(Code, Index, 2), 16)))
            Next
        End If

        Return str
    End Function
#End Region

    ''' <summary>
    ''' Resets the running distance totals so that a refreshed render does not add the trips a
    ''' second time.
    ''' </summary>
    Private Sub ReportViewer1_ReportRefresh(sender As Object, e As CancelEventArgs) Handles ReportViewer1.ReportRefresh
        GesMotor_NM = 0
        GesSegel_NM = 0
    End Sub

End Class
