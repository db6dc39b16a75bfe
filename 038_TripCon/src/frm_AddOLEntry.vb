' Lets the user pick GPS track points of a trip within a time window, view each point's position,
' distance, speed, course and any matching sensor readings, and write the checked points as new
' log entries. The constructor loads the trip, crew and candidate points. Selecting or hovering
' over a point calls ShowItem, which takes values from the NMEA bundle keyed by the point's
' creation time, or from the template log when there is none. On accept, the one template DV_Log
' is rewritten and inserted for every checked point, with sails and engine states attached, and
' everything is committed once at the end. The key format yyyyMMddHHmmss links track points to
' bundles when filling, showing and saving.
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes

Public Class frm_AddOLEntry

#Region "members"
  Private Trip As DV_Trip
  Private FromDZ As DateTime
  Private ToDZ As DateTime
  ''' <summary>
  ''' Trip distance in nautical miles at the start of the window. FillLogData adds each leg onto
  ''' this value.
  ''' </summary>
  Private StartTripLog As Double = 0.0  'NM
  ''' <summary>
  ''' Sensor bundles keyed by a timestamp formatted as yyyyMMddHHmmss. Nothing means no sensor data,
  ''' and FillLogData then accepts every track point.
  ''' </summary>
  Private NMEABundles As Dictionary(Of String, NMEABundle)
  ''' <summary>
  ''' Position before the first track point, used as the start of the first leg.
  ''' </summary>
  Private LastPosition As OBLEVIO.NMEA0183.TPosition
  ''' <summary>
  ''' Filled by btn_Accept_Click after each successful insert. Friend access lets other code in the
  ''' assembly read it once the dialog is done.
  ''' </summary>
  Friend InsertedLogentries As New List(Of DV_Log)

  ''' <summary>
  ''' Serves as the display default when a point has no bundle, and as the record that
  ''' btn_Accept_Click rewrites and inserts for every checked point. Its ID decides whether engine
  ''' states and sails are built from the ship or copied from an existing log.
  ''' </summary>
  Private _template As DV_Log
  ''' <summary>
  ''' Kept so a system colour change can redraw the details shown last.
  ''' </summary>
  Private LastShownTrackInfo As DV_TrackInfo?

  ''' <summary>
  ''' Placeholder text for a missing value. The Set methods also compare against it to choose the
  ''' active colour.
  ''' </summary>
  Public Const noValue As String = "---"

#End Region

#Region "constructor"

  ''' <summary>
  ''' InitializeComponent must run first because both Fill methods touch the list boxes. _template
  ''' is assigned before FillLogData because selecting the first item raises SelectedIndexChanged,
  ''' and ShowItem then reads _template. The Trip field is reloaded from the database by TripID,
  ''' while the window bounds and the start distance come from the import descriptor.
  ''' </summary>
  Public Sub New(Trip As GD.TNMEAImport, NMEABundles As Dictionary(Of String, NMEABundle), LastPosition As OBLEVIO.NMEA0183.TPosition, template As DV_Log)
    InitializeComponent()

    Me.Trip = db.DK_Trips.GetTrip(Trip.TripID)
    FromDZ = Trip.VonDZ
    ToDZ = Trip.BisDZ
    StartTripLog = Trip.StartTriplog
    Me.NMEABundles = NMEABundles
    Me.LastPosition = LastPosition
    _template = template

    'Personen vom Schiff einfügen
    FillPersons()
    'Logeinträge einfügen
    FillLogData()
  End Sub
#End Region

#Region "Fill_Items"
  ''' <summary>
  ''' Loads the track points of the window and gives each a running trip distance. It hides points
  ''' whose time is already logged and, when bundles exist, points with no bundle of the same
  ''' second.
  ''' </summary>
  Private Sub FillLogData()
    Dim liste = db.DK_TrackInfo.GetGoogleLinePoints(Trip.ID, FromDZ, ToDZ)

    'ich muss aus der Liste neue einträge streichen. aus TripInfo übernehmen und
    'ohne neue TripInfo zulassen...
    'neue TripInfo wäre sonst als neuer Eintrag aufgenommen

    Me.lst_Logdata.Items.Clear()
    ' Example: StartTripLog 12.5 with legs of 0.3 and 0.4 NM gives TripNM values 12.8 and 13.2.
    Dim SumDistance = StartTripLog
    Dim PrevPos = LastPosition
    Dim CurPos As OBLEVIO.NMEA0183.TPosition
    Dim LogListe = db.DK_Log.GetListeLog(Trip.ID)

    'vorhandene logeinträge sollen nicht erneut übernommen werden
    Dim BestehendeLogs As New List(Of String)
    Dim zieleinheit_Zeit As DateTime
    ' Existing log times are converted and formatted as short date plus long time. Duplicates are
    ' only found if DV_TrackInfo.ToString yields exactly the same text.
    For Each logentry In LogListe
      zieleinheit_Zeit = m_Translation.TT.convertDateTime(logentry.TripDZ)
      BestehendeLogs.Add(zieleinheit_Zeit.ToShortDateString & " " & zieleinheit_Zeit.ToLongTimeString)
    Next

    For Each logentry In liste
      CurPos = New OBLEVIO.NMEA0183.TPosition(logentry.Latitude, logentry.Longitude)
      ' When CalculateLog returns no value, that leg adds nothing, but PrevPos still moves on, so
      ' the next leg starts at this point.
      Dim tmpDist = m_Tools.CalculateLog(PrevPos, CurPos)
      If tmpDist.HasValue Then
        SumDistance += tmpDist.Value
      End If
      ' The distance is set on every point, including ones filtered out below, so later points
      ' still carry the full running total.
      logentry.TripNM = SumDistance
      PrevPos = CurPos

      If Not BestehendeLogs.Contains(logentry.ToString) Then
        Dim key = String.Format("{0:yyyyMMddHHmmss}", logentry.CreateDZ)

        ' With no bundles at all, every point is offered. Otherwise only points whose creation
        ' second has sensor data are offered.
        If NMEABundles Is Nothing OrElse NMEABundles.ContainsKey(key) Then
          Me.lst_Logdata.Items.Add(logentry)
        End If
      End If
    Next

    ' Setting the index raises SelectedIndexChanged, which fills the detail labels for the first
    ' point.
    If Me.lst_Logdata.Items.Count > 0 Then Me.lst_Logdata.SelectedIndex = 0
  End Sub

  ''' <summary>
  ''' Lists the trip's crew and preselects the first person. That selection becomes LogWriter for
  ''' every entry written on accept, and it is Nothing when the crew is empty.
  ''' </summary>
  Private Sub FillPersons()
    Me.lst_Persons.Items.Clear()
    For Each crew In db.DK_Crew.GetListeCrew(Trip.ID)
      Me.lst_Persons.Items.Add(crew.Person)
    Next
    If Me.lst_Persons.Items.Count > 0 Then
      Me.lst_Persons.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Runs from Load, after the constructor has already filled the lists, and replaces every caption
  ''' with text from the translation table.
  ''' </summary>
  Private Sub TranslateGUI()
    Me.Text = m_Translation.TT.GetText(CType(60100, eLabelID))
    Me.lbl_CoG.Text = m_Translation.TT.GetText(eLabelID.CoG)
    Me.lbl_Speed.Text = m_Translation.TT.GetText(eLabelID.Speed)
    Me.lbl_Latitude.Text = m_Translation.TT.GetText(eLabelID.latitude)
    Me.lbl_Longitude.Text = m_Translation.TT.GetText(eLabelID.longitude)
    Me.lbl_Distance.Text = m_Translation.TT.GetText(eLabelID.gps_Distance)
    Me.btn_Accept.Text = m_Translation.TT.GetText(eLabelID.butAccept)
    Me.btn_Close.Text = m_Translation.TT.GetText(eLabelID.butClose)
    Me.lbl_TimeHint.Text = m_Translation.TT.GetText(eLabelID.time_hint)
    Me.lbl_WaterDepth.Text = m_Translation.TT.GetText(eLabelID.dbwaterdepth)
    Me.lbl_WaterTemp.Text = m_Translation.TT.GetText(eLabelID.watertemperature)
    Me.lbl_WindAbsolut.Text = m_Translation.TT.GetText(eLabelID.WindAbsolut)
    Me.lbl_WindRelativ.Text = m_Translation.TT.GetText(eLabelID.WindRelativ)
    Me.lbl_Air.Text = m_Translation.TT.GetText(eLabelID.Air)

  End Sub

  Private Sub frm_AddOLEntry_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.TranslateGUI()
  End Sub

  Private Sub frm_AddOLEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F1 Then
      m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
    End If
  End Sub

  ''' <summary>
  ''' Details are only shown for an actual selection. Clearing the list also raises this event with
  ''' no selected item.
  ''' </summary>
  Private Sub lst_Logdata_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Logdata.SelectedIndexChanged
    If Me.lst_Logdata.SelectedItem IsNot Nothing Then ShowItem(DirectCast(Me.lst_Logdata.SelectedItem, DV_TrackInfo))
  End Sub

  ''' <summary>
  ''' Hovering over an item selects it. ShowItem is also called directly because setting an
  ''' unchanged index raises no SelectedIndexChanged.
  ''' </summary>
  Private Sub lst_Logdata_MouseMove(sender As Object, e As MouseEventArgs) Handles lst_Logdata.MouseMove
    Dim index = Me.lst_Logdata.IndexFromPoint(e.Location)
    If index >= 0 Then
      Me.lst_Logdata.SelectedIndex = index
      ShowItem(DirectCast(Me.lst_Logdata.Items(index), DV_TrackInfo))
    End If
  End Sub

  ''' <summary>
  ''' Position, distance, speed and course always come from the track point itself. Water, air and
  ''' wind values come from the bundle of the same second if one exists, else from the template log,
  ''' so the labels show what accepting would store.
  ''' </summary>
  Private Sub ShowItem(ti As DV_TrackInfo)
    LastShownTrackInfo = ti
    Me.lbl_LatitudeValue.Text = m_Tools.FormatLatitude(ti.Latitude, Nothing)
    Me.lbl_LongitudeValue.Text = m_Tools.FormatLongitude(ti.Longitude, Nothing)
    Me.lbl_DistanceValue.Text = String.Format("{0:0.00} {1}", ti.TripNM, m_Translation.TT.GetText(eLabelID.NM))

    'Speed
    Me.SetSpeed(ti.Speed)

    'Course
    Me.SetCourse(ti.CoG)

    ' A missing speed is passed to SetWind as 0.
    Dim Yachtspeed As Double = 0
    If ti.Speed.HasValue Then
      Yachtspeed = ti.Speed.Value
    End If

    'Wind, Wetter, Wasserstand, Wassertemperatur
    Dim key = String.Format("{0:yyyyMMddHHmmss}", ti.CreateDZ)
    If (NMEABundles IsNot Nothing) AndAlso NMEABundles.ContainsKey(key) Then
      Dim bundle = NMEABundles(key)
      Me.SetWaterTemparature(bundle)
      Me.SetWaterDepth(bundle)
      Me.SetAir(bundle)
      Me.SetWind(bundle, Yachtspeed)
    Else

      Dim defaultWaterTemp As Double? = Nothing
      If _template.WaterTemp IsNot Nothing Then defaultWaterTemp = _template.WaterTemp.Value
      Me.SetWaterTemparature(defaultWaterTemp)

      Dim defaultWaterDepth As Double? = Nothing
      If _template.DepthBelowSurface IsNot Nothing Then defaultWaterDepth = _template.DepthBelowSurface.Value
      Me.SetWaterDepth(defaultWaterDepth)

      Dim defaultAirPressure As Double? = Nothing
      Dim defaultAirTemp As Double? = Nothing
      If _template.AirPressure IsNot Nothing Then defaultAirPressure = _template.AirPressure.Value
      If _template.AirTemp IsNot Nothing Then defaultAirTemp = _template.AirTemp.Value

      Me.SetAir(defaultAirPressure, defaultAirTemp)

      Me.SetApparentWind(_template.ApparentWind)
      Me.SetTrueWind(_template.TrueWind)

    End If

  End Sub

  Private cl_inactive As Color = SystemColors.ControlDark
  Private cl_active As Color = SystemColors.WindowText

  ''' <summary>
  ''' A missing speed greys both the caption and the value label and shows the placeholder. A
  ''' present speed uses two decimals, e.g. 6.5 shows as "6.50" plus the knots label.
  ''' </summary>
  Private Sub SetSpeed(Speed As Double?)
    Dim clr As Color = cl_inactive
    Dim speedtext = noValue
    If Speed IsNot Nothing Then
      clr = cl_active
      speedtext = String.Format("{0:0.00} {1}", Speed, m_Translation.TT.GetText(eLabelID.Knoten))
    End If
    Me.lbl_Speed.ForeColor = clr
    Me.lbl_SpeedValue.ForeColor = clr
    Me.lbl_SpeedValue.Text = speedtext
  End Sub

  ''' <summary>
  ''' Example: 45 shows as "45° " followed by the direction text GetRichtung returns for 45.
  ''' </summary>
  Private Sub SetCourse(Kurs As Integer?)
    Dim clr As Color = cl_inactive
    Dim kursText = noValue
    If Kurs IsNot Nothing Then
      clr = cl_active
      kursText = String.Format("{0}° {1}", Kurs, m_Tools.GetRichtung(Kurs.Value))
    End If
    Me.lbl_CoG.ForeColor = clr
    Me.lbl_CoGValue.ForeColor = clr
    Me.lbl_CoGValue.Text = kursText
  End Sub

