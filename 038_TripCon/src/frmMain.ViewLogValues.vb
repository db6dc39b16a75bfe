' Fills a read-only log-entry view (ViewConsole) from the log record held in _ViewLogentry, and
' builds the context menus that pick which depth and course variant it shows. Each View... method
' reads one field, converts it from its stored unit (nautical miles, knots, metres, hPa, Celsius)
' to the unit chosen in m_Tools, writes it to the console, and locks or unlocks the input frame by
' the record's AutoRecord flag. The Set... methods update the menu check marks and group-box
' caption, then redraw through ViewWassertiefe or ViewKurs, which read those check marks. So the
' Init...Menu methods must have created the menu items, and _ViewLogentry must be assigned, before
' any view method runs.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO
Imports OBLEVIO.Common
Imports OBLEVIO.Common.Tracking
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes.GlobalTools
Imports TripCon.Classes
Imports TripConDataImport
Imports TripconConsole.uc_Console
Imports TripconConsole
Imports TripCon.Classes.LSSegel
Imports TripCon.Classes.LSMotor
Imports OBLEVIO.GoFreeLibrary
Imports TripconConsole.Classes.ColorCodes
Imports System.Security.Cryptography
Imports FacebookAPI
Imports TwitterApi
Imports ChartControl
Imports OSMLibrary
Imports GoProLib

Partial Public Class frmMain
    Inherits Form

#Region "Old Logentry And View Logs"

#End Region

#Region "init Logentry"

