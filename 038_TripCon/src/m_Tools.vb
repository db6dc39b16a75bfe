#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.GoFreeLibrary
Imports TripCon.Classes
Imports WaveLib
Imports WindowsMediaFormat.MMedia
Imports WindowsMediaFormat.WMFSdk
#End Region

Partial Public Module m_Tools

    ''' <summary>
    ''' Module-wide handle to the main form. MFD connection, help, dialogs and embedded-resource
    ''' loading all dereference it, and resource names are built from its type's namespace, so it
    ''' must be set before those helpers run.
    ''' </summary>
    Friend MainForm As frmMain
    Friend LastLog As TLastLog
    ''' <summary>
    ''' Target of LogInfo. While it is Nothing, LogInfo writes neither file nor console output but
    ''' still counts errors in errCount.
    ''' </summary>
    Friend ErrLog As TextWriter
    Friend TripConVersion As TVersion

    Friend Const _Ident_MOB As String = "TC-MOB"
    Friend Const _Ident_BB As String = "TC-BB"

    Friend UseInternalGPS As Boolean

    Friend Const TM = "™"
    Friend Const CS = "©"
    ''' <summary>
    ''' Currently chosen display device. getGoFreeCamera, ConnectGoFreeRTSP and DisconnectMFD check
    ''' it for Nothing. ConnectMFD dereferences it directly, so it must be set before that call.
    ''' </summary>
    Friend SelectedMFD As MFD
    ''' <summary>
    ''' Disposed and set to Nothing by DisconnectMFD.
    ''' </summary>
    Friend MFDVideoForm As frm_MFDControl

    ''' <summary>
    ''' Lazily loaded config row. An ID of 0 marks it as not yet read, and the
    ''' GoFreePreferredMacAddress getter then fetches it from the database.
    ''' </summary>
    Friend _GoFreePreferredMacAddress As DV_Config

    ''' <summary>
    ''' Raised by the UsingGoFree and LastMFD setters after they have written a changed value.
    ''' </summary>
    Public Event UsingGoFreeChanged(ByVal e As EventArgs)
    ''' <summary>
    ''' Nullable so that "not read yet" differs from a stored False. The UsingGoFree getter fills it
    ''' on first access, and the LastMFD getter refreshes it as a side effect.
    ''' </summary>
    Friend _UsingGoFree As Boolean?
    ''' <summary>
    ''' Same lazy pattern as the MAC address row: ID 0 means the row has not been read.
    ''' </summary>
    Friend _TankVolumeInputType As DV_Config

    Friend TCBasis_NMEAConnected As Boolean
    Friend TCBasis_NMEAConnectionTime As Date
    ''' <summary>
    ''' While this is False, TestModuleGPS, TestModuleNMEA and TestModuleWetter all return True
    ''' regardless of the licence. Setting it makes them follow the licence flags.
    ''' </summary>
    Friend TCBasis_NMEABlocked As Boolean

    Public Event EnableOnScreenKeyboardChanged(ByVal e As EventArgs)
    ''' <summary>
    ''' Nullable cache for EnableOnScreenKeyboard; it has no value until the getter or setter first
    ''' touches it.
    ''' </summary>
    Friend _EnableOnScreenKeyboard As Boolean?

    ''' <summary>
    ''' Lazy cache for GetBarometerHeightNN, replaced wholesale by SetBarometerHeightNN.
    ''' </summary>
    Friend _BarometerHeightNN As DV_Config

#Region "Bildquelle und Geräte"

    Friend Enum eImageSource
        Undefined = 0
        Webcam = 1
        File = 2
        Screenshot = 3
        MFD = 4
    End Enum
    ''' <summary>
    ''' Stays Undefined until some code picks a source explicitly.
    ''' </summary>
    Friend ManualImageSource As eImageSource = eImageSource.Undefined

    Friend goFree As New GoFree
    Friend GoProHero5 As New GoProHero5

    ''' <summary>
    ''' Starts as the converter's current default. The DefaultTimeZone property replaces it from the
    ''' config row, and when it stores a new zone it writes that zone back to the converter so both
    ''' agree.
    ''' </summary>
    Friend _DefaultTimeZone As TimeZoneInfo = OBLEVIO.DBConnector.converter.defaultTimeZone
    ''' <summary>
    ''' Fallback returned by ShortTripconUrl when no config row exists.
    ''' </summary>
    Friend _ShortTripConUrl As String = "https://www.vendor.example/"
    ''' <summary>
    ''' Empty means "not loaded": the LastMFD getter reloads from the config row whenever it finds
    ''' this empty, including when the stored name itself is empty.
    ''' </summary>
    Friend _LastMFD As String = String.Empty
    Friend TCBasis_TestingDuration As Integer = 30

