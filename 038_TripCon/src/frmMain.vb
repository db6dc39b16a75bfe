' Declares the state of the main window's partial class: an accessor for the NMEA connection held
' by NMEA_Stuff, camera and stream controls, dialog styles, context menus and their items for the
' live view and the log view, autologging thresholds and last-seen values, and buffers for
' snapshots and multimedia. Apart from the NMEAData accessor, the code here is only declarations.
' Each field therefore keeps its language default until assigned: Nothing for references, zero for
' numbers and False for Booleans. Code that reads a field first must allow for that default.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Threading
Imports System.Security.Permissions
Imports System.Runtime.InteropServices

Imports TripCon.Classes
Imports OBLEVIO


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

#Region " VARIABLEN "
  ''' <summary>
  ''' The NMEA data of NMEA_Stuff; the bare name would be 031's class NMEAData.
  ''' </summary>
  Private ReadOnly Property NMEAData As OBLEVIO.NMEA0183.Connection
    Get
      ' The getter reads NMEA_Stuff.NMEAData on every access and keeps no copy, so callers always
      ' get the connection NMEA_Stuff holds at that moment.
      Return NMEA_Stuff.NMEAData
    End Get
  End Property
  ''' <summary>
  ''' A Single that stays 0 until assigned, so any scaling that divides by it needs it set first.
  ''' </summary>
  Private dpi As Single

#Region " Event-Variablen "
#End Region

#Region " Singletons "
#End Region

#Region " Overall-Informationen "
  ''' <summary>
  ''' Nullable, so HasValue is False until a size is stored; reading Value before then throws
  ''' InvalidOperationException.
  ''' </summary>
  Private WorkSize As Size?
  Private HandleMsg As Boolean
#End Region

#Region " allgemeine Daten "
  ''' <summary>
  ''' Starts as IntPtr.Zero, the value callers can test to mean that no handle has been recorded
  ''' yet.
  ''' </summary>
  Private m_lastDialogHandle As IntPtr
  Friend ax_MxPEG As AxMXPEG_ACTIVEXLib.AxMxPEG_ActiveX
  Friend ax_GoFree As OBLEVIO.RtspMediaControl.RtspMediaControlLib
  Friend ax_RTSP As OBLEVIO.RtspMediaControl.RtspMediaControlLib
#End Region

#Region " Dialoge "
  Friend DlgStyle_Close As TripCon.Classes.DialogStyle
  Friend DlgStyle_Error As TripCon.Classes.DialogStyle
  Friend DlgStyle_WiederherstellenAbbrechen As TripCon.Classes.DialogStyle
  Friend DlgStyle_UeberschreibenAbbrechen As TripCon.Classes.DialogStyle
  Friend DlgStyle_DBErzeugenAbbrechen As TripCon.Classes.DialogStyle
  Friend DlgStyle_DeleteOrNot As TripCon.Classes.DialogStyle
  Friend DlgStyle_ClearOrNot As TripCon.Classes.DialogStyle
  Friend DlgStyle_BeendenOrNot As TripCon.Classes.DialogStyle
  Friend DlgStyle_QuickinfoAbbrechen As TripCon.Classes.DialogStyle
  Friend DlgStyle_StarttripAbbrechen As TripCon.Classes.DialogStyle
#End Region