#Region "init/check Depth"


    ''' <summary>
    ''' Makes the three depth items behave like radio buttons by checking the chosen one and
    ''' unchecking the other two by hand. It retitles the depth group box with the translated label
    ''' and redraws the depth. A LabelID of 0 or less changes nothing. Any other value outside the
    ''' three cases leaves the menu untouched but still redraws the depth.
    ''' </summary>
    Private Sub SetViewDepth(LabelID As OBLEVIO.DBConnector.def.eLabelID)
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.WTKeel
                    Me.it_ViewWTKeel.Checked = True
                    Me.ViewConsole.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.WTKeel)
                    Me.it_ViewWTSurface.Checked = False
                    Me.it_ViewWTTransducer.Checked = False
                Case eLabelID.WTSurface
                    Me.it_ViewWTSurface.Checked = True
                    Me.ViewConsole.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.WTSurface)
                    Me.it_ViewWTKeel.Checked = False
                    Me.it_ViewWTTransducer.Checked = False
                Case eLabelID.WTTransducer
                    Me.it_ViewWTTransducer.Checked = True
                    Me.ViewConsole.gbx_Wassertiefe.Text = m_Translation.TT.GetText(eLabelID.WTTransducer)
                    Me.it_ViewWTKeel.Checked = False
                    Me.it_ViewWTSurface.Checked = False
            End Select
            ' Runs after the check states are set because ViewWassertiefe decides between keel,
            ' surface and transducer by reading them.
            ViewWassertiefe()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the depth reference chosen on the entry side (it_WTKeel / it_WTTransducer) into the
    ''' view menu. Select Case True takes the first checked item, and surface is the fallback when
    ''' neither is checked.
    ''' </summary>
    Private Sub CheckLastViewDepth()
        Select Case True
            Case it_WTKeel.Checked
                SetViewDepth(eLabelID.WTKeel)
            Case it_WTTransducer.Checked
                SetViewDepth(eLabelID.WTTransducer)
            Case Else
                SetViewDepth(eLabelID.WTSurface)
        End Select

    End Sub


    ''' <summary>
    ''' Disposes any earlier menu before building a new one, so repeated initialisation does not
    ''' stack menus on the group box. Item captions come from the translation table at build time.
    ''' </summary>
    Private Sub InitViewDepthMenu()
        DisposeContextMenu(mnu_ViewDepth)

        mnu_ViewDepth = New AnimatedContextMenuStrip()
        mnu_ViewDepth.Renderer = New RadioCheckRenderer()
        Me.it_ViewWTKeel = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.WTKeel), Nothing, AddressOf it_ViewWTKeel_Click)
        mnu_ViewDepth.Items.Add(Me.it_ViewWTKeel)
        Me.it_ViewWTSurface = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.WTSurface), Nothing, AddressOf it_ViewWTSurface_Click)
        mnu_ViewDepth.Items.Add(Me.it_ViewWTSurface)
        Me.it_ViewWTTransducer = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.WTTransducer), Nothing, AddressOf it_ViewWTTransducer_Click)
        mnu_ViewDepth.Items.Add(Me.it_ViewWTTransducer)
        ' Attaching the menu to the group box lets the user switch the depth reference by
        ' right-clicking the depth display.
        ViewConsole.gbx_Wassertiefe.ContextMenuStrip = mnu_ViewDepth
        ' Must come after the three items exist, because SetViewDepth sets Checked on them and
        ' ViewWassertiefe reads their CheckState.
        Me.CheckLastViewDepth()

    End Sub

#End Region

#Region "Init/check Course"

    Private Sub it_ViewMissKurs_Click(sender As Object, e As EventArgs)
        SetViewKurs(eLabelID.MagneticCourse)
    End Sub

    Private Sub it_ViewRechtKurs_Click(sender As Object, e As EventArgs)
        SetViewKurs(eLabelID.Course)
    End Sub

    ''' <summary>
    ''' Same radio-style pattern as SetViewDepth for the two course items. LabelID is an Integer
    ''' here and is compared against the eLabelID values. Values of 0 or less do nothing.
    ''' </summary>
    Private Sub SetViewKurs(LabelID As Integer)
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.MagneticCourse
                    Me.it_ViewMissKurs.Checked = True
                    Me.ViewConsole.gbx_Course.Text = m_Translation.TT.GetText(eLabelID.MagneticCourse)
                    Me.it_ViewRechtKurs.Checked = False
                Case eLabelID.Course
                    Me.it_ViewRechtKurs.Checked = True
                    Me.ViewConsole.gbx_Course.Text = m_Translation.TT.GetText(eLabelID.Course)
                    Me.it_ViewMissKurs.Checked = False
            End Select
            ' Redraw after the check marks are set, since ViewKurs picks ground or magnetic course
            ' from them.
            ViewKurs()
        End If

    End Sub

    ''' <summary>
    ''' Copies the entry-side course choice into the view. Magnetic course is used only when
    ''' it_MissKurs is checked; otherwise ground course is the default.
    ''' </summary>
    Private Sub CheckLastViewKurs()
        If it_MissKurs.Checked Then
            SetViewKurs(eLabelID.MagneticCourse)
        Else
            SetViewKurs(eLabelID.Course)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the course menu the same way as InitViewDepthMenu: dispose the old strip, create
    ''' both items with translated captions, attach to gbx_Course, then apply the last choice.
    ''' </summary>
    Private Sub InitViewKursMenu()
        DisposeContextMenu(Me.mnu_ViewKurs)
        Me.mnu_ViewKurs = New AnimatedContextMenuStrip
        Me.mnu_ViewKurs.Renderer = New RadioCheckRenderer()
        Me.it_ViewMissKurs = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.MagneticCourse), Nothing, AddressOf it_ViewMissKurs_Click)
        Me.mnu_ViewKurs.Items.Add(Me.it_ViewMissKurs)
        Me.it_ViewRechtKurs = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Course), Nothing, AddressOf it_ViewRechtKurs_Click)
        Me.mnu_ViewKurs.Items.Add(Me.it_ViewRechtKurs)
        Me.ViewConsole.gbx_Course.ContextMenuStrip = Me.mnu_ViewKurs
        Me.CheckLastViewKurs()

    End Sub

#End Region
#Region "init Antrieb"
    ''' <summary>
    ''' Creates the sail panel and the motor panel once and reuses them on later calls. Each panel
    ''' is added to gbx_Antrieb only while it has no parent, so calling this before every redraw
    ''' does not add duplicate controls.
    ''' </summary>
    Private Sub InitAntrieb()
        If pViewBesegelung Is Nothing Then
            pViewBesegelung = CreateLSSegel()
            pViewBesegelung.TabStop = False
        End If
        If pViewMotorisierung Is Nothing Then
            pViewMotorisierung = New LSMotor()
            pViewMotorisierung.TabStop = False
        End If
        If pViewBesegelung.Parent Is Nothing Then
            ViewConsole.gbx_Antrieb.Controls.Add(pViewBesegelung)
        End If
        If pViewMotorisierung.Parent Is Nothing Then
            ViewConsole.gbx_Antrieb.Controls.Add(pViewMotorisierung)
        End If

    End Sub
#End Region
#End Region

#Region "Commands"
    ''' <summary>
    ''' Sets the motoring hours on every log in _lst_LogsToView whose trip has the given ID, not
    ''' only the first match.
    ''' </summary>
    Friend Sub SetMotorHours(TripID As Integer, MotorHours As List(Of DC_HoursOfMotoring))
        For iCnt As Integer = 0 To _lst_LogsToView.Count - 1

            Dim atLog As DV_Log = _lst_LogsToView(iCnt)
            If atLog.Trip.ID = TripID Then
                atLog.Trip.HoursOfMotoring = MotorHours
                ' Inserting atLog at iCnt pushes the old entry to iCnt + 1, and the RemoveAt drops
                ' it. The list length, and so the loop bound, stays the same.
                _lst_LogsToView.Insert(iCnt, atLog)
                _lst_LogsToView.RemoveAt(iCnt + 1)
            End If
        Next
    End Sub