#End Region

    ''' <summary>
    ''' Win32 message number and scroll code in decimal form; sending both scrolls a window's
    ''' vertical scroll bar to its end.
    ''' </summary>
    Friend Const WM_VSCROLL As Integer = 277
    Friend Const SB_BOTTOM As Integer = 7

    Friend Const CRLF As String = vbCrLf
    Friend Const Tab As String = vbTab

    ''' <summary>
    ''' Registry API constants used only by the private string-reading GetRegistryValue: the access
    ''' mask for RegOpenKeyEx, the return codes and the value types it tests.
    ''' </summary>
    Private Const KEY_QUERY_VALUE As Integer = 1
    Private Const ERROR_MORE_DATA As Integer = 234
    Private Const ERROR_SUCCESS As Integer = 0
    Private Const REG_BINARY As Integer = 3
    Private Const REG_DWORD As Integer = 4
    Private Const REG_EXPAND_SZ As Integer = 2
    Private Const REG_SZ As Integer = 1

    ''' <summary>
    ''' Scratch value read by the one-argument PortExists predicate. The public PortExists overloads
    ''' set it before Array.Exists and reset it afterwards, so two lookups must not run at the same
    ''' time.
    ''' </summary>
    Private tmpPort As String

    ''' <summary>
    ''' ByRef Integer form of the ANSI value query. Passing 0 as data with a zero size asks only for
    ''' the value type and the byte count needed.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer,
        ByVal lpValueName As String,
        ByVal lpReserved As Integer,
        ByRef lpType As Integer,
        ByRef lpData As Integer,
        ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' Byte-array form used for the second call, once the size is known, to receive the string
    ''' bytes themselves.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer,
        ByVal lpValueName As String,
        ByVal lpReserved As Integer,
        ByRef lpType As Integer,
        ByVal lpData As Byte(),
        ByRef lpcbData As Integer) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

    ''' <summary>
    ''' Key text that EnCrypt and DeCrypt cycle through character by character. Both must use the
    ''' same value, since each output nibble is XORed with it.
    ''' </summary>
    Private Const SeedString As String = "SEED_PLACEHOLDER"

    ''' <summary>
    ''' Capacity for the path buffers handed to the shortening calls.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260
    ''' <summary>
    ''' Characters IsValidFilename refuses; the doubled quote is a single quote character.
    ''' </summary>
    Friend Const InvalidChars As String = "\/:*?""<>|"

    ''' <summary>
    ''' Filled by GetTaskBarPosition and read by MinimizeForm and RestoreForm.
    ''' </summary>
    Friend Taskbar As TaskStruct
    ''' <summary>
    ''' Message for SHAppBarMessage that returns the taskbar rectangle and the edge it sits on; the
    ''' ABE_ values below are compared with that edge.
    ''' </summary>
    Friend Const ABM_GETTASKBARPOS As Integer = 5

    Friend Const ABE_LEFT As Integer = 0
    Friend Const ABE_TOP As Integer = 1
    Friend Const ABE_RIGHT As Integer = 2
    Friend Const ABE_BOTTOM As Integer = 3

    ''' <summary>
    ''' Position saved by MinimizeForm so that RestoreForm can animate back toward it; before any
    ''' MinimizeForm it is the point 0,0.
    ''' </summary>
    Friend StartLocation As Point

    ''' <summary>
    ''' Shell list-view window class and the menu command numbers that switch its view mode, written
    ''' in decimal for use with SendMessage.
    ''' </summary>
    Public Const WC_SHVIEW As String = "SHELLDLL_DefView"
    Public Const WM_ENTERIDLE As Integer = 289
    Public Const WM_COMMAND As Integer = 273
    Public Const IDM_SHVIEW_LARGEICON As Integer = 28713
    Public Const IDM_SHVIEW_SMALLICON As Integer = 28714
    Public Const IDM_SHVIEW_LIST As Integer = 28715
    Public Const IDM_SHVIEW_REPORT As Integer = 28716
    Public Const IDM_SHVIEW_THUMBNAIL As Integer = 28717
    Public Const IDM_SHVIEW_TILE As Integer = 28718

#Region "Aero GlassForm"

    ''' <summary>
    ''' Native call behind the one-argument GetShortPathName wrapper. The wrappers share its name
    ''' and differ only in their parameter lists.
    ''' </summary>
    Private Declare Auto Function GetShortPathName Lib "kernel32" (ByVal lpszLongPath As String, ByVal lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) As Integer
    ''' <summary>
    ''' Shortens the path in the buffer in place with an ellipsis so it fits dx pixels in the font
    ''' selected into hDC.
    ''' </summary>
    Public Declare Auto Function PathCompactPath Lib "shlwapi.dll" (ByVal hDC As IntPtr, ByVal pszPath As StringBuilder, ByVal dx As Integer) As Boolean
    Public Declare Auto Function SelectObject Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal hgdiobj As IntPtr) As IntPtr
    Public Declare Auto Function DeleteObject Lib "gdi32.dll" (ByVal hdc As IntPtr) As IntPtr

#End Region

    ''' <summary>
    ''' ByRef so the shell writes the rectangle and edge back into the caller's structure.
    ''' </summary>
    Private Declare Function SHAppBarMessage Lib "shell32.dll" (ByVal dwMessage As Integer, ByRef pData As APPBARDATA) As Integer

    ''' <summary>
    ''' Multipliers for TimeElapsed: Sek gives seconds, Milli milliseconds and Micro microseconds.
    ''' </summary>
    Friend Enum Einheit
        Sek = 1
        Milli = 1000
        Micro = 1000000
    End Enum
    ''' <summary>
    ''' Both return 0 on failure; InitPerformanceCounter and GetTickCount test for that.
    ''' </summary>
    Public Declare Function QueryPerformanceCounter Lib "Kernel32" (ByRef X As Long) As Short
    Public Declare Function QueryPerformanceFrequency Lib "Kernel32" (ByRef X As Long) As Short

    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    <DllImport("user32.dll", EntryPoint:="FindWindowEx", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Function FindWindowEx(ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal lclassName As String, ByVal windowTitle As String) As IntPtr
    End Function

    ''' <summary>
    ''' LogInfo increments this once for each entry logged with type error.
    ''' </summary>
    Friend errCount As Integer = 0

    Friend TimeSyncVisible As Boolean = True

    'FTP
    Friend UrlPath As String = "https://www.vendor.example/download/patch/"

    Private RegSoftware As String = "SOFTWARE"
    Private RegSoftware64 As String = "SOFTWARE"
    Private Manufacturer As String = "OBLEVIO GmbH"
    Private ProduktName As String = "TripCon"
    ''' <summary>
    ''' Built once at module start from the plain SOFTWARE branch. CheckPlatform rebuilds it under
    ''' Wow6432Node when the install directory is not found there.
    ''' </summary>
    Friend KeyPath As String = RegSoftware & "\" & Manufacturer & "\" & ProduktName
    ''' <summary>
    ''' When set to anything but Undefined, GetInstalledLanguage returns it without reading the
    ''' registry.
    ''' </summary>
    Friend ForceLanguage As eAKInstallerLanguage = eAKInstallerLanguage.Undefined

    Friend ESYS_DeviceClass_MOB As Integer = -1
    Friend ESYS_DeviceClass_BB As Integer = -2
    Friend Logo_ESYS As String = "Logo_ESYS.png"
    Friend Logo_Handy As String = "Logo_Handy.png"
    Friend Logo_PDA As String = "Logo_PDA.png"
    Friend Logo_Bth As String = "Logo_Bth.png"

    'FTP
    Friend FTPServerTripCon As String = "ftp.vendor.example"
    Friend FTPActiveTripCon As Boolean = False
    Friend FTPUserTripCon As String = "FTP_USER_PLACEHOLDER"
    Friend FTPPWTripCon As String = "FTP_PASSWORD_PLACEHOLDER"

    ''' <summary>
    ''' Cache of the custom FTP settings. LoadLiveReportCustomFTPSettings fills it, the Custom*
    ''' property setters keep it in step, and TFTPConnectionInfo copies from it.
    ''' </summary>
    Friend _CustomFTPServer As String = String.Empty
    Friend _CustomFTPAnonymous As Boolean = True
    Friend _CustomFTPUser As String = String.Empty
    Friend _CustomFTPPassword As String = String.Empty
    Friend _CustomFTPMode As Boolean = False

#Region "Livereport"

    ''' <summary>
    ''' Reads four config rows into the cache. The anonymous flag has no row of its own: it lives in
    ''' the integer column of the user row, whose string column holds the user name. The active-mode
    ''' flag is likewise the integer column of the mode row. An integer of 1 means True, anything
    ''' else False.
    ''' </summary>
    Friend Sub LoadLiveReportCustomFTPSettings()
        Dim Server As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPServer)
        _CustomFTPServer = Server.S
        Dim User As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPUser)
        _CustomFTPUser = User.S
        _CustomFTPAnonymous = User.I = 1
        Dim Password As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPPassword)
        _CustomFTPPassword = Password.S
        Dim ActiveMode As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPMode)
        _CustomFTPMode = ActiveMode.I = 1
    End Sub
    '
    ' Load from dbTripCon
    '
    Friend Property CustomFTPServer As String
        Get
            Return _CustomFTPServer
        End Get
        Set(ByVal value As String)
            ' The setter writes only when the row exists (ID above 0). For a missing row the new
            ' value is dropped and the cache keeps its previous value.
            Dim Server As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPServer)
            If Server.ID > 0 Then
                Server.S = value
                db.DK_Config.Update(Server)
                ' The cache is taken from the row just written, so it matches what was stored.
                _CustomFTPServer = Server.S
            End If
        End Set
    End Property
    Friend Property CustomFTPAnonymous As Boolean
        Get
            Return _CustomFTPAnonymous
        End Get
        Set(ByVal value As Boolean)
            ' Shares the user row with CustomFTPUser: this setter changes only the integer column,
            ' and CustomFTPUser only the string column. Convert.ToInt32 turns True into 1, which
            ' the "= 1" test reads back as True.
            Dim User As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPUser)
            If User.ID > 0 Then
                User.I = Convert.ToInt32(value)
                db.DK_Config.Update(User)
                _CustomFTPAnonymous = User.I = 1
            End If
        End Set
    End Property
    Friend Property CustomFTPUser As String
        Get
            Return _CustomFTPUser
        End Get
        Set(ByVal value As String)
            Dim User As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPUser)
            If User.ID > 0 Then
                User.S = value
                db.DK_Config.Update(User)
                _CustomFTPUser = User.S
            End If
        End Set
    End Property
    Friend Property CustomFTPPassword As String
        Get
            Return _CustomFTPPassword
        End Get
        Set(ByVal value As String)
            ' Same guarded write as the server setting.
            Dim Password As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPPassword)
            If Password.ID > 0 Then
                Password.S = value
                db.DK_Config.Update(Password)
                _CustomFTPPassword = Password.S
            End If
        End Set
    End Property
    Friend Property CustomFTPActiveMode As Boolean
        Get
            Return _CustomFTPMode
        End Get
        Set(ByVal value As Boolean)
            ' Stored as 1 or 0 in the integer column of the mode row.
            Dim ActiveMode As DV_Config = db.DK_Config.GetConfig(TConfig.CustomFTPMode)
            If ActiveMode.ID > 0 Then
                ActiveMode.I = Convert.ToInt32(value)
                db.DK_Config.Update(ActiveMode)
                _CustomFTPMode = ActiveMode.I = 1
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Comma-separated port names for which useDTR returns True. With the default empty list, Split
    ''' yields one empty entry, so only an empty port name would match.
    ''' </summary>
    Friend enableDTR As String = ""
    Friend UploadEMail As String = "upload@vendor.example"

    ''' <summary>
    ''' Size limits in kilobytes handed to ShrinkImage. TCWebPictureSize picks the _Wide values when
    ''' IsWidePicture finds an 8:3 picture, which raises the e-mail limit from 15 to 75.
    ''' </summary>
    Friend MaxSize_kb_FTP As Integer = 74
    Friend MaxSize_kb_FTP_Wide As Integer = 75
    Friend MaxSize_kb_EMail As Integer = 15
    Friend MaxSize_kb_EMail_Wide As Integer = 75
    Friend MaxSize_kb_Modul As Integer = 100
    Friend DBMaxSize_kb As Integer = 200

    ''' <summary>
    ''' One nautical mile is exactly 1.852 km, and a knot is one nautical mile per hour, so the
    ''' km/h-to-knot factors reuse the same number. Module fields initialise in file order, so each
    ''' derived factor must stay below the ones it divides by.
    ''' </summary>
    Friend NmToKm As Double = 1.852
    Friend KmToNm As Double = 1.0 / NmToKm
    Friend KnToKmh As Double = 1.852
    ''' <summary>
    ''' 1.609344 km per mile divided by 1.852 km per nautical mile.
    ''' </summary>
    Friend MphToKn As Double = 0.8689762419006479
    Friend KmhToKn As Double = 1.0 / NmToKm
    ''' <summary>
    ''' 3600 s per hour divided by 1852 m per nautical mile; KnToMs below is the rounded reciprocal,
    ''' 1852 / 3600.
    ''' </summary>
    Friend MsToKn As Double = 1.943844
    Friend MsToKmh As Double = 3.6
    Friend KmhToMs As Double = 1.0 / MsToKmh
    Friend KnToMs As Double = 0.5144444
    ''' <summary>
    ''' 101325 Pa over 760 Torr, expressed in hectopascal: 1013.25 / 760 ≈ 1.333224.
    ''' </summary>
    Friend TorrTohPa As Double = 1.333224
    Friend hPaToTorr As Double = 1.0 / TorrTohPa
    ''' <summary>
    ''' A foot is exactly 0.3048 m and a fathom is six feet, 1.8288 m.
    ''' </summary>
    Friend FtToM As Double = 0.3048
    Friend FadenToM As Double = 1.8288
    Friend MToFt As Double = 1.0 / FtToM
    Friend MToFaden As Double = 1.0 / FadenToM

    ''' <summary>
    ''' These work out to 1/6 and 6: 0.3048 × (1 / 1.8288) and 1.8288 × (1 / 0.3048).
    ''' </summary>
    Friend FtToFaden As Double = FtToM * MToFaden
    Friend FadenToFt As Double = FadenToM * MToFt

    Friend EngineDefaultRPM As Integer = 800
    Friend EngineDefaultOilPressure As Integer = 5

    ''' <summary>
    ''' Windows-1252, the encoding ReadLn uses for text files; code page 850 below is the DOS code
    ''' page.
    ''' </summary>
    Friend DefaultEncoding As Encoding = Encoding.GetEncoding(1252)
    Friend ZIPEncoding As Encoding = Encoding.GetEncoding(850)
    ''' <summary>
    ''' CheckValidPosition multiplies this by the seconds between two fixes: fixes 10 s apart allow
    ''' up to 0.25 nm.
    ''' </summary>
    Friend ValidDistancePerSecond As Double = 0.025          ' Sek * Plausible Geschwindigkeit   (90 sm/h) --> 0,025 sm/s  (175 km/h)

    ''' <summary>
    ''' Built during module initialisation. CommonAppData creates the folder when it is missing, so
    ''' the first access to this module can create directories.
    ''' </summary>
    Friend Config As New Settings(Path.Combine(CommonAppData, "Settings.xml"))
    Friend LastPicturePath As String = ""

    ''' <summary>
    ''' Path.Combine keeps the trailing backslash, so file names can be appended to these folders
    ''' directly.
    ''' </summary>
    Friend DirBackup As String = Path.Combine(CommonAppData, "Backup\")
    Friend DirLogfiles As String = Path.Combine(CommonAppData, "Logfiles\")
    Friend DirExportPicture As String = Path.Combine(CommonAppData, "Export\Images\")
    Friend DirExportMultimedia As String = Path.Combine(CommonAppData, "Export\Audio & Video\")
    Friend DirExportDiashow As String = Path.Combine(CommonAppData, "Export\Diashow\")
    Friend DirExportGoogleEarth As String = Path.Combine(CommonAppData, "Export\GoogleEarth\")
    Friend DirImportRemoteFoto As String = Path.Combine(CommonAppData, "Import\RemoteFoto\")
    Friend DirImportWeather As String = Path.Combine(CommonAppData, "Import\Weather\")

    Friend KMLFileName As String = "Start.kml"
    Friend TCWebUploadedBackColor As Color = Color.FromArgb(222, 255, 222)
    Friend Ereignistotzeit As Integer = 3               ' 3 Sek
    Friend ResetNavilockGPSMouse As Boolean = True      ' NavilockGPS Maus beim Beenden von Trackinput zurücksetzen
    Friend ExtendedDebugInfo As Boolean = False         ' Zusatzinfo bei Ausgabe von Fehlermeldungen (keine bei Release-Version!)
    Friend VlcNetworkCaching As Integer = 0

    Friend NMEA_TimeOut As Integer = 30

    Friend Enum eNMEAListenerType
        RS232 = 0
        TCP = 1
        UDP = 2
        GoFree = 3
    End Enum
    Friend NMEAListenerType As eNMEAListenerType = eNMEAListenerType.RS232

#Region "Structure"

#Region "RegistryInfo"

    ''' <summary>
    ''' The predefined Win32 hive handles as numbers. The private GetRegistryValue passes them
    ''' straight to RegOpenKeyEx, while the managed overloads map only four of them to Registry
    ''' fields.
    ''' </summary>
    Friend Enum eRootKey
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_CONFIG = &H80000005
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
        HKEY_DYN_DATA = &H80000006
    End Enum

#End Region

#Region "WindowsStatus"
    ''' <summary>
    ''' Start and end colour of a gradient; DoRectangle blends each component linearly from the From
    ''' value to the To value.
    ''' </summary>
    Friend Structure clVerlauf
        Friend FromRed As Integer
        Friend FromGreen As Integer
        Friend FromBlue As Integer
        Friend ToRed As Integer
        Friend ToGreen As Integer
        Friend ToBlue As Integer
    End Structure
#End Region

#Region "SEE_MASK_..."

    ''' <summary>
    ''' fMask bits combined in ShowProperties: invoke the verb through the item's ID list, keep the
    ''' process handle, and show no error UI.
    ''' </summary>
    Private Const SEE_MASK_INVOKEIDLIST As Integer = 12
    Private Const SEE_MASK_NOCLOSEPROCESS As Integer = 64
    Private Const SEE_MASK_FLAG_NO_UI As Integer = 1024

#End Region

#Region "LogInfo"

    Public Enum eLogInfoType
        [error]
        [info]
    End Enum
    Public Delegate Sub LogInfo_DelegateObject(Info As String, LoginfoType As eLogInfoType)

#End Region

#Region "Hilfe"

    Friend Enum eHelpContext
        FirstPage = 0
    End Enum

#End Region

#Region "Wetter"

    ''' <summary>
    ''' The value order matches the second letter IsValidNAVTEXFile expects: 0 to 5 map to A to F,
    ''' Sonstige to G to Z, and Alle to any letter.
    ''' </summary>
    Friend Enum eNAVTEXCode
        Navigationswarnungen = 0
        Sturmwarnungen = 1
        Eisberichte = 2
        SAR = 3
        Wetterinformationen = 4
        Lotsendienst = 5
        Sonstige = 6
        Alle = 7
    End Enum

    Friend Enum eWetterfilter
        None = 0
        Berichtstyp = 1
        Seegebiet = 2
        Zeitraum = 3
    End Enum

    Friend Enum eWetterImage
        none
        report
        warning
        info
        unknown
    End Enum

#End Region

#End Region

    Friend OBLEVIORegPath As String = "Software\OBLEVIO GmbH\TripCon"
    Friend AddPicToEachEntry As Boolean = False
    ''' <summary>
    ''' Computed once during module initialisation; IsValidSystemCode compares against it with
    ''' dashes removed.
    ''' </summary>
    Friend SystemCode As String = TripConLizenzanforderung.GetSystemCode
    Friend lic As New TripConLizenzanforderung
    ''' <summary>
    ''' Single characters that ChangeFileExt passes to LastDelimiter together with the dot.
    ''' </summary>
    Private PathDelim As String = Path.DirectorySeparatorChar
    Private DriveDelim As String = Path.VolumeSeparatorChar

    ''' <summary>
    ''' Counter ticks per second. It is -1 until InitPerformanceCounter runs, so that call has to
    ''' come before any TimeElapsed.
    ''' </summary>
    Friend Time_Freq As Long = -1


#Region "Farben"
    ''' <summary>
    ''' The integer packs alpha, red, green and blue bytes. Its top byte is 0, and only the red,
    ''' green and blue parts (215, 221, 247) reach the gradients through SysColorToClVerlauf.
    ''' </summary>
    Friend OBLEVIOBlue As Color = Color.FromArgb(14147063)
    ''' <summary>
    ''' Built at module start from the fields above, so these lines must stay below OBLEVIOBlue.
    ''' </summary>
    Friend clDefault As clVerlauf = SysColorToClVerlauf(OBLEVIOBlue, Color.White)
    Friend clFocused As clVerlauf = SysColorToClVerlauf(Color.Red, Color.White)
    Friend clDisabled As clVerlauf = SysColorToClVerlauf(Color.Silver, Color.White)
#End Region

#Region "Brennen"

    ''' <summary>
    ''' XML profile text for the Windows Media writer. It describes 1280x720 video at 6 Mbit/s.
    ''' avgtimeperframe counts 100-ns units, so 416666 gives about 24 frames per second.
    ''' </summary>
    Friend ProfileDataWMV_1080x720 As String = "" _
        & "<profile version=""589824"" storageformat=""1"" name=""WMV-HD-1280x720"" description=""TripCon Video"">" _
        & " <streamconfig majortype=""{73647561-0000-0010-8000-00AA00389B71}"" streamnumber=""1"" streamname=""Audio Stream""" _
        & " inputname=""Audio409"" bitrate=""320032"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity="""" rfc1766langid=""en-us"" >" _
        & " <wmmediatype subtype=""{00000161-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""1"" btemporalcompression=""0"" lsamplesize=""7431"">" _
        & " <waveformatex wFormatTag=""353"" nChannels=""2"" nSamplesPerSec=""44100"" nAvgBytesPerSec=""40004"" nBlockAlign=""7431"" wBitsPerSample=""16"" codecdata=""008800000F0039E80000""/>" _
        & " </wmmediatype></streamconfig><streamconfig majortype=""{73646976-0000-0010-8000-00AA00389B71}"" streamnumber=""2"" streamname=""Video Stream"" inputname=""Video409"" bitrate=""6000000"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity=""CP"" rfc1766langid=""en-us"" >" _
        & " <videomediaprops maxkeyframespacing=""60000000"" quality=""80""/>" _
        & " <wmmediatype subtype=""{33564D57-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""0"" btemporalcompression=""1"" lsamplesize=""0"">" _
        & " <videoinfoheader dwbitrate=""6000000"" dwbiterrorrate=""0"" avgtimeperframe=""416666"">" _
        & " <rcsource left=""0"" top=""0"" right=""1280"" bottom=""720""/>" _
        & " <rctarget left=""0"" top=""0"" right=""1280"" bottom=""720""/>" _
        & " <bitmapinfoheader biwidth=""1280"" biheight=""720"" biplanes=""1"" bibitcount=""24"" bicompression=""WMV3"" bisizeimage=""0"" bixpelspermeter=""0"" biypelspermeter=""0"" biclrused=""0"" biclrimportant=""0""/>" _
        & " </videoinfoheader></wmmediatype><dataunitextension extensionsystemid=""{1B1EE554-F9EA-4BC8-821A-376B74E4C4B8}""  extensiondatasize=""2"" extensionsysteminfo=""""/>" _
        & " </streamconfig><streamprioritization><stream number=""1"" mandatory=""0""/><stream number=""2"" mandatory=""0""/></streamprioritization></profile>"

    ''' <summary>
    ''' Here avgtimeperframe 333667 gives about 29.97 frames per second, at 640x480 and 1 Mbit/s.
    ''' </summary>
    Friend ProfileDataWMV_640x480 As String = "" _
        & "<profile version=""589824"" storageformat=""1"" name="" HQ 640x480 - NTSC - 1000Kbps video"" description="""">" _
        & " <streamconfig majortype=""{73647561-0000-0010-8000-00AA00389B71}"" streamnumber=""1"" streamname=""Audio Stream"" inputname=""Audio409"" bitrate=""192000"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity="""" rfc1766langid=""en-us"" >" _
        & " <wmmediatype subtype=""{00000161-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""1"" btemporalcompression=""0"" lsamplesize=""4096"">" _
        & " <waveformatex wFormatTag=""353"" nChannels=""2"" nSamplesPerSec=""48000"" nAvgBytesPerSec=""24000"" nBlockAlign=""4096"" wBitsPerSample=""16"" codecdata=""008800000F0000800000""/>" _
        & " </wmmediatype></streamconfig><streamconfig majortype=""{73646976-0000-0010-8000-00AA00389B71}"" streamnumber=""2"" streamname=""Video Stream"" inputname=""Video409"" bitrate=""1000000"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity=""AU"" rfc1766langid=""en-us"" >" _
        & " <videomediaprops maxkeyframespacing=""60000000"" quality=""95""/>" _
        & " <wmmediatype subtype=""{33564D57-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""0"" btemporalcompression=""1"" lsamplesize=""0"">" _
        & " <videoinfoheader dwbitrate=""1000000"" dwbiterrorrate=""0"" avgtimeperframe=""333667"">" _
        & " <rcsource left=""0"" top=""0"" right=""640"" bottom=""480""/>" _
        & " <rctarget left=""0"" top=""0"" right=""640"" bottom=""480""/>" _
        & " <bitmapinfoheader biwidth=""640"" biheight=""480"" biplanes=""1"" bibitcount=""24"" bicompression=""WMV3"" bisizeimage=""0"" bixpelspermeter=""0"" biypelspermeter=""0"" biclrused=""0"" biclrimportant=""0""/>" _
        & " </videoinfoheader></wmmediatype></streamconfig></profile>"

    ''' <summary>
    ''' avgtimeperframe 400000 gives 25 frames per second; both audio and video are
    ''' variable-bitrate.
    ''' </summary>
    Friend ProfileDataWMV_720x576 As String = "" _
        & "<profile version=""589824"" storageformat=""1"" name=""WMV for DVD (PAL)"" description="""">" _
        & " <streamconfig majortype=""{73647561-0000-0010-8000-00AA00389B71}"" streamnumber=""1"" streamname=""Audio Stream"" inputname=""Audio409"" bitrate=""128016"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity="""" rfc1766langid=""en-us"" vbrenabled=""1"" vbrquality=""98"" bitratemax=""0"" bufferwindowmax=""0"">" _
        & " <wmmediatype subtype=""{00000161-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""1"" btemporalcompression=""0"" lsamplesize=""11889"">" _
        & " <waveformatex wFormatTag=""353"" nChannels=""2"" nSamplesPerSec=""44100"" nAvgBytesPerSec=""2147483490"" nBlockAlign=""11889"" wBitsPerSample=""16"" codecdata=""008800000F00C5B90000""/>" _
        & " </wmmediatype></streamconfig><streamconfig majortype=""{73646976-0000-0010-8000-00AA00389B71}"" streamnumber=""2"" streamname=""Video Stream"" inputname=""Video409"" bitrate=""8000000"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity=""AU"" rfc1766langid=""en-us"" vbrenabled=""1"" vbrquality=""95"" bitratemax=""0"" bufferwindowmax=""0"">" _
        & " <videomediaprops maxkeyframespacing=""60000000"" quality=""95""/>" _
        & " <wmmediatype subtype=""{33564D57-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""0"" btemporalcompression=""1"" lsamplesize=""0"">" _
        & " <videoinfoheader dwbitrate=""8000000"" dwbiterrorrate=""0"" avgtimeperframe=""400000"">" _
        & " <rcsource left=""0"" top=""0"" right=""720"" bottom=""576""/>" _
        & " <rctarget left=""0"" top=""0"" right=""720"" bottom=""576""/>" _
        & " <bitmapinfoheader biwidth=""720"" biheight=""576"" biplanes=""1"" bibitcount=""24"" bicompression=""WMV3"" bisizeimage=""0"" bixpelspermeter=""0"" biypelspermeter=""0"" biclrused=""0"" biclrimportant=""0""/>" _
        & " </videoinfoheader></wmmediatype><dataunitextension extensionsystemid=""{1B1EE554-F9EA-4BC8-821A-376B74E4C4B8}""  extensiondatasize=""2"" extensionsysteminfo=""""/>" _
        & " </streamconfig><streamprioritization><stream number=""1"" mandatory=""0""/><stream number=""2"" mandatory=""0""/></streamprioritization></profile>"

    ''' <summary>
    ''' 720x480 at 25 frames per second and about 1.8 Mbit/s.
    ''' </summary>
    Friend ProfileDataWMV_720x480 As String = "" _
        & "<profile version=""589824"" storageformat=""1"" name=""Test"" description="""">" _
        & " <streamconfig majortype=""{73647561-0000-0010-8000-00AA00389B71}"" streamnumber=""1"" streamname=""Audio Stream"" inputname=""Audio409"" bitrate=""160032"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity="""" rfc1766langid=""en-us"" >" _
        & " <wmmediatype subtype=""{00000161-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""1"" btemporalcompression=""0"" lsamplesize=""3414"">" _
        & " <waveformatex wFormatTag=""353"" nChannels=""2"" nSamplesPerSec=""48000"" nAvgBytesPerSec=""20004"" nBlockAlign=""3414"" wBitsPerSample=""16"" codecdata=""008800000F00B16A0000""/>" _
        & " </wmmediatype></streamconfig><streamconfig majortype=""{73646976-0000-0010-8000-00AA00389B71}"" streamnumber=""2"" streamname=""Video Stream"" inputname=""Video409"" bitrate=""1799000"" bufferwindow=""5000"" reliabletransport=""0"" decodercomplexity=""AU"" rfc1766langid=""en-us"" >" _
        & " <videomediaprops maxkeyframespacing=""30000000"" quality=""85""/>" _
        & " <wmmediatype subtype=""{33564D57-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""0"" btemporalcompression=""1"" lsamplesize=""0"">" _
        & " <videoinfoheader dwbitrate=""1799000"" dwbiterrorrate=""0"" avgtimeperframe=""400000"">" _
        & " <rcsource left=""0"" top=""0"" right=""720"" bottom=""480""/>" _
        & " <rctarget left=""0"" top=""0"" right=""720"" bottom=""480""/>" _
        & " <bitmapinfoheader biwidth=""720"" biheight=""480"" biplanes=""1"" bibitcount=""24"" bicompression=""WMV3"" bisizeimage=""0"" bixpelspermeter=""0"" biypelspermeter=""0"" biclrused=""0"" biclrimportant=""0""/>" _
        & " </videoinfoheader></wmmediatype><dataunitextension extensionsystemid=""{1B1EE554-F9EA-4BC8-821A-376B74E4C4B8}""  extensiondatasize=""2"" extensionsysteminfo=""""/>" _
        & " </streamconfig><streamprioritization><stream number=""1"" mandatory=""0""/><stream number=""2"" mandatory=""0""/></streamprioritization></profile>"

    ''' <summary>
    ''' Video-only profile with a single stream and no prioritization block. The vbTab pieces are
    ''' whitespace between attributes, which XML parsing ignores.
    ''' </summary>
    Friend ProfileDataWMV_720x480_WithoutAudio As String = "" _
            & "<profile version=""589824"" storageformat=""1"" name=""Quality"" description=""Quality type for output."">" _
                & "<streamconfig majortype=""{73646976-0000-0010-8000-00AA00389B71}"" streamnumber=""1""" _
                        & vbTab & "streamname=""Video Stream"" inputname=""Video409"" bitrate=""1799000""" _
                        & vbTab & "bufferwindow=""0"" reliabletransport=""1"" decodercomplexity=""AU"" rfc1766langid=""en-us"">" _
                      & "<videomediaprops maxkeyframespacing=""50000000"" quality=""90""/>" _
                & "<wmmediatype subtype=""{33564D57-0000-0010-8000-00AA00389B71}"" bfixedsizesamples=""0"" btemporalcompression=""1"" lsamplesize=""0"">" _
                    & "<videoinfoheader dwbitrate=""1799000"" dwbiterrorrate=""0"" avgtimeperframe=""400000"">" _
                    & "<rcsource left=""0"" top=""0"" right=""720"" bottom=""480""/>" _
                    & "<rctarget left=""0"" top=""0"" right=""720"" bottom=""480""/>" _
                    & "<bitmapinfoheader biwidth=""720"" biheight=""480"" biplanes=""1"" bibitcount=""24"" bicompression=""WMV3"" bisizeimage=""0"" bixpelspermeter=""0"" biypelspermeter=""0"" biclrused=""0"" biclrimportant=""0""/>" _
                  & "</videoinfoheader>" _
                & "</wmmediatype>" _
                 & "</streamconfig>" _
          & "</profile>"

    ''' <summary>
    ''' The profile WavToWma loads: one mono stream at 22050 Hz with a 20000 bit/s target.
    ''' </summary>
    Friend ProfileDataWMA As String = "" _
        & "<profile version=""589824"" storageformat=""1"" name=""media"" description="""">" _
        & "<streamconfig majortype=""{73647561-0000-0010-8000-00AA00389B71}"" streamnumber=""1"" streamname=""Audio Stream"" inputname=""Audio407"" bitrate=""20000"" bufferwindow=""-1"" reliabletransport=""0"" decodercomplexity="""" rfc1766langid=""de"">" _
        & " <wmmediatype subtype=""{0000000A-0000-0010-8000-00AA00389B71}""  bfixedsizesamples=""1"" btemporalcompression=""0"" lsamplesize=""1088"">" _
        & " <waveformatex wFormatTag=""10"" nChannels=""1"" nSamplesPerSec=""22050"" nAvgBytesPerSec=""2500"" nBlockAlign=""1088"" wBitsPerSample=""16"" codecdata=""10000400000000000000000000001000000005FA9A0005C92D48805A600000000000000000000000000000000000""/>" _
        & " </wmmediatype>" _
        & "</streamconfig>" _
        & "</profile>"

#End Region

#Region "KeyPath"
    ''' <summary>
    ''' Probes KeyPath for InstallDir. When the value is missing or empty, it switches KeyPath to
    ''' the Wow6432Node branch, where a 32-bit installer's keys are found from a 64-bit view. A
    ''' second call probes the new path and, if that fails again, assigns the same value, so
    ''' repeated calls do no harm.
    ''' </summary>
    Private Sub CheckPlatform()
        Dim VersionDir As String = String.Empty
        GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "InstallDir", VersionDir)
        If VersionDir = String.Empty Then
            RegSoftware = "SOFTWARE\Wow6432Node"
            KeyPath = RegSoftware & "\" & Manufacturer & "\" & ProduktName
        End If
    End Sub
    ''' <summary>
    ''' Reads AppLangID under KeyPath: 7 gives German and 9 gives English, the Windows primary
    ''' language IDs. Any other value, or no value at all, keeps the German default. It uses KeyPath
    ''' as it stands, so the Wow6432Node switch applies only after CheckPlatform has run.
    ''' </summary>
    Friend Function GetInstalledLanguage() As eAKInstallerLanguage
        Dim result As eAKInstallerLanguage = eAKInstallerLanguage.Deutsch
        If ForceLanguage = eAKInstallerLanguage.Undefined Then
            ' -1 survives when the value is absent, because the integer overload uses the incoming
            ' Result as its default.
            Dim tmp As Integer = -1
            GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "AppLangID", tmp)
            Select Case tmp
                Case 7
                    result = eAKInstallerLanguage.Deutsch
                Case 9
                    result = eAKInstallerLanguage.English
            End Select
        Else
            result = ForceLanguage
        End If
        Return result
    End Function
    ''' <summary>
    ''' Calls CheckPlatform first so KeyPath points at the branch the installer wrote to. The
    ''' default 1 survives a missing key or value, because the integer overload passes the current
    ''' Result to GetValue as its default.
    ''' </summary>
    Friend Function GetHaendlerkennung() As Integer
        CheckPlatform()
        'HKEY_LOCAL_MACHINE
        '\SOFTWARE\Wow6432Node\OBLEVIO GmbH\TripCon
        'registry value "Distributor"
        'if empty or not valid, 1 is used
        Dim result As Integer = 1
        GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, KeyPath, "Distributor", result)
        Return result
    End Function
#End Region

    ''' <summary>
    ''' Writes a timestamp, an arrow and the text to ErrLog and the console, after emptyLinesCount
    ''' blank lines. It flushes each time so the file stays current if the process ends. Empty or
    ''' Nothing text is skipped entirely and not counted. A failing write turns into a message box
    ''' instead of an exception.
    ''' </summary>
    Friend Sub LogInfo(Info As String, LoginfoType As eLogInfoType, Optional emptyLinesCount As Integer = 0)
        If Not String.IsNullOrEmpty(Info) Then
            Try
                If Not IsNothing(ErrLog) Then
                    For i As Integer = 1 To emptyLinesCount
                        ErrLog.WriteLine()
                    Next
                    Dim tmp As String = Format(Date.Now, "yyyy-MM-dd  HH:mm:ss") & "  -->  "
                    ErrLog.WriteLine(tmp & Info)
                    ErrLog.Flush()
                    Console.WriteLine(tmp & Info)
                End If
                ' Convert.ToInt32 of the comparison adds 1 only for error entries; this runs even
                ' when ErrLog is Nothing.
                errCount += Convert.ToInt32(LoginfoType.Equals(eLogInfoType.error))
            Catch ex As Exception
                MsgBox(TT.GetText(56000))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Walks the stack from this method outward, one line per frame. It stops at the first method
    ''' named OnClick, so the trace ends at the UI handler that started the action; without such a
    ''' frame it runs to the outermost frame. Every line starts with CRLF and three spaces, so the
    ''' result begins with a line break. The first line describes getCallstack itself, e.g. "m_Tools
    ''' --&gt; internal static getCallstack() as System.String".
    ''' </summary>
    Friend Function getCallstack() As String
        Dim result As String = String.Empty
        Dim st As StackTrace = New StackTrace()
        Dim sf As StackFrame() = st.GetFrames()

        For Each item As StackFrame In sf
            If item.GetMethod().Name.Equals("OnClick") Then
                Exit For
            End If
            Dim sMethod As String = GetStackFrameInfo(item)
            Dim sClass As String = item.GetMethod().DeclaringType.Name
            result &= CRLF & "   " & sClass & " --> " & sMethod
        Next
        Return result
    End Function
    ''' <summary>
    ''' Builds a C#-style signature in this order: an access word (private, public, protected or
    ''' internal; combined access such as protected-internal gets none), "static" for shared
    ''' methods, the name, the parameters, and "as" plus the return type unless it is Void.
    ''' Constructors are not MethodInfo, so they are treated as Void.
    ''' </summary>
    Private Function GetStackFrameInfo(sf As StackFrame) As String
        Dim sParamLine As String
        Dim mb As MethodBase
        Dim r As Type
        Dim result As String = String.Empty
        mb = sf.GetMethod()

        If mb.IsPrivate Then
            result &= "private "
        ElseIf mb.IsPublic Then
            result &= "public "
        ElseIf mb.IsFamily Then
            result &= "protected "
        ElseIf mb.IsAssembly Then
            result &= "internal "
        End If
        If mb.IsStatic Then
            result &= "static "
        End If
        ' method name
        result &= mb.Name & "("

        ' method parameters
        Dim sParams As ParameterInfo() = sf.GetMethod().GetParameters()
        sParamLine = String.Empty
        For Each pi As ParameterInfo In sParams
            ' Each entry starts with ", ", and a by-value parameter leaves the ref slot empty. An
            ' Integer parameter named ID becomes ",  Int32 ID", and a ByRef String parameter named
            ' Result gives ", ref String& Result".
            sParamLine &= String.Format(", {0} {1} {2}", If(pi.ParameterType.IsByRef, "ref", ""), pi.ParameterType.Name, pi.Name)
        Next
        ' trim first comma+space
        If sParamLine.Length > 2 Then
            result &= sParamLine.Substring(2)
        End If
        r = If(TypeOf mb Is MethodInfo, DirectCast(mb, MethodInfo).ReturnType, GetType(System.Void))
        result &= ") " & If(r.ToString().Equals("System.Void"), "", "as " & r.ToString())

        Return result
    End Function

    Public Enum eLiveReportImageFilter
        Undefined = -1
        DefaultPicture = 0
        AllPictures = 1
        NoPicture = 2
    End Enum

#Region "NMEA"

    ''' <summary>
    ''' Asks the listener each time; nothing is cached.
    ''' </summary>
    Friend ReadOnly Property NMEAIsConnected As Boolean
        Get
            Dim connection As Boolean
            connection = NMEA_Stuff.nmea.isListening()
            Return connection
        End Get
    End Property

#End Region

#Region "use_DTR"
    ''' <summary>
    ''' Both sides are lowered before the search, so with enableDTR "COM1,com3" the port "COM3"
    ''' matches and useDTR returns True. Spaces after the commas would become part of the names.
    ''' </summary>
    Friend Function useDTR(ByVal portname As String) As Boolean
        Return Array.IndexOf(Of String)(enableDTR.ToLower.Split(","c), portname.ToLower) >= 0
    End Function
#End Region

    ''' <summary>
    ''' IDs of 0 or below return a fresh empty object without touching the table.
    ''' </summary>
    <Obsolete>
    Friend Function GetMiniMaxi(ID As Integer) As DC_MiniMaxi
        Dim Minmax As New DC_MiniMaxi
        If ID > 0 Then
            Minmax = CType(db.ht_MiniMaxi.Item(ID), DC_MiniMaxi)
        End If
        Return Minmax
    End Function
    ''' <summary>
    ''' Positive IDs go straight to the parameter table; 0 and negative IDs return a new empty
    ''' object.
    ''' </summary>
    Friend Function GetParameter(ParamID As Integer) As DV_Parameter
        If ParamID > 0 Then
            Return CType(db.ht_Parameter.Item(ParamID), DV_Parameter)
        Else
            Return New DV_Parameter
        End If
    End Function
    ''' <summary>
    ''' Scans the table linearly, in its enumeration order, for the first entry whose name matches
    ''' exactly, case-sensitive. With no match a new empty object comes back, so callers never
    ''' receive Nothing.
    ''' </summary>
    Friend Function GetParameter(PName As String) As DV_Parameter
        Dim par As New DV_Parameter
        For Each Key1 In db.ht_Parameter.Keys
            Dim tmp As DV_Parameter = CType(db.ht_Parameter.Item(Key1), DV_Parameter)
            If tmp.PName = PName Then
                par = tmp
                Exit For
            End If
        Next
        Return par
    End Function
    ''' <summary>
    ''' Unknown IDs give a new empty engine rather than Nothing.
    ''' </summary>
    Friend Function GetEngine(EngineID As Integer) As DC_Engine
        If db.ht_Engines.ContainsKey(EngineID) Then
            Return CType(db.ht_Engines.Item(EngineID), DC_Engine)
        Else
            Return New DC_Engine
        End If
    End Function
    ''' <summary>
    ''' Describes the selected device as an active camera: the stream URL goes into Name and the
    ''' device name into Comment. Returns Nothing when no device is selected.
    ''' </summary>
    Friend Function getGoFreeCamera() As DC_Camera
        If SelectedMFD IsNot Nothing Then
            Return New DC_Camera With {
                .Active = eActive.Aktiv,
                .Comment = SelectedMFD.Name,
                .Name = SelectedMFD.getRtspUrl,
                .Type = eCameraType.GoFreeDevice}
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Refreshes the main form's video device list, then adds a TCP listener at the device's IP and
    ''' NMEA port, labelled with the device's text form.
    ''' </summary>
    Friend Sub ConnectGoFreeRTSP()
        If SelectedMFD IsNot Nothing Then
            MainForm.InitVideoDevices()
            NMEA_Stuff.nmea.addTcpListener(0, IPAddress.Parse(SelectedMFD.IP), SelectedMFD.getPort(eService.NMEA), SelectedMFD.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Attaches the main form's handlers before the JSON connection is opened, so open and close
    ''' events raised during opening reach it. It then sets up video and the NMEA listener via
    ''' ConnectGoFreeRTSP, then screen mirroring. When ConnectNMEA is True, a TCP listener is added
    ''' with the same arguments ConnectGoFreeRTSP used. SelectedMFD must be set.
    ''' </summary>
    Friend Sub ConnectMFD(ConnectNMEA As Boolean)
        AddHandler SelectedMFD.JsonConnectionClosed, AddressOf MainForm.Handle_JsonConnectionClosed
        AddHandler SelectedMFD.JsonConnectionOpened, AddressOf MainForm.Handle_JsonConnectionOpened
        SelectedMFD.openJsonConnection()
        ConnectGoFreeRTSP()
        SelectedMFD.InitializeScreenMirrorProtocol()
        ' Setting Nothing makes the LastMFD getter see an empty cache and reload the stored name.
        ' The setter therefore compares against the database and writes only when the name really
        ' changed.
        _LastMFD = Nothing
        LastMFD = SelectedMFD.Name
        If ConnectNMEA Then
            NMEA_Stuff.nmea.addTcpListener(0, IPAddress.Parse(SelectedMFD.IP), SelectedMFD.getPort(eService.NMEA), SelectedMFD.ToString)
        End If
        ' Writes the flag and raises UsingGoFreeChanged only if the stored flag was not already
        ' True.
        UsingGoFree = True
    End Sub
    Public Delegate Sub GoFreeReconnectHandler()
    ''' <summary>
    ''' Callable from any thread. Off the UI thread it re-enters itself through Invoke, which blocks
    ''' until the main form's thread has run ConnectMFD(True).
    ''' </summary>
    Friend Sub GoFreeReconnect()
        If MainForm.InvokeRequired Then
            Dim del As New GoFreeReconnectHandler(AddressOf GoFreeReconnect)
            MainForm.Invoke(del)
        Else
            ConnectMFD(True)
        End If
    End Sub
    ''' <summary>
    ''' Marshals to the UI thread like GoFreeReconnect. Handlers are removed before the device
    ''' disconnects, so its close event no longer reaches the main form. Then NMEA stops, the mirror
    ''' form is disposed, the video list is rebuilt and UsingGoFree is stored as False. Without a
    ''' selected device it does nothing.
    ''' </summary>
    Friend Sub DisconnectMFD()
        If MainForm.InvokeRequired Then
            Dim del As New GoFreeReconnectHandler(AddressOf DisconnectMFD)
            MainForm.Invoke(del)
        Else
            If SelectedMFD IsNot Nothing Then
                RemoveHandler SelectedMFD.JsonConnectionClosed, AddressOf MainForm.Handle_JsonConnectionClosed
                RemoveHandler SelectedMFD.JsonConnectionOpened, AddressOf MainForm.Handle_JsonConnectionOpened
                NMEA_Stuff.DisconnectNMEA()
                SelectedMFD.Disconnect()
                DisposeObject(MFDVideoForm)
                MFDVideoForm = Nothing
                MainForm.InitVideoDevices()
                UsingGoFree = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' The setter compares with the getter, which loads the row first if needed, so writing an
    ''' unchanged address costs no database update.
    ''' </summary>
    Friend Property GoFreePreferredMacAddress As String
        Get
            If _GoFreePreferredMacAddress.ID = 0 Then
                _GoFreePreferredMacAddress = db.DK_Config.GetConfig(TConfig.GoFreePreferredMacAddress)
            End If
            Return _GoFreePreferredMacAddress.S
        End Get
        Set(ByVal value As String)
            If GoFreePreferredMacAddress <> value Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.GoFreePreferredMacAddress)
                tmp.S = value
                db.DK_Config.Update(tmp)
                _GoFreePreferredMacAddress = tmp
            End If
        End Set
    End Property

    ''' <summary>
    ''' The flag lives in the integer column of the UsingGoFree config row, and the last device name
    ''' in its string column; the first read fills both caches. The setter writes only on a real
    ''' change and then raises UsingGoFreeChanged.
    ''' </summary>
    Friend Property UsingGoFree As Boolean
        Get
            If Not _UsingGoFree.HasValue Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.UsingGoFree)
                _LastMFD = tmp.S
                _UsingGoFree = tmp.I = 1
            End If
            Return _UsingGoFree.Value
        End Get
        Set(ByVal value As Boolean)
            If UsingGoFree <> value Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.UsingGoFree)
                tmp.I = Convert.ToInt32(value)
                db.DK_Config.Update(tmp)
                _UsingGoFree = value
                RaiseEvent UsingGoFreeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Re-reads the config row on every get. An ID the system does not know is logged, and the last
    ''' good zone is returned, at first the converter's default. The setter does nothing without a
    ''' config row. It updates the cache and the converter's global default only when the update
    ''' reports at least one changed row.
    ''' </summary>
    Friend Property DefaultTimeZone As TimeZoneInfo
        Get
            Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.DefaultTimeZone)
            If tmp.ID > 0 Then
                Try
                    _DefaultTimeZone = TimeZoneInfo.FindSystemTimeZoneById(tmp.S)
                Catch ex As Exception
                    LogInfo("getDefaultTimeZone: " & ex.Message, eLogInfoType.error)
                End Try
            End If
            Return _DefaultTimeZone
        End Get
        Set(ByVal value As TimeZoneInfo)
            Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.DefaultTimeZone)
            If tmp.ID > 0 Then
                tmp.S = value.Id
                If db.DK_Config.Update(tmp) > 0 Then
                    _DefaultTimeZone = value
                    OBLEVIO.DBConnector.converter.defaultTimeZone = _DefaultTimeZone
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter re-reads the row on every access and falls back to the cached value when there is
    ''' no row. The setter ignores empty values and skips values equal to the cache or the stored
    ''' text. It updates the cache only after a successful write.
    ''' </summary>
    Friend Property ShortTripconUrl As String
        Get
            Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.ShortTripconUrl)
            If tmp.ID > 0 Then
                Try
                    _ShortTripConUrl = tmp.S
                Catch ex As Exception
                    LogInfo("getShortTripconUrl: " & ex.Message, eLogInfoType.error)
                End Try
            End If
            Return _ShortTripConUrl
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If _ShortTripConUrl <> value Then
                    Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.ShortTripconUrl)
                    If tmp.ID > 0 Then
                        If tmp.S <> value Then
                            tmp.S = value
                            If db.DK_Config.Update(tmp) > 0 Then
                                _ShortTripConUrl = value
                            End If
                        End If
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the live page link from the MD5 hex of the live report serial number, asks the
    ''' shortener for a short form, and stores it through ShortTripconUrl. An empty serial, an
    ''' invalid link or an empty short form leave the stored URL unchanged.
    ''' </summary>
    Friend Sub updateLivetornUrl()
        Dim sn As String = lic.getLivereportSerialnumber
        If Not String.IsNullOrEmpty(sn) Then
            Dim link As String = String.Format("https://www.vendor.example/livetoern/styles/main.php?subfolder={0}&slp=1", GetMD5Hash(sn))
            If OBLEVIO.TwitterApi.GoogleUrlShortener.isUrlIsValid(link) Then
                Dim smallUrl As String = OBLEVIO.TwitterApi.GoogleUrlShortener.getShortUrl(link)
                If Not String.IsNullOrEmpty(smallUrl) Then
                    ShortTripconUrl = smallUrl
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The device name is the string column of the same row that holds the UsingGoFree flag. A
    ''' reload here therefore refreshes _UsingGoFree too, and the setter raises the same
    ''' UsingGoFreeChanged event. While the stored name is empty, every get goes to the database.
    ''' </summary>
    Friend Property LastMFD As String
        Get
            If _LastMFD = String.Empty Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.UsingGoFree)
                _LastMFD = tmp.S
                _UsingGoFree = tmp.I = 1
            End If
            Return _LastMFD
        End Get
        Set(value As String)
            If LastMFD <> value Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.UsingGoFree)
                tmp.S = value
                db.DK_Config.Update(tmp)
                _LastMFD = value
                RaiseEvent UsingGoFreeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazy like the other cached rows. The setter swaps in the new row only when the update
    ''' reports a changed row, so a failed write leaves the old value in the cache.
    ''' </summary>
    Friend Property TankVolumeInputType As Integer
        Get
            If _TankVolumeInputType.ID = 0 Then
                _TankVolumeInputType = db.DK_Config.GetConfig(TConfig.TankVolumeInputType)
            End If
            Return _TankVolumeInputType.I
        End Get
        Set(ByVal value As Integer)
            If TankVolumeInputType <> value Then
                Dim lres As DV_Config = db.DK_Config.GetConfig(TConfig.TankVolumeInputType)
                lres.I = value
                If db.DK_Config.Update(lres) > 0 Then
                    _TankVolumeInputType = lres
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when the licence allows the module, or while TCBasis_NMEABlocked is False. All three
    ''' TestModule properties share that flag, so clearing it opens GPS, NMEA and weather together.
    ''' </summary>
    Friend ReadOnly Property TestModuleGPS As Boolean
        Get
            Return (lic.AllowGPS OrElse Not TCBasis_NMEABlocked)
        End Get
    End Property
    Friend ReadOnly Property TestModuleNMEA As Boolean
        Get
            Return (lic.AllowNMEA OrElse Not TCBasis_NMEABlocked)
        End Get
    End Property
    Friend ReadOnly Property TestModuleWetter As Boolean
        Get
            Return (lic.AllowWeather OrElse Not TCBasis_NMEABlocked)
        End Get
    End Property

    Private _LogCalcGPSModFaktor As Integer = 15

    ''' <summary>
    ''' Values outside 1 to 600 are ignored and the old value stays; e.g. 0 or 601 leave the default
    ''' 15.
    ''' </summary>
    Friend Property LogCalcGPSModFaktor As Integer
        Get
            Return _LogCalcGPSModFaktor
        End Get
        Set(value As Integer)
            If value >= 1 And value <= 600 Then
                _LogCalcGPSModFaktor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter writes when nothing was loaded yet or the value differs. The first set therefore
    ''' always writes and raises EnableOnScreenKeyboardChanged, even if the database already held
    ''' that value.
    ''' </summary>
    Friend Property EnableOnScreenKeyboard As Boolean
        Get
            If Not _EnableOnScreenKeyboard.HasValue Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.EnableOnScreenKeyboard)
                _EnableOnScreenKeyboard = tmp.I = 1
            End If
            Return _EnableOnScreenKeyboard.Value
        End Get
        Set(ByVal value As Boolean)
            If Not _EnableOnScreenKeyboard.HasValue OrElse value <> _EnableOnScreenKeyboard.Value Then
                Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.EnableOnScreenKeyboard)
                tmp.I = Convert.ToInt32(value)
                db.DK_Config.Update(tmp)
                _EnableOnScreenKeyboard = value
                RaiseEvent EnableOnScreenKeyboardChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' No caching: each get asks the config store. The setter refreshes the main form's distance
    ''' display only when setUnitDistance returns True.
    ''' </summary>
    Friend Property UnitDistance As eLabelID
        Get
            Return db.DK_Config.getUnitDistance
        End Get
        Set(ByVal value As eLabelID)
            If (db.DK_Config.setUnitDistance(value)) Then
                MainForm.refreshDistanceUnit()
            End If
        End Set
    End Property

    ''' <summary>
    ''' These unit properties pass straight through to the config store, with no cache and no UI
    ''' refresh.
    ''' </summary>
    Friend Property UnitSpeed As eLabelID
        Get
            Return db.DK_Config.getUnitSpeed
        End Get
        Set(ByVal value As eLabelID)
            db.DK_Config.setUnitSpeed(value)
        End Set
    End Property
    Friend Property UnitTemperatur As eLabelID
        Get
            Return db.DK_Config.getUnitTemperature
        End Get
        Set(ByVal value As eLabelID)
            db.DK_Config.setUnitTemperature(value)
        End Set
    End Property
    Friend Property UnitBaroPressure As eLabelID
        Get
            Return db.DK_Config.getUnitLuftdruck
        End Get
        Set(ByVal value As eLabelID)
            db.DK_Config.setUnitLuftdruck(value)
        End Set
    End Property
    Friend Property UnitWaterDepth As eLabelID
        Get
            Return db.DK_Config.getUnitWassertiefe
        End Get
        Set(ByVal value As eLabelID)
            db.DK_Config.setUnitWassertiefe(value)
        End Set
    End Property
    ''' <summary>
    ''' The factor from metres to the chosen water depth unit: fathoms, feet, or 1 for metres.
    ''' </summary>
    Friend Function MToUnitWaterDepth() As Double
        Dim unit As eLabelID = UnitWaterDepth
        ' Example: 10 m gives 10 × 3.2808 ≈ 32.8 in feet and 10 × 0.5468 ≈ 5.47 in fathoms.
        Return If(unit = eLabelID.fathom, MToFaden, If(unit = eLabelID.feet, MToFt, 1.0))
    End Function
    Friend Property UnitWindspeed As eLabelID
        Get
            Return db.DK_Config.getUnitWindspeed
        End Get
        Set(ByVal value As eLabelID)
            db.DK_Config.setUnitWindspeed(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the whole row: the integer column is the auto-correction flag and the float column
    ''' is the height.
    ''' </summary>
    Friend ReadOnly Property GetBarometerHeightNN As DV_Config
        Get
            If _BarometerHeightNN.ID = 0 Then
                _BarometerHeightNN = db.DK_Config.GetConfig(TConfig.BarometerHeightNN)
            End If
            Return _BarometerHeightNN
        End Get
    End Property

    ''' <summary>
    ''' Writes both values in one update and replaces the cache whether or not the update succeeded.
    ''' </summary>
    Friend Sub SetBarometerHeightNN(EnableAutoCorrektion As Boolean, BarometerHeightNN As Double)
        Dim tmp As DV_Config = db.DK_Config.GetConfig(TConfig.BarometerHeightNN)
        tmp.I = Convert.ToInt32(EnableAutoCorrektion)
        tmp.F = BarometerHeightNN
        db.DK_Config.Update(tmp)
        _BarometerHeightNN = tmp
    End Sub

    ''' <summary>
    ''' Dashes are removed from both sides and case is ignored, so "AB-CD" matches a stored "abcd".
    ''' Only when that fails and the stored code is not empty is the alternate code from Systemcode
    ''' tried the same way. Empty or Nothing input gives False.
    ''' </summary>
    Friend ReadOnly Property IsValidSystemCode(Syscode As String) As Boolean
        Get
            Dim result As Boolean = False
            If Not String.IsNullOrEmpty(Syscode) Then
                Syscode = Syscode.Replace("-", "")
                If String.Compare(SystemCode.Replace("-", ""), Syscode, True) = 0 Then
                    result = True
                End If
                If Not result AndAlso Not String.IsNullOrEmpty(SystemCode) Then
                    If String.Compare(New OBLEVIO.Systemcode().getWin7SystemCode.Replace("-", ""), Syscode, True) = 0 Then
                        result = True
                    End If
                End If
            End If
            Return result
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ' Temperatur
    ' -------------------------------------------------------------------------
    Friend Function CelsiusToFahrenheit(ByVal Celsius As Double) As Double
        ' e.g. 20 °C → 68 °F.
        Return Celsius * 1.8 + 32.0
    End Function
    Friend Function FahrenheitToCelsius(ByVal Fahrenheit As Double) As Double
        ' e.g. 212 °F → 100 °C.
        Return ((Fahrenheit - 32.0) * 5.0) / 9.0
    End Function

#Region "Windspeed"
    ''' <summary>
    ''' Maps a wind speed in knots to Beaufort using the standard knot limits. Each lower limit
    ''' belongs to the higher force: 11 kn gives 4, 10.9 kn gives 3, and 64 kn and above give 12.
    ''' </summary>
    Friend Function WindToBft(Value As Double) As Integer
        Dim result As Integer = 0
        If Value < 1 Then
            result = 0
        ElseIf Value < 4 Then
            result = 1
        ElseIf Value < 7 Then
            result = 2
        ElseIf Value < 11 Then
            result = 3
        ElseIf Value < 17 Then
            result = 4
        ElseIf Value < 22 Then
            result = 5
        ElseIf Value < 28 Then
            result = 6
        ElseIf Value < 34 Then
            result = 7
        ElseIf Value < 41 Then
            result = 8
        ElseIf Value < 48 Then
            result = 9
        ElseIf Value < 56 Then
            result = 10
        ElseIf Value < 64 Then
            result = 11
        Else
            result = 12
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns a knot value inside each Beaufort band, e.g. 4 → 14 kn, and every force from 0 to 12
    ''' maps back to itself through WindToBft. Anything outside 0 to 12 is returned as the number
    ''' itself.
    ''' </summary>
    Friend Function BftTokn(Value As Integer) As Double
        Dim result As Double = 0
        Select Case Value
            Case 0
                result = 0.5
            Case 1
                result = 2.5
            Case 2
                result = 5.5
            Case 3
                result = 9
            Case 4
                result = 14
            Case 5
                result = 19.5
            Case 6
                result = 25
            Case 7
                result = 31
            Case 8
                result = 37.5
            Case 9
                result = 44.5
            Case 10
                result = 52
            Case 11
                result = 60
            Case 12
                result = 70
            Case Else
                result = Value
        End Select
        Return result
    End Function

    ''' <summary>
    ''' True wind speed from the apparent wind speed Vw at angle aw off the bow and the speed over
    ''' ground SoG, all speeds in one unit. The boat's speed is removed from the component along the
    ''' bow axis. Example: Vw 10, aw 90, SoG 6 gives √(100 + 36) ≈ 11.66; Vw 10, aw 0, SoG 6 gives
    ''' 4.
    ''' </summary>
    Friend Function CalculateSpeedWindWahr(SoG As Double, Vw As Double, aw As Double) As Double
        Dim result As Double = System.Math.Sqrt(Math.Pow(Math.Sin(DegToRad(aw)) * Vw, 2) + Math.Pow(Math.Cos(DegToRad(aw)) * Vw - SoG, 2))
        Return result
    End Function

    ''' <summary>
    ''' Arctangent of the cross component over the along component, so the result lies between -90
    ''' and 90 degrees; CalculateKursWindWahr folds it into a full circle. A zero denominator
    ''' returns aw unchanged.
    ''' </summary>
    Private Function CalculateKursWindWahrFormel(SoG As Double, Vw As Double, aw As Double) As Double
        Dim result As Double
        Dim NennerWahr As Double = Math.Cos(DegToRad(aw)) * Vw - SoG
        If NennerWahr <> 0 Then
            result = RadToDeg(Math.Atan(Math.Sin(DegToRad(aw)) * Vw / (NennerWahr)))
        Else
            result = aw
        End If
        Return result
    End Function
    ''' <summary>
    ''' Folds the ±90° angle using the side of aw and the sign of the arctangent, adds the ship's
    ''' heading, and wraps once past 360. Example: SoG 6, Vw 10, aw 90 → atan(10 / -6) = -59.04° →
    ''' 180 + CInt(-59.04) = 121 → with heading 270 this becomes 391 → 31.
    ''' </summary>
    Friend Function CalculateKursWindWahr(SoG As Double, Vw As Double, aw As Double, ShipDirection As Integer) As Integer
        Dim SpeedWindWahr As Double = CalculateSpeedWindWahr(SoG, Vw, aw)
        Dim result As Integer
        Dim KursWindWahr As Double = CalculateKursWindWahrFormel(SoG, Vw, aw)
        If aw <= 180.0 Then
            If KursWindWahr >= 0.0 Then
                result = CInt(KursWindWahr)
            Else
                result = 180 + CInt(KursWindWahr)
            End If
        Else
            If KursWindWahr >= 0.0 Then
                result = 180 + CInt(KursWindWahr)
            Else
                result = 360 + CInt(KursWindWahr)
            End If
        End If
        result += ShipDirection
        ' One subtraction suffices while ShipDirection stays within 0 to 359.
        If result >= 360 Then
            result -= 360
        End If
        Return result
    End Function

    ''' <summary>
    ''' Apparent wind from true wind by the law of cosines, with 180 − aw between the two vectors.
    ''' Example: Vw 4, aw 0, SoG 6 gives √(16 + 36 + 48) = 10, the reverse of the true-wind example.
    ''' </summary>
    Friend Function CalculateSpeedWindSchein(SoG As Double, Vw As Double, aw As Double) As Double
        Dim result As Double = Math.Sqrt(Math.Pow(Vw, 2) + (Math.Pow(SoG, 2) - 2 * Vw * SoG * Math.Cos(DegToRad(180.0 - aw))))
        Return result
    End Function

    ''' <summary>
    ''' Differs from the true-wind formula only by adding SoG in the along component.
    ''' </summary>
    Private Function CalculateKursWindScheinFormel(SoG As Double, Vw As Double, aw As Double) As Double
        Dim result As Double
        Dim NennerSchein As Double = Math.Cos(DegToRad(aw)) * Vw + SoG
        If NennerSchein <> 0 Then
            result = RadToDeg(Math.Atan(Math.Sin(DegToRad(aw)) * Vw / NennerSchein))
        Else
            result = aw
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same folding as CalculateKursWindWahr but without a heading, so the result is an angle
    ''' relative to the bow, from 0 to 359.
    ''' </summary>
    Friend Function CalculateKursWindSchein(SoG As Double, Vw As Double, aw As Double) As Integer
        Dim SpeedWindSchein As Double = CalculateSpeedWindSchein(SoG, Vw, aw)
        Dim result As Integer
        Dim KursWindSchein As Double = CalculateKursWindScheinFormel(SoG, Vw, aw)
        If aw <= 180.0 Then
            If KursWindSchein >= 0.0 Then
                result = CInt(KursWindSchein)
            Else
                result = 180 + CInt(KursWindSchein)
            End If
        Else
            If KursWindSchein >= 0.0 Then
                result = 180 + CInt(KursWindSchein)
            Else
                result = 360 + CInt(KursWindSchein)
            End If
        End If
        Return result
    End Function


#End Region

    ' -------------------------------------------------------------------------
    ' Rad und Grad
    ' -------------------------------------------------------------------------
    Private Function RadToDeg(ByVal Radian As Double) As Double
        ' Private twins of Grad and Bogenmass below.
        Return (Radian / Math.PI) * 180.0
    End Function
    Private Function DegToRad(ByVal Degree As Double) As Double
        Return (Degree / 180.0) * Math.PI
    End Function

#Region "N/S/E/W"
    ''' <summary>
    ''' Negative latitudes get the text GetRichtung uses for index 8 (180°), and zero and positive
    ''' ones get the text for index 0 (0°); NaN gives an empty string.
    ''' </summary>
    Friend Function getLatitudeUnit(ByVal latitude As Double) As String
        Dim result As String
        If Double.IsNaN(latitude) Then
            result = String.Empty
        ElseIf latitude < 0.0 Then
            result = TT.GetText(49958)
        Else
            result = TT.GetText(49950)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Uses the index 12 (270°) text for negative values and the index 4 (90°) text otherwise.
    ''' </summary>
    Friend Function getLongitudeUnit(ByVal longitude As Double) As String
        Dim result As String
        If Double.IsNaN(longitude) Then
            result = String.Empty
        ElseIf longitude < 0.0 Then
            result = TT.GetText(49962)
        Else
            result = TT.GetText(49954)
        End If
        Return result
    End Function
#End Region

    ''' <summary>
    ''' Centres within the primary working area size and clamps negatives to 0, so an oversized form
    ''' keeps its top-left corner on screen. Example: area 1920×1040 and form 800×600 → (560, 220).
    ''' </summary>
    Friend Function GetLocationToCenterForm(frm As Form) As Point
        Dim result As New Point(
            (My.Computer.Screen.WorkingArea.Width - frm.Width) \ 2,
            (My.Computer.Screen.WorkingArea.Height - frm.Height) \ 2
            )
        If result.X < 0 Then result.X = 0
        If result.Y < 0 Then result.Y = 0
        Return result
    End Function

#Region "Hilfe"
    ''' <summary>
    ''' Opens the manual through the shell's default handler. A start failure shows a dialog with
    ''' the path and message; a missing file shows a message box naming the path looked for.
    ''' </summary>
    Friend Sub OpenHelpFile(hc As eHelpContext)
        Dim HelpFile As String = GetHelpfile()
        If File.Exists(HelpFile) Then
            Try
                Process.Start(HelpFile)
            Catch ex As Exception
                DialogBox.Show(String.Format(TT.GetText(56001) & CRLF & CRLF & ex.Message, HelpFile), MainForm.DlgStyle_Error, 0, 0)
            End Try
        Else
            MsgBox(TT.GetText(56002) & String.Format("{0}{1}", CRLF, HelpFile))
        End If
    End Sub
    ''' <summary>
    ''' Prefers Manual.pdf beside the program, else Anwenderhandbuch.pdf. The second path is
    ''' returned even if that file does not exist, so the missing-file message can show it.
    ''' </summary>
    Private Function GetHelpfile() As String
        Dim result As String = Path.Combine(AppPath(False), "Manual.pdf")
        If Not File.Exists(result) Then
            result = Path.Combine(AppPath(False), "Anwenderhandbuch.pdf")
        End If
        Return result
    End Function
    ''' <summary>
    ''' Modal; disposed as soon as it closes.
    ''' </summary>
    Friend Sub OpenQuickstartInfo()
        Dim frm As New frm_QuickStart With {.Owner = MainForm, .StartPosition = FormStartPosition.CenterParent}
        frm.ShowDialog()
        DisposeObject(frm)
    End Sub
    ''' <summary>
    ''' Link must occur in Text: the clickable area is its first occurrence, starting at
    ''' Text.IndexOf(Link) for Link.Length characters. An empty Link leaves nothing clickable.
    ''' </summary>
    Friend Sub ShowAppMissing(Title As String, Text As String, Link As String)
        Dim frm As New frm_ApplicationMissing
        frm.Text = Title
        frm.Owner = MainForm
        frm.StartPosition = FormStartPosition.CenterParent
        frm.Target = Link
        frm.LinkLabel1.Text = Text
        If Link <> String.Empty Then
            frm.LinkLabel1.LinkArea = New LinkArea(Text.IndexOf(Link), Link.Length)
        Else
            frm.LinkLabel1.LinkArea = New LinkArea(0, 0)
        End If
        frm.ShowDialog()
        DisposeObject(frm)
        frm = Nothing
    End Sub
#End Region

    Friend Function GetBeep(Freq As Integer, Dur As Integer, Optional pause As Integer = 0) As GD.TBeep
        Return New GD.TBeep With {.dur = Dur, .freq = Freq, .pause = pause}
    End Function

    ''' <summary>
    ''' Writes five embedded marker images into TargetDir, creating the folder first and skipping
    ''' each file that already exists. The file extension comes from text 49907, while the data is
    ''' always PNG. Resource names are built from the main form's namespace, so the images must be
    ''' embedded under that root namespace. An empty TargetDir does nothing.
    ''' </summary>
    Friend Sub ExportGoogleImages(TargetDir As String)
        If TargetDir <> String.Empty Then
            If Not Directory.Exists(TargetDir) Then
                Directory.CreateDirectory(TargetDir)
            End If
            ' Makes sure file names can be appended directly.
            If Not TargetDir.EndsWith("\") Then
                TargetDir &= "\"
            End If
            ' Image.Save hands the path to GDI+ as it is (Mono maps no backslashes there): the full path.
            TargetDir = Path.GetFullPath(TargetDir)
            Dim Ass As Assembly = Assembly.GetExecutingAssembly
            If Not File.Exists(TargetDir & "Autolog." & TT.GetText(49907)) Then
                Dim img As Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & ".Autolog.png"))
                img.Save(TargetDir & "Autolog." & TT.GetText(49907), Imaging.ImageFormat.Png)
                DisposeObject(img)
            End If
            If Not File.Exists(TargetDir & "Between." & TT.GetText(49907)) Then
                Dim img As Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & ".Between.png"))
                img.Save(TargetDir & "Between." & TT.GetText(49907), Imaging.ImageFormat.Png)
                DisposeObject(img)
            End If
            If Not File.Exists(TargetDir & "Logentry." & TT.GetText(49907)) Then
                Dim img As Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & ".LogEntry.png"))
                img.Save(TargetDir & "Logentry." & TT.GetText(49907), Imaging.ImageFormat.Png)
                DisposeObject(img)
            End If
            If Not File.Exists(TargetDir & "Start." & TT.GetText(49907)) Then
                Dim img As Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & ".Start.png"))
                img.Save(TargetDir & "Start." & TT.GetText(49907), Imaging.ImageFormat.Png)
                DisposeObject(img)
            End If
            If Not File.Exists(TargetDir & "Ziel." & TT.GetText(49907)) Then
                Dim img As Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & ".Ziel.png"))
                img.Save(TargetDir & "Ziel." & TT.GetText(49907), Imaging.ImageFormat.Png)
                DisposeObject(img)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the time in UTC as yyyyMMddHHmmss plus a signed whole-hour offset. Example: local
    ''' 14:30 at UTC+2 gives 12:30 in the text and "+2"; a +5:30 zone gives "+5". With IsUTC, the
    ''' time is formatted unchanged and the offset is "+0". ToUniversalTime treats a Date of
    ''' unspecified kind as local.
    ''' </summary>
    Friend Sub DateTimeToMyTime(Zeit As Date, ByRef ResultTime As String, ByRef TimeDiff As String, Optional IsUTC As Boolean = False)
        If IsUTC Then
            ResultTime = Format(Zeit, "yyyyMMddHHmmss")
            TimeDiff = "+0"
        Else
            ResultTime = Format(Zeit.ToUniversalTime, "yyyyMMddHHmmss")
            Dim Diff As Integer = GetTimeDiffHour(Zeit)
            If Diff >= 0 Then
                TimeDiff = "+" & Diff.ToString
            Else
                TimeDiff = Diff.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each crew member of the trip, picks the job valid at FromDZ. It hands crew ID, person,
    ''' crew job, job, skipper flag and special-job flag to SharedVar.JobInfo.SelectItem.
    ''' </summary>
    Friend Function InitPersons(lt As DV_Trip, FromDZ As Date) As List(Of TPersonDetail)
        Dim result As New List(Of TPersonDetail)
        Dim CrewList As List(Of DV_Crew) = db.DK_Crew.GetListeCrew(lt.ID)
        Dim PersonID As Integer
        Dim IsSkipper As Boolean
        Dim JobID As Integer
        Dim HasSpecialJob As Boolean
        Dim CrewJobID As Integer
        For i As Integer = 0 To CrewList.Count - 1
            PersonID = CrewList(i).Person.ID
            IsSkipper = PersonID = lt.Skipper.ID
            JobID = 0
            HasSpecialJob = False
            CrewJobID = 0
            For Each CrewJob As DV_Job In CrewList(i).Job
                ' Jobs starting at or before FromDZ qualify. Later matches in list order overwrite
                ' earlier ones, so the last qualifying job wins; a job starting one second after
                ' FromDZ is ignored.
                If CrewJob.FromDZ.Subtract(FromDZ).TotalSeconds <= 0 Then
                    CrewJobID = CrewJob.ID
                    JobID = CrewJob.Job.ID
                    HasSpecialJob = CrewJob.Job.LabelID = 171
                End If
            Next
            SharedVar.JobInfo.SelectItem(CrewList(i).ID, PersonID, CrewJobID, JobID, IsSkipper, HasSpecialJob)
        Next
        Return result
    End Function

    ''' <summary>
    ''' First character of the current culture's decimal separator, e.g. ',' under German and '.'
    ''' under English.
    ''' </summary>
    Friend ReadOnly Property DecSep As Char
        Get
            Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        End Get
    End Property