#Region "Fill_WindWeather"
#Region "WaterTemperature"
  ''' <summary>
  ''' The CType is needed so that Nothing selects the Double? overload rather than this NMEABundle
  ''' overload.
  ''' </summary>
  Private Sub SetWaterTemparature(bundle As NMEABundle)
    If bundle IsNot Nothing AndAlso bundle.MTW IsNot Nothing Then
      SetWaterTemparature(bundle.MTW.WaterTemperature)
    Else
      SetWaterTemparature(CType(Nothing, Double?))
    End If
  End Sub

  Private Sub SetWaterTemparature(value As Double?)
    Dim clr As Color = cl_inactive
    Dim text As String = noValue
    If value.HasValue Then
      clr = cl_active
      text = String.Format("{0} {1}", value, m_Translation.TT.GetText(eLabelID.Grad_Celsius))
    End If
    Me.lbl_WaterTemp.ForeColor = clr
    Me.lbl_WaterTempValue.ForeColor = clr
    Me.lbl_WaterTempValue.Text = text
  End Sub

  ''' <summary>
  ''' Returns a new value record only when the bundle holds a water temperature. Otherwise
  ''' DefaultValue is returned unchanged, which keeps the template's current value.
  ''' </summary>
  Private Function GetWaterTemperature(key As String, DefaultValue As DC_VTemperature) As DC_VTemperature
    Dim WaterTemp As DC_VTemperature = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then
      Dim bundle = NMEABundles(key)

      If bundle.MTW IsNot Nothing AndAlso bundle.MTW.WaterTemperature IsNot Nothing Then
        Dim mtw = bundle.MTW
        WaterTemp = New DC_VTemperature
        WaterTemp.AutoRecord = True
        WaterTemp.Value = mtw.WaterTemperature.Value
      End If
    End If
    Return WaterTemp
  End Function

