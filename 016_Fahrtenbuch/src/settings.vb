''' <summary>
''' Enumerates one settings section and nine settings parameters as named constants.
''' </summary>
Friend Enum eSettingsSections
  Pathnames
End Enum

Friend Enum eSettingsParameter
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