#End Region
#Region "Data View"
#Region "Dateneingabe"


    ''' <summary>
    ''' The header shows the Id of the default time zone. The trip time is formatted through the
    ''' translation object so it matches the current language.
    ''' </summary>
    Public Sub ViewTripTime()
        ViewConsole.LabelHeaderTripDZ = m_Tools.DefaultTimeZone.Id
        ViewConsole.TripDZ = m_Translation.TT.convertDateTime(_ViewLogentry.TripDZ)
    End Sub

    ''' <summary>
    ''' Autologged entries lock the event frame. A Start event is painted red and other automatic
    ''' events blue. Manual entries are unlocked, and their label colour is not touched here.
    ''' </summary>
    Private Sub ViewLogEvent()
        ViewConsole.Logevent = _ViewLogentry.LogEvent.ToString
        If m_Translation.TT.IsAutolog(_ViewLogentry.Status) Then
            ViewConsole.LockAutomaticCapturedValue(eInputFrame.Logevent)
            If _ViewLogentry.LogEvent.LabelID = eLabelID.Start Then
                ViewConsole.lbl_Logevent.ForeColor = Color.Red
            Else
                ViewConsole.lbl_Logevent.ForeColor = Color.Blue
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Logevent, False)
        End If

    End Sub

    ''' <summary>
    ''' The trip log is stored in nautical miles and converted only when the distance unit is km.
    ''' For example, if NmToKm is 1.852, a stored 10 is shown as 18.52. A missing value shows as no
    ''' value with the frame unlocked.
    ''' </summary>
    Private Sub ViewTripLog()
        ViewConsole.LabelHeaderTriplog = m_Translation.TT.GetText(eLabelID.TripLog)
        Dim ILTripLog As Double? = Nothing
        If Not _ViewLogentry.TripLog Is Nothing Then
            If m_Tools.UnitDistance = eLabelID.km Then
                ILTripLog = _ViewLogentry.TripLog.Value * m_Tools.NmToKm
            Else
                ILTripLog = _ViewLogentry.TripLog.Value
            End If
            ' The cast to ManualOrAutoRecord exposes the AutoRecord flag, which decides whether
            ' the user may see the frame as automatically captured (locked).
            If DirectCast(_ViewLogentry.TripLog, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.TripLog)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.TripLog, False)
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.TripLog, False)
        End If
        If ILTripLog.HasValue Then
            ViewConsole.ILTriplog.Value = ILTripLog
        Else
            ViewConsole.SetNoValue(eInputFrame.TripLog)
        End If
    End Sub

    ''' <summary>
    ''' Shows either water speed or ground speed, depending on which view menu item is checked,
    ''' converted from knots when the unit is km/h. If neither item is checked, or the chosen speed
    ''' is missing, ILSpeed stays Nothing, so the frame shows no value and is unlocked.
    ''' </summary>
    Private Sub ViewSpeed()
        Dim Speedunit As String = m_Translation.TT.GetText(m_Tools.UnitSpeed)
        Dim ILSpeed As Double? = Nothing
        Dim AutoLog As Boolean = False
        If it_ViewWaterSpeed.CheckState = CheckState.Checked Then
            If Not _ViewLogentry.WaterSpeed Is Nothing Then


                If m_Tools.UnitSpeed = eLabelID.kmh Then
                    ILSpeed = _ViewLogentry.WaterSpeed.Value * m_Tools.KnToKmh
                Else
                    ILSpeed = _ViewLogentry.WaterSpeed.Value
                End If
                AutoLog = DirectCast(_ViewLogentry.WaterSpeed, ManualOrAutoRecord).AutoRecord
            End If
        ElseIf it_ViewGroundSpeed.CheckState = CheckState.Checked Then
            If Not _ViewLogentry.GroundSpeed Is Nothing Then
                If m_Tools.UnitSpeed = eLabelID.kmh Then
                    ILSpeed = _ViewLogentry.GroundSpeed.Value * m_Tools.KnToKmh
                Else
                    ILSpeed = _ViewLogentry.GroundSpeed.Value
                End If
                AutoLog = DirectCast(_ViewLogentry.GroundSpeed, ManualOrAutoRecord).AutoRecord
            End If
        End If

        If ILSpeed.HasValue Then
            With Me.ViewConsole.ILSpeed
                .Unit = Speedunit
                .Value = ILSpeed
            End With
        Else
            ViewConsole.SetNoValue(eInputFrame.Speed)
        End If
        If AutoLog Then
            ViewConsole.LockAutomaticCapturedValue(eInputFrame.Speed)
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Speed, False)
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Splits the signed coordinates into a magnitude and a hemisphere label. For example, a
    ''' latitude of -33.9 is shown as 33.9 with the S text, and a longitude of 0 counts as east (O).
    ''' Both coordinates share the Width frame for locking and for the no-value state.
    ''' </summary>
    Private Sub ViewPosition()
        If Not _ViewLogentry.Position Is Nothing Then
            Dim Latitude As Double
            Dim Longitude As Double
            Dim Bezeichnung As String

            Latitude = Math.Abs(_ViewLogentry.Position.Latitude)
            If _ViewLogentry.Position.Latitude >= 0 Then
                Bezeichnung = m_Translation.TT.GetText(eLabelID.N)
            Else
                Bezeichnung = m_Translation.TT.GetText(eLabelID.S)
            End If
            With Me.ViewConsole.ILLatitude
                .Unit = Bezeichnung
                .Value = Latitude
            End With
            Longitude = Math.Abs(_ViewLogentry.Position.Longitude)
            If _ViewLogentry.Position.Longitude >= 0 Then
                Bezeichnung = m_Translation.TT.GetText(eLabelID.O)
            Else
                Bezeichnung = m_Translation.TT.GetText(eLabelID.W)
            End If
            With Me.ViewConsole.ILLongitude
                .Unit = Bezeichnung
                .Value = Longitude
            End With
            If DirectCast(_ViewLogentry.Position, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.Width)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Width, False)
            End If
        Else
            ViewConsole.SetNoValue(eInputFrame.Width)
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Width, False)
        End If
    End Sub

    ''' <summary>
    ''' Display formatter for the latitude input. The hemisphere comes from the sign of the selected
    ''' entry's stored latitude rather than from value, because ViewPosition puts only the absolute
    ''' value into the input. With no selected entry, N is used.
    ''' </summary>
    Private Function ViewFormatLatitude(value As Double) As String
        Dim Bezeichnung As String = m_Translation.TT.GetText(eLabelID.N)
        If Not Me.ViewConsole.SelectedLogentry Is Nothing Then
            If DirectCast(ViewConsole.SelectedLogentry, DV_Log).Position.Latitude < 0 Then
                Bezeichnung = m_Translation.TT.GetText(eLabelID.S)
            End If
        End If
        Return (m_Tools.FormatLatitude(value, Bezeichnung))
    End Function

    ''' <summary>
    ''' Longitude counterpart of ViewFormatLatitude. It defaults to O and switches to W when the
    ''' selected entry's stored longitude is negative.
    ''' </summary>
    Private Function ViewFormatLongitude(value As Double) As String
        Dim Bezeichnung As String = m_Translation.TT.GetText(eLabelID.O)
        If Not Me.ViewConsole.SelectedLogentry Is Nothing Then
            If DirectCast(ViewConsole.SelectedLogentry, DV_Log).Position.Longitude < 0 Then
                Bezeichnung = m_Translation.TT.GetText(eLabelID.W)
            End If
        End If
        Return (m_Tools.FormatLongitude(value, Bezeichnung))
    End Function

