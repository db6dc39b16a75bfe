' Sets up the main form's logging console from stored data: the camera or ship picture, the sail
' and engine panel for the current ship, the crew and log writer, the licence request, the log
' event list, and the input fields prefilled from the last log entry. InitLastLogInfo is the
' central path: it loads the last entry into oLogEntry, publishes a summary into m_Tools.LastLog
' for ViewLastLog, copies each stored measurement into the console converted to the chosen units,
' and finally calls InitBesegelung to rebuild the propulsion panel. oLogEntry and _ActiveTrip are
' shared state read by SetShipPicture, InitBesegelung and RestoreAntriebBeimFortsetzenEinesTrips,
' so they must be set before those run. After a measurement is shown it is set to Nothing on
' oLogEntry, so the entry keeps its trip and writer but no longer carries the old readings.
Option Explicit On

Imports System.Linq

Imports TripConDataImport
Imports TripConExportSerialisation
Imports WMPLib
Imports Exif
Imports System.Security
Imports WMEncoderLib
Imports FTPLib
Imports System.IO
Imports Microsoft.VisualBasic.Devices
Imports TripCon.Classes
Imports Microsoft.Win32
Imports OVT.CustomControls
Imports DirectShowLib
Imports OBLEVIO.RtspMediaControl
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.VideoCaptureLib
Imports OBLEVIO.DBConnector
Imports System.Deployment.Application
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.CircleComboBox
Imports OBLEVIO.NMEAReader
Imports OBLEVIO.NMEA0183
Imports TripCon.Classes.TEnumControl
Imports System.Runtime.InteropServices
Imports FacebookAPI
Imports OBLEVIO.DeviceChangeNotify
Imports OBLEVIO.CommonDefinitions
Imports GoProLib
Imports TCOnlineActivation
Imports TripconConsole
Imports System
Imports System.Data.SqlClient
Imports OBLEVIO.ExifData
Imports OBLEVIO.OfficeButton
Imports OBLEVIO.WIBReaderDll
Imports OBLEVIO.InputLabel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#Region "Klasseninstanzierung"

#End Region
#Region "Korrekturfaktor für Log aus Schiffstamm"

#End Region
#Region "Letzter in der Bildschirmmaske geschriebener Eintrag"


#End Region
#End Region

#Region "Webcam konfigurieren"

#Region "Kamera initialisieren"
    ''' <summary>
    ''' Webcam setzen mit Vorschau - CameraPreviewCaptureSnapshot
    ''' </summary>
#End Region

    ''' <summary>
    ''' Tries to bind the webcam preview to ctrl and switch the console picture to webcam mode; any
    ''' exception from creating the camera, reading its device name or setting up audio is logged
    ''' and falls back to the ship picture through SetWithoutCamera.
    ''' </summary>
    Private Sub SetWithWebcam(ctrl As Control)
        Dim hff As String = String.Empty
        Try
            SetWebcam(ctrl)
            hff = String.Format(m_Translation.TT.GetText(eLabelID.Webcam_aktiviert) & vbNewLine & "{0}",
                                Webcam.getDeviceName)
            clive.PictureStyle = TripconConsole.uc_Console.ePictureStyle.Webcam

            ' Audio devices are initialised only after the camera was created; a failure here
            ' still reaches the Catch and reverts the console to the ship picture.
            InitAudioDevices()
        Catch ex As Exception
            m_Tools.LogInfo(ex.ToString(), m_Tools.eLogInfoType.error, 0)
            SetWithoutCamera()
        End Try

    End Sub

    ''' <summary>
    ''' The previous camera reference is dropped before a new preview object is built for the device
    ''' returned by GetVDevice, drawing into ctrl.
    ''' </summary>
    Friend Sub SetWebcam(ctrl As Control)
        Webcam = Nothing
        Webcam = New CameraPreviewCaptureSnapshot(GetVDevice(), ctrl)
    End Sub

    ''' <summary>
    ''' Kamera auf Standard Bild setzen
    ''' </summary>
    Private Sub SetWithoutCamera()
        ' Invokes the scrap-picture button handler directly, as if the button had been clicked,
        ' before the camera reference is cleared and the ship picture is shown.
        btn_ScrapPic_Click(Me, New EventArgs)
        Webcam = Nothing   'für mehr als eine Abfrage
        SetShipPicture()
    End Sub

#End Region

#Region "ShipPicture setzen"
    ''' <summary>
    ''' Das Bild des gewählten Schiffes wird angezeigt
    ''' </summary>
    Private Sub SetShipPicture()
        clive.gbx_Picture.Text = m_Translation.TT.GetText(eLabelID.Bild)
        clive.PictureStyle = TripconConsole.uc_Console.ePictureStyle.Boat

        ' Falls back to the ship of the last log entry when the active trip carries no ship
        ' object.
        Dim MyShip As DC_Ship = _ActiveTrip.Ship

        If MyShip Is Nothing Then
            MyShip = oLogEntry.Trip.Ship
        End If

        ' With no ship at all the current image is disposed before the reference is cleared, so
        ' the picture box does not keep holding it.
        If MyShip IsNot Nothing Then
            ' The image is fetched by ship ID and turned into an Image through
            ' m_Tools.GetImageFromStream.
            clive.pic_Image.Image = m_Tools.GetImageFromStream(db.DK_Ships.GetShipImage(MyShip.ID))
        Else
            m_main1.DisposeObject(clive.pic_Image.Image)
            clive.pic_Image.Image = Nothing
        End If

    End Sub

