' Collects definitions used across the program: enumerations, small data records and the bounds
' and increments for values entered by hand. Every measured quantity has a MinValue, a MaxValue
' and a Step constant with the same unit suffix, so an input control can take its range and
' increment from one name, e.g. latitude runs 0 to 5400 in steps of 0.001. TTclElement is an
' immutable record whose Modulname reading drops a leading TC. The class constructor does nothing,
' because every other member is shared, constant or a nested type.
Imports System.Windows
Imports OBLEVIO.CommonDefinitions

Public Class GD

    Public Enum eSoundfile
        alarm
        [default]
        Cuckooclock
        busy
        Phonering
        Standard
        TCBeforeSnapshot
        TCAfterSnapshot
    End Enum

    ''' <summary>
    ''' Groups three integers for one beep; no unit is fixed by this code.
    ''' </summary>
    Public Structure TBeep
        Friend freq As Integer
        Friend dur As Integer
        Friend pause As Integer
    End Structure

    Public Delegate Sub _AddWeather(ByVal value As OBLEVIO.fbListBox.TImageItem)
    ''' <summary>
    ''' All three values are set only through the constructor and exposed read-only, so an element
    ''' cannot change after it is created.
    ''' </summary>
    Public Class TTclElement
        Private _ElementType As eTclElementType
        Private _Value As String
        Private _Modulname As String

        Public Sub New(ByVal elType As eTclElementType, ByVal value As String, ByVal name As String)
            Me._ElementType = elType
            Me._Value = value
            Me._Modulname = name
        End Sub

        Public ReadOnly Property ElementType() As eTclElementType
            Get
                Return Me._ElementType
            End Get
        End Property

        Public ReadOnly Property Value() As String
            Get
                Return Me._Value
            End Get
        End Property

        Public ReadOnly Property Modulname() As String
            Get
                ' The getter strips a leading "TC" in any case without storing the result, so every
                ' read gives the same name: "TCTCLog" always reads as "TCLog".
                If Me._Modulname.StartsWith("TC", StringComparison.InvariantCultureIgnoreCase) Then
                    ' The prefix check ignores case, so "tcLog" also reads as "Log", and a name of
                    ' exactly "TC" reads as an empty string.
                    Return Me._Modulname.Substring(2)
                End If
                Return Me._Modulname
            End Get
        End Property
    End Class

    ''' <summary>
    ''' serial is an alias carrying the same value as serialnumber, so the two compare equal
    ''' wherever either name is used.
    ''' </summary>
    Public Enum eTclElementType
        serialnumber
        email
        ' Name frm_Lizenzverwaltung uses
        serial = serialnumber
    End Enum

    ''' <summary>
    ''' DV_BinDat.DefBinDat: 1 marks the default picture of a log entry.
    ''' </summary>
    Public Enum eDefaultBinDat
        Log = 1
    End Enum

    ''' <summary>
    ''' Bundles a trip id, the date pair VonDZ and BisDZ, and a starting triplog value as Double.
    ''' </summary>
    Public Structure TNMEAImport
        Friend TripID As Integer
        Friend VonDZ As Date
        Friend BisDZ As Date
        Friend StartTriplog As Double
    End Structure

    ''' <summary>
    ''' Creating an instance gives no state, since all data here is shared or nested.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The latitude and longitude limits are degrees times 60, so the maxima are 90 * 60 = 5400 and
    ''' 180 * 60 = 10800.
    ''' </summary>
    Friend Const MaxValue_Latitude As Integer = 90 * 60  '=5400
    Friend Const MinValue_Latitude As Integer = 0
    Friend Const MaxValue_Longitude As Integer = 180 * 60
    Friend Const MinValue_Longitude As Integer = 0
    ''' <summary>
    ''' Shared and not Const, so unlike the limits around it this value can be changed at run time
    ''' and affects every reader.
    ''' </summary>
    Friend Shared TrackInterval As Integer = 30 '#Tracking in Sekunden
    Friend Const MaxValue_Speed_kn As Integer = 60
    Friend Const MinValue_Speed_kn As Integer = 0
    Friend Const MaxValue_Speed_kmh As Integer = 110
    Friend Const MinValue_Speed_kmh As Integer = 0
    Friend Const MaxValue_Seegang As Integer = 20
    Friend Const MinValue_Seegang As Integer = 0
    Friend Const MaxValue_Windspeed_kn As Integer = 84
    Friend Const MinValue_Windspeed_kn As Integer = 0
    Friend Const MaxValue_Windspeed_kmh As Integer = 150
    Friend Const MinValue_Windspeed_kmh As Integer = 0
    Friend Const MaxValue_Windspeed_ms As Integer = 42
    Friend Const MinValue_Windspeed_ms As Integer = 0
    Friend Const MaxValue_Windspeed_bft As Integer = 12
    Friend Const MinValue_Windspeed_bft As Integer = 0
    ''' <summary>
    ''' The Fahrenheit bounds follow the Celsius ones: 60 °C is 140 °F, and -20 °C is -4 °F against
    ''' the -5 used here.
    ''' </summary>
    Friend Const MaxValue_LuftTemperatur_C As Integer = 60
    Friend Const MinValue_LuftTemperatur_C As Integer = -20
    Friend Const MaxValue_LuftTemperatur_F As Integer = 140
    Friend Const MinValue_LuftTemperatur_F As Integer = -5
    Friend Const MaxValue_WasserTemperatur_C As Integer = 40
    Friend Const MinValue_WasserTemperatur_C As Integer = 0
    Friend Const MaxValue_WasserTemperatur_F As Integer = 105
    Friend Const MinValue_WasserTemperatur_F As Integer = 30
    Friend Const MaxValue_Wassertiefe_Faden As Integer = 5500
    Friend Const MinValue_Wassertiefe_Faden As Integer = 0
    Friend Const MaxValue_Wassertiefe_feet As Integer = 30000
    Friend Const MinValue_Wassertiefe_feet As Integer = 0
    Friend Const MaxValue_Wassertiefe_Meter As Integer = 10000
    Friend Const MinValue_Wassertiefe_Meter As Integer = 0
    ''' <summary>
    ''' The Torr range sits close to the hPa range: 850 hPa is about 637.5 Torr and 1090 hPa about
    ''' 817.6 Torr.
    ''' </summary>
    Friend Const MaxValue_Luftdruck_hPa As Integer = 1090
    Friend Const MinValue_Luftdruck_hPa As Integer = 850
    Friend Const MaxValue_Luftdruck_Torr As Integer = 820
    Friend Const MinValue_Luftdruck_Torr As Integer = 635

    ''' <summary>
    ''' Steps are held as Decimal so fractional increments such as 0.001 stay exact; quantities
    ''' stepped in whole units use 1.
    ''' </summary>
    Friend Const Step_Latitude As Decimal = 0.001
    Friend Const Step_Longitude As Decimal = 0.001
    Friend Const Step_Speed_kn As Decimal = 0.1
    Friend Const Step_Speed_kmh As Decimal = 0.1
    ''' <summary>
    ''' Half steps over 0 to 20 give 41 possible sea-state values.
    ''' </summary>
    Friend Const Step_Seegang As Decimal = 0.5
    Friend Const Step_Windspeed_kn As Decimal = 0.1
    Friend Const Step_Windspeed_kmh As Decimal = 0.1
    Friend Const Step_Windspeed_ms As Decimal = 0.1
    Friend Const Step_Windspeed_bft As Decimal = 0.1
    Friend Const Step_LuftTemperatur_C As Decimal = 1
    Friend Const Step_LuftTemperatur_F As Decimal = 1
    Friend Const Step_WasserTemperatur_C As Decimal = 1
    Friend Const Step_WasserTemperatur_F As Decimal = 1
    Friend Const Step_Wassertiefe_Faden As Decimal = 0.1
    Friend Const Step_Wassertiefe_feet As Decimal = 0.5
    Friend Const Step_Wassertiefe_Meter As Decimal = 0.1
    Friend Const Step_Luftdruck_hPa As Decimal = 1
    Friend Const Step_Luftdruck_Torr As Decimal = 1
End Class
