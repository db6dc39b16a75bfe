' Connects the application's stored settings to the NMEA 0183 library. It starts serial, TCP and
' UDP listeners for configured connection rows. It can also set up a UDP redirect writer and a
' virtual COM port, and it toggles forwarding flags on the library's thread-handler instance.
' InitNMEA is the setup path: it reads config, then starts the writer and virtual port, then the
' listeners, and finally copies the internal-GPS flag. TNMEASource holds per-value
' automatic-source switches masked by licence flags. NMEABundle collects the latest sentence of
' each type and picks among them, computing true or apparent wind from the other when only one is
' available.
Imports OBLEVIO
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEA0183
Imports System.Net
Imports TripCon.m_Tools
Imports TripCon.db

Public Class NMEA_Stuff


    ''' <summary>
    ''' Cache for the config flag. It stays Nothing until the setter succeeds, so until then the
    ''' getter reads the database on each call and does not fill the cache.
    ''' </summary>
    Private Shared _WriteNMEALog As Boolean?
    Friend Shared Property WriteNMEALog As Boolean
        Get
            Dim RV As Boolean = False
            If _WriteNMEALog.HasValue Then
                RV = _WriteNMEALog
            Else
                Dim Config As DV_Config = db.DK_Config.GetConfig(TConfig.WriteNMEALog)
                If (Config.ID > 0) Then
                    ' Stored integer 1 means on. Any other number, or a missing row (ID 0 or
                    ' less), reads as False.
                    RV = Config.I = 1
                End If
            End If
            Return RV
        End Get
        Set(ByVal value As Boolean)
            Dim Config As DV_Config = db.DK_Config.GetConfig(TConfig.WriteNMEALog)

            ' The value is written and cached only when the config row exists; otherwise the
            ' assignment has no effect.
            If (Config.ID > 0) Then
                Config.I = Convert.ToInt32(value)
                db.DK_Config.Update(Config)
                _WriteNMEALog = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Members count from 0, so Success is 0 and NotConnectedError is 3.
    ''' </summary>
    Public Enum eNMEAResult As Integer
        Success
        ConnectionError
        NoDataArrivalError
        NotConnectedError
        OutPortError
        WrongBaudrateError
    End Enum
    ''' <summary>
    ''' Instance captured when the class is first initialised. NMEAData reads through this field,
    ''' while _NMEA calls getInstance again on each access.
    ''' </summary>
    Friend Shared nmea As Interfaces.INmeaThread = NMEAThreadHandler.getInstance()
    Friend Shared ReadOnly Property NMEAData As Connection
        Get
            Return nmea.getNMEAConnection()
        End Get
    End Property
    Friend Shared ReadOnly Property _NMEA As Connection
        Get
            Return NMEAThreadHandler.getInstance().getNMEAConnection()
        End Get
    End Property

    Friend Class NMEAThreadHandler
        Inherits NMEA0183.NMEAThreadHandler

        ''' <summary>
        ''' Serial listeners are added first, then TCP, then UDP. In each group, rows with an ID of
        ''' 0 or less are skipped.
        ''' </summary>
        Public Shared Sub InitNMEAListeners()
            InitSerialListeners()
            InitTcpListeners()
            InitUdpListeners()
        End Sub

        Private Shared Sub InitSerialListeners()
            Dim lSerialPorts As List(Of ISerialConnection) = db.getSerialConnections()
            For Each Conn As ISerialConnection In lSerialPorts
                If Conn.ID > 0 Then
                    ' The last argument is computed from the port name by useDTR.
                    getInstance().addSerialListener(Conn.ID, Conn.Portname, Conn.Baudrate, Conn.Description, useDTR(Conn.Portname))
                End If
            Next
        End Sub

        Private Shared Sub InitTcpListeners()
            Dim lTcpPorts As List(Of ITCPConnection) = db.getTCPConnections()
            For Each Conn As ITCPConnection In lTcpPorts
                If Conn.ID > 0 Then
                    ' A row whose stored address does not parse is skipped, so the remaining TCP
                    ' listeners and all UDP listeners are still started.
                    Dim addr As IPAddress = Nothing
                    If IPAddress.TryParse(Conn.IPAddress, addr) Then
                        getInstance().addTcpListener(Conn.ID, addr, Conn.Port, Conn.Description)
                    End If
                End If
            Next
        End Sub
        Private Shared Sub InitUdpListeners()
            Dim lUdpPorts As List(Of IUDPConnection) = db.getUDPConnections()
            For Each Conn As IUDPConnection In lUdpPorts
                ' Unlike the TCP rows, no address is passed, only the port and description.
                If Conn.ID > 0 Then getInstance().addUdpListener(Conn.ID, Conn.Port, Conn.Description)
            Next
        End Sub


    End Class

    Public Shared Function ConnectNMEA() As eNMEAResult
        ' The integer 3 converts to eNMEAResult.NotConnectedError on return. The only other effect
        ' is refreshing LogCalcGPSModFaktor from config.
        Dim RV As Integer = 3


        LogCalcGPSModFaktor = db.DK_Config.GetConfig(TConfig.LogCalcGPSModFaktor).I

        Return RV
    End Function
    Public Shared Sub DisconnectNMEA()
    End Sub

    Friend Shared Sub InitNMEA()
        Dim Config As DV_Config = db.DK_Config.GetConfig(TConfig.UdpRedirection)
        ' TryParse sets port to 0 when the string setting is not a number, so it is reset to 9050.
        ' For example, an empty S gives 9050.
        Dim port As Integer = 9050
        If Not Integer.TryParse(Config.S, port) Then port = 9050
        ' Redirection runs only when the integer setting is 1. If the writer fails to start, it is
        ' closed again.
        If Config.I.Equals(1) Then
            If Not nmea.initUdpWriter(port) Then nmea.closeUdpWriter()
        End If

        Config = db.DK_Config.GetConfig(TConfig.CreateVPort)
        Dim vportName As String = Config.S
        If Validation.IsValidComportName(vportName) Then
            Dim vportNumber As Integer = 0
            ' Substring(3) drops the first three characters of the validated name, so "COM7"
            ' yields 7. A parse failure leaves 0, and no virtual port is created.
            Integer.TryParse(vportName.Substring(3), vportNumber)
            If vportNumber > 0 Then
                If VSPEHelper.CreateVPort(vportNumber) Then
                    ' If the library cannot open the port that was just created, the device is
                    ' removed again.
                    If Not nmea.initVPort(vportName) Then VSPEHelper.RemoveDevice(vportNumber)
                End If
            End If
        End If

        LogCalcGPSModFaktor = db.DK_Config.GetConfig(TConfig.LogCalcGPSModFaktor).I

        ' Listeners are started only after the redirect writer and virtual port have been handled.
        NMEAThreadHandler.InitNMEAListeners()
        ' This assignment goes through the library class's own getInstance.
        NMEA0183.NMEAThreadHandler.getInstance().UseInternalGPS = UseInternalGPS

    End Sub


    ''' <summary>
    ''' Switches saying which readings are taken automatically from NMEA input. Each getter returns
    ''' the stored switch only when a licence flag allows it or TCBasis_NMEABlocked is False.
    ''' Course, speed, trip log and position depend on AllowGPS. Pressure, temperatures, wind and
    ''' depth depend on AllowNMEA.
    ''' </summary>
    Friend Structure TNMEASource
        Private _isConfigured As Boolean

        Friend Property isConfigured() As Boolean
            Get
                Return _isConfigured
            End Get
            Set(ByVal value As Boolean)
                _isConfigured = value
            End Set
        End Property
        Private _GroundCourse As Boolean
        Friend Property Auto_GroundCourse() As Boolean
            Get
                ' Example: with the switch True, AllowGPS False and NMEA blocked, the getter
                ' returns False. Clearing the block makes it return True.
                Return _GroundCourse And (lic.AllowGPS Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _GroundCourse = value
            End Set
        End Property
        Private _GroundSpeed As Boolean
        Friend Property Auto_GroundSpeed() As Boolean
            Get
                Return _GroundSpeed And (lic.AllowGPS Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _GroundSpeed = value
            End Set
        End Property
        Private _Luftdruck As Boolean
        Friend Property Auto_Luftdruck() As Boolean
            Get
                Return _Luftdruck And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _Luftdruck = value
            End Set
        End Property
        Private _TripLog As Boolean
        Friend Property Auto_TripLog() As Boolean
            Get
                Return _TripLog And (lic.AllowGPS Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _TripLog = value
            End Set
        End Property
        Private _WaterSpeed As Boolean
        Friend Property Auto_WaterSpeed() As Boolean
            Get
                Return _WaterSpeed And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _WaterSpeed = value
            End Set
        End Property
        Private _Position As Boolean
        Friend Property Auto_Position() As Boolean
            Get
                Return _Position And (lic.AllowGPS Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _Position = value
            End Set
        End Property
        Private _Lufttemp As Boolean
        Friend Property Auto_Lufttemp() As Boolean
            Get
                Return _Lufttemp And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _Lufttemp = value
            End Set
        End Property
        Private _WaterTemp As Boolean
        Friend Property Auto_WaterTemp() As Boolean
            Get
                Return _WaterTemp And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _WaterTemp = value
            End Set
        End Property

        Private _WindRelativ As Boolean
        Friend Property Auto_WindRelativ() As Boolean
            Get
                Return _WindRelativ And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _WindRelativ = value
            End Set
        End Property

        Private _DepthTransducer As Boolean
        Friend Property Auto_DepthTransducer() As Boolean
            Get
                Return _DepthTransducer And (lic.AllowNMEA Or Not TCBasis_NMEABlocked)
            End Get
            Set(ByVal value As Boolean)
                _DepthTransducer = value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' This is a Structure. Copying it into a local and changing the copy leaves this shared field
    ''' unchanged, so switches must be set on the field itself.
    ''' </summary>
    Friend Shared NMEASource As TNMEASource

    Friend Shared UsingNMEA As Boolean = False

    ''' <summary>
    ''' These four subs only set or clear the forwarding flags on the library handler instance.
    ''' </summary>
    Public Shared Sub AllowDataTransferToVirtualPort()
        NMEAThreadHandler.getInstance().AllowDataTransferToVirtualPort = True
    End Sub
    Public Shared Sub AllowDataTransferToSourcePort()
        NMEAThreadHandler.getInstance().AllowDataTransferToSourcePort = True
    End Sub
    Public Shared Sub DisallowDataTransferToVirtualPort()
        NMEAThreadHandler.getInstance().AllowDataTransferToVirtualPort = False
    End Sub
    Public Shared Sub DisallowDataTransferToSourcePort()
        NMEAThreadHandler.getInstance().AllowDataTransferToSourcePort = False
    End Sub