#Region "Strings"
    ''' <summary>
    ''' Transliterates German umlauts and ß to ASCII pairs, e.g. "Größe" → "Groesse".
    ''' </summary>
    Friend Function ConvertUml(Satz As String) As String
        Satz = Satz.Replace("ä", "ae")
        Satz = Satz.Replace("Ä", "Ae")
        Satz = Satz.Replace("ö", "oe")
        Satz = Satz.Replace("Ö", "Oe")
        Satz = Satz.Replace("ü", "ue")
        Satz = Satz.Replace("Ü", "Ue")
        Satz = Satz.Replace("ß", "ss")
        Return Satz
    End Function

    ''' <summary>
    ''' NMEA-style checksum: the XOR of the ANSI codes of every character up to the first '*',
    ''' skipping any '$'. Example: "$GPGLL*" XORs G, P, G, L, L and returns "50". Without a '*', the
    ''' whole string counts.
    ''' </summary>
    Friend Function GetChecksum(sentence As String) As String
        Dim checksum As Integer
        For Each c As Char In sentence
            Select Case c
                Case "$"c
                    Continue For
                Case "*"c
                    Exit For
            End Select
            checksum = checksum Xor Asc(c)
        Next
        Return checksum.ToString("X2")
    End Function

    <DebuggerStepThrough>
    Friend Function myTrim(s As String) As String
        Dim result As String
        If s = String.Empty Then
            result = String.Empty
        Else
            Dim I As Integer
            Dim L As Integer = s.Length - 1
            For I = 0 To L
                If s(I) > " " Then Exit For
            Next
            Dim tmp As String
            If I > L Then
                tmp = ""
            Else
                While s(L) <= " "
                    L -= 1
                End While
                tmp = Mid(s, I + 1, L - I + 1)
            End If
            result = tmp
        End If
        Return result
    End Function
    Friend Function myTrimLeft(S As String) As String
        Dim result As String
        If S = String.Empty Then
            result = String.Empty
        Else
            Dim I As Integer
            Dim L As Integer = S.Length - 1
            For I = 0 To L
                If S(I) > " " Then Exit For
            Next
            result = Mid(S, I + 1)
        End If
        Return result
    End Function
    Friend Function myTrimRight(S As String) As String
        Dim result As String
        If S = String.Empty Then
            result = String.Empty
        Else
            Dim I As Integer
            For I = S.Length To 1 Step -1
                If S(I - 1) > " " Then Exit For
            Next
            result = Left(S, I)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Removes i characters from the end: ("Hello", 2) → "Hel". When i is at least the length, the
    ''' result is Nothing, not ""; empty input gives "".
    ''' </summary>
    Friend Function DelRight(s As String, i As Integer) As String
        Dim result As String
        If s = String.Empty Then
            result = String.Empty
        ElseIf i < s.Length Then
            result = LSet(s, Len(s) - i)
        Else
            result = Nothing
        End If
        Return result
    End Function
    ''' <summary>
    ''' Removes i characters from the start: ("Hello", 2) → "llo"; an i at least the length gives
    ''' Nothing.
    ''' </summary>
    Friend Function DelLeft(s As String, i As Integer) As String
        Dim result As String
        If s = String.Empty Then
            result = String.Empty
        ElseIf i < s.Length Then
            result = s.Remove(0, i)
        Else
            result = Nothing
        End If
        Return result
    End Function
    ''' <summary>
    ''' Writes each character as its two-digit ANSI hex code: "AB" → "4142". Empty input gives "0",
    ''' which NormalizeString rejects as odd-length and turns back into "".
    ''' </summary>
    Friend Function SerializeString(Text As String) As String
        Dim result As String = ""
        If Text <> String.Empty Then
            For I As Integer = 1 To Text.Length
                result &= Asc(Mid(Text, I, 1)).ToString("X2")
            Next
        Else
            result = "0"
        End If
        Return result
    End Function
    ''' <summary>
    ''' Inverse of SerializeString; empty or odd-length input gives "".
    ''' </summary>
    Friend Function NormalizeString(Code As String) As String
        Dim result As String = ""
        If Code <> String.Empty AndAlso Code.Length Mod 2 = 0 Then
            For I As Integer = 1 To Code.Length Step 2
                result &= Chr(Convert.ToInt32(Mid(Code, I, 2), 16))
            Next
        End If
        Return result
    End Function
    ''' <summary>
    ''' Counts non-overlapping occurrences as the number of split pieces minus one: "a" in "banana"
    ''' splits into four pieces and gives 3.
    ''' </summary>
    Friend Function GetStrCount(SearchFor As String, SearchIn As String) As Integer
        Dim arr As String() = Split(SearchIn, SearchFor)
        Dim result As Integer = 0
        If Not IsNothing(arr) Then
            result = arr.GetUpperBound(0)
            arr = New String() {}
        End If
        Return result
    End Function
    ''' <summary>
    ''' Moves the last count characters to the front: ("abcdef", 2) → "efabcd". Counts above the
    ''' length are reduced by the length until they fit, so 8 acts like 2. A count equal to the
    ''' length, 0 or a negative count returns the text unchanged.
    ''' </summary>
    Friend Function StringRotateRight(Value As String, count As Integer) As String
        Dim result As String
        If Not String.IsNullOrEmpty(Value) Then
            While count > Value.Length
                count -= Value.Length
            End While
            If count > 0 Then
                result = (Value.Substring(Value.Length - count) & Value).Substring(0, Value.Length)
            Else
                result = Value
            End If
        Else
            result = String.Empty
        End If
        Return result
    End Function
