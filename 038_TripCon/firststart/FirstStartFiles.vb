Imports System.IO
Imports OBLEVIO.DBConnector

''' <summary>
''' Build step: the files the setup puts into the program folder for a first start on a fresh machine, which
''' 021's CheckNeededFiles (update3, upgrade4) copies into the data folder where they are missing: the empty
''' database TripCon.tcdb, made as db.CreateDatabase makes it, and the default settings TripCon.exe.settings,
''' the values frmMain.ReadConfigFile writes from m_Tools' defaults, through TripCon's Settings.
''' </summary>
Module FirstStartFiles

    Function Main(args() As String) As Integer
        Dim fn_Database As String = Path.Combine(args(0), "TripCon.tcdb")
        Dim fn_Settings As String = Path.Combine(args(0), "TripCon.exe.settings")
        If File.Exists(fn_Database) Then File.Delete(fn_Database)
        If File.Exists(fn_Settings) Then File.Delete(fn_Settings)

        Dim dbc As New DatabaseConnectorBase(fn_Database)
        Dim bIsOK As Boolean = dbc.CreateEmptyDatabase(fn_Database) AndAlso dbc.createTables() AndAlso dbc.insertDefaults() AndAlso dbc.insertTranslations()
        If bIsOK Then
            dbc.ExecuteUpdateScripts()
        End If
        dbc.Commit()
        dbc.CloseConnection()

        Dim Config As New Settings(fn_Settings)
        Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeFTP, "74")
        Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.PictureSizeEMail, "15")
        Config.SetConfig(eSettingsSections.Common, eSettingsParameter.ResetNavilockGPSMouse, True.ToString)
        Config.SetConfig(eSettingsSections.Upload, eSettingsParameter.EMail, "upload@vendor.example")
        Config.SetConfig(eSettingsSections.Common, eSettingsParameter.UseInternalGPS, False.ToString)

        Return If(bIsOK, 0, 1)
    End Function

End Module