#End Region
#Region "WaterDepth"
  ''' <summary>
  ''' Shows the raw depth reading from the bundle. GetWassertiefe adds the ship's TransInstDepth
  ''' only for the stored value.
  ''' </summary>
  Private Sub SetWaterDepth(bundle As NMEABundle)
    Dim clr As Color = cl_inactive
    Dim text As String = noValue
    If bundle IsNot Nothing Then
      Dim value = bundle.GetWassertiefe
      If value IsNot Nothing Then
        clr = cl_active
        text = String.Format("{0} {1}", value.Value, m_Translation.TT.GetText(eLabelID.metern))
      End If
    End If
    Me.lbl_WaterDepth.ForeColor = clr
    Me.lbl_WaterDepthValue.ForeColor = clr
    Me.lbl_WaterDepthValue.Text = text
  End Sub

  Private Sub SetWaterDepth(value As Double?)
    Dim clr As Color = cl_inactive
    Dim text As String = noValue
    If value IsNot Nothing Then
      clr = cl_active
      text = String.Format("{0} {1}", value, m_Translation.TT.GetText(eLabelID.metern))
    End If
    Me.lbl_WaterDepth.ForeColor = clr
    Me.lbl_WaterDepthValue.ForeColor = clr
    Me.lbl_WaterDepthValue.Text = text
  End Sub

  ''' <summary>
  ''' The stored depth is the reading plus the ship's TransInstDepth, e.g. reading 3.2 and
  ''' TransInstDepth 0.5 give 3.7. With no bundle or no reading, DefaultValue is returned.
  ''' </summary>
  Private Function GetWassertiefe(key As String, DefaultValue As DC_VWaterDepth) As DC_VWaterDepth
    Dim Wassertiefe As DC_VWaterDepth = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then
      Dim value = NMEABundles(key).GetWassertiefe
      If value IsNot Nothing Then
        Wassertiefe = New DC_VWaterDepth
        Wassertiefe.AutoRecord = True
        Wassertiefe.Value = value.Value + CDbl(Trip.Ship.TransInstDepth)
      End If
    End If
    Return Wassertiefe
  End Function