#End Region

    ''' <summary>
    ''' Shows ground course when the Course item is checked, otherwise magnetic course when that
    ''' item is checked. A missing value shows as no value. If neither item is checked, the course
    ''' display is not written at all and the frame is only unlocked.
    ''' </summary>
    Private Sub ViewKurs()
        Dim AutoLog As Boolean = False
        If it_ViewRechtKurs.CheckState = CheckState.Checked Then
            If Not _ViewLogentry.GroundCourse Is Nothing Then
                ViewConsole.SetCourseValue(_ViewLogentry.GroundCourse.Value)
                AutoLog = DirectCast(_ViewLogentry.GroundCourse, ManualOrAutoRecord).AutoRecord
            Else
                ViewConsole.SetNoValue(eInputFrame.Course)
            End If
        ElseIf it_ViewMissKurs.CheckState = CheckState.Checked Then
            If Not _ViewLogentry.MagneticCourse Is Nothing Then
                ViewConsole.SetCourseValue(_ViewLogentry.MagneticCourse.Value)
                AutoLog = DirectCast(_ViewLogentry.MagneticCourse, ManualOrAutoRecord).AutoRecord
            Else
                ViewConsole.SetNoValue(eInputFrame.Course)
            End If
        End If
        If AutoLog Then
            ViewConsole.LockAutomaticCapturedValue(eInputFrame.Course)
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Course, False)
        End If


    End Sub

    ''' <summary>
    ''' Clears both drive panels on every call, then refills one of them unless the entry is
    ''' cancelled or an interrupted automatic entry. In those two states both panels stay empty and
    ''' their visibility is left as it was.
    ''' </summary>
    Private Sub ViewAntrieb()
        InitAntrieb()
        Dim atLogSegel As DV_Log = _ViewLogentry
        pViewBesegelung.Clear()
        pViewMotorisierung.Clear()


        If atLogSegel.Status <> eStatus.Cancelled And atLogSegel.Status <> eStatus.Automatic_interrupted Then
            If atLogSegel.Trip.Ship.TypeOfDrive = eAntriebsArt.Segel Then
                ' Sail settings for this log are loaded from the database by log ID. Each sail's
                ' reef type selects the eSegelart, and with it which position value is passed on.
                Dim lstSetSails As List(Of DV_SetSail) = db.DK_SetSails.GetListeSails(atLogSegel.ID)
                Dim iSegelart As TripCon.Classes.LSSegel.eSegelart

                If lstSetSails.Count > 0 Then

                    For ISegelCnt As Integer = 0 To lstSetSails.Count - 1
                        Select Case lstSetSails(ISegelCnt).Sail.SailNameReduced.ReefTypeLabelID
                            Case eLabelID.WithoutReefTyp
                                iSegelart = TripCon.Classes.LSSegel.eSegelart.Ohne_Reff
                                pViewBesegelung.AddItem(lstSetSails(ISegelCnt).Sail, iSegelart, 0, True)
                                pViewBesegelung.SetSegelStatus(lstSetSails(ISegelCnt).Sail.ID, lstSetSails(ISegelCnt).SailPosID.ID, iSegelart)
                            Case eLabelID.RollReefTyp
                                iSegelart = TripCon.Classes.LSSegel.eSegelart.Rollreff
                                pViewBesegelung.AddItem(lstSetSails(ISegelCnt).Sail, iSegelart, 0, True)
                                ' A roller-reef sail is positioned by percentage (SailPosPercent).
                                ' The unreefed and slab-reef cases pass the ID of a discrete
                                ' position instead. Reef types outside the three cases are
                                ' skipped.
                                pViewBesegelung.SetSegelStatus(lstSetSails(ISegelCnt).Sail.ID, lstSetSails(ISegelCnt).SailPosPercent, iSegelart)
                            Case eLabelID.BindReefTyp
                                iSegelart = TripCon.Classes.LSSegel.eSegelart.Bindereff
                                pViewBesegelung.AddItem(lstSetSails(ISegelCnt).Sail, iSegelart, 0, True)
                                pViewBesegelung.SetSegelStatus(lstSetSails(ISegelCnt).Sail.ID, lstSetSails(ISegelCnt).SailPosID.ID, iSegelart)
                        End Select
                    Next


                    ' On sailing ships, engine states come from the entry's own EngineState
                    ' collection, not from the database. They are added only when at least one
                    ' sail was set, because this loop sits inside the Count > 0 branch.
                    For Each Motor As DC_EngineState In atLogSegel.EngineState
                        pViewBesegelung.AddMotor(Motor.Engine, eMotorStatus.Bremse, True)
                        pViewBesegelung.SetMotorStatus(Motor.Engine.ID, Motor.Power)
                    Next

                End If
                pViewMotorisierung.Visible = False
                pViewBesegelung.Visible = True
            Else
                ' Motor ships load their engine states from the database. The second AddItem
                ' argument is True only when the list holds exactly one engine.
                Dim atEnginelist As List(Of OBLEVIO.DBConnector.def.DC_EngineState) = db.DK_EngineState.GetListeEngines(atLogSegel.ID)
                For Each Motor As DC_EngineState In atEnginelist
                    pViewMotorisierung.AddItem(Motor.Engine, atEnginelist.Count = 1, True)
                    pViewMotorisierung.SelectItem(Motor.Engine.ID, Motor.OilPressure, Motor.RevCount)
                Next
                pViewBesegelung.Visible = False
                pViewMotorisierung.Visible = True
            End If
        End If
    End Sub
