' Acts as the application's single gateway to a local database file. Every call goes through the
' private dbc property, which creates one shared connector the first time it is read. Nested
' static classes forward requests to the connector's per-table accessors. The module also builds,
' restores and rebuilds that file: CreateDatabase runs its setup steps in a fixed order,
' RestoreDatabase copies a backup over the file, and RenewDatabase reads user data into memory,
' recreates the file and reinserts the data, mapping old IDs to new ones. Three module-level
' hashtables cache lookup data and are refilled by InitHashtables.
Imports System.Data.SqlClient
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEA0183

Module db
    Private Const AktDBVersion As Integer = 272

    ' Pfad- bzw. Namensangabe zur Datenbank-Datei
    Friend fn_Database As String = System.IO.Path.Combine(CommonAppData, "TripCon.tcdb")
    ''' <summary>
    ''' Engine cache keyed by engine ID, refilled by DK_Engine.InitHashTable_Engines. The table is
    ''' cleared before each refill, so a reload never fails on a duplicate key.
    ''' </summary>
    Friend ht_Engines As New Hashtable
    ''' <summary>
    ''' Parameter cache keyed by parameter ID, refilled by DK_Parameter.InitHashTable_Parameter
    ''' through InitHashtables.
    ''' </summary>
    Friend ht_Parameter As New Hashtable
    ''' <summary>
    ''' Min/max cache keyed by entry ID, refilled by DK_MiniMaxi.InitHashTable_MM through
    ''' InitHashtables.
    ''' </summary>
    Friend ht_MiniMaxi As New Hashtable
    ''' <summary>
    ''' Backing field of the dbc property; it stays Nothing until dbc is first read. CreateDatabase
    ''' and CleanupDatabase use this field directly, so they need the connector to have been created
    ''' through dbc beforehand.
    ''' </summary>
    Private _dbc As OBLEVIO.DBConnector.DatabaseConnectorBase

    ''' <summary>
    ''' Commits pending work on the connector. Reading dbc in the test creates the connector if it
    ''' does not exist yet.
    ''' </summary>
    Public Sub Commit()
        If Not dbc Is Nothing Then
            dbc.Commit()
        End If
    End Sub

    ''' <summary>
    ''' Passes the installed UI language to the connector, then initialises its time zone.
    ''' CreateDatabase calls this as its last step, so a new file starts with the installed
    ''' language.
    ''' </summary>
    Friend Sub InitLanguage()
        dbc.setLanguage(m_Tools.GetInstalledLanguage())
        dbc.initTimeZone()
    End Sub

    ''' <summary>
    ''' Returns the language held by the connector, as set by InitLanguage. InsertConfiguration uses
    ''' this value as a label ID to find the matching language row.
    ''' </summary>
    Friend Function getLangID() As Integer
        Return dbc.getLanguage
    End Function

    ''' <summary>
    ''' Builds a user-facing SQL error text from localized text 52000. If that text comes out empty,
    ''' a built-in German template is used instead. The result is capped at 512 characters.
    ''' </summary>
    Private Function FormatSQLError(ByVal sender As String, ByVal ex As SqlException, ByVal sSQL As String) As String
        Dim sError As String

        ' Placeholder order: {0} sender, {1} line break, {2} ErrorCode, {3} Number, {4} message,
        ' {5} the SQL statement.
        sError = String.Format(TT.GetText(52000), sender, vbNewLine, ex.ErrorCode, ex.Number, ex.Message, sSQL)
        ' Leertext
        If sError = String.Empty Then ' Aber als Notbremse ;-)
            ' X8 prints the codes as eight hex digits; for example, error number 208 becomes
            ' 000000D0.
            sError = String.Format("Sender: {0}{1}Fehler-Code: {2:X8}{1}Fehler-Nummer: {3:X8}{1}{4}{1}{5}{1}", sender, vbNewLine, ex.ErrorCode, ex.Number, ex.Message, sSQL)
        End If
        ' Mid is 1-based, so this keeps characters 1 to 512 and then appends " ..." and a line
        ' break. A 700-character text therefore becomes 518 characters long, because vbNewLine is
        ' two characters.
        If sError.Length > 512 Then
            sError = Mid(sError, 1, 512) & " ..." & vbNewLine
        End If
        Return sError
    End Function

    ''' <summary>
    ''' Same scheme as FormatSQLError, using localized text 52001 and ex.ToString, which includes
    ''' the exception type and stack trace. The result is capped the same way at 512 characters.
    ''' </summary>
    Private Function FormatError(ByVal sender As String, ByVal ex As Exception) As String
        Dim sError As String

        sError = String.Format(TT.GetText(52001), sender, vbNewLine, ex.ToString)
        ' Leertext
        If sError = String.Empty Then ' Aber als Notbremse ;-)
            sError = String.Format("Sender: {0}{1}{2}{1}", sender, vbNewLine, ex.ToString)
        End If
        If sError.Length > 512 Then
            sError = Mid(sError, 1, 512) & " ..." & vbNewLine
        End If
        Return sError
    End Function

    ''' <summary>
    ''' Erstellt eine neue Datenbank.
    ''' </summary>
    ''' <returns>ein Boolean-Wert angibt, ob das Erstellen funktioniert hat (true) oder nicht</returns>
    Friend Function CreateDatabase() As Boolean
        ' Each creation step runs only if every earlier step succeeded. The order matters: empty
        ' file, then tables, default rows, translations, update scripts and finally the language.
        ' Uses the _dbc field directly, so the connector must already exist.
        Dim bIsOK As Boolean = False
        ' Creates an empty database file at fn_Database; every later step writes into this file.
        bIsOK = _dbc.CreateEmptyDatabase(fn_Database)
        If bIsOK Then
            bIsOK = _dbc.createTables()
        End If

        If bIsOK Then
            bIsOK = _dbc.insertDefaults()
        End If
        If bIsOK Then
            bIsOK = _dbc.insertTranslations()
        End If
        If bIsOK Then
            ' The update scripts' result is not checked, so the returned value reflects only the
            ' first four steps.
            _dbc.ExecuteUpdateScripts()
        End If
        If bIsOK Then
            InitLanguage()
        End If
        ' Commits in every case, so rows written by steps that succeeded are kept even when a
        ' later step failed.
        _dbc.Commit()

        Return bIsOK
    End Function

    ''' <summary>
    ''' Sends all available update scripts to the data access layer
    ''' </summary>
    Friend Function UpdateDatabase() As Boolean
        ' Runs the connector's update scripts, creating the connector if needed. On failure it
        ' shows a German message box and returns False; otherwise it returns True.
        Dim bIsOK As Boolean = True
        If Not (dbc.ExecuteUpdateScripts()) Then
            bIsOK = False
            MsgBox("Die Datenbank konnte nicht aktualisiert werden. Wenden Sie sich an support@vendor.example")
        End If
        Return bIsOK
    End Function

    ''' <summary>
    ''' Zur Wiederherstellung der Database aus gewähltem Ordner
    ''' </summary>
    Friend Function RestoreDatabase(ByVal FileName As String) As Boolean
        ' Stays False unless both the copy and the startup test succeed.
        Dim bIsRestored As Boolean = False

        ' A missing source file leaves everything untouched and returns False. Otherwise the
        ' connection is closed first, so the database file is not held open while it is
        ' overwritten.
        If System.IO.File.Exists(FileName) Then
            ' Bevor wir anfangen das gute Stück auch noch kaputt zu machen ;-)
            db.CloseConnection()

            Try
                ' Overwrites the live database file with the chosen backup, byte for byte.
                CopyFile(FileName, fn_Database)

                ' Success is decided by the main form's database startup test, not by the copy
                ' itself.
                bIsRestored = m_Tools.MainForm.TestDatabaseByProgrammstart
            Catch ex As Exception
                ' On failure, logs the copy as an equivalent File.Copy call at info level, then
                ' logs the message as an error and shows it. bIsRestored stays False.
                LogInfo(String.Format("System.IO.File.Copy({0}, {1}, True)", FileName, fn_Database), eLogInfoType.info, 0)
                ' Melden
                LogInfo(ex.Message, eLogInfoType.error, 0)
                MessageBox.Show(ex.Message)
            End Try
        End If

        Return bIsRestored
    End Function

    ''' <summary>
    ''' Streams the source into the destination block by block. FileMode.Create creates the
    ''' destination or truncates an existing one. Nothing happens when the source is missing.
    ''' </summary>
    Private Sub CopyFile(ByVal source As String, ByVal destination As String)
        Dim bytes As Integer
        ' VB array bounds are inclusive, so this buffer holds 1025 bytes.
        Dim buffer(1024) As Byte

        If System.IO.File.Exists(source) Then
            Using filestream_source As New IO.FileStream(source, IO.FileMode.Open, IO.FileAccess.Read)
                Using filestream_destination As New IO.FileStream(destination, IO.FileMode.Create)
                    ' Reads until Read returns 0; the last pass writes zero bytes. For example, a
                    ' 2100-byte file is read in blocks of 1025, 1025, 50 and 0 bytes.
                    Do
                        bytes = filestream_source.Read(buffer, 0, buffer.Length)
                        filestream_destination.Write(buffer, 0, bytes)
                    Loop While bytes <> 0
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Reloads all three caches from the current database. RenewDatabase calls this right after
    ''' recreating the file, so the caches hold the new IDs.
    ''' </summary>
    Friend Sub InitHashtables()
        DK_Parameter.InitHashTable_Parameter()
        DK_MiniMaxi.InitHashTable_MM()
        DK_Engine.InitHashTable_Engines()
    End Sub

    ''' <summary>
    ''' Closes the connection but keeps the connector object in _dbc.
    ''' </summary>
    Public Sub CloseConnection()
        dbc.CloseConnection()
    End Sub

    ''' <summary>
    ''' Returns the connector's integer cleanup result. Reads the _dbc field directly, so the
    ''' connector must already exist.
    ''' </summary>
    Friend Function CleanupDatabase() As Integer
        Return _dbc.CleanupDatabase()
    End Function

    ''' <summary>
    ''' Rebuilds the database file while keeping selected user data. First it reads parameter values
    ''' with their masters, configuration, engines, ships with pictures, sails, per-ship sail sets,
    ''' equipment, tanks and persons into memory. Then CreateDatabase replaces the file, and each
    ''' flag decides whether its group is written back. Inserted rows get new IDs, so old-to-new
    ''' dictionaries are passed between the insert steps. If CreateDatabase fails, nothing is
    ''' reinserted.
    ''' </summary>
    Friend Sub RenewDatabase(Optional ByVal ExtantParameter As Boolean = True, Optional ByVal ExtantConfiguration As Boolean = True, _
                             Optional ByVal ExtantShips As Boolean = True, Optional ByVal ExtantPersons As Boolean = True)
        ' All parameter values of the old database, read before the file is replaced.
        Dim ParamList As List(Of DV_ParamValue) = dk_ParamValue.GetListeParamValue
        Dim ParamMaster As New Dictionary(Of Integer, DV_ParamValue)
        Dim ConfigList As List(Of DV_Config)
        Dim LabelID2PVListe As Dictionary(Of Integer, Integer)
        Dim Labels As List(Of DV_ParamValue)

        ' Collects every master referenced by some value exactly once, keyed by the old master ID,
        ' so InsertParameters can rebuild master links.
        For Each xPV As DV_ParamValue In ParamList
            If xPV.Master > 0 AndAlso Not ParamMaster.ContainsKey(xPV.Master) Then
                ParamMaster.Add(xPV.Master, dk_ParamValue.GetParamValue(xPV.Master))
            End If
        Next
        ' Maps each language value's ID to its label ID, taken from the old database.
        LabelID2PVListe = New Dictionary(Of Integer, Integer)
        Labels = dk_ParamValue.GetListeParamValue(1, TParameter.Sprache)
        For Each xL As DV_ParamValue In Labels
            LabelID2PVListe.Add(xL.ID, xL.LabelID)
        Next
        ConfigList = dk_Config.GetListeConfig

        ' Filled by InsertEngines with old engine ID to new engine ID.
        Dim EngineMapping As New Dictionary(Of Integer, Integer)
        Dim Ships As List(Of DC_Ship) = dk_Ships.GetListeShips
        Dim Engines As List(Of DC_Engine) = dk_Engine.GetListeEngine
        ' Only non-empty images are kept. The streams stay in memory across the file replacement,
        ' keyed by old ship ID.
        Dim Pictures As New Dictionary(Of Integer, System.IO.MemoryStream)
        For Each xShip As DC_Ship In Ships
            Dim Picture As System.IO.MemoryStream = dk_Ships.GetShipImage(xShip.ID)
            If Not Picture Is Nothing AndAlso Picture.Length > 0 Then
                Pictures.Add(xShip.ID, Picture)
            End If
        Next
        ' RSMapping maps the old IDs of reef and sail types used by custom sails to their new IDs,
        ' with 0 meaning not reinserted yet. For example, a custom sail with ReefTypeID 57 adds
        ' key 57 with 0; if InsertParameters reinserts value 57 as 12, the entry becomes 12.
        Dim RSMapping As New Dictionary(Of Integer, Integer)
        ' Holds every old sail ID with 0 at first. InsertSails sets the new ID for each reinserted
        ' custom sail.
        Dim SegelMapping As New Dictionary(Of Integer, Integer)
        Dim Sails As List(Of DC_SailReduced) = dk_Sails.GetListeSegel
        For Each xSail As DC_SailReduced In Sails
            SegelMapping.Add(xSail.SailID, 0)
            ' Label IDs of 100000 or more mark entries that are inserted anew. Lower label IDs are
            ' looked up again in the new database by label ID.
            If xSail.SailLabelID >= 100000 Then
                If Not RSMapping.ContainsKey(xSail.ReefTypeID) Then
                    RSMapping.Add(xSail.ReefTypeID, 0)
                End If
                If Not RSMapping.ContainsKey(xSail.SailTypeID) Then
                    RSMapping.Add(xSail.SailTypeID, 0)
                End If
            End If
        Next
        ' Per-ship sail sets, equipment and tanks are all keyed by old ship ID, so they can be
        ' joined with ShipID after the ships are reinserted.
        Dim ShipSailConfiguration As New Dictionary(Of Integer, List(Of DV_ShipSail))
        For Each xShip As DC_Ship In Ships
            Dim Conf As List(Of DV_ShipSail) = dk_ShipSails.GetListeShipSails(xShip.ID)

            ShipSailConfiguration.Add(xShip.ID, Conf)
        Next
        Dim ShipEquipment As New Dictionary(Of Integer, List(Of DV_ShipConfig))
        For Each xShip As DC_Ship In Ships
            Dim [SET] As List(Of DV_ShipConfig) = dk_ShipConfig.GetListeShipConfigByShip(xShip.ID)

            ShipEquipment.Add(xShip.ID, [SET])
        Next
        Dim ShipReservoir As New Dictionary(Of Integer, List(Of DV_Reservoir))
        For Each xShip As DC_Ship In Ships
            Dim Reservoir As List(Of DV_Reservoir) = dk_Reservoir.GetListeReservoirByShip(xShip.ID)

            ShipReservoir.Add(xShip.ID, Reservoir)
        Next
        ' Persons from two activity states are merged into one list before the file is replaced.
        Dim Persons As List(Of DC_Person) = dk_Persons.GetListePersons(1)
        Persons.AddRange(dk_Persons.GetListePersons(2))

        ' Everything below runs only on a freshly created file.
        If CreateDatabase Then
            ' Reopens the log files and refills the caches so later lookups see the IDs of the new
            ' file.
            MainForm.OpenLogFiles(True)
            InitHashtables()
            ' Label ID to new value ID for the language values of the new database.
            Dim LangValueID As New Dictionary(Of Integer, Integer)
            Labels = dk_ParamValue.GetListeParamValue(1, TParameter.Sprache)
            For Each xL As DV_ParamValue In Labels
                LangValueID.Add(xL.LabelID, xL.ID)
            Next
            ' The order matters. Parameters come before sails because they fill RSMapping. Engines
            ' come before ships because of EngineMapping. Ships come before pictures, equipment,
            ' sail sets and tanks because of ShipID. Sails come before ship sails because of
            ' SegelMapping.
            If ExtantConfiguration Then
                InsertConfiguration(ConfigList)
            End If
            If ExtantParameter Then
                'ExtantParameter
                InsertParameters(ParamList, ParamMaster, RSMapping)
            End If
            If ExtantPersons Then
                InsertPersons(Persons)
            End If
            If ExtantShips Then
                'ExtantShips
                Dim ShipID As New Dictionary(Of Integer, Integer)
                InsertEngines(Engines, EngineMapping)
                ' Fills ShipID with old ship ID to new ship ID; every later step in this block
                ' skips ships missing from it.
                InsertShips(Ships, ShipID, EngineMapping, RSMapping)
                InsertShipPictures(Pictures, ShipID)
                InsertShipEquipment(ShipEquipment, ShipID)
                InsertSails(Sails, RSMapping, SegelMapping)
                InsertShipSails(ShipSailConfiguration, ShipID, SegelMapping)
                InsertShipReservoir(ShipReservoir, ShipID)
            End If
            ' A single commit covers the many inserts below that were made with commit set to
            ' False.
            Commit()

        End If

    End Sub

    ''' <summary>
    ''' Writes each saved entry back through DK_Config.Update, which commits each one. Then it
    ''' re-points the language setting: its integer value becomes the ID of the new file's value
    ''' whose label ID equals getLangID(). This keeps the setting from referring to a row ID of the
    ''' old file.
    ''' </summary>
    Private Sub InsertConfiguration(ByVal Config As List(Of DV_Config))
        For Each xEntry As DV_Config In Config
            dk_Config.Update(xEntry)
        Next
        Dim LangConfig As DV_Config = dk_Config.GetConfig(TConfig.Sprache)
        LangConfig.I = dk_ParamValue.GetParamValue(getLangID(), eFilter.LabelID).ID
        dk_Config.Update(LangConfig)
    End Sub

    ''' <summary>
    ''' Inserts each person with bUpdateFoto set to True. DK_Persons.Insert passes True as its third
    ''' argument to the connector.
    ''' </summary>
    Private Sub InsertPersons(ByVal Persons As List(Of DC_Person))
        For Each xEntry As DC_Person In Persons
            dk_Persons.Insert(xEntry, True)
        Next
    End Sub

    ''' <summary>
    ''' For each old value, it first resolves the new master ID and then reinserts only values whose
    ''' label ID is 100000 or more. Mapping caches old master ID to new master row, so each master
    ''' is looked up or inserted at most once. RSTypeIDs is a reference type, so the new IDs written
    ''' into it are visible to RenewDatabase.
    ''' </summary>
    Private Sub InsertParameters(ByVal Params As List(Of DV_ParamValue), ByVal Master As Dictionary(Of Integer, DV_ParamValue), ByVal RSTypeIDs As Dictionary(Of Integer, Integer))
        Dim Mapping As New Dictionary(Of Integer, DV_ParamValue)
        Dim MasterID As Integer

        For Each xEntry As DV_ParamValue In Params
            ' Reset for every entry; a value without a master, or with an unresolved one, is
            ' inserted with master 0.
            MasterID = 0
            If xEntry.Master > 0 Then
                If Mapping.ContainsKey(xEntry.Master) Then
                    ' A master handled for an earlier entry reuses the cached new row.
                    MasterID = Mapping.Item(xEntry.Master).ID
                ElseIf Master.ContainsKey(xEntry.Master) Then
                    ' Masters below 100000 already exist in the defaults of the new file and are
                    ' found by their label ID.
                    If Master.Item(xEntry.Master).LabelID < 100000 Then
                        Mapping.Add(xEntry.Master, dk_ParamValue.GetParamValue(Master.Item(xEntry.Master).LabelID, eFilter.LabelID))
                        MasterID = Mapping.Item(xEntry.Master).ID
                    Else
                        ' A custom master is inserted as a top-level value under the parameter
                        ' found by name, without committing.
                        Dim nMasterID As Integer = dk_ParamValue.Insert(New DV_ParamValueAdd With {.Active = Master.Item(xEntry.Master).Active, .MasterID = 0, .Name = Master.Item(xEntry.Master).Label, _
                                                                                 .PID = GetParameter(Master.Item(xEntry.Master).Parameter.PName).ID}, False)
                        If nMasterID > 0 Then
                            Mapping.Add(xEntry.Master, dk_ParamValue.GetParamValue(nMasterID))
                            MasterID = nMasterID
                        Else
                            ' If the master insert returns 0 or less, the debugger is asked to
                            ' break and the entry continues with MasterID 0.
                            Debugger.Break()
                        End If
                    End If
                Else
                    ' A master ID that was never collected in RenewDatabase also asks the debugger
                    ' to break and leaves MasterID at 0.
                    Debugger.Break()
                End If
            End If
            ' Only custom values are reinserted; standard values come from the defaults of the new
            ' file.
            If xEntry.LabelID >= 100000 Then
                Dim InsertedRSID As Integer = dk_ParamValue.Insert(New DV_ParamValueAdd With {.Active = xEntry.Active, .MasterID = MasterID, .Name = xEntry.Label, .PID = GetParameter(xEntry.Parameter.PName).ID}, False)
                ' RS auslesen und verschiedene Eintragungen notieren!
                If InsertedRSID > 0 AndAlso RSTypeIDs.ContainsKey(xEntry.ID) Then
                    RSTypeIDs.Item(xEntry.ID) = InsertedRSID
                End If
            End If
        Next
    End Sub

    'ExtantShips
    Private Sub InsertEngines(ByVal Engines As List(Of DC_Engine), ByVal EngineIDs As Dictionary(Of Integer, Integer))
        ' Records old engine ID to the ID returned by the non-committing insert. A repeated old ID
        ' would make Add throw.
        For Each xEntry As DC_Engine In Engines
            EngineIDs.Add(xEntry.ID, dk_Engine.Insert(xEntry, False))
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds each ship's engine links against the new engine rows and inserts the ship through
    ''' DK_Ships.Insert, which validates name and number and commits. It then records old ship ID to
    ''' xShip.ID, relying on the insert to set the new ID on the object.
    ''' </summary>
    Private Sub InsertShips(ByVal Ships As List(Of DC_Ship), ByVal ShipIDs As Dictionary(Of Integer, Integer), ByVal EngineIDs As Dictionary(Of Integer, Integer), _
                            ByVal RSTypeIDs As Dictionary(Of Integer, Integer))

        For iIndex As Integer = 0 To Ships.Count - 1
            Dim xShip As DC_Ship = Ships.Item(iIndex)
            ' Captured before the insert, because the insert overwrites xShip.ID.
            Dim FormerID As Integer = xShip.ID
            Dim ShipEngines As New List(Of DV_ShipEngine)

            ' Each link is marked active and pointed at the engine row of the new file. An engine
            ' missing from EngineIDs makes Item throw KeyNotFoundException.
            For Each xEngine As DV_ShipEngine In xShip.Engines
                Dim newEng As New DV_ShipEngine
                newEng.Active = eActive.Active
                newEng.Engine = dk_Engine.GetEngine(EngineIDs.Item(xEngine.Engine.ID))

                ShipEngines.Add(newEng)
            Next

            xShip.Engines = ShipEngines

            dk_ships.Insert(xShip)

            ShipIDs.Add(FormerID, xShip.ID)
            ' DK_Ships.Insert takes its argument ByRef, so xShip may refer to another object
            ' afterwards. Removing and reinserting at iIndex stores that reference without
            ' changing the list's order or count.
            Ships.RemoveAt(iIndex)
            Ships.Insert(iIndex, xShip)
        Next
    End Sub

    ''' <summary>
    ''' Writes each kept image to the new row of its ship without committing. Pictures of ships
    ''' without a new ID are skipped.
    ''' </summary>
    Private Sub InsertShipPictures(ByVal ShipPictures As Dictionary(Of Integer, System.IO.MemoryStream), ByVal ShipIDs As Dictionary(Of Integer, Integer))
        For Each xPicture As KeyValuePair(Of Integer, System.IO.MemoryStream) In ShipPictures
            If ShipIDs.ContainsKey(xPicture.Key) Then
                dk_ships.UpdateImage(ShipIDs.Item(xPicture.Key), xPicture.Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reinserts only custom sails, meaning label ID 100000 or more. A reef or sail type is taken
    ''' from RSTypeIDs when a new ID above 0 was recorded. Otherwise it is looked up in the new file
    ''' by parameter and the old type text. The new sail ID is stored in SegelIDs under the old sail
    ''' ID.
    ''' </summary>
    Private Sub InsertSails(ByVal Sails As List(Of DC_SailReduced), ByVal RSTypeIDs As Dictionary(Of Integer, Integer), ByVal SegelIDs As Dictionary(Of Integer, Integer))
        For Each xSail As DC_SailReduced In Sails
            If xSail.SailLabelID >= 100000 Then
                Dim tSail As New DV_SailAdd
                tSail.Name = xSail.Sail
                tSail.ReefType = IIf(RSTypeIDs.Item(xSail.ReefTypeID) > 0, RSTypeIDs.Item(xSail.ReefTypeID), dk_ParamValue.GetParamValue(TParameter.Reffart, xSail.ReefType).ID)
                tSail.SailType = IIf(RSTypeIDs.Item(xSail.SailTypeID) > 0, RSTypeIDs.Item(xSail.SailTypeID), dk_ParamValue.GetParamValue(TParameter.Antrieb, xSail.SailType).ID)
                ' Einfügen von Nicht-Standard-Segeln
                SegelIDs.Item(xSail.SailID) = dk_Sails.Insert(tSail, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the objects read from the old file in place and inserts them for the new ship ID. A
    ''' sail that got a new ID gets it; any other keeps its old ID. For example, custom sail 40
    ''' reinserted as 7 becomes 7, while a standard sail 3 maps to 0 and stays 3.
    ''' </summary>
    Private Sub InsertShipSails(ByVal ShipSails As Dictionary(Of Integer, List(Of DV_ShipSail)), ByVal ShipIDs As Dictionary(Of Integer, Integer), ByVal SegelIDs As Dictionary(Of Integer, Integer))
        For Each xShipSail As KeyValuePair(Of Integer, List(Of DV_ShipSail)) In ShipSails
            If ShipIDs.ContainsKey(xShipSail.Key) Then
                For Each iShipSail As DV_ShipSail In xShipSail.Value
                    iShipSail.ShipID = ShipIDs.Item(xShipSail.Key)
                    iShipSail.SailNameReduced.SailID = IIf(SegelIDs.Item(iShipSail.SailNameReduced.SailID) > 0, SegelIDs.Item(iShipSail.SailNameReduced.SailID), iShipSail.SailNameReduced.SailID)
                    dk_ShipSails.Insert(iShipSail)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each tank gets the new ship ID, and its type is looked up again by parameter name and label
    ''' text, because value IDs differ in the new file.
    ''' </summary>
    Private Sub InsertShipReservoir(ByVal ShipReservoir As Dictionary(Of Integer, List(Of DV_Reservoir)), ByVal ShipIDs As Dictionary(Of Integer, Integer))
        For Each xShipReservoir As KeyValuePair(Of Integer, List(Of DV_Reservoir)) In ShipReservoir
            If ShipIDs.ContainsKey(xShipReservoir.Key) Then
                For Each iResevoir As DV_Reservoir In xShipReservoir.Value
                    iResevoir.ShipID = ShipIDs.Item(xShipReservoir.Key)
                    iResevoir.ResType = dk_ParamValue.GetParamValue(iResevoir.ResType.Parameter.PName, iResevoir.ResType.Label)

                    dk_Reservoir.Insert(iResevoir)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Equipment items are handled like tanks: new ship ID, type resolved again by parameter name
    ''' and label text, insert without commit.
    ''' </summary>
    Private Sub InsertShipEquipment(ByVal ShipEquipment As Dictionary(Of Integer, List(Of DV_ShipConfig)), ByVal ShipIDs As Dictionary(Of Integer, Integer))
        For Each xShipEq As KeyValuePair(Of Integer, List(Of DV_ShipConfig)) In ShipEquipment
            If ShipIDs.ContainsKey(xShipEq.Key) Then
                For Each iEquipment As DV_ShipConfig In xShipEq.Value
                    iEquipment.ShipID = ShipIDs.Item(xShipEq.Key)
                    iEquipment.Equipment = dk_ParamValue.GetParamValue(iEquipment.Equipment.Parameter.PName, iEquipment.Equipment.Label)

                    dk_ShipConfig.Insert(iEquipment)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates the connector lazily on first read and reuses it afterwards. It first calls
    ''' SetReadOnlyAttribute on the database file with False. Every forwarding member in this module
    ''' goes through here, so the first database access opens fn_Database.
    ''' </summary>
    Private ReadOnly Property dbc() As OBLEVIO.DBConnector.DatabaseConnectorBase
        Get
            If _dbc Is Nothing Then
                SetReadOnlyAttribute(fn_Database, False)
                _dbc = New OBLEVIO.DBConnector.DatabaseConnectorBase(fn_Database)
            End If
            Return _dbc
        End Get
    End Property

    ''' <summary>
    ''' The following members forward NMEA serial, TCP and UDP connection settings and AIS raw data
    ''' straight to the connector's accessors.
    ''' </summary>
    Friend Function getSerialConnections() As List(Of OBLEVIO.ISerialConnection)
        Return dbc.NmeaSerialConnections.getSerialConnections()
    End Function

    Friend Function getTCPConnections() As List(Of OBLEVIO.ITCPConnection)
        Return dbc.NmeaTcpConnections.getTCPConnections()
    End Function

    Friend Function getUDPConnections() As List(Of OBLEVIO.IUDPConnection)
        Return dbc.NmeaUdpConnections.getUDPConnections()
    End Function

    Friend Sub deleteSerialListener(ByVal id As Integer)
        dbc.NmeaSerialConnections.Delete(id)
    End Sub

    Friend Sub deleteTCPListener(ByVal id As Integer)
        dbc.NmeaTcpConnections.Delete(id)
    End Sub

    Friend Sub deleteUDPListener(ByVal id As Integer)
        dbc.NmeaUdpConnections.Delete(id)
    End Sub

    ''' <summary>
    ''' Returns the connector's Boolean result for storing one raw AIS record.
    ''' </summary>
    Friend Function insertAisRawData(ByVal data As DC_NMEARawData) As Boolean
        Return dbc.AisRawData.Insert(data)
    End Function

    ''' <summary>
    ''' Raw AIS records between the two timestamps, as selected by the connector.
    ''' </summary>
    Friend Function getAISInfo(ByVal vonDZ As DateTime, ByVal bisDZ As DateTime) As List(Of DC_NMEARawData)
        Return dbc.AisRawData.GetListeAisRawdata(vonDZ, bisDZ)
    End Function

    ''' <summary>
    ''' Insert methods return the connector's integer result for the new connection entry.
    ''' </summary>
    Public Function insertSerialConnection(ByVal Portname As String, ByVal Baudrate As Integer) As Integer
        Return dbc.NmeaSerialConnections.Insert(Portname, Baudrate)
    End Function

    Public Function insertTcpConnection(ByVal ipaddress As String, ByVal port As Integer) As Integer
        Return dbc.NmeaTcpConnections.Insert(ipaddress, port)
    End Function

    Public Function insertUdpConnection(ByVal port As Integer) As Integer
        Return dbc.NmeaUdpConnections.Insert(port)
    End Function

    ''' <summary>
    ''' Setting names for directories and the last picture path. The field name DirExportMultimedia
    ''' and its stored name "DirExportAudio" differ, so changing the string would stop existing
    ''' stored values from being found.
    ''' </summary>
    Friend Class TSettings
        Friend Shared ReadOnly DirBackup As String = "DirBackup"
        Friend Shared ReadOnly DirLogfiles As String = "DirLogfiles"
        Friend Shared ReadOnly DirExportPicture As String = "DirExportPicture"
        Friend Shared ReadOnly DirExportMultimedia As String = "DirExportAudio"
        Friend Shared ReadOnly DirExportDiashow As String = "DirExportDiashow"
        Friend Shared ReadOnly DirExportGoogleEarth As String = "DirExportGoogleEarth"
        Friend Shared ReadOnly DirImportRemoteFoto As String = "DirImportRemoteFoto"
        Friend Shared ReadOnly DirWetterQuelle As String = "DirWetterquelle"
        Friend Shared ReadOnly LastPicturePath As String = "LastPicturePath"
    End Class

    ''' <summary>
    ''' Static access to configuration entries. Updates commit immediately, and getters and setters
    ''' exist for each display unit.
    ''' </summary>
    Friend Class DK_Config
        Private Shared Prefix As String = "DK_Config"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' The getter reads the integer of the entry. The setter does nothing without a main form;
        ''' with one, it first applies the value to the form and then stores it.
        ''' </summary>
        Public Shared Property GroundCourseTimeSpan() As Integer
            Get
                Dim DV As DV_Config = GetConfig(TConfig.GroundCourseTimeSpan)

                Return DV.I
            End Get
            Set(ByVal value As Integer)
                If MainForm IsNot Nothing Then
                    MainForm.GroundCourseTimeSpan = value
                    Dim DV As DV_Config = GetConfig(TConfig.GroundCourseTimeSpan)
                    DV.I = value

                    Update(DV)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Commits each update immediately, so InsertConfiguration writes entry by entry.
        ''' </summary>
        Friend Shared Function Update(ByVal obj As DV_Config) As Integer
            Return dbc.Config.Update(obj, True)
        End Function

        Friend Shared Function GetListeConfig() As List(Of DV_Config)
            Return dbc.Config.GetListeConfig()
        End Function

        ''' <summary>
        ''' Fetches the seven column-width entries 0 to 6 of the found-trips list in one call by
        ''' name.
        ''' </summary>
        Friend Shared Function FoundTripsWidth() As List(Of DV_Config)
            Dim l As New List(Of String)
            l.AddRange(New String() {TConfig.FoundTrips_Column0, TConfig.FoundTrips_Column1, TConfig.FoundTrips_Column2, TConfig.FoundTrips_Column3, _
                               TConfig.FoundTrips_Column4, TConfig.FoundTrips_Column5, TConfig.FoundTrips_Column6})

            Return dbc.Config.GetListeConfigByNames(l)
        End Function

        ''' <summary>
        ''' Fetches the nine column-width entries 0 to 8 of the trip-log list in one call by name.
        ''' </summary>
        Friend Shared Function TripLogsWidth() As List(Of DV_Config)
            Dim l As New List(Of String)
            l.AddRange(New String() {TConfig.TripLogs_Column0, TConfig.TripLogs_Column1, TConfig.TripLogs_Column2, TConfig.TripLogs_Column3, TConfig.TripLogs_Column4, _
                               TConfig.TripLogs_Column5, TConfig.TripLogs_Column6, TConfig.TripLogs_Column7, TConfig.TripLogs_Column8})

            Return dbc.Config.GetListeConfigByNames(l)
        End Function

        Friend Shared Function GetConfig(ByVal Name As String) As DV_Config
            Return dbc.Config.GetConfig(Name)
        End Function

        ''' <summary>
        ''' Each unit getter returns the stored unit as a label ID, and each setter returns the
        ''' connector's Boolean result.
        ''' </summary>
        Friend Shared Function getUnitDistance() As eLabelID
            Return dbc.Config.getUnitDistance()
        End Function

        Friend Shared Function setUnitDistance(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitDistance(unit)
        End Function

        Friend Shared Function getUnitSpeed() As eLabelID
            Return dbc.Config.getUnitSpeed()
        End Function

        Friend Shared Function setUnitSpeed(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitSpeed(unit)
        End Function

        Friend Shared Function getUnitLuftdruck() As eLabelID
            Return dbc.Config.getUnitLuftdruck()
        End Function

        Friend Shared Function setUnitLuftdruck(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitLuftdruck(unit)
        End Function

        Friend Shared Function getUnitTemperature() As eLabelID
            Return dbc.Config.getUnitTemperature()
        End Function

        Friend Shared Function setUnitTemperature(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitTemperature(unit)
        End Function

        Friend Shared Function getUnitWassertiefe() As eLabelID
            Return dbc.Config.getUnitWassertiefe()
        End Function

        Friend Shared Function setUnitWassertiefe(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitWassertiefe(unit)
        End Function

        Friend Shared Function getUnitWindspeed() As eLabelID
            Return dbc.Config.getUnitWindspeed()
        End Function

        Friend Shared Function setUnitWindspeed(unit As eLabelID) As Boolean
            Return dbc.Config.setUnitWindspeed(unit)
        End Function

    End Class

    Friend Class DK_MiniMaxi
        Private Shared Prefix As String = "DK_MiniMaxi"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Clears the cache before refilling, so a reload never adds a duplicate key.
        ''' </summary>
        Friend Shared Sub InitHashTable_MM()
            ht_MiniMaxi.Clear()

            Dim MMList As List(Of DC_MiniMaxi) = dbc.MiniMaxi.GetListeMiniMaxi

            For Each xMM As DC_MiniMaxi In MMList
                ht_MiniMaxi.Add(xMM.ID, xMM)
            Next

        End Sub
    End Class

    Friend Class DK_Ships
        Private Shared Prefix As String = "DK_Ships"

        ''' <summary>
        ''' Negative codes returned by Insert and Update when validation fails; 0 from the checks
        ''' means passed.
        ''' </summary>
        Public Shared ERR_ALLGEMEIN As Integer = -1
        Public Shared ERR_SCHIFFSNAME_FEHLT As Integer = -2
        Public Shared ERR_SCHIFFSNUMMER_FEHLT As Integer = -3
        Public Shared ERR_SCHIFFSNUMMER_NICHT_EINZIGARTIG As Integer = -4

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' A name that is empty after myTrim yields -2; otherwise 0.
        ''' </summary>
        Private Shared Function CheckNameFailed(ByVal obj As DC_Ship) As Integer
            Dim Ret As Integer
            If myTrim(obj.ShipName) = String.Empty Then
                Ret = ERR_SCHIFFSNAME_FEHLT
            Else
                Ret = 0
            End If
            Return Ret
        End Function

        ''' <summary>
        ''' An empty number yields -3. A number for which AlreadyExists is true, called with the
        ''' ship's own ID, yields -4. Otherwise the result is 0.
        ''' </summary>
        Private Shared Function CheckNumberFailed(ByVal obj As DC_Ship) As Integer
            Dim Ret As Integer
            If myTrim(obj.Number) = String.Empty Then
                Ret = ERR_SCHIFFSNUMMER_FEHLT
            ElseIf AlreadyExists(obj.Number, obj.ID) Then
                Ret = ERR_SCHIFFSNUMMER_NICHT_EINZIGARTIG
            Else
                Ret = 0
            End If
            Return Ret
        End Function

        ''' <summary>
        ''' Runs the name check and then the number check, returning the first negative code without
        ''' writing anything. Then it inserts the ship without committing, links each engine to
        ''' obj.ID and commits once, so the ship and its engine links are stored together. Returns
        ''' the connector's result for the ship insert.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DC_Ship) As Integer
            Dim ret As Integer
            ' Name prüfen
            ret = CheckNameFailed(obj)
            If ret < 0 Then
                Return ret
            End If
            ' Nummer prüfen
            ret = CheckNumberFailed(obj)
            If ret < 0 Then
                Return ret
            End If

            ret = dbc.Ships.Insert(obj, False)
            If Not obj.Engines Is Nothing Then
                For Each xEngine As DV_ShipEngine In obj.Engines
                    xEngine.ShipID = obj.ID
                    dk_ShipEngine.Insert(xEngine)
                Next
            End If
            dbc.Commit()

            Return ret
        End Function

        ''' <summary>
        ''' An ID of 0 means the ship is not stored yet, so it goes to Insert. Otherwise the same
        ''' checks run before the connector update.
        ''' </summary>
        Friend Shared Function Update(ByRef obj As DC_Ship) As Integer
            Dim ret As Integer

            If obj.ID = 0 Then
                ret = Insert(obj)
                Return ret
            End If
            ' Name prüfen
            ret = CheckNameFailed(obj)
            If ret < 0 Then
                Return ret
            End If
            ' Nummer prüfen
            ret = CheckNumberFailed(obj)
            If ret < 0 Then
                Return ret
            End If

            Return dbc.Ships.Update(obj)
        End Function

        Friend Shared Function UpdateImage(ByVal ShipID As Integer, ByVal ShipImage As System.IO.MemoryStream) As Integer
            ' Does not commit; RenewDatabase commits after all reinsertions.
            Return dbc.Ships.UpdateImage(ShipID, ShipImage, False)
        End Function

        Friend Shared Function GetShipImage(ByVal ShipID As Integer) As System.IO.MemoryStream
            Return dbc.Ships.getShipImage(ShipID)
        End Function

        Friend Shared Function Delete(ByVal obj As DC_Ship) As Integer
            ' Deletes through the connector and commits.
            Return dbc.Ships.Delete(obj, True)
        End Function

        Friend Shared Function GetListeShips() As List(Of DC_Ship)
            ' RenewDatabase carries over exactly the ships this call returns.
            Return dbc.Ships.GetListeActiveShips()
        End Function

        Friend Shared Function GetShip(ByVal ID As Integer, ByVal TripID As Integer) As DC_Ship
            Return dbc.Ships.GetShipById(ID, TripID)
        End Function

        Friend Shared Function GetShip(ByVal ShipName As String, ByVal ShipNumber As String, ByVal TripID As Integer) As DC_Ship
            Return dbc.Ships.GetShip(ShipName, ShipNumber, tripID)
        End Function

        ''' <summary>
        ''' Looks up the trip and returns the ship attached to it.
        ''' </summary>
        Friend Shared Function GetShipByTripID(ByVal TripID As Integer) As DC_Ship
            Dim dvTrip As DV_Trip = dbc.Trips.GetTrip(tripID)

            Return dvTrip.Ship
        End Function

        Friend Shared Function AlreadyExists(ByVal Number As String, ByVal ShipID As Integer) As Boolean
            Return dbc.Ships.AlreadyExists(Number, shipID)
        End Function

        ''' <summary>
        ''' Ship count within the given time range, as counted by the connector.
        ''' </summary>
        Friend Shared Function GetShipCount(ByVal VonDZ As DateTime, ByVal BisDZ As DateTime) As Integer
            Return dbc.Ships.GetShipCount(VonDZ, BisDZ)
        End Function

    End Class

    Friend Class DK_Parameter
        Private Shared Prefix As String = "DK_Parameter"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Clears the cache before refilling, so a reload never adds a duplicate key.
        ''' </summary>
        Friend Shared Sub InitHashTable_Parameter()
            ht_Parameter.Clear()

            Dim PList As List(Of DV_Parameter) = dbc.Parameters.GetListeParameters

            For Each xPar As DV_Parameter In PList
                ht_Parameter.Add(xPar.ID, xPar)
            Next
        End Sub
    End Class

    Friend Class DK_ParamValue
        Private Shared Prefix As String = "DK_ParamValue"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByVal obj As DV_ParamValueAdd, ByVal commit As Boolean) As Integer
            Return dbc.ParamValue.Insert(obj, commit)
        End Function

        Friend Shared Function Update(ByVal obj As DV_ParamValue) As Integer
            Return dbc.ParamValue.Update(obj, True)
        End Function

        ''' <summary>
        ''' Soft delete: the value is marked inactive and saved with a commit, and the row stays in
        ''' the database.
        ''' </summary>
        Friend Shared Function Delete(ByVal obj As DV_ParamValue) As Integer
            obj.Active = eActive.Inactive
            Return Update(obj)
        End Function

        Friend Shared Function GetListeParamValue(ByVal Active As eActive, ByVal PName As String) As List(Of DV_ParamValue)
            Return dbc.ParamValue.GetListeParamValue(Active, PName)
        End Function

        Friend Shared Function GetListeParamValue() As List(Of DV_ParamValue)
            Return dbc.ParamValue.GetListeParamValue()
        End Function

        Friend Shared Function GetListeParamValue(ByVal Active As eActive, ByVal PName As String, ByVal MasterID As Integer) As List(Of DV_ParamValue)
            Return dbc.ParamValue.GetListeParamValue(Active, PName, MasterID)
        End Function

        ''' <summary>
        ''' By default ID is a row ID. With eFilter.LabelID it is matched against label IDs instead,
        ''' which is how InsertParameters and InsertConfiguration find rows again in a new file.
        ''' </summary>
        Friend Shared Function GetParamValue(ByVal ID As Integer, Optional ByVal Filter As eFilter = eFilter.ID) As DV_ParamValue
            Return dbc.ParamValue.GetParamValue(ID, Filter)
        End Function

        Friend Shared Function GetLogEvent(ByVal LogEvent As eLogEvent) As DV_ParamValue
            ' The enum's integer value is used as a label ID.
            Return dbc.ParamValue.GetParamValue(CInt(LogEvent), eFilter.LabelID)
        End Function

        Friend Shared Function GetParamValue(ByVal PName As String, ByVal Label As String) As DV_ParamValue
            Return dbc.ParamValue.GetParamValue(PName, Label)
        End Function

    End Class

    Friend Class DK_Persons
        Private Shared Prefix As String = "DK_Persons"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Always True.
        ''' </summary>
        Friend Shared ReadOnly Property AllowIdenticalNames() As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Shared Function Insert(ByRef obj As DC_Person, ByVal bUpdateFoto As Boolean) As Integer
            Return dbc.Persons.Insert(obj, bUpdateFoto, True)
        End Function

        Friend Shared Function Update(ByVal obj As DC_Person, ByVal bUpdateFoto As Boolean) As Integer
            Return dbc.Persons.Update(obj, bUpdateFoto, True)
        End Function

        Friend Shared Function UpdateFoto(ByVal PersonID As Integer, ByVal Foto As System.IO.MemoryStream) As Integer
            Return dbc.Persons.UpdateFoto(PersonID, Foto, True)
        End Function

        Friend Shared Function Delete(ByVal PersonID As Integer) As Integer
            Return dbc.Persons.Delete(PersonID)
        End Function

        Friend Shared Function GetListePersons(ByVal Active As eActive) As List(Of DC_Person)
            Return dbc.Persons.GetListePersons(Active)
        End Function

        Friend Shared Function GetPerson(ByVal ID As Integer) As DC_Person
            Return dbc.Persons.GetPerson(ID)
        End Function
        ''' <summary>
        ''' Takes the first person returned by the autolog filter. An empty result makes the index
        ''' throw ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared Function GetAutoLogPerson() As DC_Person
            ' Der Autologperson kann nur der erste Datensatz sein!
            Return dbc.Persons.GetListePersons(eActive.autologpersonOnly)(0)
        End Function
    End Class

    Friend Class DK_Sails
        Private Shared Prefix As String = "DK_Sails"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' The caller chooses whether to commit; RenewDatabase passes False and commits later.
        ''' </summary>
        Friend Shared Function Insert(ByVal obj As DV_SailAdd, ByVal commit As Boolean) As Integer
            Return dbc.Sails.Insert(obj, commit)
        End Function

        Friend Shared Function Update(ByVal obj As DC_SailReduced) As Integer
            Return dbc.Sails.Update(obj, True)
        End Function

        Friend Shared Function Delete(ByVal ID As Integer) As Integer
            Return dbc.Sails.Delete(ID, True)
        End Function

        Friend Shared Function GetListeSegel() As List(Of DC_SailReduced)
            Return dbc.Sails.GetListeSegel()
        End Function

        ''' <summary>
        ''' Loads all sails and filters in memory by SailTypeLabelID, keeping the connector's order.
        ''' </summary>
        Friend Shared Function GetListeSegel(ByVal LabelID As Integer) As List(Of DC_SailReduced)
            Dim Liste As List(Of DC_SailReduced) = dbc.Sails.GetListeSegel
            Dim ret As New List(Of DC_SailReduced)

            For Each xSail As DC_SailReduced In Liste
                If xSail.SailTypeLabelID = LabelID Then
                    ret.Add(xSail)
                End If
            Next
            Return ret
        End Function

    End Class

    Friend Class DK_Engine
        Private Shared Prefix As String = "DK_Engine"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DC_Engine, ByVal commit As Boolean) As Integer
            Return dbc.Engine.Insert(obj, commit)
        End Function

        Friend Shared Function Update(ByVal obj As DC_Engine) As Integer
            Return dbc.Engine.Update(obj, True)
        End Function

        ''' <summary>
        ''' Passes ShipID 0 to the connector. RenewDatabase and the engine cache both use this
        ''' overload.
        ''' </summary>
        Friend Shared Function GetListeEngine() As List(Of DC_Engine)
            Return GetListeEngine(0)
        End Function

        Friend Shared Function GetListeEngine(ByVal ShipID As Integer) As List(Of DC_Engine)
            Return dbc.Engine.GetListeEngine(ShipID)
        End Function

        Friend Shared Function GetEngine(ByVal EngineID As Integer) As DC_Engine
            Return dbc.Engine.GetEngine(EngineID)
        End Function

        Friend Shared Function Delete(ByVal EngineID As Integer) As Integer
            Return dbc.Engine.Delete(EngineID, True)
        End Function

        Friend Shared Sub InitHashTable_Engines()
            ' Clears the cache before refilling, so a reload never adds a duplicate key.
            ht_Engines.Clear()

            Dim EngList As List(Of DC_Engine) = GetListeEngine()

            For Each xObj As DC_Engine In EngList
                ht_Engines.Add(xObj.ID, xObj)
            Next
        End Sub

    End Class

    Friend Class DK_Camera
        Private Shared Prefix As String = "DK_Camera"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Inserts commit immediately, Delete leaves the choice to the caller, and DeleteGoFree
        ''' does not commit.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DC_Camera) As Integer
            Return dbc.Camera.Insert(obj, True)
        End Function

        Friend Shared Function GetListeCamera() As List(Of DC_Camera)
            Return dbc.Camera.GetListeCamera()
        End Function

        Friend Shared Function Delete(ByVal CameraID As Integer, ByVal commit As Boolean) As Integer
            Return dbc.Camera.Delete(CameraID, commit)
        End Function

        Friend Shared Sub DeleteGoFree()
            dbc.Camera.DeleteGoFree(False)
        End Sub
    End Class

    Friend Class DK_ShipConfig
        Private Shared Prefix As String = "DK_ShipConfig"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' None of the writes in this class commit; they rely on a later Commit such as the one in
        ''' RenewDatabase.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DV_ShipConfig) As Integer
            Return dbc.ShipConfig.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal obj As DV_ShipConfig) As Integer
            Return dbc.ShipConfig.Delete(obj, False)
        End Function

        Friend Shared Function GetListeShipConfigByShip(ByVal ShipID As Integer) As List(Of DV_ShipConfig)
            Return dbc.ShipConfig.GetListeShipConfigByShip(ShipID)
        End Function

        Friend Shared Function SetTripShipConf(ShipConfID As Integer, TripID As Integer) As Integer
            Return dbc.ShipConfig.SetTripShipConf(ShipConfID, TripID)
        End Function

    End Class

    Friend Class DK_Reservoir
        Private Shared Prefix As String = "DK_Reservoir"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Tank writes do not commit. Start and end volumes are stored per tank and trip.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DV_Reservoir) As Integer
            Return dbc.Reservoir.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal obj As DV_Reservoir) As Integer
            Return dbc.Reservoir.Delete(obj, False)
        End Function

        Friend Shared Function GetListeReservoirByShip(ByVal ShipID As Integer) As List(Of DV_Reservoir)
            Return dbc.Reservoir.GetListeReservoirByShip(ShipID)
        End Function

        Friend Shared Function UpdateVolStart(ByVal ReservoirID As Integer, ByVal TripID As Integer, ByVal VolStart As Integer) As Integer
            Return dbc.Reservoir.UpdateVolStart(ReservoirID, TripID, VolStart)
        End Function

        Friend Shared Function GetVolStart(ByVal ReservoirID As Integer, ByVal TripID As Integer) As Integer
            Return dbc.Reservoir.GetVolStart(ReservoirID, TripID)
        End Function

        Friend Shared Function UpdateVolEnd(ByVal ReservoirID As Integer, ByVal TripID As Integer, ByVal VolEnd As Integer) As Integer
            Return dbc.Reservoir.UpdateVolEnd(ReservoirID, TripID, VolEnd)
        End Function

        Friend Shared Function GetVolEnd(ByVal ReservoirID As Integer, ByVal TripID As Integer) As Integer
            Return dbc.Reservoir.GetVolEnd(ReservoirID, TripID)
        End Function

        Friend Shared Function SetResTripConf(TankID As Integer, TripID As Integer, VolStart As Integer, VolEnd As Integer) As Integer
            Return dbc.Reservoir.SetResTripConf(TankID, TripID, VolStart, VolEnd)
        End Function

    End Class

    Friend Class DK_Trips
        Private Shared Prefix As String = "DK_Trips"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' All trip writes pass commit False and are stored only with a later Commit.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DV_Trip) As Integer
            Return dbc.Trips.Insert(obj, False)
        End Function

        Friend Shared Function Update(ByVal obj As DV_Trip) As Integer
            Return dbc.Trips.Update(obj, False)
        End Function

        Friend Shared Function UpdateEditedTrip(ByVal obj As DV_Trip) As Integer
            Return dbc.Trips.UpdateEditedTrip(obj, False)
        End Function

        Friend Shared Function Delete(ByVal TripID As Integer) As Integer
            Return dbc.Trips.Delete(TripID, False)
        End Function

        Friend Shared Function GetListeTrips(ByVal vonDZ As DateTime, ByVal bisDZ As DateTime) As List(Of DV_TripDetails)
            Return dbc.Trips.GetListeTrips(vonDZ, bisDZ)
        End Function

        Friend Shared Function GetTripDistance(TripID As Integer) As Double
            Return dbc.Trips.GetTripDistance(TripID)
        End Function

        Friend Shared Function GetTripCount(ByVal vonDZ As DateTime, ByVal bisDZ As DateTime) As Integer
            Return dbc.Trips.GetTripCount(vonDZ, bisDZ)
        End Function

        Friend Shared Function GetTripDetails(ByVal TripID As Integer) As DV_TripDetails
            Return dbc.Trips.GetTripDetails(TripID)
        End Function

        Friend Shared Function GetTrip(ByVal ID As Integer) As DV_Trip
            Return dbc.Trips.GetTrip(ID)
        End Function

        Friend Shared Function GetLastTrip() As DV_Trip
            Return dbc.Trips.GetLastTrip()
        End Function

        ''' <summary>
        ''' Walks the trip's logs in list order and pairs each engine's Start with its next Aus,
        ''' summing the durations per engine ID in hours. A repeated Start while running keeps the
        ''' first start time, and an Aus without a Start is ignored. Durations are only non-negative
        ''' when logs come in ascending TripDZ order.
        ''' </summary>
        Friend Shared Function CalculateHoursOfMotoring(tripid As Integer) As Dictionary(Of Integer, Decimal)
            Dim logs As List(Of DV_Log) = DK_Log.GetListeLog(tripid)
            Dim motorOnTime As New Dictionary(Of Integer, DateTime)
            Dim MotorHours As New Dictionary(Of Integer, Decimal)
            For Each log As DV_Log In logs
                For Each ES As DC_EngineState In log.EngineState
                    If ES.Power = eMotorStatus.Start AndAlso Not motorOnTime.ContainsKey(ES.Engine.ID) Then
                        motorOnTime.Add(ES.Engine.ID, log.TripDZ)
                    End If

                    If ES.Power = eMotorStatus.Aus AndAlso motorOnTime.ContainsKey(ES.Engine.ID) Then
                        Dim MotorOnDateTime As DateTime = motorOnTime.Item(ES.Engine.ID)
                        Dim motorrunning As TimeSpan = log.TripDZ.Subtract(MotorOnDateTime)
                        ' TotalHours is fractional, so 90 minutes gives 1.5.
                        Dim HoursOfMotoring As Decimal = New Decimal(motorrunning.TotalHours())

                        ' Removing the start lets a later Start of the same engine open a new
                        ' interval.
                        motorOnTime.Remove(ES.Engine.ID)

                        If MotorHours.ContainsKey(ES.Engine.ID) Then
                            MotorHours(ES.Engine.ID) = Decimal.Add(MotorHours(ES.Engine.ID), HoursOfMotoring)
                        Else
                            MotorHours.Add(ES.Engine.ID, HoursOfMotoring)
                        End If
                    End If
                Next
            Next

            ' Now is used only when there are no logs, and then no engine can still be running, so
            ' it never adds hours.
            Dim LastTripDateTime = DateTime.Now
            If logs.Count > 0 Then
                LastTripDateTime = logs(logs.Count - 1).TripDZ
            End If

            ' Engines still running are counted up to the last log. For example, engine 3 runs
            ' from 10:00 to 11:30 and starts again at 14:00, with the last log at 15:15: 1.5 plus
            ' 1.25 gives 2.75.
            For Each engine_runs As KeyValuePair(Of Integer, DateTime) In motorOnTime
                Dim motorrunning As TimeSpan = LastTripDateTime.Subtract(engine_runs.Value)
                Dim HoursOfMotoring As Decimal = New Decimal(motorrunning.TotalHours())

                If MotorHours.ContainsKey(engine_runs.Key) Then
                    MotorHours(engine_runs.Key) = Decimal.Add(MotorHours(engine_runs.Key), HoursOfMotoring)
                Else
                    MotorHours.Add(engine_runs.Key, HoursOfMotoring)
                End If
            Next

            Return MotorHours
        End Function

    End Class

    Friend Class DK_MaxSpeed
        Private Shared Prefix As String = "DK_MaxSpeed"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_MaxSpeed, ByVal TripID As Integer) As Integer
            ' Stores the value for the given trip without committing.
            Return dbc.MaxSpeed.Insert(obj, tripID, False)
        End Function

        Friend Shared Function GetMaxSpeed(ByVal TripID As Integer) As DV_MaxSpeed
            Return dbc.MaxSpeed.GetMaxSpeed(TripID)
        End Function
    End Class

    Friend Class DK_Crew
        Private Shared Prefix As String = "DK_Crew"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Crew inserts do not commit; Delete forwards only the ID.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DV_Crew) As Integer
            Return dbc.Crew.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal ID As Integer) As Integer
            Return dbc.Crew.Delete(id)
        End Function

        Friend Shared Function GetListeCrew(ByVal TripID As Integer) As List(Of DV_Crew)
            Return dbc.Crew.GetListeCrew(tripID)
        End Function

        Friend Shared Function GetMember(ByVal PersonID As Integer, ByVal TripID As Integer) As DV_Crew
            Return dbc.Crew.GetCrewMember(PersonID, TripID)
        End Function

        Friend Shared Function GetMember(ByVal ID As Integer) As DV_Crew
            Return dbc.Crew.GetCrewMember(ID)
        End Function
    End Class

    Friend Class DK_Jobs
        Private Shared Prefix As String = "DK_Jobs"

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Job writes do not commit; jobs are listed per crew member ID.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DV_Job) As Integer
            Return dbc.Jobs.Insert(obj, False)
        End Function

        Friend Shared Function Update(ByVal obj As DV_Job) As Integer
            Return dbc.Jobs.Update(obj, False)
        End Function

        Friend Shared Function GetListeJobs(ByVal MemberID As Integer) As List(Of DV_Job)
            Return dbc.Jobs.GetListeJobs(MemberID)
        End Function
    End Class

    Public Class DK_Log
        Private Shared Prefix As String = "DK_Log"

        ''' <summary>
        ''' Cache of drive lists per log ID for one trip at a time. GetDrive replaces the whole
        ''' dictionary on a miss.
        ''' </summary>
        Private Shared dictAntrieb As New Dictionary(Of Integer, List(Of TDrive))

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_Log, Optional ByVal Autolog As Boolean = False) As Integer
            ' Autolog marks automatic entries; the insert does not commit.
            Return dbc.Logentries.Insert(obj, Autolog, False)
        End Function

        Private Shared Sub GetMotorMiles(ByVal TripID As Integer, ByRef MotorOn As Double, ByRef MotorOff As Double)
            ' Both outputs are filled by the connector through ByRef.
            dbc.Logentries.GetMotorMiles(TripID, MotorOn, MotorOff)
        End Sub

        Friend Shared Function Delete(ByVal LogID As Integer, ByVal commit As Boolean) As Integer
            Return dbc.Logentries.Delete(LogID, commit)
        End Function

        ''' <summary>
        ''' The list overload commits, while the single-ID overload leaves the choice to the caller.
        ''' </summary>
        Friend Shared Function Delete(ByVal LogIDs As List(Of Integer)) As Integer
            Return dbc.Logentries.Delete(LogIDs, True)
        End Function

        ''' <summary>
        ''' Bearbeitet die Daten in der Lokalen Datenbank auf hochgeladen.
        ''' </summary>
        ''' <param name="LogID">beinhaltet die ID für die Eintragungen der lokalen Datenbank</param>
        ''' <returns>Bei Erfolgreichem Update wird eine 1 zurückgegeben</returns>
        Friend Shared Function SetUploaded(ByVal LogID As Integer) As Integer
            Return dbc.Logentries.setUploaded(LogID, True)
        End Function

        ''' <summary>
        ''' Bearbeitet die Daten in der Lokalen Datenbank auf hochgeladen.
        ''' </summary>
        ''' <param name="LogID">beinhaltet die ID für die Eintragungen der lokalen Datenbank</param>
        ''' <returns>Bei Erfolgreichem Update werden alle gültigen Einträge auf "1" gesetzt</returns>
        Friend Shared Function SetUploaded(ByVal LogID As List(Of Integer)) As Integer
            Return dbc.Logentries.setUploaded(LogID, True)
        End Function

        Friend Shared Function GetListeLog(ByVal TripID As Integer) As List(Of DV_Log)
            Return dbc.Logentries.GetListeLogentry(TripID)
        End Function

        Friend Shared Function GetListeLogDetails(ByVal TripID As String) As List(Of DC_LogDetails)
            Return dbc.Logentries.GetListeLogdetails(TripID)
        End Function

        ''' <summary>
        ''' Loads all detail rows of the trip, passing the ID as a string, and returns the first row
        ''' with the matching log ID. Returns Nothing when no row matches.
        ''' </summary>
        Friend Shared Function GetLogDetails(ByVal TripID As Integer, ByVal LogID As Integer) As DC_LogDetails
            Dim Ret As DC_LogDetails = Nothing
            Dim Liste As List(Of DC_LogDetails) = dk_Log.GetListeLogDetails(TripID.ToString)

            For Each xLogD As DC_LogDetails In Liste
                If xLogD.ID = LogID Then
                    Ret = xLogD
                    Exit For
                End If
            Next

            Return Ret
        End Function

        Friend Shared Function GetLog(ByVal LogID As Integer) As DV_Log
            Return dbc.Logentries.GetLogentry(LogID)
        End Function

        Friend Shared Function GetLastManuellLogID(ByVal TripID As Integer) As Integer
            Return dbc.Logentries.GetLastManuellLogID(TripID)
        End Function

        ''' <summary>
        ''' Finds the newest log that has both a trip log and a position and uses its value as the
        ''' starting point. Then it adds CalculateLog distances for every later log with a position,
        ''' chaining from the last accepted position. Without such an anchor it starts at 0 from a
        ''' new TPosition at index 0.
        ''' </summary>
        Private Shared Function GetLastTriplog(ByVal tripid As Integer) As Double
            ' Stays NaN when the second loop does not run, for example when there are no logs or
            ' the last log itself carries the trip log.
            Dim ret As Double = Double.NaN
            Dim curLog As Double = 0
            Dim LastPosition As New TPosition

            Dim logs As List(Of DV_Log) = GetListeLog(tripid)
            Dim firstLog As Integer = 0

            For iIndex As Integer = logs.Count - 1 To 0 Step -1
                If logs.Item(iIndex).TripLog IsNot Nothing AndAlso logs.Item(iIndex).Position IsNot Nothing Then
                    LastPosition = New TPosition(logs.Item(iIndex).Position.Latitude, logs.Item(iIndex).Position.Longitude)
                    curLog = logs.Item(iIndex).TripLog.Value
                    ' Only logs after the anchor are summed. For example, an anchor at index 2
                    ' with 12.0 and distances of 1.5 and 2.0 to logs 3 and 4 gives 15.5.
                    firstLog = iIndex + 1
                    Exit For
                End If
            Next

            For iIndex As Integer = firstLog To logs.Count - 1
                If logs.Item(iIndex).Position IsNot Nothing Then
                    Dim nextPosition As New TPosition(logs.Item(iIndex).Position.Latitude, logs.Item(iIndex).Position.Longitude)
                    Dim LogCalc As Nullable(Of Double) = CalculateLog(LastPosition, nextPosition)

                    ' A missing distance neither adds anything nor moves the reference position.
                    If LogCalc.HasValue Then
                        LastPosition = nextPosition
                        curLog += LogCalc.Value
                    End If
                End If

                ' Set on every pass, including logs without a position, so ret always equals the
                ' running sum after the last log.
                ret = curLog
            Next

            Return ret
        End Function

        ''' <summary>
        ''' Gets the newest log before the current UTC time. If it has no trip log, one is
        ''' calculated by GetLastTriplog and attached to the returned object only, without writing
        ''' it to the database.
        ''' </summary>
        Friend Shared Function GetLastLog() As DV_Log
            Dim ret As DV_Log = dbc.Logentries.GetLastLogentry(DateTime.UtcNow())

            If ret.TripLog Is Nothing Then
                Dim lastKm As Double = GetLastTriplog(ret.Trip.ID)

                If Not Double.IsNaN(lastKm) Then
                    ret.TripLog = New DC_VTriplog
                    ret.TripLog.Value = lastKm
                    ret.TripLog.LogID = ret.ID
                End If
            End If

            Return ret
        End Function

        Friend Shared Function GetManuallyLogBeforeAutolog(ByVal LogID As Integer, Optional ByVal TripAcross As Boolean = False) As DV_Log
            Return dbc.Logentries.GetManuallyLogBeforeAutolog(LogID, TripAcross)
        End Function

        ''' <summary>
        ''' Vermittler der Triplog-Grenzwerte.
        ''' </summary>
        ''' <param name="TripID">ID des Trips</param>
        ''' <param name="TripDZ">Datum/Zeitstempel des aktuellen Logs</param>
        ''' <param name="IsEditEntry">gibt an, ob das Log editiert werden soll</param>
        ''' <param name="MinTripLog">kleinster Messwert, mit dem überprüft werden kann</param>
        ''' <param name="MaxTripLog">grösster Messwert, mit dem überprüft werden kann</param>
        Friend Shared Sub GetMinMaxTripLog(ByVal TripID As Integer, ByVal TripDZ As DateTime, ByRef MinTripLog As Nullable(Of Double), ByRef MaxTripLog As Nullable(Of Double), Optional ByVal IsEditEntry As Boolean = False)
            ' The minimum is always queried at TripDZ. In edit mode only the maximum is queried
            ' one second later, so it is taken just after the entry's own timestamp.
            MinTripLog = GetMinTripLog(TripID, TripDZ)

            If IsEditEntry Then
                MaxTripLog = GetMaxTripLog(TripID, TripDZ.AddSeconds(1))
            Else
                MaxTripLog = GetMaxTripLog(TripID, TripDZ)
            End If
        End Sub

        ''' <summary>
        ''' Ermittlung der Triplog-Grenzwerte - Mininum.
        ''' </summary>
        ''' <param name="TripID">Identifikator des Trips</param>
        ''' <param name="TripDZ">Datum/Zeit-Stempel des betreffenden Log-Eintrages</param>
        ''' <returns>kleinster Messwert, mit dem überprüft werden kann</returns>
        Private Shared Function GetMinTripLog(ByVal TripID As Integer, ByVal TripDZ As DateTime) As Nullable(Of Double)
            Return dbc.Logentries.GetMinTripLog(TripID, TripDZ)
        End Function

        ''' <summary>
        ''' Ermittlung der Triplog-Grenzwerte - Maximum.
        ''' </summary>
        ''' <param name="TripID">Identifikator des Trips</param>
        ''' <param name="TripDZ">Datum/Zeit-Stempel des betreffenden Log-Eintrages</param>
        ''' <returns>grösster Messwert, mit dem überprüft werden kann</returns>
        Private Shared Function GetMaxTripLog(ByVal TripID As Integer, ByVal TripDZ As DateTime) As Nullable(Of Double)
            Return dbc.Logentries.GetMaxTripLog(TripID, TripDZ)
        End Function

        Friend Shared Function GetLastLog(ByVal DZ As DateTime) As DV_Log
            Return dbc.Logentries.GetLastLogentry(DZ)
        End Function

        Friend Shared Function GetLogs(ByVal LogIDs As List(Of Integer)) As List(Of DV_Log)
            Return dbc.Logentries.GetListeLogentry(LogIDs)
        End Function

        Friend Shared Function GetListeGoogleLog(ByVal TripID As Integer, ByVal WithAutolog As Boolean) As List(Of DC_GoogleLog)
            Return dbc.Logentries.GetListeGoogleLog(TripID, WithAutolog)
        End Function

        ''' <summary>
        ''' A cache hit returns the stored list. A miss reloads the drive data of the whole given
        ''' trip, dropping any other trip's entries. A log ID still absent afterwards gives a new
        ''' empty list and triggers a reload again on the next call.
        ''' </summary>
        Friend Shared Function GetDrive(ByVal TripID As Integer, ByVal LogID As Integer) As List(Of TDrive)
            If Not dictAntrieb.ContainsKey(LogID) Then
                dictAntrieb = dbc.Logentries.getAntriebByTripId(TripID)
            End If
            If dictAntrieb.ContainsKey(LogID) Then
                Return dictAntrieb.Item(LogID)
            Else
                Return New List(Of TDrive)
            End If
        End Function

        Public Shared Function getLegacyEntryId(ByVal id As Integer) As Integer
            Return dbc.Logentries.getLegacyEntryId(id)
        End Function

        Friend Shared Function GetListeGoogleTrip(ByVal VonDZ As DateTime, ByVal BisDZ As DateTime) As List(Of DC_GoogleTrip)
            ' Trip-level data is read through the trips accessor even though it sits in the log
            ' class.
            Return dbc.Trips.GetListeGoogleTrip(VonDZ, BisDZ)
        End Function

        Friend Shared Function GetGoogleTrip(ByVal TripID As Integer) As DC_GoogleTrip
            Return dbc.Trips.GetGoogleTrip(TripID)
        End Function

        Friend Shared Function GetListeGoogleLog(ByVal VonDZ As DateTime, ByVal BisDZ As DateTime, ByVal WithAutolog As Boolean) As List(Of DC_GoogleLog)
            Return dbc.Logentries.GetListeGoogleLog(VonDZ, BisDZ, WithAutolog)
        End Function

        Private Structure CorrectMotor
            Friend Value As Double
            Friend Unit As Integer
            Friend MotorStatus As eMotorStatus
        End Structure
    End Class

    Friend Class DK_Comment
        Private Shared Prefix As String = "DK_Comment"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_Comment) As Integer
            ' Comments are inserted without committing and read back by log ID.
            Return dbc.Comment.Insert(obj, False)
        End Function

        Friend Shared Function GetComment(ByVal LogID As Integer) As DV_Comment
            Return dbc.Comment.GetComment(LogID)
        End Function
    End Class

    Friend Class DK_BinDat
        Private Shared Prefix As String = "DK_BinDat"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_BinDat) As Integer
            ' Binary inserts and deletes do not commit.
            Return dbc.Binary.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal ID As Integer) As Integer
            Return dbc.Binary.Delete(ID, False)
        End Function

        Friend Shared Function GetBinDat(ByVal ID As Integer) As DV_BinDat
            Return dbc.Binary.GetBinDat(ID)
        End Function

        Friend Shared Function GetListeBinDat(ByVal LogID As Integer, Optional ByVal Active As eActive = eActive.Active) As List(Of DV_BinDat)
            Return dbc.Binary.GetListeBinDat(LogID, Active)
        End Function

        Public Shared Function GetListePictures(ByVal LogID As Integer) As List(Of DV_BinDat)
            ' Picture overloads pass only the picture type; the multimedia overloads pass
            ' MultimediaTypes.
            Return dbc.Binary.GetListeBinDat(LogID, New eBinType() {eBinType.Picture})
        End Function

        Public Shared Function GetListeTripPictures(ByVal TripID As Integer) As List(Of DV_BinDat)
            Return dbc.Binary.GetListeBinDatByTripId(TripID, New eBinType() {eBinType.Picture})
        End Function

        ''' <summary>
        ''' The sound and video recordings of a log entry (all but its pictures).
        ''' </summary>
        Public Shared Function GetListeMultimedia(ByVal LogID As Integer) As List(Of DV_BinDat)
            Return dbc.Binary.GetListeBinDat(LogID, MultimediaTypes)
        End Function

        Public Shared Function GetListeTripMultimedia(ByVal TripID As Integer) As List(Of DV_BinDat)
            Return dbc.Binary.GetListeBinDatByTripId(TripID, MultimediaTypes)
        End Function

        ''' <summary>
        ''' Shared field initialisers run before any shared member of the class is used, so the
        ''' methods above may reference this array even though it is declared after them.
        ''' </summary>
        Private Shared ReadOnly MultimediaTypes As eBinType() = {eBinType.wma, eBinType.wmv, eBinType.mxg, eBinType.mp4}

        Public Shared Function GetTripPicture(ByVal TripID As Integer) As DV_BinDat
            Return dbc.Binary.GetTripPicture(TripID)
        End Function
    End Class

    Friend Class DK_ShipSails
        Private Shared Prefix As String = "DK_ShipSails"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_ShipSail) As Integer
            ' Ship-sail writes do not commit; Delete uses only obj.ID.
            Return dbc.ShipSails.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal obj As DV_ShipSail) As Integer
            Return dbc.ShipSails.Delete(obj.ID, False)
        End Function

        Friend Shared Function GetListeShipSails(ByVal ShipID As Integer) As List(Of DV_ShipSail)
            Return dbc.ShipSails.GetListeShipSails(ShipID)
        End Function

        Friend Shared Function GetShipSail(ByVal ShipSailID As Integer) As DV_ShipSail
            Return dbc.ShipSails.GetShipSail(ShipSailID)
        End Function

    End Class

    Friend Class DK_ShipEngine
        Private Shared Prefix As String = "DK_ShipEngine"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_ShipEngine) As Integer
            ' Ship-engine writes do not commit. DK_Ships.Insert calls Insert here once per engine
            ' and commits afterwards.
            Return dbc.ShipEngine.Insert(obj, False)
        End Function

        Friend Shared Function Delete(ByVal obj As DV_ShipEngine) As Integer
            Return dbc.ShipEngine.Delete(obj.ID, False)
        End Function

        Friend Shared Function GetListeShipEngines(ByVal ShipID As Integer, ByVal TripID As Integer) As List(Of DV_ShipEngine)
            Return dbc.ShipEngine.GetListeShipEngines(ShipID, TripID)
        End Function

    End Class

    Friend Class DK_SetSails
        Private Shared Prefix As String = "DK_SetSails"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_SetSail) As Integer
            ' Sails set on a log entry, inserted without committing and listed by log ID.
            Return dbc.LogentrySails.Insert(obj, False)
        End Function

        Friend Shared Function GetListeSails(ByVal LogID As Integer) As List(Of DV_SetSail)
            Return dbc.LogentrySails.GetListeLogentrySails(LogID)
        End Function

    End Class

    Friend Class DK_EngineState
        Private Shared Prefix As String = "DK_EngineState"

        Friend Sub New()
        End Sub

        Friend Shared Function GetListeEngines(ByVal LogID As Integer) As List(Of DC_EngineState)
            ' Engine states recorded for one log entry, as used by CalculateHoursOfMotoring
            ' through the logs' EngineState.
            Return dbc.EngineState.GetListeEngines(LogID)
        End Function

    End Class

    Friend Class DK_Weather
        Private Shared Prefix As String = "DK_Weather"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DC_Weather) As Integer
            ' Weather inserts commit immediately, and the list can be limited to a time range.
            Return dbc.Weather.Insert(obj, True)
        End Function

        Friend Shared Function Delete(ByVal WeatherID As Integer) As Integer
            Return dbc.Weather.Delete(WeatherID)
        End Function

        Friend Shared Function GetListeWeather() As List(Of DC_Weather)
            Return dbc.Weather.GetListeWeather
        End Function

        Friend Shared Function GetListeWeather(ByVal FromDZ As DateTime, ByVal ToDZ As DateTime) As List(Of DC_Weather)
            Return dbc.Weather.GetListeWeather(FromDZ, ToDZ)
        End Function

    End Class

    Friend Class DK_TrackInfo
        Private Shared Prefix As String = "DK_TrackInfo"

        Friend Sub New()
        End Sub

        Friend Shared Function Insert(ByRef obj As DV_TrackInfo, ByVal commit As Boolean) As Integer
            Return dbc.TrackInfo.Insert(obj, commit)
        End Function

        Private Shared Function GetListeLogTrackInfo(ByVal TripID As Integer) As List(Of DV_TrackInfo)
            Return dbc.TrackInfo.GetListeLogTrackInfo(TripID)
        End Function

        Friend Shared Function GetListeTrackInfo(ByVal TripID As Integer) As List(Of DV_TrackInfo)
            Return dbc.TrackInfo.GetListeTrackInfo(TripID)
        End Function

        ''' <summary>
        ''' Uses the widest time range. The upper bound is exclusive, so a point stamped exactly
        ''' DateTime.MaxValue is excluded.
        ''' </summary>
        Friend Shared Function GetGoogleLinePoints(ByVal TripID As Integer) As List(Of DV_TrackInfo)
            Return GetGoogleLinePoints(TripID, DateTime.MinValue, DateTime.MaxValue)
        End Function

        ''' <summary>
        ''' Merges the trip's track points with the points derived from its log entries into a
        ''' SortedList keyed by CreateDZ, so the result is ascending by time. The range is FromDZ
        ''' inclusive and ToDZ exclusive.
        ''' </summary>
        Friend Shared Function GetGoogleLinePoints(ByVal TripID As Integer, ByVal FromDZ As DateTime, ByVal ToDZ As DateTime) As List(Of DV_TrackInfo)
            Dim Liste As New SortedList(Of DateTime, DV_TrackInfo)
            Dim Li As List(Of DV_TrackInfo) = dbc.TrackInfo.GetListeTrackInfo(TripID)

            For Each xTI As DV_TrackInfo In Li
                ' Track points are added first, so on equal timestamps they win over log-based
                ' points, and each timestamp appears once.
                If Not Liste.ContainsKey(xTI.CreateDZ) AndAlso xTI.CreateDZ >= FromDZ And xTI.CreateDZ < ToDZ Then
                    Liste.Add(xTI.CreateDZ, xTI)
                End If
            Next

            Li = GetListeLogTrackInfo(TripID)

            For Each xTI As DV_TrackInfo In Li
                If Not Liste.ContainsKey(xTI.CreateDZ) AndAlso xTI.CreateDZ >= FromDZ And xTI.CreateDZ < ToDZ Then
                    Liste.Add(xTI.CreateDZ, xTI)
                End If
            Next

            Dim ret As New List(Of DV_TrackInfo)

            ' Copies the values in key order into a plain list.
            For i As Integer = 0 To Liste.Values.Count - 1
                ret.Add(Liste.Values.Item(i))
            Next

            Return ret
        End Function

    End Class

    Friend Class DK_HoursOfMotoring
        Private Shared Prefix As String = "DK_HoursOfMotoring"

        Friend Sub New()
        End Sub

        Friend Shared Function Delete(ByVal TripID As Integer) As Integer
            ' Deletes the trip's motoring-hour rows and lists them per trip.
            Return dbc.HoursOfMotoring.Delete(tripID)
        End Function

        Friend Shared Function GetListeHoursOfMotoring(ByVal TripID As Integer) As List(Of DC_HoursOfMotoring)
            Return dbc.HoursOfMotoring.GetListeHoursOfMotoring(TripID)
        End Function
    End Class

    Friend Class DK_LiveReportReceiver
        ''' <summary>
        ''' Receiver writes forward to the connector without a commit flag.
        ''' </summary>
        Friend Shared Function Insert(ByRef obj As DC_LiveReportReceiver) As Integer
            Return dbc.LiveReportReceiver.Insert(obj)
        End Function

        Friend Shared Function GetListeReceiver() As List(Of DC_LiveReportReceiver)
            Return dbc.LiveReportReceiver.GetListeLiveReportReceiver()
        End Function

        Friend Shared Function Update(ByVal obj As DC_LiveReportReceiver) As Integer
            Return dbc.LiveReportReceiver.Update(obj)
        End Function

        Friend Shared Function Delete(ByVal ID As Integer) As Integer
            Return dbc.LiveReportReceiver.Delete(ID)
        End Function
    End Class

    Friend Class DK_Refueling
        Friend Shared Function Insert(ByRef obj As DC_Refueling) As Integer
            Return dbc.Refueling.Insert(obj)
        End Function

        Friend Shared Function GetListeRefueling(ByVal shipid As Integer) As List(Of DC_Refueling)
            Return dbc.Refueling.GetListeRefueling(shipid)
        End Function

        ''' <summary>
        ''' A single ID is wrapped in a one-element list and handled by the list overload.
        ''' </summary>
        Friend Shared Function Delete(ByVal ID As Integer) As Integer
            Return Delete(New List(Of Integer) From {ID})
        End Function

        Friend Shared Function Delete(ByVal IDs As List(Of Integer)) As Integer
            Return dbc.Refueling.Delete(IDs)
        End Function
    End Class

End Module
