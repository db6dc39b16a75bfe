' Polls the NMEA data once per GetNMEA call and turns each reading into console values, cached
' LastAutoValue fields and armed automatic log entries. GetNMEA stops tmr_GetNMEA, clears the
' auto-log flag and calls the per-sensor readers in a fixed order. Ground speed comes first
' because it sets _CanWriteLog, pLastGroundSpeed and LastAutoValue.GroundSpeed, which the trip
' log, wind and CheckMaxSpeed read later. The readers share _WriteAutoLogEntry and
' _WriteAutoLogEvent, and a trigger arms only while the flag is still False, so one call writes
' either an interval entry or the single armed event. Readers lock an input field while they feed
' it; when data or the module is missing they unlock it, clear the cached value and blink the
' group box alarm with toggle.
Imports OBLEVIO.GoProLib
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEA0183
Imports TripconConsole

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Properties / Variablen"


#End Region

    ''' <summary>
    ''' Keeps a running trip distance in _SumCalculatedLog by adding the distance between
    ''' LastPosition and AktPosition. This happens only on every LogCalcGPSModFaktor-th call, and
    ''' only while _CanWriteLog (set earlier in the tick by CheckGroundSpeedOverTimeSpan) and the
    ''' position test both hold. The sum stays in the base unit, and a km field value is converted
    ''' with KmToNm before comparison. The method also arms the OdometerDistance auto-log once the
    ''' displayed distance has grown by the configured step.
    ''' </summary>
    Private Sub GetNMEA_TripLog()
        If m_Tools.TestModuleGPS And TripIsOpen Then
            Dim newTripLogUnit As Double = 0

            ' Nothing when no distance can be computed; that case skips the update and falls
            ' through to the unlock code below.
            Dim LastEntfernung As Nullable(Of Double) = AktPosition.getDistanceTo(LastPosition)

            clive.LabelHeaderTriplog = m_Translation.TT.GetText(eLabelID.Triplog)

            ' Means _CanWriteLog And testPosition; both operands are evaluated because Or does not
            ' short-circuit.
            If Not (_CanWriteLog = False Or NMEA_Stuff.NMEAData.testPosition = False) Then

                ' Cycles _TmrLogTicks so that the update runs when it is 1. With a factor of 5 the
                ' values go 1,2,3,4,5,1..., so the sum advances on every fifth call. With a factor
                ' of 1 every value mod 1 is 0, so every call updates.
                If _TmrLogTicks Mod m_Tools.LogCalcGPSModFaktor = 0 Then
                    _TmrLogTicks = 1
                Else
                    _TmrLogTicks += 1
                End If

                If LastEntfernung.HasValue Then
                    If _TmrLogTicks = 1 Then
                        ' The sum, the unit conversion and the progress/alarm copy happen only
                        ' while the triplog field holds a value.
                        If clive.ILTriplog.Value.HasValue Then
                            Dim a As Double = clive.ILTriplog.Value.Value
                            If m_Tools.UnitDistance = eLabelID.km Then
                                a *= m_Tools.KmToNm
                            End If

                            ' A manually entered value replaces the running sum once after the
                            ' feed was (re)acquired, and only if it is larger. Example: with field
                            ' 12.0 and sum 10.5, the sum becomes 12.0 before this tick's distance
                            ' is added. Both unlock branches set the flag again.
                            If _SetSetManualValueAsBasis And a > _SumCalculatedLog Then
                                _SetSetManualValueAsBasis = False
                                _SumCalculatedLog = a
                            End If
                            _SumCalculatedLog += LastEntfernung.Value

                            newTripLogUnit = _SumCalculatedLog
                            ' Converts back to the display unit, e.g. the base sum times NmToKm
                            ' when the unit is km.
                            If m_Tools.UnitDistance = eLabelID.km Then newTripLogUnit *= m_Tools.NmToKm

                            ' The triplog box mirrors the position box's progress and alarm.
                            clive.gbx_Triplog.Progress = clive.gbx_Position.Progress
                            clive.gbx_Triplog.Alarm = clive.gbx_Position.Alarm
                        End If

                        clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.Triplog)

                        LastAutoValue.Triplog = _SumCalculatedLog
                        clive.ILTriplog.Value = newTripLogUnit

                        ' The reference for distance auto-logging is created once, from the first
                        ' computed value, and afterwards moves only when an entry is armed.
                        If _lastTripLog Is Nothing Then
                            _lastTripLog = New OBLEVIO.DBConnector.def.DC_VTriplog
                            _lastTripLog.LogID = m_Tools.UnitDistance
                            _lastTripLog.Value = newTripLogUnit
                        End If

                        ' Values are compared in display units. Example: step 2.0, reference 10.0
                        ' and new value 12.1 give a difference of 2.1, which is at least 2.0.
                        ' _lastDistanz then becomes 2.1, the reference moves to 12.1 and
                        ' OdometerDistance is armed.
                        If _WriteAutoLogEntry = False AndAlso chk_AutoLog.CheckState = CheckState.Checked AndAlso chk_ALDistanz.CheckState = CheckState.Checked _
                            AndAlso (newTripLogUnit - _lastTripLog.Value >= edt_ALDistanz.Value) Then
                            _lastDistanz = newTripLogUnit - _lastTripLog.Value
                            _lastTripLog.Value = newTripLogUnit
                            _WriteAutoLogEntry = True
                            _WriteAutoLogEvent = OBLEVIO.DBConnector.def.eLogEvent.OdometerDistance
                        End If
                    End If
                    ' Every tick with a distance returns here, update tick or not, so the field
                    ' stays locked. Only a missing distance, _CanWriteLog False or a failed
                    ' position test reaches the unlock code.
                    Exit Sub
                End If
            End If

            ' The feed is unusable here, so the field is freed for manual entry and the next valid
            ' update may adopt a larger manual value as basis.
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Triplog)
            _SetSetManualValueAsBasis = True
            LastAutoValue.Triplog = Nothing
            clive.ILTriplog.Visible = True
            ' The alarm follows toggle, so it blinks as toggle changes.
            If toggle Then
                clive.gbx_Triplog.Alarm = True
            Else
                clive.gbx_Triplog.Alarm = False
            End If
        Else
            ' Without the GPS module or an open trip, the box shows the closed message and its
            ' progress and alarm are reset.
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Triplog)
            clive.gbx_Triplog.Text = m_Translation.TT.GetText(eLabelID.msg_Triplog_Waveband_closed)
            _SetSetManualValueAsBasis = True
            LastAutoValue.Triplog = Nothing
            clive.ILTriplog.Visible = True
            clive.gbx_Triplog.Progress = 0
            clive.gbx_Triplog.Alarm = False
        End If
    End Sub

    ''' <summary>
    ''' Reads water speed in knots into LastAutoValue.WaterSpeed; KnToKmh is applied only for km/h
    ''' display. The shared speed field is fed only when it_WaterSpeed is checked, so ground speed
    ''' and water speed can use the same field.
    ''' </summary>
    Private Sub GetNMEA_WaterSpeed()
        If m_Tools.TestModuleNMEA Then
            Dim newSpeedUnit As Double
            Dim newSpeed As Nullable(Of Double) = NMEA_Stuff.NMEAData.getWaterSpeed

            If newSpeed.HasValue Then
                LastAutoValue.WaterSpeed = newSpeed
                newSpeedUnit = IIf(m_Tools.UnitSpeed = eLabelID.kmh, newSpeed.Value * m_Tools.KnToKmh, newSpeed.Value)
                If it_WaterSpeed.Checked Then
                    clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)

                    clive.ILSpeed.Value = newSpeedUnit
                End If

                If _WriteAutoLogEntry = False AndAlso chk_AutoLog.CheckState = CheckState.Checked AndAlso chk_ALWaterSpeed.CheckState = CheckState.Checked Then
                    ' Hysteresis on pLastWaterSpeed: an entry is armed when speed reaches the
                    ' threshold after having been below 80% of it. With threshold 5, a reading of
                    ' 5.2 arms and stores 5.2. Later readings only lower the stored value (4.5,
                    ' then 3.9, which is below 4.0), and the next reading of 5 or more arms again.
                    ' The threshold is compared with the raw knot value.
                    If newSpeed.Value >= edt_ALWaterSpeed.Value And pLastWaterSpeed < edt_ALWaterSpeed.Value * 0.8 Then
                        'Autolog waterspeed
                        pLastWaterSpeed = newSpeed.Value
                        _WriteAutoLogEntry = True
                        _WriteAutoLogEvent = OBLEVIO.DBConnector.def.eLogEvent.Autolog_WaterSpeed
                    Else
                        pLastWaterSpeed = Math.Min(newSpeed.Value, pLastWaterSpeed)
                    End If
                End If
            Else
                LastAutoValue.WaterSpeed = Nothing
                If it_WaterSpeed.Checked Then
                    clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)
                    If toggle Then
                        clive.gbx_Speed.Alarm = True
                    Else
                        clive.gbx_Speed.Alarm = False
                    End If

                End If
            End If
        Else
            LastAutoValue.WaterSpeed = Nothing
            If it_WaterSpeed.Checked Then clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)
        End If
    End Sub

    ''' <summary>
    ''' Derives pGroundCourseProgress (0–100) from how long ground speed has stayed above 0.1
    ''' without a break, and from that derives _CanWriteLog, which gates the trip log. Example: with
    ''' GroundCourseTimeSpan 10 and 4 seconds of continuous movement, progress is 40. After more
    ''' than 10 seconds it is 100 and pGroundSpeedOverTimeSpan is True.
    ''' </summary>
    Private Sub CheckGroundSpeedOverTimeSpan()
        'timespan auf min 1 sekunde. Wenn weniger eingegeben wird, dann gleich
        If GroundCourseTimeSpan > 0 Then
            If LastAutoValue.GroundSpeed.HasValue AndAlso LastAutoValue.GroundSpeed.Value > 0.1 Then
                _CanWriteTracklog = True

                ' The start tick is taken on the first moving reading; a zero start means no
                ' timing is in progress.
                If pStartGroundSpeedTicks = 0 Then
                    pStartGroundSpeedTicks = m_Tools.GetTickCount
                End If
                pEndGroundSpeedTicks = m_Tools.GetTickCount

                Dim vTicks As Integer = m_Tools.TimeElapsed(pStartGroundSpeedTicks, pEndGroundSpeedTicks, m_Tools.Einheit.Sek)
                pGroundSpeedOverTimeSpan = vTicks > GroundCourseTimeSpan
                If vTicks > GroundCourseTimeSpan Then
                    pGroundCourseProgress = 100
                Else
                    pGroundCourseProgress = CInt(Math.Round((vTicks * 100) / GroundCourseTimeSpan, 0))
                End If
            Else
                ' Any reading at or below 0.1, or no reading, restarts the timing from zero.
                pStartGroundSpeedTicks = 0
                pEndGroundSpeedTicks = 0

                pGroundCourseProgress = 0
                pGroundSpeedOverTimeSpan = False
            End If
        Else
            ' A span of zero or less skips the wait, and the log is allowed at once.
            pGroundCourseProgress = 100
            pGroundSpeedOverTimeSpan = True
            _CanWriteTracklog = True
        End If

        ' With no open trip, _CanWriteLog follows progress both ways. With an open trip, this code
        ' can only change it from False to True.
        If TripIsOpen = False Then
            _CanWriteLog = pGroundCourseProgress = 100
        Else
            'Der TripLog darf während des Loggens nie blockiert werden
            If _CanWriteLog = False Then
                _CanWriteLog = pGroundCourseProgress = 100
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads ground speed in knots from GPS, stores it in LastAutoValue.GroundSpeed and advances
    ''' the move timer. It feeds the speed field when it_GroundSpeed is checked, and arms
    ''' speed-based auto-logs by comparing with pLastGroundSpeed, the previous reading.
    ''' </summary>
    Private Sub GetNMEA_GroundSpeed()
        If m_Tools.TestModuleGPS Then
            Dim newSpeedUnit As Double
            Dim newSpeed As Nullable(Of Double) = NMEA_Stuff.NMEAData.getGroundSpeed

            If newSpeed.HasValue Then
                LastAutoValue.GroundSpeed = newSpeed.Value
                newSpeedUnit = IIf(m_Tools.UnitSpeed = eLabelID.kmh, newSpeed.Value * m_Tools.KnToKmh, newSpeed.Value)
                CheckGroundSpeedOverTimeSpan()

                If it_GroundSpeed.Checked Then
                    clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)

                    clive.ILSpeed.Value = newSpeedUnit
                End If

                If _WriteAutoLogEntry = False AndAlso chk_AutoLog.CheckState = CheckState.Checked Then
                    ' And binds tighter than Or, so this fires in two cases. One is a drop of at
                    ' least pInitAL_SpeedDelay since the last reading: 6.0 to 3.5 with delay 2
                    ' gives -2.5, which is at most -2. The other is a stop from above 1 to below
                    ' 0.1. Both speeds are kept for the log comment.
                    If chk_ALSpeedDelay.CheckState = CheckState.Checked AndAlso (newSpeed.Value - pLastGroundSpeed <= -pInitAL_SpeedDelay Or pLastGroundSpeed > 1 And newSpeed.Value < 0.1) Then
                        _WriteAutoLogEntry = True
                        _WriteAutoLogEvent = OBLEVIO.DBConnector.def.eLogEvent.Autolog_SpeedDelay
                        SpeedValueForLogComment = New TSpeedValueForLogComment(newSpeed.Value, pLastGroundSpeed)
                    End If

                    ' Fires on an upward crossing of the threshold between two readings. This
                    ' check is not gated again by _WriteAutoLogEntry, so when both checks match in
                    ' one tick the event ends as Autolog_GroundSpeed.
                    If chk_ALGroundSpeed.CheckState = CheckState.Checked AndAlso (newSpeed.Value >= edt_ALGroundSpeed.Value And pLastGroundSpeed < edt_ALGroundSpeed.Value) Then
                        _WriteAutoLogEntry = True
                        _WriteAutoLogEvent = OBLEVIO.DBConnector.def.eLogEvent.Autolog_GroundSpeed
                    End If
                End If

                ' Updated only on ticks with a reading, so after a gap the comparison uses the
                ' last valid speed.
                pLastGroundSpeed = newSpeed.Value
            Else
                LastAutoValue.GroundSpeed = Nothing
                If it_GroundSpeed.Checked Then
                    clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)
                    If toggle Then    'Blinken
                        clive.gbx_Speed.Alarm = True
                    Else
                        clive.gbx_Speed.Alarm = False
                    End If

                End If
                ' CheckGroundSpeedOverTimeSpan is not called without a reading, so the move-timer
                ' state is reset here directly; _CanWriteLog keeps its value.
                pStartGroundSpeedTicks = 0
                pEndGroundSpeedTicks = 0
                pGroundCourseProgress = 0
                pGroundSpeedOverTimeSpan = False
            End If
        Else
            LastAutoValue.GroundSpeed = Nothing
            If it_GroundSpeed.Checked Then clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Speed)

            pStartGroundSpeedTicks = 0
            pEndGroundSpeedTicks = 0
            pGroundCourseProgress = 0
            pGroundSpeedOverTimeSpan = False
        End If
    End Sub

    ''' <summary>
    ''' Runs first in every GetNMEA call, and only while the license disallows NMEA and
    ''' TCBasis_NMEABlocked and TCBasis_NMEAConnected are both False. When air pressure or air
    ''' temperature arrives during an open trip, it sets TCBasis_NMEAConnected with the current
    ''' time. After that the outer condition is false, so it acts only once.
    ''' </summary>
    Private Sub BlockWIBData()
        If m_Tools.lic.AllowNMEA = False AndAlso m_Tools.TCBasis_NMEABlocked = False AndAlso m_Tools.TCBasis_NMEAConnected = False Then
            Dim luftdruck As Nullable(Of Double) = NMEA_Stuff.NMEAData.getLuftdruck
            Dim lufttemperatur As Nullable(Of Double) = NMEA_Stuff.NMEAData.getLufttemperatur

            If (luftdruck.HasValue Or lufttemperatur.HasValue) AndAlso TripIsOpen Then TripCon.m_Tools.TCBasis_NMEAConnected = True : TripCon.m_Tools.TCBasis_NMEAConnectionTime = Now

        End If
    End Sub
    ''' <summary>
    ''' Air pressure is stored and shown as an integer via CInt, which rounds halves to even: 1013.5
    ''' becomes 1014 and 1012.5 becomes 1012.
    ''' </summary>
    Private Sub GetNMEA_Luftdruck()
        If m_Tools.TestModuleWetter Then
            Dim newAirPressure As Nullable(Of Double) = NMEA_Stuff.NMEAData.getLuftdruck
            If newAirPressure.HasValue Then
                LastAutoValue.AirPressure = CInt(newAirPressure)
                clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.AirPressure)
                clive.ILLuftdruck.Value = LastAutoValue.AirPressure
            Else
                clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.AirPressure)
                LastAutoValue.AirPressure = Nothing
                If toggle Then
                    clive.gbx_Luftdruck.Alarm = True
                Else
                    clive.gbx_Luftdruck.Alarm = False
                End If
            End If
        Else
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.AirPressure)
            LastAutoValue.AirPressure = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the pressure reader, but keeps the temperature unrounded.
    ''' </summary>
    Private Sub GetNMEA_LuftTemp()
        If m_Tools.TestModuleWetter Then
            Dim newAirTemp As Nullable(Of Double) = NMEA_Stuff.NMEAData.getLufttemperatur()
            If newAirTemp.HasValue Then
                LastAutoValue.AirTemp = newAirTemp
                clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.AirTemp)
                clive.ILLufttemperatur.Value = newAirTemp
            Else
                clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.AirTemp)
                LastAutoValue.AirTemp = Nothing
                If toggle Then
                    clive.gbx_Lufttemperatur.Alarm = True
                Else
                    clive.gbx_Lufttemperatur.Alarm = False
                End If
            End If
        Else
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.AirTemp)
            LastAutoValue.AirTemp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Fills WindQD/WindQS and WindTD/WindTS from whichever NMEA wind is present, preferring
    ''' getWindRelativ over getWindTrue. Converting one pair into the other needs a ground speed in
    ''' knots; without one, only the received pair is filled and the other stays Nothing.
    ''' </summary>
    Private Sub GetNMEA_Wind()
        If m_Tools.TestModuleNMEA Then
            Dim NMEAWindRelativ As Boolean = True
            Dim newWind As Nullable(Of OBLEVIO.NMEA0183.TWind) = NMEA_Stuff.NMEAData.getWindRelativ

            If newWind.HasValue = False Then NMEAWindRelativ = False : newWind = NMEA_Stuff.NMEAData.getWindTrue


            ' Or evaluates both sides. The block runs when GPS ground speed exists or when the
            ' speed field is set to ground speed.
            If newWind.HasValue AndAlso (NMEA_Stuff.NMEAData.testGroundSpeed Or it_GroundSpeed.Checked) Then
                Dim GSpeed As Nullable(Of Double) = Nothing
                Dim dbl_dir As Nullable(Of Integer)
                Dim dbl_dirtrue As Nullable(Of Integer)
                Dim dbl_speed As Nullable(Of Double)
                Dim dbl_speedtrue As Nullable(Of Double)


                ' GPS ground speed is taken from pLastGroundSpeed, which GetNMEA_GroundSpeed
                ' updated earlier in this tick. Otherwise the speed field is read and converted
                ' from km/h to knots; an empty field leaves GSpeed Nothing.
                If NMEA_Stuff.NMEAData.testGroundSpeed Then
                    GSpeed = pLastGroundSpeed
                Else
                    If clive.ILSpeed.Value.HasValue Then
                        If m_Tools.UnitSpeed = eLabelID.kmh Then
                            GSpeed = clive.ILSpeed.Value.Value * m_Tools.KmhToKn
                        Else
                            GSpeed = clive.ILSpeed.Value.Value
                        End If
                    End If
                End If

                Dim WatchCourse As Nullable(Of Integer) = clive.fbKompassCourse.Angle

                ' Relative wind: true speed and direction are calculated from it, and the relative
                ' direction is offset by the compass angle in WatchCourse. The true direction
                ' needs both ground speed and a compass angle.
                If NMEAWindRelativ Then
                    dbl_dir = newWind.Value.direction
                    dbl_speed = newWind.Value.speed
                    'Ground speed Knoten
                    If GSpeed.HasValue Then
                        dbl_speedtrue = m_Tools.CalculateSpeedWindWahr(GSpeed.Value, dbl_speed.Value, dbl_dir.Value)
                        If WatchCourse.HasValue Then
                            dbl_dirtrue = m_Tools.CalculateKursWindWahr(GSpeed.Value, dbl_speed.Value, dbl_dir.Value, WatchCourse.Value)
                            dbl_dir += WatchCourse.Value
                        End If
                    End If
                Else
                    ' True wind: the other pair is calculated from it, and the true direction is
                    ' offset by the compass angle.
                    dbl_dirtrue = newWind.Value.direction
                    dbl_speedtrue = newWind.Value.speed
                    'Ground speed in Knoten
                    If GSpeed.HasValue Then
                        dbl_dir = m_Tools.CalculateKursWindSchein(GSpeed.Value, dbl_speedtrue.Value, dbl_dirtrue.Value)
                        dbl_speed = m_Tools.CalculateSpeedWindSchein(GSpeed.Value, dbl_speedtrue.Value, dbl_dirtrue.Value)

                        If WatchCourse.HasValue Then
                            dbl_dirtrue += WatchCourse.Value
                        End If
                    End If
                End If

                LastAutoValue.WindQD = dbl_dir
                LastAutoValue.WindTD = dbl_dirtrue

                LastAutoValue.WindTS = Nothing
                LastAutoValue.WindQS = Nothing
                ' Speeds are in knots and are converted to the wind unit: Beaufort via WindToBft,
                ' km/h via KnToKmh, m/s via KnToMs, otherwise left in knots. Both results were
                ' cleared just above, so a missing speed stays Nothing.
                Select Case dbl_speedtrue.HasValue
                    Case True
                        Select Case m_Tools.UnitWindspeed = eLabelID.bft
                            Case True
                                LastAutoValue.WindTS = m_Tools.WindToBft(dbl_speedtrue.Value)
                            Case Else
                                Select Case m_Tools.UnitWindspeed = eLabelID.kmh_Wind
                                    Case True
                                        LastAutoValue.WindTS = dbl_speedtrue.Value * m_Tools.KnToKmh
                                    Case Else
                                        Select Case m_Tools.UnitWindspeed = eLabelID.ms
                                            Case True
                                                LastAutoValue.WindTS = dbl_speedtrue.Value * m_Tools.KnToMs
                                            Case Else
                                                LastAutoValue.WindTS = dbl_speedtrue
                                        End Select
                                End Select
                        End Select
                End Select

                Select Case dbl_speed.HasValue
                    Case True
                        Select Case m_Tools.UnitWindspeed = eLabelID.bft
                            Case True
                                LastAutoValue.WindQS = m_Tools.WindToBft(dbl_speed.Value)
                            Case Else
                                Select Case m_Tools.UnitWindspeed = eLabelID.kmh_Wind
                                    Case True
                                        LastAutoValue.WindQS = dbl_speed.Value * m_Tools.KnToKmh
                                    Case Else
                                        Select Case m_Tools.UnitWindspeed = eLabelID.ms
                                            Case True
                                                LastAutoValue.WindQS = dbl_speed.Value * m_Tools.KnToMs
                                            Case Else
                                                LastAutoValue.WindQS = dbl_speed
                                        End Select
                                End Select
                        End Select
                End Select

                ' The field is locked even when neither display item is checked, and then no value
                ' is set. Select Case True picks it_WindWahr first if both are checked.
                clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.Wind)
                Select Case True
                    Case it_WindWahr.Checked
                        clive.SetWindValue(LastAutoValue.WindTD, LastAutoValue.WindTS)
                    Case it_WindSchein.Checked
                        clive.SetWindValue(LastAutoValue.WindQD, LastAutoValue.WindQS)
                End Select

            Else
                clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Wind)
                If toggle Then
                    clive.gbx_Wind.Alarm = True
                Else
                    clive.gbx_Wind.Alarm = False
                End If
            End If
        Else
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Wind)
        End If
    End Sub
    ''' <summary>
    ''' Applies the lock, cache and blink pattern to water temperature.
    ''' </summary>
    Private Sub GetNMEA_WaterTemp()
        If m_Tools.TestModuleNMEA Then
            Dim newWaterTemp As Nullable(Of Double) = NMEA_Stuff.NMEAData.getWassertemperatur
            If newWaterTemp.HasValue Then
                LastAutoValue.WaterTemp = newWaterTemp
                clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.WaterTemp)
                clive.ILWassertemperatur.Value = newWaterTemp
            Else
                clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.WaterTemp)
                LastAutoValue.WaterTemp = Nothing
                If toggle Then
                    clive.gbx_Wassertemperatur.Alarm = True
                Else
                    clive.gbx_Wassertemperatur.Alarm = False
                End If

            End If
        Else
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.WaterTemp)
            LastAutoValue.WaterTemp = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Reads transducer depth in metres; MToFaden or MToFt is applied only for display. The cached
    ''' LastAutoValue.WaterDepth and the auto-log check always use GetWassertiefe of the raw value,
    ''' whatever reference the display uses.
    ''' </summary>
    Private Sub GetNMEA_DepthTransducer()
        If m_Tools.TestModuleNMEA Then
            Dim newWtDepth As Nullable(Of Double) = NMEA_Stuff.NMEAData.getWassertiefe()
            If newWtDepth.HasValue Then
                Dim lWtDepth As Double = newWtDepth.Value

                LastAutoValue.WaterDepth = CalcWaterDepth.GetWassertiefe(lWtDepth)

                'Wassertiefe Bezug: Boden, Keel oder Transducer
                clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.WaterDepth)

                ' The first checked reference item in this order wins. If none is checked, the
                ' field is locked but not updated.
                Select Case True
                    Case it_WTTransducer.CheckState = CheckState.Checked
                        If m_Tools.UnitWaterDepth = eLabelID.fathom Then
                            lWtDepth = lWtDepth * m_Tools.MToFaden
                        ElseIf m_Tools.UnitWaterDepth = eLabelID.feet Then
                            lWtDepth = lWtDepth * m_Tools.MToFt
                        End If
                        clive.ILWassertiefe.Value = lWtDepth
                    Case it_WTSurface.CheckState = CheckState.Checked
                        If m_Tools.UnitWaterDepth = eLabelID.fathom Then
                            lWtDepth = CalcWaterDepth.GetWassertiefe(lWtDepth) * m_Tools.MToFaden
                        Else
                            If m_Tools.UnitWaterDepth = eLabelID.feet Then
                                lWtDepth = CalcWaterDepth.GetWassertiefe(lWtDepth) * m_Tools.MToFt
                            Else
                                lWtDepth = CalcWaterDepth.GetWassertiefe(lWtDepth)
                            End If
                        End If
                        clive.ILWassertiefe.Value = lWtDepth
                    Case it_WTKeel.CheckState = CheckState.Checked
                        If m_Tools.UnitWaterDepth = eLabelID.fathom Then
                            lWtDepth = CalcWaterDepth.GetWassertiefeKiel(lWtDepth) * m_Tools.MToFaden
                        Else
                            If m_Tools.UnitWaterDepth = eLabelID.feet Then
                                lWtDepth = CalcWaterDepth.GetWassertiefeKiel(lWtDepth) * m_Tools.MToFt
                            Else
                                lWtDepth = CalcWaterDepth.GetWassertiefeKiel(lWtDepth)
                            End If
                        End If
                        clive.ILWassertiefe.Value = lWtDepth
                End Select

                If _WriteAutoLogEntry = False AndAlso chk_ALWassertiefe.CheckState = CheckState.Checked AndAlso chk_AutoLog.CheckState = CheckState.Checked Then
                    ' The depth is recomputed from the raw reading because lWtDepth may already
                    ' hold a converted display value.
                    lWtDepth = CalcWaterDepth.GetWassertiefe(newWtDepth.Value)
                    Dim waterdepth As Double = edt_ALWassertiefe.Value
                    ' Armed when depth falls to the threshold after having been more than 0.25
                    ' above it. With threshold 3.0, readings of 5.0 then 2.9 arm and store 2.9.
                    ' pLastDepth then only rises, so 3.2 does not re-arm but 3.3 (above 3.25)
                    ' does, and the next reading of 3.0 or less arms again.
                    If lWtDepth <= waterdepth And pLastDepth > waterdepth + 0.25 Then
                        pLastDepth = lWtDepth
                        _WriteAutoLogEvent = eLogEvent.Autolog_WaterDepth
                        _WriteAutoLogEntry = True
                    Else
                        pLastDepth = Math.Max(lWtDepth, pLastDepth)
                    End If
                End If
            Else
                clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.WaterDepth)
                LastAutoValue.WaterDepth = Nothing
                If toggle Then
                    clive.gbx_Wassertiefe.Alarm = True
                Else
                    clive.gbx_Wassertiefe.Alarm = False
                End If
            End If
        Else
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.WaterDepth)
            LastAutoValue.WaterDepth = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Arms AutoLog_NewPicture when the remote-photo import folder holds any .xml or .jpg file, and
    ''' stores the first path in _ALRemoteFoto. .xml matches are listed before .jpg matches. This
    ''' code itself does not remove the file.
    ''' </summary>
    Private Sub GetRemoteFoto()
        If _WriteAutoLogEntry = False AndAlso chk_ALRemoteFoto.CheckState = CheckState.Checked AndAlso chk_AutoLog.CheckState = CheckState.Checked Then
            If System.IO.Directory.Exists(m_Tools.DirImportRemoteFoto) Then
                Dim fs As List(Of String) = getFiles(m_Tools.DirImportRemoteFoto, {"*.xml", "*.jpg"})
                If fs.Count > 0 Then
                    _ALRemoteFoto = fs(0)
                    _WriteAutoLogEntry = True
                    _WriteAutoLogEvent = eLogEvent.AutoLog_NewPicture
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Concatenates the Directory.GetFiles results pattern by pattern without removing duplicates.
    ''' A missing folder makes GetFiles throw, which GetRemoteFoto avoids by checking Exists first.
    ''' </summary>
    Private Function getFiles(ByVal Path As String, ByVal searchPatterns As String()) As List(Of String)
        Dim files As New List(Of String)()
        For Each sp As String In searchPatterns
            files.AddRange(System.IO.Directory.GetFiles(Path, sp))
        Next
        Return files
    End Function

    ''' <summary>
    ''' During a snapshot countdown, progress is the remaining share of _SnapshotSeconds: 4 of 10
    ''' seconds left gives 40, falling toward 0 as _SnapshotInTime nears. Otherwise, when pictures
    ''' go with each entry and NMEA is used, the box blinks if no camera is selected and shows full
    ''' progress if one is.
    ''' </summary>
    Private Sub KameraBlink()
        If _SnapshotSeconds > 0 Then
            Dim anzahlSekunden As Integer = CInt(_SnapshotInTime.Subtract(Now).TotalSeconds)
            clive.gbx_Picture.Progress = CInt((anzahlSekunden * 100) / _SnapshotSeconds)
        Else
            If m_Tools.AddPicToEachEntry And NMEA_Stuff.UsingNMEA Then
                If getSelectedCameraType() = eCameraType.None Then
                    If toggle Then
                        clive.gbx_Picture.Alarm = True
                    Else
                        clive.gbx_Picture.Alarm = False
                    End If
                Else
                    clive.gbx_Picture.Progress = 100
                    clive.gbx_Picture.Alarm = False
                End If
            Else
                clive.gbx_Picture.Progress = 0
                clive.gbx_Picture.Alarm = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps in MaxSpeed the LastAutoValue record with the highest ground speed so far; an equal
    ''' speed does not replace it. Must run after GetNMEA_GroundSpeed in the same tick.
    ''' </summary>
    Private Sub CheckMaxSpeed()
        If LastAutoValue.IsAvailable Then
            If MaxSpeed.GroundSpeed.HasValue = False OrElse MaxSpeed.GroundSpeed.Value < LastAutoValue.GroundSpeed.Value Then
                MaxSpeed = LastAutoValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' The timer stays off while this tick runs and is re-enabled at the end only when StartTimer
    ''' is True. A call with False polls once and leaves polling stopped.
    ''' </summary>
    Private Sub GetNMEA(Optional ByVal StartTimer As Boolean = True)
        tmr_GetNMEA.Stop()

        BlockWIBData()

        ' Cleared on every call. The readers below arm it only while it is still False, so the
        ' earliest trigger in the call order keeps its event.
        _WriteAutoLogEntry = False

        ' Both stamps use UTC; the console shows the trip time converted by the translation
        ' helper.
        LastAutoValue.CreateDZ = DateTime.UtcNow
        oLogEntry.TripDZ = DateTime.UtcNow
        clive.TripDZ = m_Translation.TT.convertDateTime(oLogEntry.TripDZ)

        ' The order matters: ground speed sets the move timer and _CanWriteLog before the trip
        ' log, and sets pLastGroundSpeed before wind and CheckMaxSpeed read it.
        GetNMEA_GroundCourse()
        GetNMEA_GroundSpeed()
        GetNMEA_Position()
        GetNMEA_TripLog()
        GetNMEA_WaterSpeed()
        GetNMEA_Luftdruck()
        GetNMEA_LuftTemp()
        GetNMEA_Wind()
        GetNMEA_WaterTemp()
        GetNMEA_DepthTransducer()
        CheckMaxSpeed()
        GetRemoteFoto()
        KameraBlink()

        ' Interval entries fire in UTC minutes divisible by _StartALIntervall while any data is
        ' available; with 15 that is :00, :15, :30 and :45. _ALIntervalMinute holds the minute of
        ' day already logged, so several ticks within 10:30 (minute 630) write only one entry.
        If chk_ALInterval.Checked AndAlso _StartALIntervall > 0 AndAlso (oLogEntry.TripDZ.Minute Mod _StartALIntervall = 0 And NMEA_Stuff.NMEAData.anyDataAreAvailable()) Then
            If chk_AutoLog.Checked And Not Math.Floor(_ALIntervalMinute) = Math.Floor(oLogEntry.TripDZ.TimeOfDay.TotalMinutes) Then
                _ALIntervalMinute = oLogEntry.TripDZ.TimeOfDay.TotalMinutes
                WriteAutoLog(OBLEVIO.DBConnector.def.eLogEvent.AutoLog_Interval, Nothing)
                ' An interval entry written in this tick replaces any trigger armed earlier in
                ' this tick.
                _WriteAutoLogEntry = False
            End If
        End If

        ' Otherwise the single armed event is written. WriteTracklog runs on every call
        ' regardless.
        If _WriteAutoLogEntry Then
            WriteAutoLog(_WriteAutoLogEvent, Nothing)
        End If
        WriteTracklog()

        ' While a trip is open and pBlink is set, the log button alternates between
        ' pAlternateColor and pDefaultColor on each call.
        If TripIsOpen AndAlso pBlink Then
            If pViewAlternateColor = True Then
                clive.btn_LiveWriteLogentry.BackColor = pAlternateColor
            Else
                clive.btn_LiveWriteLogentry.BackColor = pDefaultColor
            End If
            pViewAlternateColor = Not pViewAlternateColor
        End If

        tmr_GetNMEA.Enabled = StartTimer
    End Sub

    ''' <summary>
    ''' For a selected eCameraType.GoPro camera that answers a ping, the sound is requested over
    ''' HTTP from the host named after the camera. Otherwise the sound goes to m_main1.Beep.
    ''' String.Format writes the enum's name into the query.
    ''' </summary>
    Private Sub PlayAudio(ByVal Soundfile As GD.eSoundfile)
        If getSelectedCameraType() = eCameraType.GoPro Then
            Dim CameraName As String = SelectedCamera.Name
            If m_Tools.Ping(CameraName) Then
                Dim httpReq As Net.WebRequest = Net.WebRequest.Create(String.Format("http://{0}/control/rcontrol?action=sound&soundfile={1}", CameraName, Soundfile))
                Try
                    ' The response is closed at once to release the connection. A WebException's
                    ' response is closed as well, and other exceptions are only logged, so request
                    ' errors do not reach the caller.
                    httpReq.GetResponse().Close()
                Catch ex As Net.WebException
                    If ex.Response IsNot Nothing Then ex.Response.Close()
                Catch ex As Exception
                    m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.error, 0)
                End Try
            End If
        Else
            m_main1.Beep(Soundfile)
        End If
    End Sub
    ''' <summary>
    ''' Sends the userclick command to every eCameraType.GoPro camera in Cameras that answers a
    ''' ping. The cameras are handled one after another on the calling thread, with the same error
    ''' handling as PlayAudio.
    ''' </summary>
    Private Sub RaiseUserclick()
        For Each cam As OBLEVIO.DBConnector.def.DC_Camera In Cameras
            If cam.Type = eCameraType.GoPro Then
                Dim CameraName As String = cam.Name
                If m_Tools.Ping(CameraName) Then
                    Dim httpReq As Net.WebRequest = Net.WebRequest.Create(String.Format("http://{0}/control/rcontrol?action=userclick", CameraName))
                    Try
                        httpReq.GetResponse().Close()
                    Catch ex As Net.WebException
                        If ex.Response IsNot Nothing Then ex.Response.Close()
                    Catch ex As Exception
                        m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.error, 0)
                    End Try
                End If
            End If
        Next
    End Sub

    Private Sub CheckGoFree()
        ' The checks short-circuit, so the MFD is only queried when it exists. The JSON connection
        ' is opened only if it is not already open, and not while tmrGoFreeReconnect makes the attempts.
        If m_Tools.UsingGoFree AndAlso m_Tools.goFree IsNot Nothing AndAlso m_Tools.SelectedMFD IsNot Nothing AndAlso m_Tools.SelectedMFD.isServiceAvailable(OBLEVIO.GoFreeLibrary.eService.JSON) Then
            If m_Tools.SelectedMFD.isJsonOpened = False AndAlso Not tmrGoFreeReconnect.Enabled Then m_Tools.SelectedMFD.openJsonConnection()
        End If
    End Sub

End Class
