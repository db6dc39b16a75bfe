' Supplies user-facing status and error messages in the installed language. It also holds small
' helpers that classify log statuses and label IDs, and that pass text lookup and time conversion
' through to the database connector's converter. Each message function returns German text for
' Deutsch and for any language that is not matched, and English text only for English. Callers
' must format StringUpdateDB themselves, because it carries a {0} placeholder.
Imports OBLEVIO.DBConnector.def
Module m_Translation

#Region "TxT"
    ''' <summary>
    ''' Holds no state of its own; every member is a Shared function.
    ''' </summary>
    Friend Class TT

        ''' <summary>
        ''' The English variant is one short sentence. The German one also asks to reconnect an
        ''' external drive and check the drive letter before restarting.
        ''' </summary>
        Friend Shared Function StringDBNotFoundError() As String
            ' GetInstalledLanguage is queried on every call, here and in the other message
            ' functions, so no language choice is cached.
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Die Datenbank wurde nicht gefunden. Falls Sie die Datenbank auf einen externen Datenträger verschoben haben, schließen Sie diesen bitte an. Falls er bereits angeschlossen ist, prüfen Sie den Laufwerksbuchstaben. Starten Sie TripCon anschließend erneut."
                Case eAKInstallerLanguage.English
                    Return "Database not found."
                Case Else
                    Return "Die Datenbank wurde nicht gefunden. Falls Sie die Datenbank auf einen externen Datenträger verschoben haben, schließen Sie diesen bitte an. Falls er bereits angeschlossen ist, prüfen Sie den Laufwerksbuchstaben. Starten Sie TripCon anschließend erneut."
            End Select
        End Function

        ''' <summary>
        ''' Message for a database without write access. The German text says the application will
        ''' exit, and the English one asks to check the file permissions.
        ''' </summary>
        Friend Shared Function StringDBAccessError() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "TripCon hat keinen Schreibzugriff auf die Datenbank. Die Anwendung wird beendet."
                Case eAKInstallerLanguage.English
                    Return "Database isn't writable. Please check the permissions of the database file and start TripCon again."
                Case Else
                    Return "TripCon hat keinen Schreibzugriff auf die Datenbank. Die Anwendung wird beendet."
            End Select
        End Function

        ''' <summary>
        ''' Progress caption shown while a new database is created.
        ''' </summary>
        Friend Shared Function StringCreateDB() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Datenbank wird erstellt"
                Case eAKInstallerLanguage.English
                    Return "Creating a new database"
                Case Else
                    Return "Datenbank wird erstellt"
            End Select
        End Function

        ''' <summary>
        ''' All three variants contain {0}, so the result must go through String.Format with one
        ''' argument. Without that, the braces appear literally in the text.
        ''' </summary>
        Friend Shared Function StringUpdateDB() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Datenbank wird aktualisiert - {0}"
                Case eAKInstallerLanguage.English
                    Return "Updating database - {0}"
                Case Else
                    Return "Die Datenbank wird aktualisiert - {0}"
            End Select
        End Function

        ''' <summary>
        ''' Progress caption shown while the database is backed up.
        ''' </summary>
        Friend Shared Function StringBackupDB() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Datenbank wird gesichert"
                Case eAKInstallerLanguage.English
                    Return "Backup TripCon database"
                Case Else
                    Return "Datenbank wird gesichert"
            End Select
        End Function

        ''' <summary>
        ''' Message for a failed database check. It points to a busy system, asks for a restart and
        ''' gives a support contact.
        ''' </summary>
        Friend Shared Function StringCheckingDatabaseFailed() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Die TripCon-Datenbank wurde nicht gefunden. Eventuell ist das Betriebssystem stark ausgelastet (Virentest, Autoupdates o.ä.). Bitte warten Sie einen Augenblick und starten dann TripCon erneut. Sollte der Fehler weiterhin auftreten, setzen Sie sich bitte mit unserem Support in Verbindung: support@vendor.example"
                Case eAKInstallerLanguage.English
                    Return "The TripCon database could not be found. Perhaps the operating system is very busy just now (virus test, automatic update or the like). Please wait for a moment and start TripCon again. If the error persists, please contact our support:  support@vendor.example"
                Case Else
                    Return "Die TripCon-Datenbank wurde nicht gefunden. Eventuell ist das Betriebssystem stark ausgelastet (Virentest, Autoupdates o.ä.). Bitte warten Sie einen Augenblick und starten dann TripCon erneut. Sollte der Fehler weiterhin auftreten, setzen Sie sich bitte mit unserem Support in Verbindung: support@vendor.example"
            End Select
        End Function

        ''' <summary>
        ''' Message for a missing configuration file, advising to contact support or reinstall.
        ''' </summary>
        Friend Shared Function StringMissingConfigFile() As String
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.Deutsch
                    Return "Die Konfigurationsdatei wurde nicht gefunden. Bitte wenden Sie sich an den Support oder installieren Sie TripCon erneut."
                Case eAKInstallerLanguage.English
                    Return "The configuration file is missing. Please contact the support team or install again!"
                Case Else
                    Return "Die Konfigurationsdatei wurde nicht gefunden. Bitte wenden Sie sich an den Support oder installieren Sie TripCon erneut."
            End Select
        End Function

        ''' <summary>
        ''' Returns False for Stop, Start, Pause and End and True for every other eStatus value, so
        ''' any value later added to the enum also counts as True.
        ''' </summary>
        Friend Shared Function IsAutolog(ByVal Status As eStatus) As Boolean
            Select Case Status
                Case eStatus.Stop, eStatus.Start, eStatus.Pause, eStatus.End
                    Return False
                Case Else
                    Return True
            End Select
        End Function


        ''' <summary>
        ''' True only for eLabelID.ANKERAUF and eLabelID.ANKERFALLEN; every other label ID gives
        ''' False.
        ''' </summary>
        Friend Shared Function IsDienstwechsel(ByVal LogeventID As eLabelID) As Boolean
            Select Case LogeventID
                Case eLabelID.ANKERAUF, eLabelID.ANKERFALLEN
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Friend Shared Function GetText(ByVal LabelID As eLabelID) As String
            ' The lookup is done entirely by OBLEVIO.DBConnector.converter, and TT adds no fallback of
            ' its own.
            Return OBLEVIO.DBConnector.converter.GetText(LabelID)
        End Function

        ''' <summary>
        ''' TT adds no check or conversion of its own, so the input is handled only as the converter
        ''' handles it, whatever its Kind.
        ''' </summary>
        Friend Shared Function convertDateTime(ByVal utc As DateTime) As DateTime
            Return OBLEVIO.DBConnector.converter.convertDateTime(utc)
        End Function

    End Class 'TT


#End Region

End Module