#Region "data view Wetter"
#Region "Data Entry"
    ''' <summary>
    ''' Air pressure is stored in hPa and converted only for Torr. For example, if hPaToTorr is
    ''' about 0.750, 1013 hPa is shown as about 760. A missing value shows as no value with the
    ''' frame unlocked.
    ''' </summary>
    Private Sub ViewLuftdruck()
        Dim ILLuftdruck As Double? = Nothing
        If Not _ViewLogentry.AirPressure Is Nothing Then
            If m_Tools.UnitBaroPressure = eLabelID.Torr Then
                ILLuftdruck = _ViewLogentry.AirPressure.Value * m_Tools.hPaToTorr
            Else
                ILLuftdruck = _ViewLogentry.AirPressure.Value
            End If
            If DirectCast(_ViewLogentry.AirPressure, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.AirPress)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.AirPress, False)
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.AirPress, False)
        End If
        If ILLuftdruck.HasValue Then
            ViewConsole.ILLuftdruck.Value = ILLuftdruck
        Else
            ViewConsole.SetNoValue(eInputFrame.AirPress)
        End If
    End Sub

    ''' <summary>
    ''' Air temperature is stored in Celsius and converted through CelsiusToFahrenheit when
    ''' Fahrenheit is chosen, so 20 °C would show as 68 under the usual formula. Unlike water
    ''' temperature, the unit text of the input is not set here.
    ''' </summary>
    Private Sub ViewLufttemperatur()
        Dim ILLufttemperatur As Double? = Nothing
        If Not _ViewLogentry.AirTemp Is Nothing Then
            If m_Tools.UnitTemperatur = eLabelID.Fahren Then
                ILLufttemperatur = m_Tools.CelsiusToFahrenheit(_ViewLogentry.AirTemp.Value)
            Else
                ILLufttemperatur = _ViewLogentry.AirTemp.Value
            End If
            If DirectCast(_ViewLogentry.AirTemp, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.AirTemp)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.AirTemp, False)
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.AirTemp, False)
        End If
        If ILLufttemperatur.HasValue Then
            ViewConsole.ILLufttemperatur.Value = ILLufttemperatur
        Else
            ViewConsole.SetNoValue(eInputFrame.AirTemp)
        End If
    End Sub

    ''' <summary>
    ''' Depth is stored as metres below the surface. The keel view subtracts the ship's maximum
    ''' draft and the transducer view subtracts the transducer installation depth; both terms are
    ''' scaled by the same factor, which equals converting the difference. For example, 12.0 m below
    ''' surface with a 1.8 m draft gives 10.2 m under the keel, and the result goes negative when
    ''' the depth is less than the draft.
    ''' </summary>
    Private Sub ViewWassertiefe()
        Dim ILWassertiefe As Double? = Nothing
        If Not _ViewLogentry.DepthBelowSurface Is Nothing Then
            If it_ViewWTKeel.CheckState = CheckState.Checked Then
                If m_Tools.UnitWaterDepth = eLabelID.Faden Then
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFaden - _ViewLogentry.Trip.Ship.Draft_Max * m_Tools.MToFaden
                ElseIf m_Tools.UnitWaterDepth = eLabelID.Ft Then
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFt - _ViewLogentry.Trip.Ship.Draft_Max * m_Tools.MToFt
                Else
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value - _ViewLogentry.Trip.Ship.Draft_Max
                End If
            ElseIf it_ViewWTSurface.CheckState = CheckState.Checked Then
                If m_Tools.UnitWaterDepth = eLabelID.Faden Then
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFaden
                ElseIf m_Tools.UnitWaterDepth = eLabelID.Ft Then
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFt
                Else
                    ILWassertiefe = _ViewLogentry.DepthBelowSurface.Value
                End If
            ElseIf it_ViewWTTransducer.CheckState = CheckState.Checked Then
                If m_Tools.UnitWaterDepth = eLabelID.Faden Then
                    ILWassertiefe = (_ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFaden) - (CDbl(_ViewLogentry.Trip.Ship.TransInstDepth) * m_Tools.MToFaden)
                ElseIf m_Tools.UnitWaterDepth = eLabelID.Ft Then
                    ILWassertiefe = (_ViewLogentry.DepthBelowSurface.Value * m_Tools.MToFt) - (CDbl(_ViewLogentry.Trip.Ship.TransInstDepth) * m_Tools.MToFt)
                Else
                    ILWassertiefe = (_ViewLogentry.DepthBelowSurface.Value) - (CDbl(_ViewLogentry.Trip.Ship.TransInstDepth))
                End If
            End If

            ' Locking follows the AutoRecord flag of the stored surface depth, whichever reference
            ' is displayed.
            If DirectCast(_ViewLogentry.DepthBelowSurface, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.Depth)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Depth, False)
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Depth, False)
        End If

        ' ILWassertiefe stays Nothing when the depth is missing or when none of the three menu
        ' items is checked; both cases end as no value.
        If ILWassertiefe.HasValue Then
            ViewConsole.ILWassertiefe.Value = ILWassertiefe
        Else
            ViewConsole.SetNoValue(eInputFrame.Depth)
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as ViewLufttemperatur. It also sets the unit text, which is the translated name
    ''' of the chosen temperature unit.
    ''' </summary>
    Private Sub ViewWassertemperatur()
        Dim Bezeichnung As String = m_Translation.TT.GetText(m_Tools.UnitTemperatur)
        Dim ILWassertemperatur As Double? = Nothing
        If Not _ViewLogentry.WaterTemp Is Nothing Then
            If m_Tools.UnitTemperatur = eLabelID.Fahren Then
                ILWassertemperatur = m_Tools.CelsiusToFahrenheit(_ViewLogentry.WaterTemp.Value)
            Else
                ILWassertemperatur = _ViewLogentry.WaterTemp.Value
            End If
            If DirectCast(_ViewLogentry.WaterTemp, ManualOrAutoRecord).AutoRecord Then
                ViewConsole.LockAutomaticCapturedValue(eInputFrame.WaterTemp)
            Else
                ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.WaterTemp, False)
            End If
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.WaterTemp, False)
        End If
        If ILWassertemperatur.HasValue Then
            With Me.ViewConsole.ILWassertemperatur
                .Unit = Bezeichnung
                .Value = ILWassertemperatur
            End With
        Else
            ViewConsole.SetNoValue(eInputFrame.WaterTemp)
        End If
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Creates the comment panel on first use and clears it on later calls, so only the current
    ''' entry's comment is shown. A returned comment with an ID of 0 or less is treated as no
    ''' comment.
    ''' </summary>
    Private Sub ViewComment()
        If pViewComment Is Nothing Then
            pViewComment = New ViewCommentPanel
            Me.ViewConsole.pnl_Comment.Controls.Add(pViewComment)
        Else
            pViewComment.Clear()
        End If

        Dim atComment As DV_Comment = db.DK_Comment.GetComment(_ViewLogentry.ID)
        If atComment.ID > 0 Then
            pViewComment.AddItem(atComment)
        End If
    End Sub

    ''' <summary>
    ''' When no cloud value is stored, the translated Cloud label is shown in its place.
    ''' Precipitation and sight fall back to an empty string instead.
    ''' </summary>
    Private Sub ViewBewoelkung()
        Dim BewoelkungValue As String = m_Translation.TT.GetText(eLabelID.Cloud)
        If Not _ViewLogentry.Clouds.IsNull Then
            BewoelkungValue = _ViewLogentry.Clouds.ToString
        End If
        ViewConsole.Clouds = BewoelkungValue
    End Sub

    Private Sub ViewNiederschlag()
        Dim mPrecipitation As String = String.Empty
        If Not _ViewLogentry.Precipitation.IsNull Then
            mPrecipitation = _ViewLogentry.Precipitation.ToString
        End If
        ViewConsole.Precipitation = mPrecipitation
    End Sub

    Private Sub ViewSicht()
        Dim mSight As String = String.Empty
        If Not _ViewLogentry.Sight.IsNull Then
            mSight = _ViewLogentry.Sight.ToString
        End If
        ViewConsole.Sight = mSight
    End Sub

    ''' <summary>
    ''' Sea state is shown without unit conversion or lock handling. A missing value shows as no
    ''' value.
    ''' </summary>
    Private Sub ViewSeegang()
        Dim ILSeegang As Double?
        If Not _ViewLogentry.Sea Is Nothing Then
            ILSeegang = _ViewLogentry.Sea.Value
        End If
        If ILSeegang.HasValue Then
            With Me.ViewConsole.ILSeegang
                .Value = ILSeegang
            End With
        Else
            ViewConsole.SetNoValue(eInputFrame.Sea)
        End If
    End Sub

    ''' <summary>
    ''' Shows true wind when it_ViewWindWahr is checked, otherwise apparent wind. Speed is stored in
    ''' knots and converted to m/s or km/h, or replaced by a Beaufort number via WindToBft. For
    ''' example, if KnToMs is about 0.514, 10 kn is shown as about 5.14. Both the wind rose and the
    ''' speed input receive the converted value.
    ''' </summary>
    Private Sub ViewWind()
        Dim Richtung As Integer
        Dim GSpeed As Double
        Dim AutoLog As Boolean = False


        If it_ViewWindWahr.Checked Then
            If Not _ViewLogentry.TrueWind Is Nothing Then
                Richtung = _ViewLogentry.TrueWind.Direction
                GSpeed = _ViewLogentry.TrueWind.Speed
                If m_Tools.UnitWindspeed = eLabelID.ms Then
                    GSpeed *= m_Tools.KnToMs
                ElseIf m_Tools.UnitWindspeed = eLabelID.kmh_Wind Then
                    GSpeed *= m_Tools.KnToKmh
                ElseIf m_Tools.UnitWindspeed = eLabelID.Bft Then
                    GSpeed = m_Tools.WindToBft(GSpeed)
                End If
                ViewConsole.SetWindValue(Richtung, GSpeed)
                ViewConsole.ILWindspeed.Value = GSpeed
                AutoLog = DirectCast(_ViewLogentry.TrueWind, ManualOrAutoRecord).AutoRecord
            Else
                ViewConsole.SetNoValue(eInputFrame.Wind)
            End If
        Else
            If Not _ViewLogentry.ApparentWind Is Nothing Then
                Richtung = _ViewLogentry.ApparentWind.Direction
                GSpeed = _ViewLogentry.ApparentWind.Speed
                If m_Tools.UnitWindspeed = eLabelID.ms Then
                    GSpeed *= m_Tools.KnToMs
                ElseIf m_Tools.UnitWindspeed = eLabelID.kmh_Wind Then
                    GSpeed *= m_Tools.KnToKmh
                ElseIf m_Tools.UnitWindspeed = eLabelID.Bft Then
                    GSpeed = m_Tools.WindToBft(GSpeed)
                End If
                ViewConsole.SetWindValue(Richtung, GSpeed)
                ViewConsole.ILWindspeed.Value = GSpeed
                AutoLog = DirectCast(_ViewLogentry.ApparentWind, ManualOrAutoRecord).AutoRecord
            Else
                ViewConsole.SetNoValue(eInputFrame.Wind)
            End If
        End If
        If AutoLog Then
            ViewConsole.LockAutomaticCapturedValue(eInputFrame.Wind)
        Else
            ViewConsole.UnlockAutomaticCapturedValue(eInputFrame.Wind, False)
        End If
    End Sub