#End Region

#Region "LsSegel"

    ''' <summary>
    ''' Builds a new sail panel and fills its three lookup lists from the active parameter values:
    ''' reef positions for slab-reefed sails, set/stowed positions for sails without reefing, and
    ''' engine states, each paired with a percentage.
    ''' </summary>
    Friend Function CreateLSSegel() As LSSegel

        Dim lSegel As New LSSegel
        Dim obj As TPercentObj
        Dim l As List(Of DV_ParamValue)
        l = db.DK_ParamValue.GetListeParamValue(def.eActive.aktiv, def.TParameter.SegelPos)
        For i = 0 To l.Count() - 1
            obj = New TPercentObj
            obj.Item = l.Item(i)
            ' Reef positions map by label to 100, 75, 50, 25 or 0 percent; any other label keeps
            ' whatever Percent a new TPercentObj starts with, and the item is still added.
            Select Case l.Item(i).LabelID
                Case def.eLabelID.Einheiten_100
                    obj.Percent = 100
                Case def.eLabelID.Einheiten_75
                    obj.Percent = 75
                Case def.eLabelID.Einheiten_50
                    obj.Percent = 50
                Case def.eLabelID.Einheiten_25
                    obj.Percent = 25
                Case def.eLabelID.Einheiten_0
                    obj.Percent = 0
            End Select
            lSegel.pBindereffs.Add(obj)
        Next

        l = db.DK_ParamValue.GetListeParamValue(def.eActive.aktiv, def.TParameter.NoneReffPos)
        For i = 0 To l.Count() - 1
            obj = New TPercentObj
            obj.Item = l.Item(i)
            ' Unreefed sails know only two states: set maps to 100 and stowed to 0.
            Select Case l.Item(i).LabelID
                Case def.eLabelID.Gesetzt
                    obj.Percent = 100
                Case def.eLabelID.Geborgen
                    obj.Percent = 0
            End Select
            lSegel.pNoneReff.Add(obj)
        Next

        Dim ComboItemListe As List(Of DV_ParamValue)
        ComboItemListe = db.DK_ParamValue.GetListeParamValue(def.eActive.aktiv, def.TParameter.Motor)
        For i = 0 To ComboItemListe.Count() - 1
            obj = New TPercentObj
            obj.Item = ComboItemListe.Item(i)

            ' Engine states map off to 0 and full to 100; every other engine label, whatever it
            ' is, counts as 50 percent.
            Select Case ComboItemListe.Item(i).LabelID
                Case def.eLabelID.Motor_Aus
                    obj.Percent = 0
                Case def.eLabelID.Motor_100
                    obj.Percent = 100
                Case Else
                    obj.Percent = 50
            End Select
            lSegel.pMotorStatus.Add(obj)
        Next
        Return lSegel
    End Function
 
    ''' <summary>
    ''' Besegelung und Motorisierung wird nach den Schiffsdaten bereitgestellt
    ''' </summary>
    ''' <param name="sender">Auslöser der Funktion</param>
    Friend Sub InitBesegelung(ByVal sender As Object)
        ' Rebuilds the propulsion panel for the current ship, keeping the sail positions and
        ' engine power already chosen for items that still exist; sailing ships get the LSSegel
        ' panel with sails and engines, all other drive types the engine-only LSMotor panel.
        Dim FNAME As String = String.Format("{0}.InitBesegelung", Me.Name)

        Dim msg As String

        ' The trace text names the caller, or a placeholder when sender is Nothing; the same msg
        ' is passed to StartSubFunction and StopDauerSubFunction so the two calls pair up.
        msg = String.Format("{0} --> {1}.InitBesegelung", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name)
        m_Tools.StartSubFunction(msg)

        ' An active trip whose ship has ID 0 is treated as unsaved, so the ship of the last log
        ' entry is used instead; a Nothing ship skips the whole rebuild.
        Dim Shp As DC_Ship = _ActiveTrip.Ship
        'Daten des Schiffes einlesen
        If Shp IsNot Nothing Then
            If Shp.ID = 0 Then
                Shp = oLogEntry.Trip.Ship
            End If
        End If

        If Shp IsNot Nothing Then
            ' A ship still at ID 0 leaves both panels and the correction values untouched.
            If Shp.ID > 0 Then
                ' The log correction factor and maximum draft are taken from the ship for every
                ' drive type, before any panel is built.
                CorrFactLog = Convert.ToDouble(Shp.CorrFactLog)
                CalcWaterDepth.Tiefgang = Shp.Draft_Max

                If Shp.TypeOfDrive = eAntriebsArt.Segelschiff Then

                    Dim SegelStatusList As New List(Of TSailDetail)
                    Dim MotorStatusList As New List(Of DC_EngineState)

                    ' Before an existing panel is cleared its current sail and engine states are
                    ' captured, so they can be reapplied to the rebuilt items; a newly created
                    ' panel has nothing to keep and both lists stay empty.
                    If Not IsNothing(pBesegelung) Then
                        'Aktuellen Segelstatus sichern
                        SegelStatusList = pBesegelung.GetSegelStatus()
                        pBesegelung.GetMotorStatus(MotorStatusList)
                        pBesegelung.Clear()
                    Else
                        pBesegelung = CreateLSSegel()
                    End If

                    ' The engine-only panel and this panel are hidden while items are added; this
                    ' one is shown again once it is complete.
                    HideEngines()
                    pBesegelung.Visible = False

                    Dim ShipSailList As List(Of DV_ShipSail) = db.DK_ShipSails.GetListeShipSails(Shp.ID)

                    Dim SelectedSail As Integer
                    Dim Segelart As LSSegel.eSegelart

                    For Each ssAlle As DV_ShipSail In ShipSailList
                        ' SelectedSail starts at 0 for every sail, so a sail without a saved
                        ' status is added with 0 as its selection.
                        SelectedSail = 0
                        Select Case ssAlle.SailNameReduced.ReefTypeLabelID
                            Case eLabelID.Bindereff
                                Segelart = LSSegel.eSegelart.Bindereff
                            Case eLabelID.Rollreff
                                Segelart = LSSegel.eSegelart.Rollreff
                            Case eLabelID.Ohne_Reff
                                Segelart = LSSegel.eSegelart.Ohne_Reff
                        End Select

                        'Segelstatus ermitteln
                        For Each ssStatus In SegelStatusList
                            If ssStatus.Sail.ID = ssAlle.ID Then
                                ' What is restored depends on reef type: slab-reefed and unreefed
                                ' sails keep the label ID of their chosen position, roller-reefed
                                ' sails keep their percentage, e.g. a roller sail saved at 60
                                ' percent is re-added with 60.
                                Select Case ssAlle.SailNameReduced.ReefTypeLabelID
                                    Case def.eLabelID.Bindereff, def.eLabelID.Ohne_Reff
                                        SelectedSail = ssStatus.SailPos.LabelID
                                    Case def.eLabelID.Rollreff
                                        SelectedSail = ssStatus.SailPosPercent
                                End Select
                            End If
                        Next

                        pBesegelung.AddItem(ssAlle, Segelart, SelectedSail, False)
                    Next

                    ' Each ship engine is added once per matching saved state; an engine with no
                    ' saved state starts as off.
                    For Each se As DV_ShipEngine In Shp.Engines
                        Dim EngineFound As Boolean = False
                        For Each es In MotorStatusList
                            If es.ID = se.Engine.ID Then
                                'Motorstatus neu einstellen
                                pBesegelung.AddMotor(se.Engine, es.Power, False)
                                EngineFound = True
                            End If
                        Next

                        If EngineFound = False Then
                            pBesegelung.AddMotor(se.Engine, def.eMotorStatus.Motor_Aus, False)
                        End If
                    Next

                    ' The panel joins the drive group box and becomes visible only after all sails
                    ' and engines exist.
                    clive.gbx_Antrieb.Controls.Add(pBesegelung)
                    pBesegelung.Visible = True

                Else
                    ' The engine-only panel is reused and cleared when present, otherwise created,
                    ' and is added to the group box before it is filled.
                    If Not IsNothing(pMotorisierung) Then
                        pMotorisierung.Clear()
                    Else
                        pMotorisierung = New LSMotor
                    End If
                    clive.gbx_Antrieb.Controls.Add(pMotorisierung)

                    HideSails()
                    pMotorisierung.Visible = False

                    For Each se As DV_ShipEngine In Shp.Engines
                        ' The second argument is True only when the ship has exactly one engine,
                        ' e.g. a single-engine boat passes True, a twin-engine boat passes False
                        ' for both engines.
                        pMotorisierung.AddItem(se.Engine, Shp.Engines.Count = 1, False)
                    Next

                    pMotorisierung.Visible = True

                End If
            End If
        End If

        m_Tools.StopDauerSubFunction(msg)
    End Sub

#End Region

#Region "Crew"
    ''' <summary>
    ''' Die Crew wird bereitgestellt
    ''' </summary>
    Friend Sub InitCrew()
        ' Loads the crew of the open trip into the console and picks the log writer: the member
        ' whose person matches _InitLogWriter, or the first member when there is no match or no
        ' stored writer.
        Const FNAME As String = "frmMain.InitCrew"
        'Personen
        Dim TripConfig As DV_Config = db.DK_Config.GetConfig(TConfig.OpenTrip)

        ' Only a positive value leads to loading; otherwise the console's crew list and log writer
        ' are left unchanged.
        If TripConfig.I > 0 Then
            Dim cl As List(Of DV_Crew) = db.DK_Crew.GetListeCrew(TripConfig.I)
            clive.lstPersons = cl
            'Publizieren
            If cl.Count > 0 Then
                Dim p As Object = cl.Item(0)
                ' _InitLogWriter is set by InitLastLogInfo when called with Reload, so that call
                ' must come first for the previous writer to be preselected.
                If _InitLogWriter IsNot Nothing Then
                    For i = 0 To cl.Count - 1
                        If cl.Item(i).Person.ID = _InitLogWriter.ID Then
                            p = cl.Item(i)
                            Exit For
                        End If
                    Next
                End If
                clive.LogWriter = p
            End If
        End If
    End Sub