#Region " USB - DeviceEvents "
  ''' <summary>
  ''' Stays Nothing until created, so any handler that touches it must expect Nothing.
  ''' </summary>
  Private USBDevice As DeviceChangeNotify.DeviceNotify
#End Region

#Region " Init "
#End Region

#Region " Logbuch "
  Friend _ViewLogentry As DBConnector.def.DV_Log
  ''' <summary>
  ''' This is pi/180, so multiplying degrees by it gives radians; for example 90 * DEG ≈ 1.5708 and
  ''' 180 * DEG ≈ 3.1416.
  ''' </summary>
  Private Const DEG As Double = 0.017453292519943295
#End Region

#Region " Trip "
  Friend _ActiveTrip As DBConnector.def.DV_Trip
#End Region

#Region " Draufsicht "
  Private LSIndex As Integer

#Region " GPS - Daten "
  Private mnu_ChgSpeed As AnimatedContextMenuStrip
  Friend it_GroundSpeed As ToolStripMenuItem
  Friend it_WaterSpeed As ToolStripMenuItem

  Private mnu_Kurs As AnimatedContextMenuStrip
  Private it_MissKurs As ToolStripMenuItem
  Private it_RechtKurs As ToolStripMenuItem
  Private it_MagVarEast As ToolStripMenuItem
  Private it_MagVarWest As ToolStripMenuItem

  Private mnu_Wind As AnimatedContextMenuStrip
  Private it_WindWahr As ToolStripMenuItem
  Private it_WindSchein As ToolStripMenuItem

  Private mnu_Depth As AnimatedContextMenuStrip
  Friend it_WTKeel As ToolStripMenuItem
  Friend it_WTSurface As ToolStripMenuItem
  Friend it_WTTransducer As ToolStripMenuItem

  Private mnu_Position As AnimatedContextMenuStrip
  Private it_PosLat_N As ToolStripMenuItem
  ''' <summary>
  ''' This item and it_PosLon_W are Public, while their north and east counterparts are Private, so
  ''' only the south and west items can be reached from outside the form.
  ''' </summary>
  Public it_PosLat_S As ToolStripMenuItem
  Private it_PosLon_E As ToolStripMenuItem
  Public it_PosLon_W As ToolStripMenuItem

#End Region

#Region " Webkamera "
  Private mnu_LifeBild As AnimatedContextMenuStrip
  Private it_Screenshot As ToolStripMenuItem

#End Region

#Region " Tracklog/Logs "
#End Region

#Region " Wwetter "
  ''' <summary>
  ''' These three weather parameter values start as Nothing and stay unset until assigned.
  ''' </summary>
  Private pClouds As DBConnector.def.DV_ParamValue
  Private pPrecipitation As DBConnector.def.DV_ParamValue
  Private pSight As DBConnector.def.DV_ParamValue
#End Region

#End Region
#End Region

#Region " VIEW-VARIABLEN "

#Region " Motorsegler "
  Private pBesegelung As LSSegel
  Private pMotorisierung As LSMotor
#End Region

#Region " Medien "

#Region " NICHT VIEW "
  ''' <summary>
  ''' Both snapshot flags start False, so no snapshot mode is active until one is set.
  ''' </summary>
  Private pWithManSnapshot As Boolean
  Private pWithAutoSnapshot As Boolean
  Private _WithMultimedia As Boolean
#End Region

#End Region

#Region " Tripdaten "

#Region " Trip-Flag "
#End Region

#Region " Informationen "
  ''' <summary>
  ''' Defaults to False until assigned.
  ''' </summary>
  Private pGroundSpeedOverTimeSpan As Boolean
#End Region

#End Region

#Region " EXPORT, nur während Entwicklung "
#End Region

#Region " Log-Auslagerung "
  Private pLogFileName As String
#End Region

#Region "Motorsegler "
  Private pBlink As Boolean
#End Region

#Region " FORMULAR "

#Region " APPLICATION CLOSE "
#End Region

#Region " Korrekturfaktor LOG/GPS "
#End Region