End Class

''' <summary>
''' Holds the most recent sentence of each type. Any of them may be Nothing, so every read-out
''' checks before use and falls through a fixed order of preference.
''' </summary>
Public Class NMEABundle
    Friend RMC As TRMC
    Friend VLV As TVLW
    Friend MTW As TMTW
    Friend VTG As TVTG
    Friend VHW As TVHW
    Friend MWV As TMWV
    Friend VWR As TVWR
    Friend MTA As TMTA

    Friend MMB As TMMB '//derzeit baro Druck
    Friend DBT As TDBT
    Friend DPT As TDPT
    Friend MDA As TMDA
    Friend XDR As TXDR

    ''' <summary>
    ''' Preference order is XDR, then MMB, then MDA. The result is Nothing when none has a value.
    ''' </summary>
    Friend ReadOnly Property AirPressure() As Double?
        Get
            If (XDR IsNot Nothing AndAlso XDR.AirPressure.HasValue) Then
                Return XDR.AirPressure
            ElseIf (MMB IsNot Nothing AndAlso MMB.Luftdruck.HasValue) Then
                Return MMB.Luftdruck
            ElseIf (MDA IsNot Nothing AndAlso MDA.Luftdruck.HasValue) Then
                Return MDA.Luftdruck
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same order as for pressure, with MTA in place of MMB.
    ''' </summary>
    Friend ReadOnly Property AirTemperature() As Double?
        Get
            If (XDR IsNot Nothing AndAlso XDR.AirTemperature.HasValue) Then
                Return XDR.AirTemperature
            ElseIf (MTA IsNot Nothing AndAlso MTA.Lufttemperatur.HasValue) Then
                Return MTA.Lufttemperatur
            ElseIf (MDA IsNot Nothing AndAlso MDA.Lufttemperatur.HasValue) Then
                Return MDA.Lufttemperatur
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Speed uses one optional decimal plus the localized knots label, and the direction text
    ''' follows after a comma. For example, 12.34 knots and 45 degrees give "12.3" plus the label,
    ''' then ", " plus GetRichtung(45). The result is empty when neither value is known.
    ''' </summary>
    Friend Function GetWindRelativ(ByVal Yachtspeed As Double) As String
        Dim RV As String = String.Empty
        Dim Kurs As Integer? = GetWindCourseRelativ(Yachtspeed, True)
        Dim Speed As Double? = GetWindSpeedRelativ(Yachtspeed, True)

        If Speed.HasValue Then RV = String.Format("{0:0.#} {1}", Speed.Value, TT.GetText(eLabelID.txtKnots))
        If Kurs.HasValue Then
            If Not RV = String.Empty Then RV += ", "
            RV += GetRichtung(Kurs.Value)
        End If
        Return RV
    End Function
    Friend Function GetWindAbsolut(ByVal Yachtspeed As Double) As String
        Dim RV As String = String.Empty
        Dim kurs As Integer? = GetWindCourseAbsolut(Yachtspeed, True)
        Dim Speed As Double? = GetWindSpeedAbsolut(Yachtspeed, True)

        If Speed.HasValue Then RV = String.Format("{0:0.#} {1}", Speed.Value, TT.GetText(eLabelID.txtKnots))
        If kurs.HasValue Then
            If RV <> String.Empty Then RV += ", "
            RV += GetRichtung(kurs.Value)
        End If
        Return RV
    End Function
    ''' <summary>
    ''' A received angle wins, with MWV checked before VWR. Otherwise, if calculation is allowed and
    ''' a yacht speed is given, the apparent angle is derived from true wind.
    ''' </summary>
    Friend Function GetWindCourseRelativ(ByVal Yachtspeed As Double?, ByVal AllowCalculate As Boolean) As Integer?
        If (MWV IsNot Nothing) AndAlso (MWV.WindCourseRelativ.HasValue) Then
            Return MWV.WindCourseRelativ
        ElseIf VWR IsNot Nothing AndAlso VWR.WindCourseRelativ.HasValue Then
            Return VWR.WindCourseRelativ
        ElseIf AllowCalculate And Yachtspeed.HasValue Then
            ' The inner calls pass AllowCalculate False, so the true-wind and apparent-wind
            ' getters cannot call each other again.
            Dim kurs As Integer? = GetWindCourseAbsolut(Yachtspeed, False)
            Dim Speed As Double? = GetWindSpeedAbsolut(Yachtspeed, False)
            If kurs.HasValue And Speed.HasValue Then
                Return CalculateKursWindSchein(Yachtspeed.Value, Speed.Value, kurs.Value)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' A true wind angle is read only from MWV. If it is missing, it is derived from the apparent
    ''' angle and speed.
    ''' </summary>
    Friend Function GetWindCourseAbsolut(ByVal Yachtspeed As Double?, ByVal AllowCalculate As Boolean) As Integer?
        If (MWV IsNot Nothing) AndAlso (MWV.WindCourseTrue.HasValue) Then
            Return MWV.WindCourseTrue
        ElseIf AllowCalculate And Yachtspeed.HasValue Then
            Dim kurs As Integer? = GetWindCourseRelativ(Yachtspeed, False)
            Dim Speed As Double? = GetWindSpeedRelativ(Yachtspeed, False)
            If kurs.HasValue And Speed.HasValue Then
                Return CalculateKursWindWahr(Yachtspeed.Value, Speed.Value, kurs.Value, 0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' For apparent speed VWR is preferred over MWV, the reverse of the order used for the apparent
    ''' angle.
    ''' </summary>
    Friend Function GetWindSpeedRelativ(ByVal Yachtspeed As Double?, ByVal AllowCalculate As Boolean) As Double?
        If VWR IsNot Nothing AndAlso VWR.WindSpeedRelativ.HasValue Then
            Return VWR.WindSpeedRelativ
        ElseIf (MWV IsNot Nothing) AndAlso (MWV.WindSpeedRelativ.HasValue) Then
            Return MWV.WindSpeedRelativ
        ElseIf AllowCalculate And Yachtspeed.HasValue Then
            Dim kurs As Integer? = GetWindCourseAbsolut(Yachtspeed, False)
            Dim Speed As Double? = GetWindSpeedAbsolut(Yachtspeed, False)
            If kurs.HasValue And Speed.HasValue Then
                Return CalculateSpeedWindSchein(Yachtspeed.Value, Speed.Value, kurs.Value)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' True speed also comes only from MWV, with the same apparent-wind fallback as the true angle.
    ''' </summary>
    Friend Function GetWindSpeedAbsolut(ByVal Yachtspeed As Double?, ByVal AllowCalculate As Boolean) As Double?
        If (MWV IsNot Nothing) AndAlso (MWV.WindSpeedTrue.HasValue) Then
            Return MWV.WindSpeedTrue
        ElseIf AllowCalculate And Yachtspeed.HasValue Then
            Dim kurs As Integer? = GetWindCourseRelativ(Yachtspeed, False)
            Dim Speed As Double? = GetWindSpeedRelativ(Yachtspeed, False)
            If kurs.HasValue And Speed.HasValue Then
                Return CalculateSpeedWindWahr(Yachtspeed.Value, Speed.Value, kurs.Value)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    Friend Function GetWassertiefe() As Double?
        ' es wird eine Wassertiefe in Meter erwartet, derzeit kann Sentence $DBT oder auch $DPT vom GPS kommen
        If Not (Me.DBT Is Nothing) AndAlso Me.DBT.DepthTransducer.HasValue Then
            Return Me.DBT.DepthTransducer
        ElseIf Not (Me.DPT Is Nothing) AndAlso Me.DPT.DepthTransducerMeter.HasValue Then
            Return Me.DPT.DepthTransducerMeter
        End If
        Return Nothing
    End Function
End Class