#End Region
#Region "Air"
  ''' <summary>
  ''' Joins pressure and temperature into one line, e.g. "1013 hPa, 18 °C" with the translated unit
  ''' labels. When only the temperature exists, the placeholder is replaced by an empty string
  ''' before appending, so the text does not start with "---, ".
  ''' </summary>
  Private Sub SetAir(bundle As NMEABundle)
    Dim clr As Color = cl_inactive
    Dim text As String = noValue

    If bundle IsNot Nothing Then
      Dim pressure = bundle.AirPressure
      If pressure IsNot Nothing Then
        clr = cl_active
        text = String.Format("{0} {1}", pressure.Value, m_Translation.TT.GetText(eLabelID.hectopascal))
      End If
      Dim temperature = bundle.AirTemperature
      If temperature IsNot Nothing Then
        clr = cl_active
        If text <> noValue Then
          text &= ", "
        Else
          text = String.Empty
        End If
        text &= String.Format("{0} {1}", temperature.Value, m_Translation.TT.GetText(eLabelID.Grad_Celsius))
      End If
    End If

    Me.lbl_Air.ForeColor = clr
    Me.lbl_AirValue.ForeColor = clr
    Me.lbl_AirValue.Text = text
  End Sub

  ''' <summary>
  ''' Same layout as the bundle overload, fed from the template's nullable values.
  ''' </summary>
  Private Sub SetAir(pressure As Double?, temperature As Double?)
    Dim clr As Color = cl_inactive
    Dim text As String = noValue

    If Not pressure Is Nothing Or Not temperature Is Nothing Then
      If pressure IsNot Nothing Then
        clr = cl_active
        text = String.Format("{0} {1}", pressure, m_Translation.TT.GetText(eLabelID.hectopascal))
      End If
      If temperature IsNot Nothing Then
        clr = cl_active
        If text <> noValue Then
          text &= ", "
        Else
          text = String.Empty
        End If
        text &= String.Format("{0} {1}", temperature, m_Translation.TT.GetText(eLabelID.Grad_Celsius))
      End If
    End If

    Me.lbl_Air.ForeColor = clr
    Me.lbl_AirValue.ForeColor = clr
    Me.lbl_AirValue.Text = text
  End Sub

  ''' <summary>
  ''' Returns a new pressure record from the bundle, or DefaultValue when there is no bundle or no
  ''' reading.
  ''' </summary>
  Private Function GetLuftdruck(key As String, DefaultValue As DC_VAirPressure) As DC_VAirPressure
    Dim Luftdruck As DC_VAirPressure = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then
      Dim value = NMEABundles(key).AirPressure
      If value IsNot Nothing Then
        Luftdruck = New DC_VAirPressure
        Luftdruck.AutoRecord = True
        Luftdruck.Value = value.Value
      End If
    End If
    Return Luftdruck
  End Function

  ''' <summary>
  ''' Returns a new air temperature record from the bundle, or DefaultValue when there is none.
  ''' </summary>
  Private Function GetLufttemperatur(key As String, DefaultValue As DC_VTemperature) As DC_VTemperature
    Dim AirTemp As DC_VTemperature = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then
      Dim value = NMEABundles(key).AirTemperature
      If value IsNot Nothing Then
        AirTemp = New DC_VTemperature
        AirTemp.AutoRecord = True
        AirTemp.Value = value.Value
      End If
    End If
    Return AirTemp
  End Function

#End Region
#Region "Wind"
  ''' <summary>
  ''' Both wind rows share one colour, which turns active if either text is non-empty. An empty
  ''' string from the bundle counts as no value, and that row keeps the placeholder.
  ''' </summary>
  Private Sub SetWind(bundle As NMEABundle, Yachtspeed As Double)
    Dim clr As Color = cl_inactive
    Dim absWindtext As String = noValue
    Dim relWindtext As String = noValue

    If bundle IsNot Nothing Then
      Dim absText = bundle.GetWindAbsolut(Yachtspeed)
      Dim relText = bundle.GetWindRelativ(Yachtspeed)

      If absText <> String.Empty Then
        clr = cl_active
        absWindtext = absText
      End If

      If relText <> String.Empty Then
        clr = cl_active
        relWindtext = relText
      End If

    End If

    Me.lbl_WindAbsolut.ForeColor = clr
    Me.lbl_WindRelativ.ForeColor = clr
    Me.lbl_WindAbsolutValue.ForeColor = clr
    Me.lbl_WindRelativValue.ForeColor = clr

    Me.lbl_WindAbsolutValue.Text = absWindtext
    Me.lbl_WindRelativValue.Text = relWindtext
  End Sub

  ''' <summary>
  ''' Unlike SetWind, the colour here depends only on this row's own text.
  ''' </summary>
  Private Sub SetApparentWind(wind As DC_VWind)
    Dim clr As Color = cl_inactive
    Dim text = GetWindText(wind)
    If text <> noValue Then
      clr = cl_active
    End If

    Me.lbl_WindRelativ.ForeColor = clr
    Me.lbl_WindRelativValue.ForeColor = clr
    Me.lbl_WindRelativValue.Text = text
  End Sub

  Private Sub SetTrueWind(wind As DC_VWind)
    Dim clr As Color = cl_inactive
    Dim text = GetWindText(wind)
    If text <> noValue Then
      clr = cl_active
    End If

    Me.lbl_WindAbsolut.ForeColor = clr
    Me.lbl_WindAbsolutValue.ForeColor = clr
    Me.lbl_WindAbsolutValue.Text = text
  End Sub

  ''' <summary>
  ''' A negative speed counts as missing. The direction is appended only when a speed was written,
  ''' e.g. speed 12.34 and direction 270 give "12.3" plus the unit label, then ", " and
  ''' GetRichtung(270).
  ''' </summary>
  Private Function GetWindText(wind As DC_VWind) As String
    Dim text = noValue
    If wind IsNot Nothing Then
      If wind.Speed >= 0 Then text = String.Format("{0:0.#} {1}", wind.Speed, m_Translation.TT.GetText(eLabelID.mps))

      If wind.Direction >= 0 AndAlso text <> noValue Then
        text &= ", "
        text &= m_Tools.GetRichtung(wind.Direction)
      End If
    End If
    Return text
  End Function


  ''' <summary>
  ''' A new wind record is made only when the bundle yields both speed and course. Otherwise
  ''' DefaultValue is kept.
  ''' </summary>
  Private Function GetTrueWind(key As String, Yachtspeed As Double?, DefaultValue As DC_VWind) As DC_VWind
    Dim absWind As DC_VWind = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then

      Dim bundle = NMEABundles(key)
      Dim speed = bundle.GetWindSpeedAbsolut(Yachtspeed, True)
      Dim course = bundle.GetWindCourseAbsolut(Yachtspeed, True)

      If speed IsNot Nothing AndAlso course IsNot Nothing Then
        absWind = New DC_VWind
        absWind.AutoRecord = True
        absWind.Speed = speed.Value
        absWind.Direction = course.Value
      End If
    End If
    Return absWind
  End Function

  ''' <summary>
  ''' Same rule as GetTrueWind, using the bundle's relative wind getters.
  ''' </summary>
  Private Function GetApparentWind(key As String, Yachtspeed As Double?, DefaultValue As DC_VWind) As DC_VWind
    Dim relWind As DC_VWind = DefaultValue
    If NMEABundles IsNot Nothing AndAlso NMEABundles.ContainsKey(key) Then

      Dim bundle = NMEABundles(key)
      Dim speed = bundle.GetWindSpeedRelativ(Yachtspeed, True)
      Dim course = bundle.GetWindCourseRelativ(Yachtspeed, True)

      If speed IsNot Nothing AndAlso course IsNot Nothing Then
        relWind = New DC_VWind
        relWind.AutoRecord = True
        relWind.Speed = speed.Value
        relWind.Direction = course.Value
      End If
    End If
    Return relWind
  End Function