#Region " Kamera "

  ''' <summary>
  ''' At 24 bits, each pixel takes 3 bytes, so a 640×480 frame needs 640*480*3 = 921,600 bytes.
  ''' </summary>
  Private Const VideoBitsPerPixel As Integer = 24
  Private _Webcam As OBLEVIO.VideoCaptureLib.CameraPreviewCaptureSnapshot


#Region " Laden von Bilddaten "




  ''' <summary>
  ''' The three streams start as Nothing; whoever assigns one holds a MemoryStream, which is
  ''' IDisposable.
  ''' </summary>
  Private _ManuellSnapshot As MemoryStream
  Private _AutoSnapshot As MemoryStream
  Private _RemoteFoto As MemoryStream
#End Region

#End Region

#Region "Print Preview (Berichte)"
#End Region

#End Region

#Region " UI "

#End Region

#Region " GoFreeFunktionalität "

#End Region


#Region " FORM-ZUSTANDSSPEICHER "


#End Region
#End Region

#Region " LIFESTREAMFunktionalität "
  Private RtspVideoForm As frm_Lifestream
  Private _SelectedCamera As DBConnector.def.DC_Camera

#End Region


#Region " Einstellungen für generelles Verhalten "
  Private _ShowSnapShot As Boolean
#End Region

#Region "Loggen"
  Friend _InitLogWriter As DBConnector.def.DC_Person
  Private SaveDeathTime As Integer
  Private LastAutoValue As DBConnector.def.DV_MaxSpeed
  Friend MaxSpeed As DBConnector.def.DV_MaxSpeed
#End Region

#Region " AUTOLOGGING "

#Region " Initialisierung "
  ''' <summary>
  ''' All six autologging thresholds are Doubles that start at 0.0 until loaded, so a comparison
  ''' made before loading runs against zero.
  ''' </summary>
  Private pInitAL_GroundSpeed As Double
  Private pInitAL_WaterSpeed As Double
  Private pInitAL_Wassertiefe As Double
  Private pInitAL_SpeedDelay As Double
  Private pInitAL_ChangeCourse As Double
  Private pInitAL_Distanz As Double
#End Region

#Region " Koppel-Navigation "
  ''' <summary>
  ''' Both values are Integers, so a fractional course stored here loses its fraction; VB's
  ''' conversion rounds half to even, turning 44.5 into 44 and 45.5 into 46.
  ''' </summary>
  Private KursAlt As Integer
  Private KursNeu As Integer
  Private _SumCalculatedLog As Double
#End Region

#Region " Geschwindigkeitsmittelwert über Zeitraster "
  Private _SetSetManualValueAsBasis As Boolean
  Private _lastTripLog As DBConnector.def.DC_VTriplog
  Private _lastDistanz As Double ' Letzter Logwert / lastMittelwert zwischenspeicher)
  Private pLastWaterSpeed As Double
  Private pLastWaterSpeedUp As Double

  ''' <summary>
  ''' Stored as Long, so the difference between end and start fits even over long spans; the unit
  ''' comes from whatever source fills them.
  ''' </summary>
  Private pStartGroundSpeedTicks As Long
  Private pEndGroundSpeedTicks As Long
  Private pLastGroundSpeed As Double
  Private pLastGroundSpeedUp As Double

#End Region

#Region " Gruppierte Motor-/Segel-Daten "
  Private SpeedValueForLogComment As TSpeedValueForLogComment
#End Region

#Region "Wassertiefe "
  ''' <summary>
  ''' Starts at 0.0, which a first comparison against a new depth treats as a real previous reading.
  ''' </summary>
  Private pLastDepth As Double
#End Region

#Region " Automatischer Logeintrag "
  Private _ALRemoteFoto As String
  Private _WriteAutoLogEntry As Boolean

  ''' <summary>
  ''' An enum field, so until assigned it holds the member whose underlying value is 0, if one
  ''' exists.
  ''' </summary>
  Private _WriteAutoLogEvent As DBConnector.def.eLogEvent

#End Region

#End Region    'Autologging

#Region "AIS"
#End Region

#Region " Hilfsvariable, um zu Unterscheiden, ob a.) Tracklog über setzen/unterschreiten des Schwellwerts vorhanden ist b.)der maximal Logwert überschritten worden ist. "
#End Region

#Region " Close after Restore "
#End Region

  Private frmAisInfo As TripCon.frm_AISInfo