#End Region
#Region "Lizenz"
    ''' <summary>
    ''' Reads the whole licence file into a byte array, decodes it through m_Tools.Decode and builds
    ''' a licence request from the decoded content and the system code; a missing file yields an
    ''' empty request, and an exception while reading or building shows its message and also yields
    ''' an empty request.
    ''' </summary>
    Private Function GetLicenceData(ByVal fn As String, ByRef ErrorMessage As String) As TripConLizenzanforderung
        Dim retval As New TripConLizenzanforderung
        ErrorMessage = String.Empty
        If File.Exists(fn) Then
            Dim s As FileStream = Nothing
            Try
                s = New FileStream(fn, FileMode.Open, FileAccess.Read)
                ' VB array bounds are inclusive, hence Length - 1 to get exactly Length bytes; a
                ' length beyond Integer range makes CInt throw, which the Catch reports.
                Dim lic(CInt(s.Length) - 1) As Byte
                s.Read(lic, 0, lic.Length)
                retval = New TripConLizenzanforderung(m_Tools.Decode(lic), m_Tools.SystemCode)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Disposing in Finally releases the file whether or not decoding threw.
                m_main1.DisposeObject(s)
                s = Nothing
            End Try
        End If
        If retval IsNot Nothing Then
            Return retval
        Else
            Return New TripConLizenzanforderung
        End If
    End Function

    ''' <summary>
    ''' Lizenz prüfen
    ''' </summary>
    ''' <remarks>Initialisiert das Licence-Objekt in der Klasse MTools</remarks>
    Private Sub InitLicence()
        ' Lizenzproblem erkennen und ggf. behandeln
        Dim fn As String = Path.Combine(m_Tools.CommonAppData(), "TripCon.tcr")
        Dim ls As String = String.Empty
        ' The result is stored on m_Tools.lic, where other code reads it; ls receives the error
        ' text from GetLicenceData.
        m_Tools.lic = GetLicenceData(fn, ls)

        ' Rückmeldung zum Lizenzzustand
        ' UnknownSerialNumbers
        If m_Tools.lic.ContainsUnknownSerialnumber() Then
            ' When unknown serial numbers are present, only the first one's option is handed to
            ' the updater.
            m_main1.StartUpdater(m_Tools.lic.UnknownSerialNumbers.Item(0).UnknownOption)
        End If

        ' A non-empty message triggers a translated dialog saying the licence could not be
        ' interpreted.
        If ls <> String.Empty Then
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.Lizenz_konnte_nicht_gedeutet_werden), DlgStyle_Close, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Shows the event label and timestamp of m_Tools.LastLog; the time event is checked first and
    ''' shown red, automatic entries blue, everything else in the system text colour, and both
    ''' labels are emptied when there is no event.
    ''' </summary>
    Friend Sub ViewLastLog()
        If m_Tools.LastLog.Logevent IsNot Nothing Then
            If m_Tools.LastLog.Logevent.LabelID = def.eLabelID.Zeit Then
                clive.lbl_LastEntryLogevent.ForeColor = Color.Red
            Else
                If m_Translation.TT.IsAutolog(m_Tools.LastLog.Status) Then
                    clive.lbl_LastEntryLogevent.ForeColor = Color.Blue
                Else
                    clive.lbl_LastEntryLogevent.ForeColor = SystemColors.WindowText
                End If

            End If
            clive.lbl_LastEntryLogevent.Text = m_Tools.LastLog.Logevent.Label
            clive.lbl_LastEntryTripDZ.Text = m_Tools.LastLog.TripDZ
        Else
            clive.lbl_LastEntryLogevent.Text = String.Empty
            clive.lbl_LastEntryTripDZ.Text = String.Empty
        End If
    End Sub

#End Region

#Region "Last Log InfoInit"
    ''' <summary>
    ''' LastLogInfo initialisieren
    ''' </summary>
    Friend Sub InitLastLogInfo(ByVal Reload As Boolean, ByVal InitLastLogOnly As Boolean)
        ' Reload re-reads the last entry and its writer; InitLastLogOnly set to True stops after
        ' the last-entry summary and event preselection, leaving the input fields and propulsion
        ' panel untouched.
        Const FNAME As String = "frmMain.InitLastLogInfo"

        If Reload Then
            'Lesen der letzten Position
            oLogEntry = GetLastLogEntry()

            If oLogEntry.TripLog IsNot Nothing Then
                ' Stored trip log values are nautical miles; with kilometres as display unit they
                ' are scaled by NmToKm, e.g. 10 nm is shown as 10 times NmToKm.
                Dim dist As Double = oLogEntry.TripLog.Value
                If m_Tools.UnitDistance = def.eLabelID.Kilometer Then
                    dist *= m_Tools.NmToKm
                End If
                ' _lastTripLog is created once with the current distance unit as its LogID; later
                ' reloads only overwrite its Value.
                If _lastTripLog Is Nothing Then
                    _lastTripLog = New DC_VTriplog
                    _lastTripLog.LogID = m_Tools.UnitDistance
                End If
                _lastTripLog.Value = dist
            End If

            ' For an automatic entry the writer comes from the manual entry returned by
            ' GetManuallyLogBeforeAutolog, so an autolog does not replace the person; if that
            ' lookup returns ID 0 the previous _InitLogWriter is kept.
            If oLogEntry.LogEvent IsNot Nothing AndAlso m_Translation.TT.IsAutolog(oLogEntry.Status) Then
                Dim txl As DV_Log = db.DK_Log.GetManuallyLogBeforeAutolog(oLogEntry.ID, True)
                If txl.ID > 0 Then
                    _InitLogWriter = txl.LogWriter
                End If
            Else
                _InitLogWriter = oLogEntry.LogWriter
            End If
        End If

        ' ParentID is reset on every call, whether or not the entry was reloaded.
        oLogEntry.ParentID = 0
        ' A saved active trip is attached to the entry; otherwise the entry's trip becomes the
        ' active trip with ID forced to 0, so the trip route is not shown below.
        If _ActiveTrip.ID > 0 Then
            'Trip hinzufügen
            oLogEntry.Trip = _ActiveTrip
        Else
            _ActiveTrip = oLogEntry.Trip
            _ActiveTrip.ID = 0
        End If

        'Publishen des letzten Eintrages, wenn vorhanden
        If oLogEntry.ID > 0 Then
            'Für Standardmeldung setzen
            m_Tools.LastLog.LogID = oLogEntry.ID
            m_Tools.LastLog.TripID = oLogEntry.Trip.ID
            ' The converted timestamp is formatted from one argument as short date ({0:d})
            ' followed by long time ({0:T}).
            m_Tools.LastLog.TripDZ = String.Format("{0:d} {0:T}", m_Translation.TT.convertDateTime(oLogEntry.TripDZ))
            m_Tools.LastLog.Logwriter = oLogEntry.LogWriter.ToString
            m_Tools.LastLog.Logevent = oLogEntry.LogEvent
            m_Tools.LastLog.Status = oLogEntry.Status
        Else
            ' Without a stored entry the summary is reset to empty values and an Invalid status,
            ' so ViewLastLog then empties both labels.
            m_Tools.LastLog.LogID = 0
            m_Tools.LastLog.TripID = 0
            m_Tools.LastLog.TripDZ = ""
            m_Tools.LastLog.Logwriter = ""
            m_Tools.LastLog.Logevent = Nothing
            m_Tools.LastLog.Status = eStatus.Invalid
        End If

        ViewLastLog()

        clive.Comment = String.Empty

        ' Preselects the navigation-data event if it is in the console's list; otherwise the
        ' selection is unchanged.
        For Each le As DV_ParamValue In clive.lst_Logevent.Items
            If le.LabelID = eLabelID.Navigationsdaten Then
                clive.lst_Logevent.SelectedItem = le
                Exit For
            End If
        Next

        If InitLastLogOnly = False Then

            'Daten anzeigen
            If oLogEntry.ID > 0 Then
                Dim MyShip = oLogEntry.Trip.Ship
                'anzeige powered by (Schiff und Tripnummer anzeigen)
                If _ActiveTrip.ID > 0 Then
                    clive.TripInfo = String.Format("{0} - {1}", oLogEntry.Trip.FromLocation, oLogEntry.Trip.ToLocation)
                End If
                If MyShip IsNot Nothing Then
                    ' Only motor and sailing drive types set ShipInfo; any other type leaves the
                    ' previous text in place.
                    If MyShip.TypeOfDrive = eAntriebsArt.Motorschiff Then
                        clive.ShipInfo = m_Translation.TT.GetText(eLabelID.Motor_Kreuzer) & "     " & MyShip.ShipName
                    ElseIf MyShip.TypeOfDrive = eAntriebsArt.Segelschiff Then
                        clive.ShipInfo = m_Translation.TT.GetText(eLabelID.Seegelyacht) & "     " & MyShip.ShipName
                    End If

                    ' Sensor mounting depth and maximum draft are handed to CalcWaterDepth;
                    ' without a ship both are zeroed.
                    CalcWaterDepth.EinbautiefeSensor = CDbl(MyShip.TransInstDepth)
                    CalcWaterDepth.Tiefgang = MyShip.Draft_Max
                Else
                    clive.ShipInfo = String.Empty
                    CalcWaterDepth.EinbautiefeSensor = 0
                    CalcWaterDepth.Tiefgang = 0
                End If

                'Werte für die Eingabe anzeigen

                If oLogEntry.TripLog IsNot Nothing Then
                    If m_Tools.UnitDistance = def.eLabelID.Kilometer Then
                        clive.ILTriplog.Value = oLogEntry.TripLog.Value * m_Tools.NmToKm
                    Else
                        clive.ILTriplog.Value = oLogEntry.TripLog.Value
                    End If
                    ' _SetSetManualValueAsBasis is raised only when a trip log value was shown.
                    _SetSetManualValueAsBasis = True
                Else
                    clive.ILTriplog.Value = 0
                End If
                oLogEntry.TripLog = Nothing

                Dim sp As DC_VSpeed
                ' The speed shown follows the water-speed toggle: water speed when checked,
                ' otherwise ground speed; knots are multiplied by KnToKmh when km/h is chosen.
                If it_WaterSpeed.CheckState = CheckState.Checked Then
                    sp = oLogEntry.WaterSpeed
                Else
                    sp = oLogEntry.GroundSpeed
                End If
                If sp IsNot Nothing Then
                    If m_Tools.UnitSpeed = def.eLabelID.Kilometer_pro_Stunde Then
                        clive.ILSpeed.Value = sp.Value * m_Tools.KnToKmh
                    Else
                        clive.ILSpeed.Value = sp.Value
                    End If
                Else
                    clive.ILSpeed.Value = Nothing
                End If
                oLogEntry.GroundSpeed = Nothing
                oLogEntry.WaterSpeed = Nothing


                ' Latitude and longitude are filled from the entry's position in InitLastPosition,
                ' which also clears it.
                InitLastPosition(oLogEntry, True)

                ' The course follows the true-course toggle: ground course when checked, otherwise
                ' magnetic course; a missing value clears the course display.
                If it_RechtKurs.CheckState = CheckState.Checked Then
                    If oLogEntry.GroundCourse IsNot Nothing Then
                        clive.SetCourseValue(oLogEntry.GroundCourse.Value)
                    Else
                        clive.SetCourseValue(Nothing)
                    End If
                Else
                    If oLogEntry.MagneticCourse IsNot Nothing Then
                        clive.SetCourseValue(oLogEntry.MagneticCourse.Value)
                    Else
                        clive.SetCourseValue(Nothing)
                    End If
                End If
                oLogEntry.GroundCourse = Nothing
                oLogEntry.MagneticCourse = Nothing

                Dim ap As DC_VAirPressure
                ap = oLogEntry.AirPressure
                If ap IsNot Nothing Then
                    ' Pressure is stored in hPa and scaled with hPaToTorr when Torr is the chosen
                    ' unit.
                    If m_Tools.UnitBaroPressure = eLabelID.Torr Then
                        clive.ILLuftdruck.Value = ap.Value * m_Tools.hPaToTorr
                    Else
                        clive.ILLuftdruck.Value = ap.Value
                    End If
                Else
                    clive.ILLuftdruck.Value = Nothing
                End If
                oLogEntry.AirPressure = Nothing

                Dim at As DC_VTemperature
                at = oLogEntry.AirTemp
                If at IsNot Nothing Then
                    ' Temperatures are stored in Celsius and converted through CelsiusToFahrenheit
                    ' only for the Fahrenheit unit.
                    If m_Tools.UnitTemperatur = eLabelID.Grad_Fahreinheit Then
                        clive.ILLufttemperatur.Value = m_Tools.CelsiusToFahrenheit(at.Value)
                    Else
                        clive.ILLufttemperatur.Value = at.Value
                    End If
                Else
                    clive.ILLufttemperatur.Value = Nothing
                End If
                oLogEntry.AirTemp = Nothing

                Dim dbs As DC_VWaterDepth = oLogEntry.DepthBelowSurface
                If dbs IsNot Nothing Then
                    ' Stored depths are metres; the console shows the chosen unit.
                    Dim df As Double = m_Tools.MToUnitWaterDepth()
                    ' The depth reference follows three toggles: below keel subtracts the maximum
                    ' draft, below surface uses the raw value, below transducer subtracts the
                    ' sensor depth, e.g. 8.0 m with 1.9 m draft and df 1 shows 6.1 below keel;
                    ' with none checked the field keeps its previous value.
                    If it_WTKeel.CheckState = CheckState.Checked Then
                        clive.ILWassertiefe.Value = (dbs.Value - oLogEntry.Trip.Ship.Draft_Max) * df
                    ElseIf it_WTSurface.CheckState = CheckState.Checked Then
                        clive.ILWassertiefe.Value = dbs.Value * df
                    ElseIf it_WTTransducer.CheckState = CheckState.Checked Then
                        clive.ILWassertiefe.Value = (dbs.Value - CDbl(oLogEntry.Trip.Ship.TransInstDepth)) * df
                    End If
                Else
                    clive.ILWassertiefe.Value = Nothing
                End If
                oLogEntry.DepthBelowSurface = Nothing

                at = oLogEntry.WaterTemp
                If at IsNot Nothing Then
                    If m_Tools.UnitTemperatur = eLabelID.Grad_Fahreinheit Then
                        clive.ILWassertemperatur.Value = m_Tools.CelsiusToFahrenheit(at.Value)
                    Else
                        clive.ILWassertemperatur.Value = at.Value
                    End If
                Else
                    clive.ILWassertemperatur.Value = Nothing
                End If
                oLogEntry.WaterTemp = Nothing

                Dim se As DC_VSea
                se = oLogEntry.Sea

                If se IsNot Nothing Then
                    clive.ILSeegang.Value = se.Value
                Else
                    clive.ILSeegang.Value = Nothing
                End If
                oLogEntry.Sea = Nothing


                ' Clouds, precipitation and visibility are copied only when they have a positive
                ' ID, so unset ones keep the console's current choice; unlike the measurements
                ' they are not cleared on the entry.
                If oLogEntry.Clouds.ID > 0 Then clive.Clouds = oLogEntry.Clouds
                If oLogEntry.Precipitation.ID > 0 Then clive.Precipitation = oLogEntry.Precipitation
                If oLogEntry.Sight.ID > 0 Then clive.Sight = oLogEntry.Sight

                Dim wn As DC_VWind = Nothing
                Dim ws As System.Nullable(Of Double) = Nothing
                Dim cc As System.Nullable(Of Integer) = Nothing
                ' The wind source follows the true/apparent toggles; with neither checked wn stays
                ' Nothing and both direction and speed are sent as Nothing.
                If it_WindWahr.CheckState = CheckState.Checked Then
                    wn = oLogEntry.TrueWind
                ElseIf it_WindSchein.CheckState = CheckState.Checked Then
                    wn = oLogEntry.ApparentWind
                End If

                If wn IsNot Nothing Then
                    ' Wind speed is stored in knots; m/s and km/h use factors, Beaufort goes
                    ' through WindToBft, and any other unit shows knots unchanged.
                    If m_Tools.UnitWindspeed = eLabelID.Meter_pro_Sekunde Then
                        ws = wn.Speed * m_Tools.KnToMs
                    ElseIf m_Tools.UnitWindspeed = eLabelID.Kilometer_pro_Stunde_Wind Then
                        ws = wn.Speed * m_Tools.KnToKmh
                    ElseIf m_Tools.UnitWindspeed = eLabelID.Beaufort Then
                        ws = m_Tools.WindToBft(wn.Speed)
                    Else
                        ws = wn.Speed
                    End If
                    cc = wn.Direction
                End If
                clive.SetWindValue(cc, ws)
                oLogEntry.TrueWind = Nothing
                oLogEntry.ApparentWind = Nothing
            Else
                ' Without a stored entry every input is cleared, and both coordinate selectors are
                ' set as for a positive value before the fields are emptied.
                CalcWaterDepth.EinbautiefeSensor = 0
                CalcWaterDepth.Tiefgang = 0
                clive.TripInfo = String.Empty
                clive.ShipInfo = String.Empty


                clive.ILTriplog.Value = Nothing

                clive.ILSpeed.Value = Nothing
                SetLatitude(1)
                clive.ILLatitude.Value = Nothing

                SetLongitude(1)

                clive.ILLongitude.Value = Nothing

                clive.SetCourseValue(Nothing)

                clive.ILLuftdruck.Value = Nothing

                clive.ILLufttemperatur.Value = Nothing

                clive.ILWassertiefe.Value = Nothing

                clive.ILWassertemperatur.Value = Nothing

                clive.ILSeegang.Value = Nothing

                clive.SetWindValue(Nothing, Nothing)

            End If

            ' The propulsion panel is rebuilt last, after _ActiveTrip and oLogEntry.Trip have been
            ' settled above.
            InitBesegelung(Me)
        End If
    End Sub

    Private Sub InitLastPosition(log As DV_Log, InitProgramStart As Boolean)

        ' The sign of each coordinate goes to SetLatitude or SetLongitude while the fields show
        ' the absolute value, e.g. -33.9 passes -33.9 to SetLatitude and shows 33.9.
        Dim pos As DC_VPosition = oLogEntry.Position
        If pos IsNot Nothing Then
            SetLatitude(pos.Latitude)
            SetLongitude(pos.Longitude)

            clive.ILLatitude.Value = Math.Abs(pos.Latitude)
            clive.ILLongitude.Value = Math.Abs(pos.Longitude)

            ' LastPosition is seeded from the entry only when no position is available yet, so an
            ' existing one is kept.
            If Not LastPosition.isAvailable Then
                LastPosition = New OBLEVIO.NMEA0183.TPosition(pos.Latitude, pos.Longitude)
            End If

        Else
            clive.ILLatitude.Value = Nothing
            clive.ILLongitude.Value = Nothing
        End If
        oLogEntry.Position = Nothing

    End Sub

