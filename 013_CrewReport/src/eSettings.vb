''' <summary>
''' Setting keys and sections, by number, for the Settings configuration lookup in the crew report.
''' </summary>
Friend Enum eSettingsParameter As Integer
  DirBackup = 0
  DirLogfiles = 1
  DirExportPicture = 2
  DirExportAudio = 3
  DirDiashow = 4
  DirExportGoogleEarth = 5
  DirImportRemoteFoto = 6
  DirWetterQuelle = 7
  LastPicturePath = 8
End Enum

Friend Enum eSettingsSections As Integer
  Pathnames = 0
End Enum
