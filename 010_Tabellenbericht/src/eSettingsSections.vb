''' <summary>
''' Two enums name one settings section and nine settings parameters, numbered from zero.
''' </summary>
Enum eSettingsSections
    Pathnames
End Enum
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
End Enum