#End Region

#Region "Antrieb zugreifen"

    ''' <summary>
    ''' Setzt den Antrieb so wie er der letzte Eintrag war zurück
    ''' </summary>
    ''' <param name="LogID"></param>
    Private Sub RestoreAntriebBeimFortsetzenEinesTrips(ByVal LogID As Integer)

        ' Restores sail positions and engine states recorded for LogID onto the panels; a new
        ' LSMotor is used when no engine-only panel exists yet.
        Dim p As LSSegel = pBesegelung
        Dim m As LSMotor = pMotorisierung

        If m Is Nothing Then
            m = New LSMotor
        End If

        If oLogEntry.Trip.Ship.TypeOfDrive = eAntriebsArt.Segelschiff Then

            Dim ls As List(Of DV_SetSail)
            ls = db.DK_SetSails.GetListeSails(LogID)
            Dim segart As LSSegel.eSegelart

            ' Sail states are applied only when records exist for LogID; reef types other than the
            ' three known ones map to the Motor kind.
            If ls.Count() > 0 Then
                For pos As Integer = 0 To ls.Count() - 1

                    Select Case ls.Item(pos).Sail.SailNameReduced.ReefTypeLabelID
                        Case eLabelID.Bindereff
                            segart = LSSegel.eSegelart.Bindereff
                        Case eLabelID.Ohne_Reff
                            segart = LSSegel.eSegelart.Ohne_Reff
                        Case eLabelID.Rollreff
                            segart = LSSegel.eSegelart.Rollreff
                        Case Else
                            segart = LSSegel.eSegelart.Motor
                    End Select

                    Select Case ls.Item(pos).Sail.SailNameReduced.ReefTypeLabelID
                        ' Reef type 0 is handled like slab and unreefed sails, restoring by
                        ' position ID; roller sails restore by percentage converted to Integer.
                        Case 0, eLabelID.Bindereff, eLabelID.Ohne_Reff
                            p.SetSegelStatus(ls.Item(pos).Sail.ID, ls.Item(pos).SailPosID.ID, segart)
                        Case eLabelID.Rollreff
                            p.SetSegelStatus(ls.Item(pos).Sail.ID, CInt(ls.Item(pos).SailPosPercent), segart)
                    End Select
                Next
                ' Engine power comes from oLogEntry.EngineState, not from LogID, and is applied
                ' only when at least one sail record was found.
                For Each eng As DC_EngineState In oLogEntry.EngineState
                    p.SetMotorStatus(eng.Engine.ID, eng.Power)
                Next
            End If
            HideEngines()
            p.Visible = True
        Else
            ' Motor ships restore each engine's oil pressure and rev count from the engine states
            ' stored for LogID.
            Dim MotorStatusList As List(Of DC_EngineState) = db.DK_EngineState.GetListeEngines(LogID)
            For Each es In MotorStatusList
                m.SelectItem(es.Engine.ID, es.OilPressure, es.RevCount)
            Next

            HideSails()
            m.Visible = True
        End If
    End Sub

