Enum eSettingsSections
    Pathnames
End Enum
''' <summary>
''' Contains all settings parameter
''' </summary>
Friend Enum eSettingsParameter
    ''' <summary>
    ''' Values are numbered implicitly from 0, so inserting a member renumbers later ones.
    ''' </summary>
    DirBackup
    DirLogfiles
    DirExportPicture
    DirExportAudio
    DirExportDiashow
    DirExportGoogleEarth
    DirImportRemoteFoto
    DirWetterQuelle
    LastPicturePath
End Enum