#End Region

#Region "Validierung"
    ''' <summary>
    ''' An upper-case D followed by exactly six digits, e.g. "D123456".
    ''' </summary>
    Friend Function IsValidCustomersNumber(Kundennummer As String) As Boolean
        Dim pattern As String = "^[D]([0-9]{6})$"
        Return Regex.Match(Kundennummer, pattern).Success
    End Function
    Friend Function IsValidEMail(EMail As String) As Boolean
        Dim pattern As String = "^([0-9a-zA-Z]([-.\w]*[0-9a-zA-Z])*@(([0-9a-zA-Z])+([-\w]*[0-9a-zA-Z])*\.)+[a-zA-Z]{2,9})$"
        Return Regex.Match(EMail, pattern).Success
    End Function
    ''' <summary>
    ''' Five groups of five lower-case hex digits joined by dashes; upper-case letters fail.
    ''' </summary>
    Friend Function IsValidSysCode(SysCode As String) As Boolean
        Dim pattern As String = "^([a-f0-9]{5})-([a-f0-9]{5})-([a-f0-9]{5})-([a-f0-9]{5})-([a-f0-9]{5})$"
        Return Regex.Match(SysCode, pattern).Success
    End Function
    ''' <summary>
    ''' Accepts either the letter format or the all-digit format.
    ''' </summary>
    Friend Function IsValidSerialNumber(sn As String) As Boolean
        Dim result As Boolean
        If IsValidNewSerialNumber(sn) Then
            result = True
        Else
            result = IsValidOldSerialNumber(sn)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Three dash-joined groups of five characters. The first group draws from upper-case letters
    ''' without I, J and O. The other groups draw from a 32-character set of letters and digits that
    ''' leaves out I, O, 0 and 1.
    ''' </summary>
    Friend Function IsValidNewSerialNumber(SerialNumber As String) As Boolean
        Dim pattern As String = "^([ABCDEFGHKLMNPQRSTUVWXYZ]{5})-([QAYXSW2E9DCV3FRT4G8BN5HZU6JM7KLP]{5})-([QAYXSW2E9DCV3FRT4G8BN5HZU6JM7KLP]{5})$"
        Return Regex.Match(SerialNumber, pattern).Success
    End Function
    Friend Function IsValidOldSerialNumber(SerialNumber As String) As Boolean
        Dim pattern As String = "^([0-9]{5})-([0-9]{5})-([0-9]{5})$"
        Return Regex.Match(SerialNumber, pattern).Success
    End Function
    Friend Function IsValidIPAddress(addr As String) As Boolean
        Dim pattern As String = "^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$"
        Dim reg As New Regex(pattern)
        Dim result As Boolean = False
        If addr = "" Then
            result = False
        Else
            result = reg.IsMatch(addr, 0)
        End If
        Return result
    End Function
    ''' <summary>
    ''' A name without extension: two upper-case letters then digits, the second letter naming the
    ''' subject per eNAVTEXCode. Example: "FA12" passes for Navigationswarnungen and for Alle, but
    ''' not for Sturmwarnungen.
    ''' </summary>
    Friend Function IsValidNAVTEXFile(Filename As String, Optional Code As eNAVTEXCode = eNAVTEXCode.Alle) As Boolean
        Dim pattern As String = "^([A-Z]{2}\d+)$"
        Select Case Code
            Case eNAVTEXCode.Navigationswarnungen
                pattern = "^([A-Z]A\d+)$"
            Case eNAVTEXCode.Sturmwarnungen
                pattern = "^([A-Z]B\d+)$"
            Case eNAVTEXCode.Eisberichte
                pattern = "^([A-Z]C\d+)$"
            Case eNAVTEXCode.SAR
                pattern = "^([A-Z]D\d+)$"
            Case eNAVTEXCode.Wetterinformationen
                pattern = "^([A-Z]E\d+)$"
            Case eNAVTEXCode.Lotsendienst
                pattern = "^([A-Z]F\d+)$"
            Case eNAVTEXCode.Sonstige
                pattern = "^([A-Z][G-Z]\d+)$"
        End Select
        Return Regex.Match(Filename, pattern).Success
    End Function
#End Region

    ''' <summary>
    ''' Measures in 10-point Arial on a scratch bitmap. Text wider than length pixels loses one
    ''' character at a time until the text plus "..." fits. Empty text comes back unchanged.
    ''' </summary>
    Friend Function abbreviateText(Text As String, Optional length As Integer = 130) As String
        Dim result As String = Text
        Dim tmp As String = result
        Using fnt As New Font("Arial", 10)
            Using bmp As New Bitmap(length, 50)
                Using g As Graphics = Graphics.FromImage(bmp)
                    If tmp <> String.Empty Then
                        If g.MeasureString(tmp, fnt).Width > length Then
                            Dim suffix As String = ""
                            ' The suffix is set on the first pass, so from then on the width
                            ' tested includes "..."; if every character goes, only "..." is
                            ' returned.
                            While g.MeasureString(tmp & suffix, fnt).Width > length AndAlso tmp <> String.Empty
                                If suffix = "" Then
                                    suffix = "..."
                                End If
                                tmp = tmp.Substring(0, tmp.Length - 1)
                            End While
                            result = tmp & suffix
                        End If
                    End If
                End Using
            End Using
        End Using
        Return result
    End Function

#Region "Positionen"
    ''' <summary>
    ''' True for finite values; any one of the infinity checks alone would catch both infinities.
    ''' </summary>
    Private Function IsNummeric(Value As Double) As Boolean
        Return Not (Double.IsInfinity(Value) Or Double.IsNaN(Value) Or Double.IsNegativeInfinity(Value) Or Double.IsPositiveInfinity(Value))
    End Function
    ''' <summary>
    ''' Empty text when there is no value; otherwise the hemisphere text follows the sign.
    ''' </summary>
    Friend Function FormatLatitude(Value As Double?) As String
        Dim result As String
        If Value.HasValue Then
            result = FormatLatitude(Value.Value, String.Empty)
        Else
            result = String.Empty
        End If
        Return result
    End Function
    Friend Function FormatLongitude(Value As Double?) As String
        Dim result As String
        If Value.HasValue Then
            result = FormatLongitude(Value.Value, String.Empty)
        Else
            result = String.Empty
        End If
        Return result
    End Function
    ''' <summary>
    ''' Value is in minutes of arc, i.e. degrees × 60, the scale CalculateLog divides by 60.
    ''' Example: 3270.5 → 54° 30.500' with the north text. The sign shows only through the unit, and
    ''' a given Unit is used whatever the sign.
    ''' </summary>
    Friend Function FormatLatitude(Value As Double, Unit As String) As String
        Dim result As String = String.Empty
        If IsNummeric(Value) Then
            Dim Minutes As Double = Math.Abs(Value)
            Dim Degrees As Integer = CInt(Math.Floor(Minutes)) \ 60
            Minutes -= Degrees * 60
            If String.IsNullOrEmpty(Unit) Then
                If Value < 0 Then
                    Unit = TT.GetText(24)
                Else
                    Unit = TT.GetText(23)
                End If
            End If
            result = String.Format("{0:00}° {1:00.000}' {2}", Degrees, Minutes, Unit)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same with three-digit degrees, e.g. -600.25 → "010° 00.250'" with the west text.
    ''' </summary>
    Friend Function FormatLongitude(Value As Double, Unit As String) As String
        Dim result As String = String.Empty
        If IsNummeric(Value) Then
            Dim Minutes As Double = Math.Abs(Value)
            Dim Degrees As Integer = CInt(Math.Floor(Minutes)) \ 60
            Minutes -= Degrees * 60
            If String.IsNullOrEmpty(Unit) Then
                If Value < 0 Then
                    Unit = TT.GetText(26)
                Else
                    Unit = TT.GetText(25)
                End If
            End If
            result = String.Format("{0:000}° {1:00.000}' {2}", Degrees, Minutes, Unit)
        End If
        Return result
    End Function
    ''' <summary>
    ''' The first fix is accepted as is when no valid one exists yet (ID 0 or below). Later fixes
    ''' need a positive time gap and a great-circle distance below ValidDistancePerSecond × seconds.
    ''' Example: 20 s apart allows 0.5 nm, so 0.3 nm passes and 0.8 nm fails. Unavailable positions
    ''' give False.
    ''' </summary>
    Friend Function CheckValidPosition(LastValidTrackInfo As DV_TrackInfo, AktTrackInfo As DV_TrackInfo) As Boolean
        Dim result As Boolean = False
        If LastValidTrackInfo.ID > 0 Then
            Dim Seconds As Integer = CInt(AktTrackInfo.CreateDZ.Subtract(LastValidTrackInfo.CreateDZ).TotalSeconds)
            If Seconds > 0 Then
                Dim LastPosition As New OBLEVIO.NMEA0183.TPosition(LastValidTrackInfo.Latitude, LastValidTrackInfo.Longitude)
                Dim AktPosition As New OBLEVIO.NMEA0183.TPosition(AktTrackInfo.Latitude, AktTrackInfo.Longitude)
                Dim Distance As Double? = CalculateLog(LastPosition, AktPosition)
                If Distance.HasValue Then
                    ' While no trip is active (ID 0), any computable distance is accepted.
                    result = Distance.Value < ValidDistancePerSecond * Seconds Or MainForm._ActiveTrip.ID = 0
                End If
            End If
        Else
            result = True
        End If
        Return result
    End Function
    ''' <summary>
    ''' Great-circle distance in nautical miles by the spherical law of cosines. Positions are in
    ''' minutes, so /60 gives degrees; the central angle in degrees × 60 gives nm, one minute of arc
    ''' per nm. Example: two points on the equator 60 minutes of longitude apart → 1° → 60 nm. If
    ''' either position is unavailable, there is no value.
    ''' </summary>
    Friend Function CalculateLog(Position1 As OBLEVIO.NMEA0183.TPosition, Position2 As OBLEVIO.NMEA0183.TPosition) As Double?
        Dim result As Double?
        If Not (Position1.isAvailable() And Position2.isAvailable()) Then
            result = Nothing
        Else
            Dim SinLat1 As Double = Math.Sin(Bogenmass(Position1.getLatitude() / 60))
            Dim SinLat2 As Double = Math.Sin(Bogenmass(Position2.getLatitude() / 60))
            Dim CosLat1 As Double = Math.Cos(Bogenmass(Position1.getLatitude() / 60))
            Dim CosLat2 As Double = Math.Cos(Bogenmass(Position2.getLatitude() / 60))
            Dim CosLonDiff As Double = Math.Cos(Bogenmass(Position1.getLongitude() / 60 - Position2.getLongitude() / 60))
            Dim Distance As Double
            ' Clamped to -1 to 1 so that rounding just past 1 for nearly equal points cannot make
            ' Acos return NaN.
            Dim tmp As Double = Math.Min(1, SinLat1 * SinLat2 + CosLat1 * CosLat2 * CosLonDiff)
            tmp = Math.Max(-1, tmp)
            Distance = Grad(Math.Acos(tmp)) * 60
            result = Distance
        End If
        Return result
    End Function
    Friend Function Grad(RAD As Double) As Double
        Return RAD * (180 / Math.PI)
    End Function
    Friend Function Bogenmass(DEG As Double) As Double
        Return Math.PI * DEG / 180
    End Function
#End Region

    ''' <summary>
    ''' Counts the decimals in the invariant text form: 0.25 → 2, 5 → 0, and 1.50 → 2, because
    ''' Decimal keeps trailing zeros.
    ''' </summary>
    Friend Function GetDecCount(ByRef dStep As Decimal) As Byte
        Dim result As Byte = 0
        Dim tmp As String = dStep.ToString(CultureInfo.InvariantCulture.NumberFormat)
        If tmp.Contains(".") Then
            result = CByte(tmp.Split("."c)(1).Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Copies the bytes into a memory stream rewound to 0 and decodes it. The stream is left open,
    ''' since an image read from a stream needs the stream while it lives. Empty or Nothing input,
    ''' or undecodable data, gives Nothing.
    ''' </summary>
    Friend Function BinaryToImage(ByteArray As Byte()) As Image
        Dim result As Image
        If Not IsNothing(ByteArray) AndAlso ByteArray.Length > 0 Then
            Dim sw As New Stopwatch
            sw.Start()
            Dim ms As New MemoryStream
            ms.Write(ByteArray, 0, ByteArray.Length)
            ms.Position = 0
            sw.Stop()
            result = GetImageFromStream(ms)
        Else
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Upper-case hex padded on the left to len digits: (255, 4) → "00FF". Longer results are not
    ''' cut: (4096, 2) → "1000".
    ''' </summary>
    Friend Function IntToHex(Value As Integer, len As Integer) As String
        Dim result As String = Value.ToString("X")
        While result.Length < len
            result = "0" & result
        End While
        Return result
    End Function

    ''' <summary>
    ''' Both ends are inclusive and argument order does not matter: (1, 3) and (3, 1) both give 1, 2
    ''' or 3, as Int((3 − 1 + 1) × Rnd + 1) with Rnd in [0, 1).
    ''' </summary>
    Friend Function Random(min As Integer, max As Integer) As Integer
        Dim result As Integer
        If min < max Then
            result = CInt(Int((max - min + 1) * Rnd() + min))
        Else
            result = CInt(Int((min - max + 1) * Rnd() + max))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Busy-waits while pumping the message queue so the window keeps painting; Sleep(1) keeps the
    ''' loop off a full core. DoEvents can run other event handlers during the wait, so callers must
    ''' tolerate re-entry.
    ''' </summary>
    Friend Sub Wait(ms As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        End While
    End Sub

#Region "Konvertierung"
    ''' <summary>
    ''' Accepts '.' and ',' as decimal mark by replacing both with tools.DecSep and then parsing in
    ''' the current culture. When that is the culture's separator, "3.5" and "3,5" both give 3.5,
    ''' but grouped text like "1.234,5" ends up with two separators and gives NaN. Nothing input
    ''' throws inside the Try and also gives NaN.
    ''' </summary>
    Friend Function StrToDbl(Value As String) As Double
        Dim result As Double
        Try
            Dim tmp As String = Value.Replace(".", OBLEVIO.Tools.tools.DecSep).Replace(",", OBLEVIO.Tools.tools.DecSep)
            Dim d As Double = Double.NaN
            If Double.TryParse(tmp, d) Then
                result = d
            Else
                result = Double.NaN
            End If
        Catch ex As Exception
            result = Double.NaN
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same replacement, but failures give 0 instead of NaN.
    ''' </summary>
    Friend Function StrToDec(Value As String) As Decimal
        Dim result As Decimal
        Try
            result = Decimal.Parse(Value.Replace(".", OBLEVIO.Tools.tools.DecSep).Replace(",", OBLEVIO.Tools.tools.DecSep))
        Catch ex As Exception
            result = 0
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Unparsable or Nothing input leaves the default 0.
    ''' </summary>
    Friend Function StrToInt(Value As String) As Integer
        Dim result As Integer
        Integer.TryParse(Value, result)
        Return result
    End Function
    ''' <summary>
    ''' Current-culture text with the local decimal separator turned into '.': 3.5, shown as "3,5"
    ''' under German, becomes "3.5".
    ''' </summary>
    Friend Function DblToStr(Value As Double) As String
        Dim result As String
        Try
            result = Value.ToString().Replace(DecSep, ".")
        Catch ex As Exception
            result = "0.0"
        End Try
        Return result
    End Function
    <Obsolete>
    Friend Function FloatsEqual(d1 As Double, d2 As Double, Optional precision As Double = 0.00001) As Boolean
        Return Math.Abs(d1 - d2) < precision
    End Function
#End Region

    ''' <summary>
    ''' Normalises the angle to 0 to 359, also in the caller's variable since it is ByRef. It then
    ''' picks one of 16 compass texts at index round(angle × 16 / 360). Example: 100° → 4.44 → 4,
    ''' the 90° text; 354° → 15.73 → 16, which wraps to index 0. CInt rounds halves to even, so
    ''' 11.25° → 0.5 → 0.
    ''' </summary>
    Friend Function GetRichtung(ByRef Position As Integer) As String
        While Position > 359
            Position -= 360
        End While
        While Position < 0
            Position += 360
        End While
        Dim Richtungen As String() = {TT.GetText(49950), TT.GetText(49951), TT.GetText(49952), TT.GetText(49953),
                                      TT.GetText(49954), TT.GetText(49955), TT.GetText(49956), TT.GetText(49957),
                                      TT.GetText(49958), TT.GetText(49959), TT.GetText(49960), TT.GetText(49961),
                                      TT.GetText(49962), TT.GetText(49963), TT.GetText(49964), TT.GetText(49965)}
        Dim Index As Integer = CInt(Position * 16 / 360)
        ' After normalisation the index is never below 0; only 16 falls past the end, and it maps
        ' to the first text.
        If Index < Richtungen.GetLowerBound(0) Then
            Index = Richtungen.GetUpperBound(0)
        ElseIf Index > Richtungen.GetUpperBound(0) Then
            Index = Richtungen.GetLowerBound(0)
        End If
        Return Richtungen(Index)
    End Function

    ''' <summary>
    ''' Rotates the 8 bits right: (1, 1) → 128. A count of 0 shifts left by 8, which Byte shifts
    ''' mask to 0, so the value comes back unchanged.
    ''' </summary>
    Friend Function RotateRight(Value As Byte, Count As Integer) As Byte
        Count = Count Mod 8
        Return (Value >> Count) Or (Value << (8 - Count))
    End Function
    ''' <summary>
    ''' Rotates left: (128, 1) → 1.
    ''' </summary>
    Friend Function RotateLeft(Value As Byte, Count As Integer) As Byte
        Count = Count Mod 8
        Return (Value << Count) Or (Value >> (8 - Count))
    End Function

    ''' <summary>
    ''' Typed counterpart of the Visual Basic IIf. It returns T without boxing, but both arguments
    ''' are still evaluated before the call. SuspendSystem uses it.
    ''' </summary>
    Friend Function IIf(Of T)(expression As Boolean, truePart As T, falsePart As T) As T
        Dim result As T
        If expression Then
            result = truePart
        Else
            result = falsePart
        End If
        Return result
    End Function

    ''' <summary>
    ''' "NULL" as the default suits building SQL text; the Double overload formats through
    ''' tools.DblToStr.
    ''' </summary>
    Friend Function GetNullableValue(n As Integer?, Optional FalsePart As String = "NULL") As String
        Dim result As String
        If n.HasValue Then
            result = n.Value.ToString
        Else
            result = FalsePart
        End If
        Return result
    End Function
    Friend Function GetNullableValue(n As Double?, Optional FalsePart As String = "NULL") As String
        Dim result As String
        If n.HasValue Then
            result = OBLEVIO.Tools.tools.DblToStr(n.Value)
        Else
            result = FalsePart
        End If
        Return result
    End Function