#Region "Multimedia Views"

    ''' <summary>
    ''' Collects the picture streams for the entry and picks the default image. Because the loop
    ''' overwrites iDefBinDat, the last picture with DefBinDat = 1 wins, and index 0 is used when
    ''' none is flagged. An entry without pictures passes an empty list.
    ''' </summary>
    Private Sub ViewImage()
        Dim lstBinDat As List(Of DV_BinDat) = db.DK_BinDat.GetListePictures(_ViewLogentry.ID)
        Dim iDefBinDat As Integer = 0

        Dim lstBin As List(Of MemoryStream) = New List(Of MemoryStream)

        If lstBinDat.Count > 0 Then

            For iCnt As Integer = 0 To lstBinDat.Count - 1
                lstBin.Add(lstBinDat(iCnt).Value)
                If lstBinDat(iCnt).DefBinDat = 1 Then iDefBinDat = iCnt
            Next
        End If

        Me.ViewConsole.LogentryImages = lstBin
        Me.ViewConsole.LogentryImageIndex = iDefBinDat

    End Sub


    ''' <summary>
    ''' Keeps the whole multimedia list in _LogMultimedia but hands only the first item, with its
    ''' type name, to the console. With no items the console's item is cleared.
    ''' </summary>
    Private Sub ViewMultimedia()
        _LogMultimedia = db.DK_BinDat.GetListeMultimedia(_ViewLogentry.ID)
        If _LogMultimedia.Count > 0 Then
            ViewConsole.MultimediaItem = New uc_Console.TMultimediaItem(_LogMultimedia.Item(0).BinType.ToString, _LogMultimedia.Item(0).Value)
        Else
            ViewConsole.MultimediaItem = Nothing
        End If
    End Sub

#End Region

    Private Sub ViewLogWriter()
        ViewConsole.LastLogWriter = _ViewLogentry.LogWriter.ToString
    End Sub


    ''' <summary>
    ''' Opens the trip that the displayed log entry belongs to.
    ''' </summary>
    Private Sub btn_ViewTrip_Click(sender As Object, e As EventArgs)

        ViewTrip(_ViewLogentry.Trip)

    End Sub

    Private Sub btn_ViewCrewInfo_Click(sender As Object, e As EventArgs)
        ShowCrewInfo(String.Empty, True)
    End Sub
End Class