#End Region

#Region "Hide Sails/Engines"
    ''' <summary>
    ''' Segel verstecken
    ''' </summary>
    Private Sub HideSails()
        ' Tolerates a sail panel that was never created.
        If pBesegelung IsNot Nothing Then pBesegelung.Visible = False
    End Sub
    ''' <summary>
    ''' Motoren verstecken
    ''' </summary>
    Private Sub HideEngines()
        ' Tolerates an engine panel that was never created.
        If pMotorisierung IsNot Nothing Then pMotorisierung.Visible = False
    End Sub
#End Region
#Region "LogEvent initialisieren"
    ''' <summary>
    ''' LogeventListe füllen
    ''' </summary>
    ''' <param name="sender"></param>
    Friend Sub InitLogEvent(ByVal sender As Object)
        ' Reloads the active log events into the console and keeps the previous selection when an
        ' equal item is still listed, otherwise selects the first item; an empty list leaves the
        ' console's event untouched.
        Dim FNAME As String = String.Format("{0}.InitLogEvent", Me.Name)

        Dim msg As String

        msg = String.Format("{0} --> {1}.InitLogEvent", m_Tools.IIf(Of String)(Not IsNothing(sender), sender.ToString(), "[Sender is Nothing]"), Me.Name)
        m_Tools.StartSubFunction(msg)

        Dim _selected As Object = clive.lst_Logevent.SelectedItem

        Dim l As List(Of def.DV_ParamValue)
        l = db.DK_ParamValue.GetListeParamValue(def.eActive.aktiv, def.TParameter.LogEvent)
        clive.lstLogevents = l

        If l.Count() > 0 Then
            Dim newItem As Object = Nothing

            For Each m As def.DV_ParamValue In l
                If newItem Is Nothing Then
                    newItem = m
                End If
                ' On a match the earlier selected object is kept rather than the new list's equal
                ' item, and the search stops; without a match newItem remains the first list
                ' entry.
                If m.Equals(_selected) Then
                    newItem = _selected
                    Exit For
                End If
            Next

            clive.Logevent = newItem
        End If

        m_Tools.StopDauerSubFunction(msg)
    End Sub

#End Region


End Class