#Region " Log-Arrays "

  ''' <summary>
  ''' Nothing until a list is created, so adding to it first throws NullReferenceException.
  ''' </summary>
  Friend _lstCrewJobs As List(Of DBConnector.def.DV_Job)
#End Region

#Region " TransparentSaveImage "
  Private TransparentSaveImage As Bitmap    ' Bild, welches das Resultat der zum Speichern anstehenden Bilddaten enthält
  Private WriteLog_MouseIsOver As Boolean
#End Region

#Region " Doppelbelegung mit Bild und Mediendaten wird geänder (nur eines der beiden Bilder ist gültig) "
  Private pic_WithPicture As PictureBox  ' WIRD JETZT ÜBER PID auf dem GOFREE-Control ABGEBILDET
  Private pic_WithMultimedia As PictureBox  ' WIRD JETZT ÜBER PID auf dem GOFREE-Control ABGEBILDET

#End Region

#Region "Zugelassene Rückgabestrings."
  Private _ReturnString As String   'ReturnListe der zulässigen Strings 
  Private _CallBack As Integer

  Private MediaFilename As String

  ''' <summary>
  ''' Nothing until a Stopwatch is created; once created, Elapsed grows only while it is running.
  ''' </summary>
  Private sw_Multimedia As Stopwatch

#Region " Multimedia "
  Private _captureVid As OBLEVIO.VideoCaptureLib.VideoCapture
  Private oLog As DBConnector.def.DV_Log    ' temporäres Log, das im Bildvorschau-Modus angezeigt wird
#End Region

#End Region

#Region " Log ansehen "

#Region " Neu mit Nupi "
  ''' <summary>
  ''' Holds the tab that was selected most recently, and is Nothing before any tab has been
  ''' recorded.
  ''' </summary>
  Private _LastSelectedTab As TabPage

  Private FocusedObject As Object

#End Region

#End Region

#Region " CLIPBOARD "
  ''' <summary>
  ''' Kept as a Bitmap, which holds GDI resources, so replacing it without disposing the old one
  ''' leaves those resources to the finalizer.
  ''' </summary>
  Private bmpLastClipboardImage As Bitmap
#End Region

#Region " WEATHER "
  Private bmpLastOpenWeather8DaysForecast As Bitmap
#End Region

#Region " Snapshot mit Text "
#End Region

#Region " Multimedia im gleichen Intervall wie die Bilder "
#End Region

#Region " Lfd. Upload - Info "
  Private frmWaitingQueue As frm_UploadQueue
#End Region

#Region " DESIGNER-CODE "


#End Region

#Region " Logansicht "
  Public pViewBesegelung As LSSegel
  Public pViewMotorisierung As LSMotor
  ''' <summary>
  ''' A Stream field that starts as Nothing.
  ''' </summary>
  Private pViewBmpStream As Stream

  Private mnu_ViewChgSpeed As AnimatedContextMenuStrip
  Friend it_ViewGroundSpeed As ToolStripMenuItem
  Friend it_ViewWaterSpeed As ToolStripMenuItem

  Private mnu_ViewKurs As AnimatedContextMenuStrip
  Friend it_ViewMissKurs As ToolStripMenuItem
  Friend it_ViewRechtKurs As ToolStripMenuItem

  Private mnu_ViewWind As AnimatedContextMenuStrip
  Friend it_ViewWindWahr As ToolStripMenuItem
  Friend it_ViewWindSchein As ToolStripMenuItem

  Private mnu_ViewDepth As AnimatedContextMenuStrip
  Friend it_ViewWTKeel As ToolStripMenuItem
  Friend it_ViewWTSurface As ToolStripMenuItem
  Friend it_ViewWTTransducer As ToolStripMenuItem

  Private mnu_ViewLifeBild As AnimatedContextMenuStrip
  Friend it_ViewSearchWebcam As ToolStripMenuItem

  ''' <summary>
  ''' Nothing until a panel is assigned.
  ''' </summary>
  Private pViewComment As TripCon.Classes.ViewCommentPanel

  ''' <summary>
  ''' Count and position start at 0 and the list starts as Nothing, so an empty state reads as count
  ''' 0 with no list.
  ''' </summary>
  Private _MultimediaCount As Integer
  Private _MultimediaPosition As Integer
  Private _LogMultimedia As List(Of DBConnector.def.DV_BinDat)
#End Region

End Class
