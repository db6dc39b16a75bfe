' Shared definitions with no behaviour: enumerations that name settings sections and parameters,
' Friend structures that pair objects from the imported DBConnector definitions with a count,
' percentage or volume, and an eOption enumeration whose members carry fixed numeric codes.
Imports OBLEVIO.DBConnector.def

''' <summary>
''' Members get implicit values from zero in declaration order, so inserting a member shifts the
''' value of every member after it.
''' </summary>
Enum eSettingsSections
    Pathnames
    Upload
    Common
End Enum

''' <summary>
''' Also implicitly numbered from zero, so member order fixes each key's numeric value.
''' </summary>
Enum eSettingsParameter
    DirBackup
    DirLogfiles
    DirExportPicture
    DirExportAudio
    DirDiashow
    DirExportGoogleEarth
    DirImportRemoteFoto
    DirWetterQuelle
    LastPicturePath
    PictureSizeFTP
    PictureSizeEMail
    EMail
    ResetNavilockGPSMouse
    ExtendedDebugInfo
    VlcNetworkCaching
    MFDScreenResolution
    UseInternalGPS
    EnableDTR
End Enum

Namespace Classes
    ''' <summary>
    ''' Value type: assigning one copies its fields, and a default instance has zero in its numeric
    ''' fields.
    ''' </summary>
    Friend Structure TMotorDetail
        Friend Motor As DC_Engine
        Friend RevCount As Integer
        Friend OilPressure As Double
    End Structure

    Friend Structure TSailDetail
        Friend Sail As DV_ShipSail
        Friend SailPos As DV_ParamValue
        Friend SailPosPercent As Integer
    End Structure

    Friend Structure TStromDetail
        Friend Strom As DV_ParamValue
        Friend Anz As Integer
    End Structure

    Friend Structure TTankDetail
        Friend Tank As DV_ParamValue
        Friend Anz As Integer
    End Structure

    Friend Structure TTankVolDetail
        Friend Tank As DV_Reservoir
        Friend Volume As Integer
    End Structure

    Friend Enum eOption
        ''' <summary>
        ''' Zero is the default of any eOption variable, so an unassigned one equals _unknown and
        ''' unknown.
        ''' </summary>
        _unknown = 0

        ''' <summary>
        ''' Values are explicit and non-sequential, so reordering members leaves every code
        ''' unchanged.
        ''' </summary>
        TCPRO = 56301
        TCCOMPLETE = 56401
        TCCompleteJahreslizenz = 56410
        TCCompleteMonatslizenz = 56404
        TCBasis = 56254
        GPS = 98020
        NMEA = 10420
        MM = 22984
        WE = 6518
        <Obsolete> MOB = 20965
        LIV = 37107
        OL = 71649

        Upgrade2x = 51747
        Upgrade3x = 52707
        Upgrade4x = 53787
        Upgrade5x = 54717
        UpgradePro6x = 55727
        UpgradeComplete6x = 55728

        Enterprise24 = 63782
        Enterprise12 = 43576
        Magicplex = 63777
        US_Basic = 55001
        US_Pro = 55002
        US_Basic_MFD = 55011
        US_Pro_MFD = 55012

        MFD = 64778
        MFDC = 64779

        ' Name TripCon uses for the unset value
        unknown = _unknown
    End Enum

End Namespace