#End Region
#End Region
#End Region

#Region "buttons"
  ''' <summary>
  ''' Cancel closes the dialog without writing anything.
  ''' </summary>
  Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
    Me.DialogResult = DialogResult.Cancel
  End Sub

  ''' <summary>
  ''' Writes one log entry per checked point on the UI thread. A manually centred progress form is
  ''' repainted at most about every 100 ms, paced by the stopwatch.
  ''' </summary>
  Private Sub btn_Accept_Click(sender As Object, e As EventArgs) Handles btn_Accept.Click
    Dim frm As New frm_CreateReport(CType(76307, eLabelID), eLabelID.frm_CreateReport_CPB_label, Nothing, Nothing, False, False)
    frm.lbl_ProgressInfo.Text = String.Empty
    frm.lbl_ProgressInfo.Visible = True
    frm.StartPosition = FormStartPosition.Manual
    frm.Location = m_Tools.GetLocationToCenterForm(frm)
    frm.Show()
    'Nur in UI-Thread war Refresh möglich
    frm.Refresh()

    Dim sw As New Stopwatch
    sw.Start()
    Try
      'write log
      For Each item In Me.lst_Logdata.CheckedItems
        ' The stopwatch is stopped to read the elapsed time and is reset only after a repaint, so
        ' repaints follow at least about 100 ms of accumulated work.
        sw.Stop()
        If sw.ElapsedMilliseconds > 100 Then
          frm.Refresh()
          sw.Reset()
        End If
        sw.Start()

        Dim log = DirectCast(item, DV_TrackInfo)

        Dim key = String.Format("{0:yyyyMMddHHmmss}", log.CreateDZ)

        ' The ID is saved before being set to 0 so that Insert writes a new row. The saved value
        ' later decides whether engine states and sails are built fresh from the ship or taken
        ' from that log.
        Dim templateID = _template.ID
        _template.ID = 0

        _template.LogEvent = db.DK_ParamValue.GetParamValue(244, eFilter.t_TripCon)
        _template.Status = eStatus.DB_inserted
        _template.TripDZ = log.CreateDZ    'Zeit des Schreibens übernehmen
        _template.Trip = Me.Trip
        ' Nothing when the crew list is empty.
        _template.LogWriter = DirectCast(Me.lst_Persons.SelectedItem, DC_Person)

        Dim posRec As New DC_VPosition
        posRec.AutoRecord = True
        posRec.Latitude = log.Latitude
        posRec.Longitude = log.Longitude
        _template.Position = posRec

        _template.TripLog = New DC_VTriplog
        _template.TripLog.AutoRecord = True
        _template.TripLog.Value = log.TripNM

        ' Speed and course are set to Nothing when missing so a value from the previous point does
        ' not remain on the reused template.
        Dim sRec As DC_VSpeed = Nothing
        If log.Speed IsNot Nothing Then
          sRec = New DC_VSpeed
          sRec.AutoRecord = True
          sRec.Value = log.Speed.Value
        End If
        _template.GroundSpeed = sRec

        Dim cRec As DC_VCourse = Nothing
        If log.CoG IsNot Nothing Then
          cRec = New DC_VCourse
          cRec.AutoRecord = True
          cRec.Value = log.CoG.Value
        End If
        _template.GroundCourse = cRec

        ' Each template value is passed as its own default, so a point without a reading keeps the
        ' value from the previous point or from the original template.
        _template.WaterTemp = GetWaterTemperature(key, _template.WaterTemp)
        _template.DepthBelowSurface = GetWassertiefe(key, _template.DepthBelowSurface)
        _template.AirPressure = GetLuftdruck(key, _template.AirPressure)
        _template.AirTemp = GetLufttemperatur(key, _template.AirTemp)

        ' Stays Nothing when there is no ground speed, and is passed that way to the wind getters.
        Dim Yachtspeed As Double? = Nothing
        If _template.GroundSpeed IsNot Nothing Then Yachtspeed = _template.GroundSpeed.Value

        _template.ApparentWind = GetApparentWind(key, Yachtspeed, _template.ApparentWind)
        _template.TrueWind = GetTrueWind(key, Yachtspeed, _template.TrueWind)

        ' With a fresh template, one engine state per ship engine is created with default oil
        ' pressure and RPM. MotorStatus is "all engines off" for a Mischantrieb ship and undefined
        ' for any other drive type.
        If templateID = 0 Then
          _template.EngineState = New List(Of DC_EngineState)
          _template.MotorStatus = m_Tools.IIf(Of eMotorStatus)(Trip.Ship.TypeOfDrive = eAntriebsArt.Mischantrieb, eMotorStatus.Motor__aus_alle_Motoren_aus, eMotorStatus._nicht_definiert)
          For Each engine In Trip.Ship.Engines
            sw.Stop()
            If sw.ElapsedMilliseconds > 100 Then
              frm.Refresh()
              sw.Reset()
            End If
            sw.Start()

            Dim EngineState As New DC_EngineState
            EngineState.Engine = engine.Engine
            EngineState.OilPressure = m_Tools.EngineDefaultOilPressure
            EngineState.RevCount = m_Tools.EngineDefaultRPM
            _template.EngineState.Add(EngineState)
          Next
        Else
          'LogID wird innerhalb von Insert_as_new neu gesetzt, ebenso LogID in SetFlag
          'Diese LogID muss jetzt als logID der EngineStates eingetragen werden
          For Each estate In _template.EngineState
            estate.LogID = _template.ID
          Next
        End If

        ' Only a positive result counts as success. Only then is the entry recorded and are its
        ' sails written.
        If db.DK_Log.Insert(_template, False) > 0 Then
          InsertedLogentries.Add(_template)

          'SetSails
          If templateID > 0 Then
            'ist nicht der erste Logeintrag (=Template)
            For Each setsail In db.DK_SetSails.GetListeSails(templateID)
              sw.Stop()
              If sw.ElapsedMilliseconds > 100 Then
                frm.Refresh()
                sw.Reset()
              End If
              sw.Start()

              setsail.LogID = _template.ID
              db.DK_SetSails.Insert(setsail)
            Next
          Else
            ' Creates one sail setting per ship sail, with a starting position by reef type:
            ' stepped and unreefable sails get a parameter value, linear ones get 0 percent, and
            ' any other type leaves the position unset.
            For Each sonderliste In db.DK_ShipSails.GetListeShipSails(Trip.Ship.ID)
              sw.Stop()
              If sw.ElapsedMilliseconds > 100 Then
                frm.Refresh()
                sw.Reset()
              End If
              sw.Start()

              Dim newSetSail = New DV_SetSail
              newSetSail.LogID = _template.ID
              newSetSail.Sail = sonderliste
              Select Case sonderliste.SailNameReduced.ReefTypeLabelID
                Case eLabelID.ReffTyp_In_Steps
                  newSetSail.SailPosID = db.DK_ParamValue.GetParamValue(45, eFilter.t_TripCon)
                Case eLabelID.ReffTyp_ohne
                  newSetSail.SailPosID = db.DK_ParamValue.GetParamValue(49, eFilter.t_TripCon)
                Case eLabelID.ReffTyp_linear
                  newSetSail.SailPosPercent = 0
              End Select
              db.DK_SetSails.Insert(newSetSail)
            Next
          End If
        End If

      Next '<-- Logeinträge in Datenbank schreiben
      ' One commit follows all inserts. If an exception occurs before this point, this method
      ' commits nothing and the dialog stays open.
      db.Commit()


      ' An ID of 0 means no trip was active. The main form then reinitialises its last-log info.
      If m_Tools.MainForm._ActiveTrip.ID = 0 Then
        'der Trip war noch nicht aktiv, jetzt also aktivieren

        m_Tools.MainForm.InitLastLogInfo(True, False)
      End If
      ' Setting DialogResult closes a dialog shown modally.
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Catch ex As Exception
      ' The error text is shown to the user, and DialogResult is left unchanged.
      Dim lStyle = m_Tools.MainForm.Get_DlgStyle_Error(Me)
      DialogBox.Show(ex.Message, lStyle, 0, 0)
    Finally
      ' Runs on success and on failure, so the progress form never stays open.
      frm.Close()
    End Try

  End Sub


#End Region

  Private Sub SetGraphicalPosition(lat As Double, lon As Double)

  End Sub

  ''' <summary>
  ''' Colours are only applied when ShowItem runs, so the fields are re-read from SystemColors and
  ''' the last point is redrawn.
  ''' </summary>
  Private Sub frm_AddOLEntry_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
    cl_inactive = SystemColors.ControlDark
    cl_active = SystemColors.WindowText
    If Me.LastShownTrackInfo IsNot Nothing Then Me.ShowItem(Me.LastShownTrackInfo)
  End Sub
End Class