#Region "Registry"
    ''' <summary>
    ''' Turns '/' into '\' and drops one leading '\'. RegPath is ByRef, so the caller's variable is
    ''' rewritten. Only four hives are handled. For any other hive, a missing key or a missing
    ''' value, Result keeps its incoming value, which GetValue also receives as its default.
    ''' GetFileExtApp passes slash-separated paths.
    ''' </summary>
    Friend Sub GetRegistryValue(RootKey As eRootKey, ByRef RegPath As String, Name As String, ByRef Result As String)
        Dim oReg As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then
            RegPath = DelLeft(RegPath, 1)
        End If
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    oReg = Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    oReg = Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT
                    oReg = Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS
                    oReg = Registry.Users.OpenSubKey(RegPath)
            End Select
            If Not IsNothing(oReg) Then
                Result = CStr(oReg.GetValue(Name, Result))
            End If
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' RegPath is ByVal here, so the caller's path is not changed. A stored value that CInt cannot
    ''' convert throws out of the method; only the key is closed.
    ''' </summary>
    Friend Sub GetRegistryValue(RootKey As eRootKey, RegPath As String, Name As String, ByRef Result As Integer)
        Dim oReg As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then
            RegPath = Mid(RegPath, 2)
        End If
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    oReg = Registry.CurrentUser.OpenSubKey(RegPath)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    oReg = Registry.LocalMachine.OpenSubKey(RegPath)
                Case eRootKey.HKEY_CLASSES_ROOT
                    oReg = Registry.ClassesRoot.OpenSubKey(RegPath)
                Case eRootKey.HKEY_USERS
                    oReg = Registry.Users.OpenSubKey(RegPath)
            End Select
            If Not IsNothing(oReg) Then
                Result = CInt(oReg.GetValue(Name, Result))
            End If
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the key for writing and creates it when missing; returns True once SetValue has run.
    ''' Exceptions such as missing write access to HKEY_LOCAL_MACHINE propagate, with the key closed
    ''' in Finally.
    ''' </summary>
    Friend Function SetRegistryValue(RootKey As eRootKey, ByRef RegPath As String, Name As String, Value As String) As Boolean
        Dim result As Boolean = False
        Dim oReg As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then
            RegPath = Mid(RegPath, 2)
        End If
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    oReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.CurrentUser.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_LOCAL_MACHINE
                    oReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.LocalMachine.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_CLASSES_ROOT
                    oReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.ClassesRoot.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_USERS
                    oReg = Registry.Users.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.Users.CreateSubKey(RegPath)
                    End If
            End Select
            If Not IsNothing(oReg) Then
                oReg.SetValue(Name, Value)
                result = True
            End If
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' SetValue stores Integer values as REG_DWORD.
    ''' </summary>
    Friend Function SetRegistryValue(RootKey As eRootKey, ByRef RegPath As String, Name As String, Value As Integer) As Boolean
        Dim oReg As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        Dim result As Boolean = False
        If Left(RegPath, 1) = "\" Then
            RegPath = Mid(RegPath, 2)
        End If
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    oReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.CurrentUser.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_LOCAL_MACHINE
                    oReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.LocalMachine.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_CLASSES_ROOT
                    oReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.ClassesRoot.CreateSubKey(RegPath)
                    End If
                Case eRootKey.HKEY_USERS
                    oReg = Registry.Users.OpenSubKey(RegPath, True)
                    If IsNothing(oReg) Then
                        oReg = Registry.Users.CreateSubKey(RegPath)
                    End If
            End Select
            If Not IsNothing(oReg) Then
                oReg.SetValue(Name, Value)
                result = True
            End If
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Any exception gives False, including a value that does not exist, since DeleteValue throws
    ''' then. A missing key also gives False.
    ''' </summary>
    Friend Function DeleteRegistryValue(RootKey As eRootKey, ByRef RegPath As String, Name As String) As Boolean
        Dim result As Boolean
        Dim oReg As RegistryKey = Nothing
        RegPath = Replace(RegPath, "/", "\")
        If Left(RegPath, 1) = "\" Then
            RegPath = DelLeft(RegPath, 1)
        End If
        Try
            Select Case RootKey
                Case eRootKey.HKEY_CURRENT_USER
                    oReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_LOCAL_MACHINE
                    oReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_CLASSES_ROOT
                    oReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                Case eRootKey.HKEY_USERS
                    oReg = Registry.Users.OpenSubKey(RegPath, True)
            End Select
            If Not IsNothing(oReg) Then
                oReg.DeleteValue(Name)
                result = True
            End If
        Catch ex As Exception
            result = False
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
        Return result
    End Function
#End Region

    ''' <summary>
    ''' If the first two characters (drive letter and colon) differ, the target is returned as is.
    ''' Otherwise one "..\" is added for each start segment that differs from the target at the same
    ''' position, then the target segments from the first difference on. Example: ("C:\A\B",
    ''' "C:\A\C\f.txt") → "..\C\f.txt".
    ''' </summary>
    Friend Function GetRelPath(startPath As String, path As String) As String
        Dim result As String
        '
        ' Behandeln wir zunächst ein paar mögliche Ausnahmefälle...
        '
        ' Anfang, Ende und Mitte des zu kürzenden Pfades
        Dim Anfang As String = ""
        Dim Mitte As String = ".\"
        Dim Ende As String = "..\"
        '
        ' Diese Zeichen trennen die Verzeichnisnamen
        '
        Dim Sep As Char() = {"\"c}
        If (startPath.Substring(0, 2) <> path.Substring(0, 2)) Then
            '
            ' Unterschiedliche Laufwerke
            ' -> keine Möglichkeit, einen relativen Pfad anzugeben
            '
            result = path
        Else
            '
            ' Vorbereitung
            '
            Dim PathArr As String() = startPath.Split(Sep)         ' Startpfad in seine Teile zerlegen
            Dim DestArr As String() = path.Split(Sep)              ' Zielpfad in seine Teile zerlegen
            Dim Diffstart As Integer = -1                          ' Der Teil, wo sich die beiden Pfade zu unterscheiden beginnen
            For i As Integer = 0 To PathArr.Length - 1
                '
                ' Alle Teile der beiden Pfade durchgehen und vergleichen
                '
                If (i >= DestArr.Length OrElse PathArr(i) <> DestArr(i)) Then
                    Anfang &= Ende
                    If (Diffstart = -1) Then Diffstart = i
                End If
            Next
            ' A start path equal to the target's leading part gives a result starting with ".\".
            If (Anfang.Length = 0) Then Anfang &= Mitte                ' Ist der Startpfad identisch (oder ein Teilstück des Zielpfads)
            If (Diffstart = -1) Then Diffstart = PathArr.Length        ' Falls die Pfade innerhalb ihrer Länge identisch sind
            '
            ' Die Endstrings zusammenbacken. Der Punkt im Namen identifiziert einen Dateinamen.
            '
            For i As Integer = Diffstart To DestArr.Length - 1
                ' A dot marks a segment as a file name, which gets no trailing backslash; folder
                ' names containing a dot are treated the same way.
                If (DestArr(i).IndexOf(".") = -1) Then
                    Anfang &= DestArr(i) & "\"
                Else
                    Anfang &= DestArr(i)
                End If
            Next i
            result = Anfang
        End If
        Return result
    End Function

    ''' <summary>
    ''' Trims blanks and control characters first, then rejects an empty name, a leading dot and any
    ''' of InvalidChars: "log.txt" is valid, while ".hidden" and "a:b" are not.
    ''' </summary>
    Friend Function IsValidFilename(fn As String) As Boolean
        fn = myTrim(fn)
        Dim result As Boolean = True
        If fn = String.Empty Then
            result = False
        ElseIf Mid(fn, 1, 1) = "." Then
            result = False
        ElseIf fn.IndexOfAny(InvalidChars.ToCharArray) <> -1 Then
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Shortens Path with an ellipsis to the control's client width minus 10 pixels in the
    ''' control's font, drawing through a GDI device context. The HFONT from ToHfont is deleted
    ''' after use. On error, a message box shows the error and the unshortened path comes back.
    ''' </summary>
    Friend Function GetShortPathName(Path As String, Ctrl As Control) As String
        Dim buf As New StringBuilder(MAX_PATH)
        buf.Insert(0, Path)
        Dim G As Graphics = Nothing
        Try
            G = Ctrl.CreateGraphics

            Dim hdc As IntPtr = G.GetHdc
            Dim hFont As IntPtr = Ctrl.Font.ToHfont
            SelectObject(hdc, hFont)
            PathCompactPath(hdc, buf, Ctrl.ClientSize.Width - 10)
            G.ReleaseHdc(hdc)
            DeleteObject(hFont)
        Catch errObj As Exception
            MsgBox(errObj.ToString)
        Finally
            DisposeObject(G)
            G = Nothing
        End Try
        Return buf.ToString
    End Function
    ''' <summary>
    ''' rect.X and rect.Y get the left and top coordinates, while rect.Width and rect.Height receive
    ''' the right and bottom coordinates as given; MinimizeForm and RestoreForm read them as those
    ''' far edges. Pos gets German edge words: oben top, unten bottom, links left, rechts right.
    ''' </summary>
    Friend Sub GetTaskBarPosition()
        Dim abd As APPBARDATA
        ' cbSize must hold the structure size before the call.
        abd.cbSize = Len(abd)
        SHAppBarMessage(ABM_GETTASKBARPOS, abd)

        Taskbar.rect.X = abd.rc.Left
        Taskbar.rect.Y = abd.rc.Top
        Taskbar.rect.Width = abd.rc.Right
        Taskbar.rect.Height = abd.rc.Bottom

        Select Case True
            Case abd.uEdge = ABE_TOP
                Taskbar.Pos = "oben"
            Case abd.uEdge = ABE_BOTTOM
                Taskbar.Pos = "unten"
            Case abd.uEdge = ABE_LEFT
                Taskbar.Pos = "links"
            Case abd.uEdge = ABE_RIGHT
                Taskbar.Pos = "rechts"
        End Select
    End Sub
    ''' <summary>
    ''' Saves the position in StartLocation, then moves the form in MiniAniAnz equal steps, without
    ''' delay, toward the taskbar. For a bottom taskbar on a 1920-wide screen, the target x is 1920
    ''' − 240 = 1680 and the target y is the taskbar's bottom edge. MiniAniAnz must be at least 1,
    ''' and integer division can leave the end up to MiniAniAnz − 1 pixels short.
    ''' </summary>
    Friend Sub MinimizeForm(form As Form, MiniAniAnz As Integer)
        GetTaskBarPosition()
        Dim RigthEnd As Integer = Screen.PrimaryScreen.Bounds.Width - Screen.PrimaryScreen.Bounds.Width \ 8
        Dim DownEnd As Integer = Screen.PrimaryScreen.Bounds.Height - Screen.PrimaryScreen.Bounds.Height \ 8
        Dim xstart As Integer = form.Left
        Dim ystart As Integer = form.Top

        StartLocation = form.Location

        Dim xEnde As Integer
        Dim yEnde As Integer
        Select Case Taskbar.Pos
            Case "unten"
                xEnde = RigthEnd
                yEnde = (Taskbar.rect.Height)
            Case "oben"
                xEnde = RigthEnd
                yEnde = (Taskbar.rect.Height - form.Height)
            Case "rechts"
                xEnde = (Taskbar.rect.Width)
                yEnde = DownEnd
            Case "links"
                xEnde = (Taskbar.rect.Width - form.Width)
                yEnde = DownEnd
        End Select

        Dim xDiff As Integer = (xEnde - xstart) \ MiniAniAnz
        Dim yDiff As Integer = (yEnde - ystart) \ MiniAniAnz

        For i As Integer = 1 To MiniAniAnz
            form.SetBounds(xstart + xDiff * i, ystart + yDiff * i, form.Width, form.Height)
        Next
    End Sub

    ''' <summary>
    ''' Runs the path in reverse, starting next to the same taskbar point and stepping back toward
    ''' StartLocation; RestAniAnz must be at least 1.
    ''' </summary>
    Friend Sub RestoreForm(form As Form, RestAniAnz As Integer)
        GetTaskBarPosition()
        Dim RigthEnd As Integer = Screen.PrimaryScreen.Bounds.Width - Screen.PrimaryScreen.Bounds.Width \ 8
        Dim DownEnd As Integer = Screen.PrimaryScreen.Bounds.Height - Screen.PrimaryScreen.Bounds.Height \ 8
        Dim xEnde As Integer = StartLocation.X
        Dim yEnde As Integer = StartLocation.Y

        Dim xstart As Integer
        Dim ystart As Integer

        Select Case Taskbar.Pos
            Case "unten"
                xstart = RigthEnd
                ystart = (Taskbar.rect.Height)
            Case "oben"
                xstart = RigthEnd
                ystart = (Taskbar.rect.Height - form.Height)
            Case "rechts"
                xstart = (Taskbar.rect.Width)
                ystart = DownEnd
            Case "links"
                xstart = (Taskbar.rect.Width - form.Width)
                ystart = DownEnd
        End Select

        Dim xDiff As Integer = (xstart - xEnde) \ RestAniAnz
        Dim yDiff As Integer = (ystart - yEnde) \ RestAniAnz

        For i As Integer = RestAniAnz To 1 Step -1
            form.SetBounds(xEnde + xDiff * i, yEnde + yDiff * i, form.Width, form.Height)
        Next
    End Sub

    Friend Function GetUTCNow() As Date
        Return Date.UtcNow
    End Function
    Friend Function GetTimeDiff(Time As Date) As TimeSpan
        Return TimeZone.CurrentTimeZone.GetUtcOffset(Time)
    End Function
    ''' <summary>
    ''' Whole hours only: +5:30 gives 5 and -3:30 gives -3. Daylight saving for the given date is
    ''' included.
    ''' </summary>
    Friend Function GetTimeDiffHour(DZ As Date) As Integer
        Return TimeZone.CurrentTimeZone.GetUtcOffset(DZ).Hours
    End Function

#Region "Performancecounter"
    ''' <summary>
    ''' Stores the counter's ticks per second; when the call fails, 1000 is used.
    ''' </summary>
    Friend Sub InitPerformanceCounter()
        Dim tmp As Long
        If QueryPerformanceFrequency(tmp) = 0 Then
            'Hochauflösender Zähler wird nicht unterstützt
            Time_Freq = 1000
        Else
            Time_Freq = tmp
        End If
    End Sub
    ''' <summary>
    ''' Raw counter value. When the counter fails, the whole seconds since midnight from Timer are
    ''' returned instead.
    ''' </summary>
    Friend Function GetTickCount() As Long
        Dim tmp As Long
        Dim lngRet = QueryPerformanceCounter(tmp)
        If lngRet = 0 Then tmp = CLng(DateAndTime.Timer)
        Return tmp
    End Function
    ''' <summary>
    ''' Ticks divided by the frequency, times the unit: frequency 10,000,000 and a difference of
    ''' 25,000,000 ticks with Milli give 2500. When the end is not after the start, the counter is
    ''' taken to have wrapped after one day's worth of ticks, and 86400 × Time_Freq is added; equal
    ''' values take this branch too.
    ''' </summary>
    Friend Function TimeElapsed(StartTicks As Long, EndeTicks As Long, Einheit As Einheit) As Long
        Dim result As Long
        If StartTicks < EndeTicks Then
            result = CLng((EndeTicks - StartTicks) / Time_Freq * Einheit)
        Else
            Dim max As Long = 86400 * Time_Freq
            result = CLng((EndeTicks + max - StartTicks) / Time_Freq * Einheit)
        End If
        Return result
    End Function
#End Region

    ''' <summary>
    ''' Opens the shell Properties dialog for the file through ShellExecuteEx with the "properties"
    ''' verb, using hWnd as owner. The ANSI variant is used.
    ''' </summary>
    Friend Sub ShowProperties(strFilename As String, Optional hWnd As Integer = 0)
        Dim uSHELLEXECUTEINFO As New SHELLEXECUTEINFO

        uSHELLEXECUTEINFO.cbSize = Len(uSHELLEXECUTEINFO)
        uSHELLEXECUTEINFO.fMask = (SEE_MASK_INVOKEIDLIST Or SEE_MASK_NOCLOSEPROCESS Or SEE_MASK_FLAG_NO_UI)
        uSHELLEXECUTEINFO.hWnd = hWnd
        uSHELLEXECUTEINFO.lpVerb = "properties"
        uSHELLEXECUTEINFO.lpFile = strFilename
        uSHELLEXECUTEINFO.lpParameters = Chr(0)
        uSHELLEXECUTEINFO.lpDirectory = Chr(0)
        uSHELLEXECUTEINFO.nShow = 0
        uSHELLEXECUTEINFO.hInstApp = 0
        uSHELLEXECUTEINFO.lpIDList = 0

        Dim lngRetVal As Long

        lngRetVal = ShellExecuteEx(uSHELLEXECUTEINFO)
    End Sub

    ''' <summary>
    ''' Sends one echo request with the default timeout; unknown hosts and other exceptions give
    ''' False.
    ''' </summary>
    Friend Function Ping(IPAddressOrHostname As String) As Boolean
        Try
            Dim myPing As New System.Net.NetworkInformation.Ping()
            Dim reply As System.Net.NetworkInformation.PingReply = myPing.Send(IPAddressOrHostname)
            Return reply.Status = System.Net.NetworkInformation.IPStatus.Success
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks through the connection subkeys of the network class key for a Connection\Name equal to
    ''' AdapterName, ignoring case. It then reads that adapter's Tcpip parameters: DhcpIPAddress
    ''' when DHCP is on, IPAddress otherwise. Only one key is open at a time, since each open closes
    ''' the previous one. No match leaves Result "".
    ''' </summary>
    Friend Sub GetIPByAdapter(AdapterName As String, ByRef Result As String)
        Dim oReg As RegistryKey = Nothing
        Result = ""
        Dim Key As String = "SYSTEM\CurrentControlSet\Control\Network\" _
            & "{4D36E972-E325-11CE-BFC1-08002BE10318}"
        Try
            oReg = Registry.LocalMachine.OpenSubKey(Key)
            If Not IsNothing(oReg) Then
                For Each Subkey As String In oReg.GetSubKeyNames
                    Key = "SYSTEM\CurrentControlSet\Control\Network\" _
                    & "{4D36E972-E325-11CE-BFC1-08002BE10318}\" & Subkey & "\Connection"
                    If Not IsNothing(oReg) Then oReg.Close()
                    oReg = Registry.LocalMachine.OpenSubKey(Key)
                    If Not IsNothing(oReg) Then
                        If LCase(CType(oReg.GetValue("Name", Nothing), String)) = LCase(AdapterName) Then
                            Key = "SYSTEM\CurrentControlSet\Services\" & Subkey _
                            & "\Parameters\Tcpip"
                            If Not IsNothing(oReg) Then oReg.Close()
                            oReg = Registry.LocalMachine.OpenSubKey(Key)
                            If Not IsNothing(oReg) Then
                                If CBool(oReg.GetValue("EnableDHCP")) = True Then
                                    Result = CStr(oReg.GetValue("DhcpIPAddress"))
                                Else
                                    Result = CStr(oReg.GetValue("IPAddress"))
                                End If
                            End If
                        End If
                    End If
                Next Subkey
            End If
        Finally
            If Not IsNothing(oReg) Then
                oReg.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies red, green and blue of both colours; alpha is dropped.
    ''' </summary>
    Friend Function SysColorToClVerlauf(ByVal clFrom As Color, ByVal clTo As Color) As clVerlauf
        Dim result As clVerlauf
        With result
            .FromRed = clFrom.R
            .FromGreen = clFrom.G
            .FromBlue = clFrom.B

            .ToRed = clTo.R
            .ToGreen = clTo.G
            .ToBlue = clTo.B
        End With
        Return result
    End Function
    ''' <summary>
    ''' Paints a gradient face as W + 1 rounded rectangles from the outside in, each blended a step
    ''' further from the From colour toward the To colour. xstep works out to 0.25 and ystep to H /
    ''' (4W), so after W + 1 passes both sides have closed in on the centre together. Focus or hover
    ''' selects the focused colours. With a parent, a border in the parent's background colour comes
    ''' first, then the frame, then image and text 5 pixels apart.
    ''' </summary>
    Friend Sub DoRectangle(ByVal Sender As Control,
                           ByVal e As PaintEventArgs,
                           ByVal clDefault As clVerlauf,
                           ByVal clFocused As clVerlauf,
                           ByVal clDisabled As clVerlauf,
                           ByVal Image As Bitmap,
                           ByVal IA As eImageAlign,
                           ByVal MouseIsOver As Boolean)
        Dim fr As Integer = clDefault.FromRed
        Dim fg As Integer = clDefault.FromGreen
        Dim fb As Integer = clDefault.FromBlue
        Dim tr As Integer = clDefault.ToRed
        Dim tg As Integer = clDefault.ToGreen
        Dim tb As Integer = clDefault.ToBlue
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.NoWrap)
        ' StringFormat das "&" als HotKey behandelt
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        ' Focusfarben verwenden, wenn Control den Focus hat
        If Sender.Focused Or MouseIsOver Then
            fr = clFocused.FromRed
            fg = clFocused.FromGreen
            fb = clFocused.FromBlue
            tr = clFocused.ToRed
            tg = clFocused.ToGreen
            tb = clFocused.ToBlue
        End If
        ' -------------------------------------------------------------------------
        Dim W As Integer = Sender.Width - 2
        Dim H As Integer = Sender.Height - 2
        Dim posx As Double = 1.0
        Dim wid As Double = W
        Dim posy As Double = 1.0
        Dim hgh As Double = H
        Dim xstep As Double = W / 2.0 / (W * 2)
        Dim ystep As Double = H / 2.0 / (W * 2)
        For i As Integer = 0 To W
            Dim frac As Double = CDbl(i) / CDbl(W)
            ' frac runs from 0 to 1, so every blended value stays within the two colours'
            ' components and CByte cannot overflow.
            Dim R As Byte = CByte(fr * (1.0 - frac) + tr * frac)
            Dim G As Byte = CByte(fg * (1.0 - frac) + tg * frac)
            Dim B As Byte = CByte(fb * (1.0 - frac) + tb * frac)

            Using Brush As New SolidBrush(Color.FromArgb(R, G, B))
                FillRoundRect(e.Graphics, Brush,
                              New RectangleF(CSng(posx), CSng(posy), CSng(wid), CSng(hgh)), 2)
            End Using
            posx += xstep
            wid -= xstep * 2
            posy += ystep
            hgh -= ystep * 2
        Next
        ' -------------------------------------------------------------------------
        Dim rc As New Rectangle(0, 0,
            Sender.Width - 1, Sender.Height - 1)

        If Sender.Parent IsNot Nothing Then
            Using p As New Pen(Sender.Parent.BackColor, 1)
                e.Graphics.DrawRectangle(p, rc)
            End Using
        End If
        DrawButtonRect(e.Graphics, SystemPens.WindowFrame, rc)

        Dim Space As Integer = 5
        ' TW is measured with the control width as limit, TH without a limit.
        Dim TW As Integer = CInt(e.Graphics.MeasureString(Sender.Text, Sender.Font, Sender.Width, sf).Width)
        Dim TH As Integer = CInt(e.Graphics.MeasureString(Sender.Text, Sender.Font).Height)
        ' Inside this method TT is a local Integer, hiding the TT text lookup used elsewhere.
        Dim TL, TT, IL, IT As Integer

        If Not IsNothing(Image) Then
            Select Case IA
                ' Image and text are centred as one group horizontally, and each is centred
                ' vertically one pixel lower. Example: width 100, image 16 and text 40 give a
                ' 61-pixel group, with the image at 19 and the text at 40.
                Case eImageAlign.iaLeft
                    W = Image.Width + Space + TW
                    IL = Math.Abs((Sender.Width - W) \ 2)
                    IT = Math.Abs((Sender.Height - Image.Height) \ 2) + 1
                    TL = Math.Abs(IL + Image.Width + Space)
                    TT = Math.Abs((Sender.Height - TH) \ 2) + 1
                Case eImageAlign.iaRight
                    W = TW + Space + Image.Width
                    TL = Math.Abs((Sender.Width - W) \ 2)
                    IL = Math.Abs(TL + TW + Space)
                    IT = Math.Abs((Sender.Height - Image.Height) \ 2) + 1
                    TT = Math.Abs((Sender.Height - TH) \ 2) + 1
                Case eImageAlign.iaTop
                    H = Image.Height + Space + TH
                    IL = Math.Abs((Sender.Width - Image.Width) \ 2)
                    IT = Math.Abs((Sender.Height - H) \ 2) + 1
                    TL = Math.Abs((Sender.Width - TW) \ 2)
                    TT = Math.Abs(IT + Image.Height + Space)
                Case eImageAlign.iaBottom
                    H = Image.Height + Space + TH
                    TT = Math.Abs((Sender.Height - H) \ 2) + 1
                    IL = Math.Abs((Sender.Width - Image.Width) \ 2)
                    IT = Math.Abs(TT + Space + TH)
                    TL = Math.Abs((Sender.Width - TW) \ 2)
            End Select
            If Sender.Enabled Then
                e.Graphics.DrawImage(Image, IL, IT)
            Else
                ControlPaint.DrawImageDisabled(e.Graphics,
                    Image, IL, IT, Color.Transparent)
            End If
        Else
            TL = Math.Abs((Sender.Width - W) \ 2)
            TT = Math.Abs(1 + (Sender.Height - H) \ 2)
        End If
        ' Disabled text is drawn in ForeColor, then everything is shifted by one pixel and drawn
        ' again in white for an embossed look. The shift stays on e.Graphics for any later drawing
        ' in the same paint.
        If Sender.Enabled Then
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
        Else
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
            e.Graphics.TranslateTransform(1, 1, MatrixOrder.Append)

            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Color.White), TL, TT, sf)
        End If
    End Sub
    ''' <summary>
    ''' Outlines rect with each corner cut back by one pixel.
    ''' </summary>
    Private Sub DrawButtonRect(ByVal g As Graphics, ByVal p As Pen, ByVal rect As Rectangle)
        Dim path As New GraphicsPath()
        path.AddLine(rect.X + 1, rect.Y, rect.X + rect.Width - 1, rect.Y)
        path.AddLine(rect.X + rect.Width - 1, rect.Y, rect.X + rect.Width - 1, rect.Y + 1)
        path.AddLine(rect.X + rect.Width, rect.Y + 1, rect.X + rect.Width, rect.Y + rect.Height - 1)
        path.AddLine(rect.X + rect.Width - 1, rect.Y + rect.Height, rect.X + rect.Width - 1, rect.Y + rect.Height - 1)
        path.AddLine(rect.X + rect.Width - 1, rect.Y + rect.Height, rect.X + 1, rect.Y + rect.Height)
        path.AddLine(rect.X + 1, rect.Y + rect.Height, rect.X + 1, rect.Y + rect.Height - 1)
        path.AddLine(rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y + 1)
        path.AddLine(rect.X + 1, rect.Y, rect.X + 1, rect.Y + 1)
        path.CloseFigure()
        g.DrawPath(p, path)
        path.Dispose()
    End Sub
    ''' <summary>
    ''' Fills rect with quarter-circle corners whose arc box is r pixels, so the corner radius is r
    ''' / 2. The lower-right arc uses a box one pixel larger.
    ''' </summary>
    Private Sub FillRoundRect(ByVal g As Graphics, ByVal br As Brush, ByVal rect As RectangleF, ByVal r As Integer)
        Dim path As New GraphicsPath
        path.AddLine(rect.X + r, rect.Y,
                            rect.X + rect.Width - r, rect.Y)
        path.AddArc(rect.X + rect.Width - r, rect.Y, r, r, 270, 90)
        path.AddLine(rect.X + rect.Width, rect.Y + r,
                            rect.X + rect.Width, rect.Y + rect.Height - r)
        path.AddArc(rect.X + rect.Width - r - 1, rect.Y + rect.Height - r - 1, r + 1, r + 1, 0, 90)
        path.AddLine(rect.X + rect.Width - r, rect.Y + rect.Height,
                            rect.X + r, rect.Y + rect.Height)
        path.AddArc(rect.X, rect.Y + rect.Height - r, r, r, 90, 90)
        path.AddLine(rect.X, rect.Y + rect.Height - r,
                            rect.X, rect.Y + r)
        path.AddArc(rect.X, rect.Y, r, r, 180, 90)
        path.CloseFigure()
        g.FillPath(br, path)
        path.Dispose()
    End Sub

    ''' <summary>
    ''' Same gradient with square fills. Disabled colours are applied after the focus colours and so
    ''' take precedence. MakeTransparent changes the caller's bitmap itself, and Image is read
    ''' before the Nothing test, so this overload needs an image.
    ''' </summary>
    Friend Sub DoRectangle(ByVal Sender As Control, ByVal e As PaintEventArgs, ByVal clDefault As clVerlauf, ByVal clFocused As clVerlauf, ByVal clDisabled As clVerlauf, ByVal Image As Bitmap, ByVal IA As eImageAlign, ByVal TransparencyKey As Color)
        Dim fr As Integer = clDefault.FromRed
        Dim fg As Integer = clDefault.FromGreen
        Dim fb As Integer = clDefault.FromBlue
        Dim tr As Integer = clDefault.ToRed
        Dim tg As Integer = clDefault.ToGreen
        Dim tb As Integer = clDefault.ToBlue
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.NoWrap)
        ' StringFormat das "&" als HotKey behandelt
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        ' Focusfarben verwenden, wenn Control den Focus hat
        If Sender.Focused Then
            fr = clFocused.FromRed
            fg = clFocused.FromGreen
            fb = clFocused.FromBlue
            tr = clFocused.ToRed
            tg = clFocused.ToGreen
            tb = clFocused.ToBlue
        End If
        ' Farbe bei deaktivierten Controls überschreiben
        If Not Sender.Enabled Then
            fr = clDisabled.FromRed
            fg = clDisabled.FromGreen
            fb = clDisabled.FromBlue
            tr = clDisabled.ToRed
            tg = clDisabled.ToGreen
            tb = clDisabled.ToBlue
        End If

        Image.MakeTransparent(TransparencyKey)
        ' -------------------------------------------------------------------------
        Dim W As Integer = Sender.Width - 2
        Dim H As Integer = Sender.Height - 2
        Dim posx As Double = 1.0
        Dim wid As Double = W
        Dim posy As Double = 1.0
        Dim hgh As Double = H
        Dim xstep As Double = W / 2.0 / (W * 2)
        Dim ystep As Double = H / 2.0 / (W * 2)
        For i As Integer = 0 To W
            Dim frac As Double = CDbl(i) / CDbl(W)
            Dim R As Byte = CByte(fr * (1.0 - frac) + tr * frac)
            Dim G As Byte = CByte(fg * (1.0 - frac) + tg * frac)
            Dim B As Byte = CByte(fb * (1.0 - frac) + tb * frac)
            Using Brush As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(Brush, CSng(posx), CSng(posy), CSng(wid), CSng(hgh))
            End Using
            posx += xstep
            wid -= xstep * 2
            posy += ystep
            hgh -= ystep * 2
        Next
        ' -------------------------------------------------------------------------
        Dim rc As New Rectangle(0, 0,
            Sender.Width - 1, Sender.Height - 1)
        e.Graphics.DrawRectangle(SystemPens.WindowFrame, rc)
        Dim Space As Integer = 5
        Dim TW As Integer = CInt(e.Graphics.MeasureString(Sender.Text, Sender.Font, Sender.Width, sf).Width)
        ' The text height comes from the font rather than from a measurement.
        Dim TH As Integer = Sender.Font.Height
        Dim IW As Integer = Image.Width
        Dim IH As Integer = Image.Height
        Dim TL, TT, IL, IT As Integer

        If Not IsNothing(Image) Then
            Select Case IA
                Case eImageAlign.iaLeft
                    W = IW + Space + TW
                    IL = Math.Abs((Sender.Width - W) \ 2)
                    IT = Math.Abs((Sender.Height - IH) \ 2) + 1
                    TL = Math.Abs(IL + IW + Space)
                    TT = Math.Abs((Sender.Height - TH) \ 2) + 1
                Case eImageAlign.iaRight
                    W = TW + Space + IW
                    TL = Math.Abs((Sender.Width - W) \ 2)
                    IL = Math.Abs(TL + TW + Space)
                    IT = Math.Abs((Sender.Height - IH) \ 2) + 1
                    TT = Math.Abs((Sender.Height - TH) \ 2) + 1
                Case eImageAlign.iaTop
                    H = IH + Space + TH
                    IL = Math.Abs((Sender.Width - IW) \ 2)
                    IT = Math.Abs((Sender.Height - H) \ 2) + 1
                    TL = Math.Abs((Sender.Width - TW) \ 2)
                    TT = Math.Abs(IT + IH + Space)
                Case eImageAlign.iaBottom
                    H = IH + Space + TH
                    TT = Math.Abs((Sender.Height - H) \ 2) + 1
                    IL = Math.Abs((Sender.Width - IW) \ 2)
                    IT = Math.Abs(TT + Space + TH)
                    TL = Math.Abs((Sender.Width - TW) \ 2)
            End Select
            If Sender.Enabled Then
                e.Graphics.DrawImage(Image, IL, IT)
            Else
                ControlPaint.DrawImageDisabled(e.Graphics,
                Image, IL, IT, Color.Transparent)
            End If
        Else
            TL = Math.Abs((Sender.Width - W) \ 2)
            TT = Math.Abs(1 + (Sender.Height - H) \ 2)
        End If
        If Sender.Enabled Then
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
        Else
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
            e.Graphics.TranslateTransform(1, 1, MatrixOrder.Append)

            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Color.White), TL, TT, sf)
        End If
    End Sub
    ''' <summary>
    ''' Text-only version: a gradient with the focus colours, a frame, and the text centred both
    ''' ways, one pixel lower.
    ''' </summary>
    Friend Sub DoRectangle(ByVal Sender As Control, ByVal e As PaintEventArgs, ByVal clDefault As clVerlauf, ByVal clFocused As clVerlauf)
        Dim fr As Integer = clDefault.FromRed
        Dim fg As Integer = clDefault.FromGreen
        Dim fb As Integer = clDefault.FromBlue
        Dim tr As Integer = clDefault.ToRed
        Dim tg As Integer = clDefault.ToGreen
        Dim tb As Integer = clDefault.ToBlue
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.NoWrap)
        ' StringFormat das "&" als HotKey behandelt
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        ' Focusfarben verwenden, wenn Control den Focus hat
        If Sender.Focused Then
            fr = clFocused.FromRed
            fg = clFocused.FromGreen
            fb = clFocused.FromBlue
            tr = clFocused.ToRed
            tg = clFocused.ToGreen
            tb = clFocused.ToBlue
        End If
        ' ---------------------------------------------------------------------
        Dim cText As String = Sender.Text
        ' ---------------------------------------------------------------------
        Dim W As Integer = Sender.Width - 2
        Dim H As Integer = Sender.Height - 2
        Dim posx As Double = 1.0
        Dim wid As Double = W
        Dim posy As Double = 1.0
        Dim hgh As Double = H
        Dim xstep As Double = W / 2.0 / (W * 2)
        Dim ystep As Double = H / 2.0 / (W * 2)
        For i As Integer = 0 To W
            Dim frac As Double = CDbl(i) / CDbl(W)
            Dim R As Byte = CByte(fr * (1.0 - frac) + tr * frac)
            Dim G As Byte = CByte(fg * (1.0 - frac) + tg * frac)
            Dim B As Byte = CByte(fb * (1.0 - frac) + tb * frac)
            Using Brush As New SolidBrush(Color.FromArgb(R, G, B))
                e.Graphics.FillRectangle(Brush, CSng(posx), CSng(posy), CSng(wid), CSng(hgh))
            End Using
            posx += xstep
            wid -= xstep * 2
            posy += ystep
            hgh -= ystep * 2
        Next
        ' ---------------------------------------------------------------------
        Dim rc As New Rectangle(0, 0, Sender.Width - 1, Sender.Height - 1)
        e.Graphics.DrawRectangle(SystemPens.WindowFrame, rc)

        W = CInt(e.Graphics.MeasureString(cText, Sender.Font, Sender.Width, sf).Width)
        H = CInt(e.Graphics.MeasureString(cText, Sender.Font).Height)

        Dim TL As Integer = Math.Abs((Sender.Width - W) \ 2)
        Dim TT As Integer = Math.Abs((Sender.Height - H) \ 2) + 1
        If Sender.Enabled Then
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
        Else
            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Sender.ForeColor), TL, TT, sf)
            e.Graphics.TranslateTransform(1, 1, MatrixOrder.Append)

            e.Graphics.DrawString(Sender.Text, Sender.Font,
                New SolidBrush(Color.White), TL, TT, sf)
        End If
    End Sub
    ''' <summary>
    ''' Any decode failure returns Nothing, so callers must test the result. The stream is not
    ''' closed here, because an image decoded from a stream needs the stream for its lifetime.
    ''' </summary>
    Friend Function GetImageFromStream(str As IO.Stream) As Image
        Dim result As Image = Nothing
        If str IsNot Nothing Then
            Try
                result = Image.FromStream(str)
            Catch ex As Exception
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the whole file as bytes through the reader's underlying stream. On any error a dialog
    ''' shows the exception and an empty array comes back.
    ''' </summary>
    Friend Function GetBinData(fn As String, dlgStyle As DialogStyle) As Byte()
        Dim result As Byte() = {}
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(fn)
            Dim br As New BinaryReader(sr.BaseStream)
            result = br.ReadBytes(CInt(sr.BaseStream.Length))
        Catch ex As Exception
            DialogBox.Show(ex.ToString(), dlgStyle, 0, 0)
        Finally
            DisposeObject(sr)
            sr = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Bitmap keeps the file locked while it is open; the Using block releases it after shrinking.
    ''' A missing or empty name gives an empty stream.
    ''' </summary>
    Friend Function ShrinkImage(FileName As String, MaxSize_kb As Integer) As IO.MemoryStream
        If Not FileName = String.Empty AndAlso IO.File.Exists(FileName) Then
            Using Bmp As New Bitmap(FileName)
                Return ShrinkImage(Bmp, MaxSize_kb)
            End Using
        Else
            Return New IO.MemoryStream
        End If
    End Function
    ''' <summary>
    ''' Empty or Nothing data gives an empty stream.
    ''' </summary>
    Friend Function ShrinkImage(data As IO.MemoryStream, MaxSize_kb As Integer) As IO.MemoryStream
        If Not IsNothing(data) AndAlso data.Length > 0 Then
            Using Bmp As Bitmap = CType(GetImageFromStream(data), Bitmap)
                Return ShrinkImage(Bmp, MaxSize_kb)
            End Using
        Else
            Return New IO.MemoryStream
        End If
    End Function
    ''' <summary>
    ''' Re-encodes as JPEG in a loop: each pass draws the source at w×h on white and encodes it at
    ''' Quality. While the result exceeds MaxSize_kb and Quality is above 20, the picture is first
    ''' reduced (limit 100 or more: 1024 wide or 768 high; 75 or more: 640 or 480; otherwise 320 or
    ''' 240). Once the picture no longer exceeds both bounds, Quality drops by 5 per pass instead. A
    ''' MaxSize_kb of 0 or less means one pass at quality 100.
    ''' </summary>
    Friend Function ShrinkImage(bmp As Bitmap, MaxSize_kb As Integer) As IO.MemoryStream
        Dim result As New IO.MemoryStream
        If Not IsNothing(bmp) Then
            Dim BMP2 As Bitmap = Nothing
            Dim w As Integer
            Dim h As Integer
            Dim ok As Boolean = False
            w = bmp.Width
            h = bmp.Height
            Dim Quality As Long = 100
            Dim ms As IO.MemoryStream = Nothing
            Try
                Do
                    Dim SeitenVerhaeltnis As Double = bmp.Width / bmp.Height
                    DisposeObject(BMP2)
                    BMP2 = New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
                    Dim g2 As Graphics = Graphics.FromImage(BMP2)
                    g2.Clear(Color.White)
                    g2.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                    g2.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g2.DrawImage(bmp, 0, 0, w, h)
                    DisposeObject(g2)

                    Dim jgpEncoder As Imaging.ImageCodecInfo = GetEncoderInfo("image/jpeg")
                    ' Create an Encoder object based on the GUID
                    ' for the Quality parameter category.
                    Dim myEncoder As Imaging.Encoder = Imaging.Encoder.Quality
                    ' Create an EncoderParameters object.
                    ' An EncoderParameters object has an array of EncoderParameter
                    ' objects. In this case, there is only one
                    ' EncoderParameter object in the array.
                    Dim myEncoderParameters As New Imaging.EncoderParameters(1)
                    Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, Quality)
                    myEncoderParameters.Param(0) = myEncoderParameter
                    DisposeObject(ms)
                    ms = New IO.MemoryStream
                    BMP2.Save(ms, jgpEncoder, myEncoderParameters)
                    ' Example: with limit 74 and a 3000×2000 photo, the first pass is too big, so
                    ' w becomes 320 and h 213. After that each oversized pass lowers Quality by 5,
                    ' and at 20 the result is accepted whatever its size.
                    If MaxSize_kb > 0 AndAlso ms.Position / 1024 > MaxSize_kb AndAlso Quality > 20 Then
                        If MaxSize_kb >= 100 Then
                            If w > 1024 AndAlso h > 768 Then
                                If bmp.Width > bmp.Height Then
                                    w = 1024
                                    h = CInt(w / SeitenVerhaeltnis)
                                Else
                                    h = 768
                                    w = CInt(h * SeitenVerhaeltnis)
                                End If
                            Else
                                Quality -= 5
                            End If
                        ElseIf MaxSize_kb >= 75 Then
                            If w > 640 AndAlso h > 480 Then
                                If bmp.Width > bmp.Height Then
                                    w = 640
                                    h = CInt(w / SeitenVerhaeltnis)
                                Else
                                    h = 480
                                    w = CInt(h * SeitenVerhaeltnis)
                                End If
                            Else
                                Quality -= 5
                            End If
                        Else
                            If w > 320 AndAlso h > 240 Then
                                If bmp.Width > bmp.Height Then
                                    w = 320
                                    h = CInt(w / SeitenVerhaeltnis)
                                Else
                                    h = 240
                                    w = CInt(h * SeitenVerhaeltnis)
                                End If
                            Else
                                Quality -= 5
                            End If
                        End If
                    Else
                        ok = True
                        ' The accepted encoding is copied into result; ms itself is disposed in
                        ' Finally.
                        ms.WriteTo(result)
                    End If
                Loop Until ok
            Catch ex As Exception
                ' On error, the log and the message carry the size reached so far; result may then
                ' be empty.
                Dim ErrorMsg As String = String.Format("ShrinkImage ({1}x{2}){0}{3}", CRLF, w, h, ex.ToString)
                LogInfo(ErrorMsg, eLogInfoType.error)
                Console.WriteLine(ErrorMsg)
                MessageBox.Show(String.Format(TT.GetText(56006), CRLF))
            Finally
                DisposeObject(BMP2)
                BMP2 = Nothing
                DisposeObject(ms)
                ms = Nothing
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' First installed encoder with that MIME type, or Nothing if there is none.
    ''' </summary>
    Private Function GetEncoderInfo(MimeType As String) As Imaging.ImageCodecInfo
        Dim j As Integer
        Dim encoders As Imaging.ImageCodecInfo()
        encoders = Imaging.ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = MimeType Then
                Return encoders(j)
            End If
        Next j
        Return Nothing
    End Function
    ''' <summary>
    ''' Loads the named embedded image into the box, turns white transparent, and draws it once on
    ''' the control's surface; the next repaint shows the box's own image.
    ''' </summary>
    Friend Sub MakeItTransparent(obj As PictureBox, bild As String)
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        obj.Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & "." & bild))
        Dim BMP As Bitmap = CType(obj.Image, Bitmap)
        Dim g As Graphics = obj.CreateGraphics
        BMP.MakeTransparent(Color.White)
        g.DrawImage(BMP, 0, 0)
    End Sub
    ''' <summary>
    ''' Same, with a chosen transparent colour.
    ''' </summary>
    Friend Sub MakeItTransparent(obj As PictureBox, bild As String, TransColor As Color)
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        obj.Image = GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & "." & bild))
        Dim BMP As Bitmap = CType(obj.Image, Bitmap)
        Dim g As Graphics = obj.CreateGraphics
        BMP.MakeTransparent(TransColor)
        g.DrawImage(BMP, 0, 0)
    End Sub
    ''' <summary>
    ''' Draws the resource at x, y with white made transparent, and returns its size as a Point: X
    ''' is the width, Y the height.
    ''' </summary>
    Friend Function MakeItTransparent(g As Graphics, bild As String, x As Integer, y As Integer) As Point
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim Bmp As Bitmap = CType(GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & "." & bild)), Bitmap)
        Bmp.MakeTransparent(Color.White)
        g.DrawImage(Bmp, x, y)
        Return New Point(Bmp.Width, Bmp.Height)
    End Function
    ''' <summary>
    ''' Changes the caller's bitmap itself before drawing.
    ''' </summary>
    Friend Sub MakeItTransparent(g As Graphics, bmp As Bitmap, x As Integer, y As Integer)
        bmp.MakeTransparent(Color.White)
        g.DrawImage(bmp, x, y)
    End Sub
    ''' <summary>
    ''' Centres the image on pMitte and also returns its size.
    ''' </summary>
    Friend Function MakeItTransparent(g As Graphics, bild As String, pMitte As Point) As Point
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim Bmp As Bitmap = CType(GetImageFromStream(Ass.GetManifestResourceStream(MainForm.GetType.Namespace & "." & bild)), Bitmap)
        Dim x As Integer = pMitte.X - Bmp.Width \ 2
        Dim y As Integer = pMitte.Y - Bmp.Height \ 2
        Bmp.MakeTransparent(Color.White)
        g.DrawImage(Bmp, x, y)
        Return New Point(Bmp.Width, Bmp.Height)
    End Function
    ''' <summary>
    ''' Picks the size limit for the target: 74 KB for FTP and 15 KB for e-mail, or 75 KB for both
    ''' with 8:3 pictures. Other targets get no limit.
    ''' </summary>
    Friend Function TCWebPictureSize(stream As IO.MemoryStream, uploadTarget As th_AutoUpload.eUploadTarget) As Integer
        Dim sizeOfFTP As Integer = MaxSize_kb_FTP
        Dim sizeOfEmail As Integer = MaxSize_kb_EMail
        If IsWidePicture(stream) Then
            sizeOfFTP = MaxSize_kb_FTP_Wide
            sizeOfEmail = MaxSize_kb_EMail_Wide
        End If

        Select Case uploadTarget
            Case th_AutoUpload.eUploadTarget.TripConFTP
                Return sizeOfFTP
            Case th_AutoUpload.eUploadTarget.TripConEmail
                Return sizeOfEmail
            Case Else
                Return Integer.MaxValue
        End Select
    End Function

    ''' <summary>
    ''' True only for an exact 8:3 ratio: 1600×600 and 1920×720 qualify, 1920×1080 does not. Data
    ''' that cannot be decoded gives False.
    ''' </summary>
    Friend Function IsWidePicture(stream As IO.MemoryStream) As Boolean
        Try
            Using bmp As New Bitmap(stream)
                Return GetRatio(bmp.Width, bmp.Height) = "8:3"
            End Using
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reduced ratio as text: 1920 and 1080 share 120, giving "16:9". The "/" division is floating,
    ''' but the results are whole numbers and print without decimals.
    ''' </summary>
    Friend Function GetRatio(Number1 As Integer, Number2 As Integer) As String
        Dim gcd As Integer = GetGCD(Number1, Number2)
        Return String.Format("{0}:{1}", Number1 / gcd, Number2 / gcd)
    End Function
    ''' <summary>
    ''' Euclid's algorithm: (1920, 1080) → remainders 840, 240, 120, 0 → 120. A second argument of 0
    ''' makes Mod divide by zero.
    ''' </summary>
    Friend Function GetGCD(Number1 As Integer, Number2 As Integer) As Integer
        ' Calculate the Greatest Common Divisor.
        Dim remainder As Integer = 0
        Do
            remainder = Number1 Mod Number2
            Number1 = Number2
            Number2 = remainder
        Loop While (remainder <> 0)
        Return Number1
    End Function

    ''' <summary>
    ''' Packs each group of 8 source bytes into one byte: output bit j is bit j of source byte i + 7
    ''' − j, so the first byte supplies bit 7 and the last supplies bit 0. Example: {128, 0, 0, 0,
    ''' 0, 0, 0, 0} → 128, and eight bytes of 255 → 255. The source length should be a multiple of
    ''' 8. Nothing or empty input gives an empty array.
    ''' </summary>
    Friend Function Decode(src As Byte()) As Byte()
        Dim result As Byte() = {}
        If Not IsNothing(src) AndAlso src.Length > 0 Then
            Dim Dst As Byte() = New Byte(src.Length \ 8 - 1) {}
            Dim i As Integer
            For i = 0 To src.Length - 1 Step 8
                ' b is the module-level property below, so each assignment also refreshes b_Bin;
                ' Decode thus writes shared module state.
                b = 0
                For j As Integer = 7 To 0 Step -1
                    b = CByte(b Or RotateLeft(CByte(RotateRight(src(i + 7 - j), j) And 1), j))
                Next j
                Dst(i \ 8) = b
            Next i
            result = Dst
        End If
        Return result
    End Function

    ''' <summary>
    ''' The setter keeps an eight-digit binary text in step, e.g. 5 → "00000101".
    ''' </summary>
    Private _b As Byte
    Private b_Bin As String
    Private Property b As Byte
        Get
            Return _b
        End Get
        Set(ByVal value As Byte)
            _b = value
            b_Bin = Convert.ToString(_b, 2).PadLeft(8, "0"c)
        End Set
    End Property
    Private _r As Byte
    Private r_Bin As String
    Private Property r As Byte
        Get
            Return _r
        End Get
        Set(ByVal value As Byte)
            _r = value
            r_Bin = Convert.ToString(_r, 2).PadLeft(8, "0"c)
        End Set
    End Property
    Friend Sub StartSubFunction(SenderString As String)
    End Sub
    Friend Sub StopDauerSubFunction(SenderString As String)
    End Sub
    Friend Function WmfIsInstalled() As Boolean
        Dim SystemFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' Mono names no system folder: there the Windows Media runtime stands beside the program.
        If SystemFolder = String.Empty Then SystemFolder = Application.StartupPath
        Return File.Exists(Path.Combine(SystemFolder, "WMVCORE.DLL"))
    End Function

    Friend Sub CompressWMV(filename As String, MediaAttributes As WM_Attr())
    End Sub
    ''' <summary>
    ''' Reads the WAV file and writes a WMA with the same name and the .wma extension, using
    ''' ProfileDataWMA and the given attributes. filename is ByRef, so the caller receives the new
    ''' path. The writer closes before the source, each in its own Finally.
    ''' </summary>
    Friend Sub WavToWma(ByRef filename As String, MediaAttributes As WM_Attr())
        Dim wf As New WaveStream(filename)
        Try
            ' Datei an Writer übergeben!
            Dim writer As AudioWriter
            Dim actBytesRea As Integer
            Dim profile As IWMProfile = Nothing
            'wir brauchen eine .WMA-Datei, nicht eine .WMV-Datei
            WM.ProfileManager.LoadProfileByData(ProfileDataWMA, profile)
            filename = ChangeFileExt(filename, ".wma")
            writer = New WmaWriter(New FileStream(filename, FileMode.Create), wf.Format, profile, MediaAttributes)
            Try
                ' Visual Basic array bounds are inclusive, so the buffer holds OptimalBufferSize +
                ' 1 bytes.
                Dim AudioBuffer As Byte() = New Byte(writer.OptimalBufferSize) {}
                actBytesRea = wf.Read(AudioBuffer, 0, AudioBuffer.Length)
                ' Solange es noch Daten gibt, diese in den Writer packen und weiterschreiben!
                While actBytesRea > 0
                    writer.Write(AudioBuffer, 0, actBytesRea)
                    actBytesRea = wf.Read(AudioBuffer, 0, AudioBuffer.Length)
                End While
            Finally
                writer.Close()
            End Try
        Finally
            wf.Close()
        End Try
    End Sub
    ''' <summary>
    ''' 32 lower-case hex digits of the MD5 of the UTF-8 bytes; updateLivetornUrl and FTPTarget use
    ''' it to turn the serial number into a folder name.
    ''' </summary>
    Public Function GetMD5Hash(input As String) As String
        Dim x As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bs As Byte() = Encoding.UTF8.GetBytes(input)
        bs = x.ComputeHash(bs)
        Dim s As New StringBuilder()
        For Each hashByte As Byte In bs
            s.Append(hashByte.ToString("x2").ToLower())
        Next
        Return s.ToString()
    End Function
    ''' <summary>
    ''' Opens the existing file with the default read/write access; a missing, locked or read-only
    ''' file throws and gives False.
    ''' </summary>
    Friend Function CanWriteFile(fileName As String) As Boolean
        Try
            Using fs As New FileStream(fileName, IO.FileMode.Open)
                Return fs.CanWrite
            End Using
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Concatenates the arrays and, if the result exceeds MaxSize, keeps only the last MaxSize
    ''' bytes: 6 + 6 bytes with MaxSize 8 keep bytes 4 to 11 of the combined array.
    ''' </summary>
    Public Function CombineArray(arr1 As Byte(), arr2 As Byte(), MaxSize As Integer) As Byte()
        Dim newArray As Byte() = New Byte(arr1.Length + arr2.Length - 1) {}
        System.Buffer.BlockCopy(arr1, 0, newArray, 0, arr1.Length)
        System.Buffer.BlockCopy(arr2, 0, newArray, arr1.Length, arr2.Length)
        If newArray.Length > MaxSize Then
            Dim ByteArr(MaxSize - 1) As Byte
            System.Buffer.BlockCopy(newArray, newArray.Length - MaxSize, ByteArr, 0, MaxSize)
            newArray = ByteArr
        End If

        Return newArray
    End Function


#Region "FTP-Connection Info"
    ''' <summary>
    ''' Snapshot of FTP settings copied at construction; later changes to the module's settings do
    ''' not reach an existing instance.
    ''' </summary>
    Public Class TFTPConnectionInfo
        Friend FTPServer As String = String.Empty
        Friend FTPUser As String = String.Empty
        Friend FTPPassword As String = String.Empty
        Friend FTPActiveMode As Boolean = False
        Friend Anonymous As Boolean = True

        Private _UseCustomFTPServer As Boolean
        Private _FTPTarget As String = "ftp://{0}/"

        ''' <summary>
        ''' True takes the built-in server settings, always with credentials. False copies the
        ''' custom settings cache, so LoadLiveReportCustomFTPSettings should have run first.
        ''' </summary>
        Public Sub New(UseTripConFTP As Boolean)
            If UseTripConFTP Then
                InitTripconFTPSettings()
            Else
                InitCustomFTPSettings()
            End If
        End Sub
        Private Sub InitCustomFTPSettings()
            FTPServer = CustomFTPServer
            FTPUser = CustomFTPUser
            FTPPassword = CustomFTPPassword
            FTPActiveMode = CustomFTPActiveMode
            Anonymous = CustomFTPAnonymous
            _UseCustomFTPServer = True
        End Sub
        Private Sub InitTripconFTPSettings()
            FTPServer = FTPServerTripCon
            FTPUser = FTPUserTripCon
            FTPPassword = FTPPWTripCon
            FTPActiveMode = FTPActiveTripCon
            Anonymous = False
            _UseCustomFTPServer = False
        End Sub

        Public Sub New(FTPServer As String, FTPUser As String, FTPPassword As String, Anonymous As Boolean, FTPActiveMode As Boolean, CustomFTP As Boolean)
            Me.FTPServer = FTPServer
            Me.FTPUser = FTPUser
            Me.FTPPassword = FTPPassword
            Me.FTPActiveMode = FTPActiveMode
            Me.Anonymous = Anonymous
            _UseCustomFTPServer = CustomFTP
        End Sub

        Public ReadOnly Property FTPTarget As String
            Get
                If _UseCustomFTPServer Then
                    Return _FTPTarget
                Else
                    If lic.AllowLivereport Then
                        Return _FTPTarget & GetMD5Hash(lic.getLivereportSerialnumber) & "/"
                    Else
                        Return _FTPTarget
                    End If
                End If
            End Get
        End Property
    End Class
#End Region

    ''' <summary>
    ''' Orders names by the number after the first three characters, so "COM2" sorts before "COM10",
    ''' unlike plain text order. Names without a number there count as 0.
    ''' </summary>
    Private Class ComportSorter
        Implements IComparer(Of String)

        Public Function Compare(ByVal x As String, ByVal y As String) As Integer _
                Implements IComparer(Of String).Compare
            Dim ix, iy As Integer
            Integer.TryParse(Mid(x, 4), ix)
            Integer.TryParse(Mid(y, 4), iy)
            If ix = iy Then
                Return (0)
            ElseIf ix > iy Then
                Return (1)
            Else
                Return (-1)
            End If
        End Function
    End Class

    ''' <summary>
    ''' Merges the values under the SERIALCOMM registry key, read through the API-based helper, with
    ''' SerialPort.GetPortNames. Exact duplicates are skipped, and ComportSorter sorts the result
    ''' numerically.
    ''' </summary>
    Public Function GetSerialPortNames() As String()
        Dim key As RegistryKey = Nothing
        Dim key2 As RegistryKey = Nothing
        Dim ComList As New List(Of String)

        Try
            key = Registry.LocalMachine
            key2 = key.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM", False)

            If key2 IsNot Nothing Then
                For Each ValueName As String In key2.GetValueNames
                    Dim Val As String = GetRegistryValue(eRootKey.HKEY_LOCAL_MACHINE, "HARDWARE\DEVICEMAP\SERIALCOMM", ValueName)
                    ComList.Add(Val)
                Next
            End If
        Finally
            If key IsNot Nothing Then
                key.Close()
            End If
            If key2 IsNot Nothing Then
                key2.Close()
            End If
        End Try
        Dim ports As String() = IO.Ports.SerialPort.GetPortNames()
        For Each port As String In ports
            If ComList.IndexOf(port) < 0 Then
                ComList.Add(port)
            End If
        Next
        Dim result As String() = ComList.ToArray
        Array.Sort(result, New ComportSorter)
        Return result
    End Function

    ''' <summary>
    ''' Case-insensitive membership test: the port name is parked in tmpPort for the predicate, then
    ''' reset. A Nothing port gives False.
    ''' </summary>
    Public Function PortExists(ByVal Ports As String(), ByVal port As System.IO.Ports.SerialPort) As Boolean
        If port Is Nothing Then
            Return False
        End If
        tmpPort = port.PortName
        Dim result As Boolean = Array.Exists(Ports, AddressOf PortExists)
        tmpPort = String.Empty
        Return result
    End Function

    ''' <summary>
    ''' An empty or Nothing port gives False.
    ''' </summary>
    Public Function PortExists(ByVal Ports As String(), ByVal port As String) As Boolean
        If port = String.Empty Then
            Return False
        End If
        tmpPort = port
        Dim result As Boolean = Array.Exists(Ports, AddressOf PortExists)
        tmpPort = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Predicate for Array.Exists; compares with tmpPort, ignoring case.
    ''' </summary>
    Private Function PortExists(ByVal PortName As String) As Boolean
        Return PortName.ToLower() = tmpPort.ToLower()
    End Function

    ''' <summary>
    ''' Makes two calls. The first, with no buffer, returns the type and byte length. Only REG_SZ
    ''' and REG_EXPAND_SZ are then read, decoded with the default ANSI code page and without
    ''' expanding variables. A missing key or any other type gives "".
    ''' </summary>
    Private Function GetRegistryValue(ByVal RootKey As eRootKey, ByVal SubkeyName As String, Optional ByVal ValueName As String = "") As String
        Dim subKeyHandle As Integer = Nothing
        Dim valueType As Integer = Nothing
        Dim valueLength As Integer = 0
        Dim result As String = String.Empty

        If RegOpenKeyEx(RootKey, SubkeyName, 0, KEY_QUERY_VALUE, subKeyHandle) = ERROR_SUCCESS Then
            RegQueryValueEx(subKeyHandle, ValueName, 0, valueType, 0, valueLength)

            Select Case valueType
                Case REG_SZ, REG_EXPAND_SZ
                    Dim valueData(0 To valueLength - 1) As Byte
                    If RegQueryValueEx(subKeyHandle, ValueName, 0, valueType, valueData, valueLength) = ERROR_SUCCESS Then
                        result = Encoding.Default.GetString(valueData, 0, valueLength)
                    End If
            End Select

            RegCloseKey(subKeyHandle)
        End If
        ' myTrim also removes the terminating NUL counted in valueLength.
        Return myTrim(result)
    End Function

    ''' <summary>
    ''' Pads s with Chr(255) to len characters and splits each character into a low and a high
    ''' nibble. Each nibble is XORed with the next seed character, cycling, and 32 is added. Two
    ''' characters for the low byte of the code sum follow. The output has two characters per padded
    ''' input character plus two: "abc" with len 5 gives 12. Longer input is not cut; a len of 0 or
    ''' less gives "".
    ''' </summary>
    Public Function EnCrypt(ByVal s As String, ByVal len As Integer) As String
        If len > 0 Then
            While s.Length < len
                s += Chr(255)
            End While
        Else
            Return ""
        End If

        Dim high, low, byt, chksum, i, cnt As Integer
        Dim result As String = ""

        cnt = 0
        chksum = 0

        For i = 0 To s.Length - 1
            byt = Asc(s.Chars(i))

            chksum += byt

            low = byt And 15
            high = (byt And 240) >> 4

            result &= Chr((low Xor Asc(SeedString.Chars(cnt))) + 32)     ' Einsortieren dzwischen 32 bis 127
            If cnt < SeedString.Length - 1 Then
                cnt += 1
            Else
                cnt = 0
            End If

            result &= Chr((high Xor Asc(SeedString.Chars(cnt))) + 32)     ' Einsortieren dzwischen 32 bis 127
            If cnt < SeedString.Length - 1 Then
                cnt += 1
            Else
                cnt = 0
            End If
        Next

        result &= Chr((chksum And 15) + 32)
        result &= Chr(((chksum And 240) >> 4) + 32)

        Return result
    End Function

    ''' <summary>
    ''' Reverses EnCrypt with the same seed cycling: each pair gives one byte, and Chr(255) padding
    ''' is dropped. The last two characters are compared with the low byte of the decoded byte sum.
    ''' Odd-length or empty input returns False at once, and decrypted is filled even when the
    ''' checksum does not match.
    ''' </summary>
    Friend Function DeCrypt(ByVal s As String, ByRef decrypted As String) As Boolean
        Dim high, low, byt1, byt2, chksum, i, cnt As Integer
        cnt = 0

        'if not even or 0 characters return false
        If (s.Length Mod 2 <> 0 Or s.Length = 0) Then
            Return False
        End If

        i = 0
        chksum = 0
        decrypted = ""
        ' Stops before the last two characters, which hold the checksum.
        While (i < s.Length - 3)
            low = (Asc(s.Chars(i)) - 32) Xor Asc(SeedString.Chars(cnt))
            If cnt < SeedString.Length - 1 Then
                cnt += 1
            Else
                cnt = 0
            End If
            high = (Asc(s.Chars(i + 1)) - 32) Xor Asc(SeedString.Chars(cnt))

            byt1 = low + (high << 4)
            chksum += byt1

            If (byt1 <> 255) Then
                decrypted &= Chr(byt1)
            End If
            i += 2
            If cnt < SeedString.Length - 1 Then
                cnt += 1
            Else
                cnt = 0
            End If
        End While

        low = (Asc(s.Chars(i)) - 32)
        high = (Asc(s.Chars(i + 1)) - 32)
        byt2 = low + (high << 4)

        ' Only the low 8 bits count: bytes 200 and 100 sum to 300, and 300 And 255 = 44.
        If byt2 = (chksum And 255) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Replaces all attributes with Normal or ReadOnly, so hidden, system and archive flags are
    ''' cleared too. A missing file is left alone.
    ''' </summary>
    Friend Sub SetReadOnlyAttribute(ByVal fullName As String,
                                    ByVal [readOnly] As Boolean)
        Dim fileInfo As New IO.FileInfo(fullName)
        If fileInfo.Exists Then
            'get the existing attributes for the file
            Dim fileAttributes As FileAttributes = IO.FileAttributes.Normal
            'add ReadOnly to the attributes if it is to be readOnly
            If [readOnly] Then
                fileAttributes = fileAttributes Or IO.FileAttributes.ReadOnly
            End If
            'set the attributes
            File.SetAttributes(fileInfo.FullName, fileAttributes)
        End If
    End Sub
    ''' <summary>
    ''' Startup folder with a trailing backslash. The short form goes through the API wrapper, which
    ''' throws when the call fails.
    ''' </summary>
    Friend Function AppPath(Optional GetAsShortName As Boolean = False) As String
        Dim result As String = Application.StartupPath.ToString & "\"
        If GetAsShortName Then
            result = GetShortPathName(result)
        End If
        Return result
    End Function
    ''' <summary>
    ''' All-users data folder plus company and product name; every call creates the folder if it is
    ''' missing.
    ''' </summary>
    Friend Function CommonAppData() As String
        Dim result As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        result = Path.Combine(result, Application.CompanyName)
        result = Path.Combine(result, Application.ProductName)
        If Not IO.Directory.Exists(result) Then
            IO.Directory.CreateDirectory(result)
        End If
        Return result
    End Function

    Friend Function FileExists(sFile As String) As Boolean
        Return IO.File.Exists(sFile)
    End Function
    ''' <summary>
    ''' Appends the value and a line end through a Visual Basic file number; with Append False the
    ''' file is deleted first. Errors are swallowed, and the Finally closes the file number even
    ''' after Exit Sub.
    ''' </summary>
    Friend Sub WriteLn(fn As String, Value As String, Optional Append As Boolean = True)
        If Not Append AndAlso FileExists(fn) Then
            IO.File.Delete(fn)
        End If
        Dim cnt As Integer = FreeFile()
        Try
            FileOpen(cnt, fn, OpenMode.Append)
            PrintLine(cnt, Value)
            Exit Sub
        Catch ex As Exception
        Finally
            FileClose(cnt)
        End Try
    End Sub
    ''' <summary>
    ''' Same, without the line end.
    ''' </summary>
    Friend Sub Write(fn As String, Value As String, Optional Append As Boolean = True)
        If Not Append AndAlso FileExists(fn) Then
            IO.File.Delete(fn)
        End If
        Dim cnt As Integer = FreeFile()
        Try
            FileOpen(cnt, fn, OpenMode.Append)
            Print(cnt, Value)
            Exit Sub
        Catch ex As Exception
        Finally
            FileClose(cnt)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every line in Windows-1252 into Result, replacing its contents, and sets LnCnt to the
    ''' count. A read error empties the list. An empty name or a missing file leaves Result and
    ''' LnCnt untouched.
    ''' </summary>
    Friend Sub ReadLn(fn As String, ByRef Result As List(Of String), ByRef LnCnt As Integer)
        If fn <> "" And FileExists(fn) Then
            Dim e As Encoding = DefaultEncoding
            Dim sr As StreamReader = New StreamReader(fn, e)
            Dim line As String
            LnCnt = 0
            Result.Clear()
            Try
                Do
                    line = sr.ReadLine()
                    If IsNothing(line) Then
                        Exit Do
                    Else
                        Result.Add(line)
                    End If
                Loop
            Catch ex As Exception
                Result.Clear()
            Finally
                sr.Close()
                sr = Nothing
            End Try
            LnCnt = Result.Count
        End If
    End Sub
    ''' <summary>
    ''' Returns line LnNr, counted from 1. A shorter file, or an LnNr of 0 or below, reads to the
    ''' end and leaves Result "" through Exit Try. A missing file leaves Result untouched.
    ''' </summary>
    Friend Sub ReadLn(fn As String, LnNr As Integer, ByRef Result As String)
        If fn <> "" And FileExists(fn) Then
            Dim e As Encoding = DefaultEncoding
            Dim sr As StreamReader = New StreamReader(fn, e)
            Dim line As String
            Dim Linecount As Integer = 0
            Result = ""
            Try
                Do
                    line = sr.ReadLine()
                    If IsNothing(line) Then
                        Exit Try
                    Else
                        Linecount += 1
                    End If
                Loop Until Linecount = LnNr
                Result = line
            Catch ex As Exception
                Result = ""
            Finally
                sr.Close()
                sr = Nothing
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Replaces everything from the last dot when no path or drive separator follows it, and
    ''' otherwise appends: "C:\a\b.wav" → "C:\a\b.wma", "C:\a.d\file" → "C:\a.d\file.wma". Extension
    ''' must include its dot.
    ''' </summary>
    Friend Function ChangeFileExt(FileName As String, Extension As String) As String
        Dim I As Integer = LastDelimiter("." & PathDelim & DriveDelim, FileName)
        If ((I = 0) Or (FileName.Chars(I - 1) <> ".")) Then I = Integer.MaxValue
        Return Mid(FileName, 1, I - 1) & Extension
    End Function
    ''' <summary>
    ''' 1-based position of the last occurrence of any delimiter character. With none, the length of
    ''' S is returned; an empty S gives 0 through the function's implicit return variable.
    ''' </summary>
    Friend Function LastDelimiter(Delimiters As String, S As String) As Integer
        If S <> String.Empty Then
            Dim P As Integer
            For I As Integer = 1 To Delimiters.Length
                P = InStrRev(S, Mid(Delimiters, I, 1))
                If P > LastDelimiter Then LastDelimiter = P
            Next I
            If LastDelimiter = 0 Then LastDelimiter = S.Length
        End If
    End Function

    ''' <summary>
    ''' Gives the 8.3 form of a path. It retries with a larger buffer while the call reports a
    ''' bigger required size, and turns a 0 return into a Win32Exception with the last error.
    ''' </summary>
    Friend Function GetShortPathName(LongPath As String) As String
        Dim buf As New StringBuilder(MAX_PATH)
        Dim ret As Integer = GetShortPathName(LongPath, buf, buf.Capacity)
        While ret > buf.Capacity
            buf.Length = ret
            ret = GetShortPathName(LongPath, buf, buf.Capacity)
        End While
        If ret <> 0 Then
            Return buf.ToString
        Else
            Throw New Win32Exception(Marshal.GetLastWin32Error)
        End If
    End Function

    ''' <summary>
    ''' When SysInfo reports Win10, returns the fixed text "internal viewer" instead of a command.
    ''' Otherwise it reads the per-user FileExts Application value. If that is empty, it reads the
    ''' class name from the extension's default value in HKEY_CLASSES_ROOT and then that class's
    ''' Shell\Open\Command; Extension then holds the class name. Nothing found gives "".
    ''' </summary>
    Friend Function GetFileExtApp(Extension As String) As String
        Dim result As String = String.Empty
        If SysInfo.GetWindowsVersion(result) = SysInfo.TWinVer.Win10 Then
            'ProcessStartInfo schlägt unter W10 fehl
            result = "internal viewer"
        Else
            If Not Mid(Extension, 1, 1) = "." Then
                Extension = "." & Extension
            End If
            result = String.Empty
            Dim rVdW As eRootKey = eRootKey.HKEY_CURRENT_USER
            Dim Path As String = "Software/Microsoft/Windows/CurrentVersion/Explorer/FileExts/" & Extension
            GetRegistryValue(rVdW, Path, "Application", result)
            If result = String.Empty Then
                GetRegistryValue(eRootKey.HKEY_CLASSES_ROOT, Extension, "", Extension)
                rVdW = eRootKey.HKEY_CLASSES_ROOT
                Path = Extension & "/Shell/Open/Command"
                GetRegistryValue(rVdW, Path, "", result)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Console demonstration of GetRelPath, with a different drive in the last case.
    ''' </summary>
    Friend Sub TestRelPath()
        '
        '  Test in einer Console-Applikation
        '
        Console.WriteLine(GetRelPath("C:\Programme\XML\DotNet", "C:\Temp\TestPfad\Datei.xml")) 'Ausgabe: ..\..\..\Datei.xml
        Console.WriteLine(GetRelPath("C:\Programme", "C:\Temp\TestPfad\Datei.xml")) 'Ausgabe: ..\Datei.xml
        Console.WriteLine(GetRelPath("C:\Temp", "C:\Temp\TestPfad\Datei.xml")) 'Ausgabe: TestPfad\Datei.xml
        Console.WriteLine(GetRelPath("C:\Temp\TestPfad", "C:\Temp\TestPfad\Datei.xml")) 'Ausgabe: Datei.xml
        Console.WriteLine(GetRelPath("D:\AnderesLaufwerk", "C:\Temp\TestPfad\Datei.xml")) 'Ausgabe: C:\Temp\TestPfad\Datei.xml
    End Sub

#Region "TLastLog"

    Friend Structure TLastLog
        Friend LogID As Integer
        Friend TripID As Integer
        Friend Logevent As DV_ParamValue
        Friend TripDZ As String
        Friend Logwriter As String
        Friend Status As eStatus
    End Structure

#End Region

End Module
