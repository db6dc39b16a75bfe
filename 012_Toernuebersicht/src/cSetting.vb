' Declares two enumerations: one names a settings section, the other lists path-related setting
' parameters.
Option Strict On
Option Explicit On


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
