' Runs the form's periodic work and its database and trip actions. The NMEA timer tick counts down
' to a scheduled snapshot, reads NMEA data, ends the NMEA trial window and blinks a warning label.
' WriteTracklog stores throttled position rows for the active trip. Restore, rebuild and
' create-initial each tear the form down with PrepareToClose, change the database file, then call
' OpenLogFiles and InitForm, and finish with SetFullSize. The rest opens configuration, person,
' ship and trip dialogs and fills in missing wind values, with TripIsOpen, _ActiveTrip and
' _CanWriteTracklog shared across these paths.
Imports OBLEVIO.Common
Imports TripConCommonStaticStuff.GD
Imports System.Net.Sockets
Imports AxMXPEG_ACTIVEXLib
Imports OBLEVIO.NMEA0183
Imports OBLEVIO.NMEAReader
Imports System.IO
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports ChartControl
Imports TripCon.Classes
Imports TripconConsole

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Created on the first AIS click and kept afterwards, so connectLiveNMEAData runs only once
  ''' while init runs on every click.
  ''' </summary>
  Private frm_AisInfo As frm_AISInfo


#Region "Events"

  ''' <summary>
  ''' Order per tick: free-mode check, snapshot countdown, NMEA read, trial-window expiry,
  ''' SaveDeathTime countdown, then the upload warning label.
  ''' </summary>
  Private Sub tmr_GetNMEA_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_GetNMEA.Tick

    CheckGoFree()

    ' The pre-snapshot sound plays once, on the first tick within five seconds of _SnapshotInTime;
    ' clearing the flag stops it repeating. For a snapshot due at 10:00:10 it sounds from
    ' 10:00:05.
    If Now.CompareTo(_SnapshotInTime.AddSeconds(-5)) >= 0 Then
      If _PlayMultimediaBeforeCreateSnapshot = True Then
        PlayAudio(eSoundfile.TCBeforeSnapshot)
        _PlayMultimediaBeforeCreateSnapshot = False
      End If
    End If

    ' This test runs again on every tick, so capture and sound repeat each tick for as long as
    ' _SnapshotInTime stays at or before Now.
    If Now.CompareTo(_SnapshotInTime) >= 0 Then
      CapturePic()
      PlayAudio(eSoundfile.TCAfterSnapshot)
    End If


    GetNMEA(True)

    If TCBasis_NMEAConnected Then
      ' The trial window ends once more than TCBasis_TestingDuration minutes have passed since
      ' TCBasis_NMEAConnectionTime. With a duration of 30 and a start at 10:00, the tick after
      ' 10:30 blocks it. Setting TCBasis_NMEABlocked keeps the NMEA config handler from starting a
      ' new window.
      If Now.Subtract(TCBasis_NMEAConnectionTime).TotalMinutes > TCBasis_TestingDuration Then
        TCBasis_NMEAConnected = False
        TCBasis_NMEABlocked = True
        ' Licences with neither TripConComplete nor TCNMEA lose source-port transfer. Those that
        ' also lack TripConPro lose virtual-port transfer as well.
        If Not (lic.TripConComplete Or lic.TCNMEA) Then
          If lic.TripConPro Then 'Wenn keine FB-Version: Logbuchimport gestatten
            DisallowDataTransferToSourcePort() 'NMEA-Start fr weitere Testphase verbieten
          Else
            DisallowDataTransferToSourcePort() 'NMEA-Start fr weitere Testphase verbieten
            DisallowDataTransferToVirtualPort() 'OpenCPN-Einspielung verbieten
          End If
        End If
        ' The message appears when neither GPS nor NMEA is licensed, or when automatic air
        ' pressure or air temperature is on without the weather licence.
        If Not (lic.AllowGPS Or lic.AllowNMEA) Or (NMEASource.Auto_Luftdruck And Not lic.AllowWeather) Or (NMEASource.Auto_Lufttemp And Not lic.AllowWeather) Then
          DialogBox.Show(TT.GetText(eLabelID.AutolOffMeldung), DlgStyle_Close, 0, 0)
        End If
      End If
    End If

    ' Counts down by one per tick and stops at zero, so SaveDeathTime is measured in timer ticks.
    If SaveDeathTime > 0 Then
      SaveDeathTime -= 1
    End If

    ' While auto-upload is on, the label follows toggle on each tick; otherwise it stays hidden.
    If LiveReportStuff.TCWebAutoUpload Then
      lbl_TCWebAutoUploadWarning.Visible = toggle
    Else
      lbl_TCWebAutoUploadWarning.Visible = False
    End If

  End Sub
#End Region
#Region "Functions"

#Region "Triplog erfassen in XML"
  ''' <summary>
  ''' Writes at most one track row per call, and only when every gate passes: tracklog writing
  ''' enabled, trip ID above zero, a position test that passes, TrackInterval seconds elapsed and a
  ''' position available. With TrackInterval 60 and a last write at 12:00:00, the next row can come
  ''' at 12:01:00.
  ''' </summary>
  Private Sub WriteTracklog()
    If _CanWriteTracklog Then
      If _ActiveTrip.ID > 0 Then
        If NMEAData.testPosition Then
          If Now.Subtract(_LastTracklog).TotalSeconds >= TrackInterval Then
            Dim DeviceLatLong As TPosition = New TPosition(NMEAData.getPosition)
            If DeviceLatLong.isAvailable Then
              Dim DK_Trackinfo As DV_TrackInfo = New DV_TrackInfo
              With DK_Trackinfo
                .TripID = _ActiveTrip.ID
                ' The row time is stored in UTC, while the interval check compares local Now with
                ' _LastTracklog.
                .CreateDZ = Now.ToUniversalTime
                .Latitude = DeviceLatLong.getLatitude
                .Longitude = DeviceLatLong.getLongitude
                .Speed = NMEAData.getGroundSpeed
                .CoG = NMEAData.getGroundCourse
              End With
              ' _LastTracklog moves on only when Insert returns above zero, so a failed insert is
              ' tried again on the next call.
              If db.DK_TrackInfo.Insert(DK_Trackinfo, True) > 0 Then
                _LastTracklog = Now
              End If
            End If
          End If
        End If
      End If
    End If
  End Sub
#End Region

  ''' <summary>
  ''' Resets the minimum/maximum state for position and every measured value. Each InitMM call
  ''' applies the same setting to both the clive and ViewConsole displays, keeping them in step.
  ''' </summary>
  Private Sub InitMiniMaxi()
    m_main1.InitMMPosition(clive.ILLatitude, clive.ILLongitude)
    m_main1.InitMMPosition(ViewConsole.ILLatitude, ViewConsole.ILLongitude)
    InitMMTriplog()
    InitMMSpeed()
    InitMMLuftdruck()
    InitMMLuftTemp()
    InitMMWindspeed()
    InitMMWassertiefe()
    InitMMWasserTemp()
    InitMMSeegang()
  End Sub
  ''' <summary>
  ''' Puts the current distance unit on both triplog displays and the distance field, then converts
  ''' the cached _lastTripLog so its value matches that unit.
  ''' </summary>
  Friend Sub InitMMTriplog()
    clive.ILTriplog.Unit = TT.GetText(UnitDistance)
    ViewConsole.ILTriplog.Unit = TT.GetText(UnitDistance)
    edt_ALDistanz.Unit = New TUnit With {.ID = CInt(UnitDistance), .Text = TT.GetText(UnitDistance)}

    'Triplog completed
    If _lastTripLog IsNot Nothing Then
      ' Only km and Nm are converted. A stored 10 km under an Nm setting becomes 10 * KmToNm with
      ' LogID Nm; any other unit pairing leaves the value untouched.
      If (UnitDistance = eLabelID.Nm) Then
        If (_lastTripLog.LogID = eLabelID.km) Then
          _lastTripLog.LogID = eLabelID.Nm
          _lastTripLog.Value *= KmToNm
        End If
      ElseIf (UnitDistance = eLabelID.km) Then
        If (_lastTripLog.LogID = eLabelID.Nm) Then
          _lastTripLog.LogID = eLabelID.km
          _lastTripLog.Value *= NmToKm
        End If
      End If
    End If
  End Sub
  Friend Sub InitMMSeegang()
    m_main1.InitMMSeegang(clive.ILSeegang)
    m_main1.InitMMSeegang(ViewConsole.ILSeegang)
  End Sub
  Friend Sub InitMMWasserTemp()
    m_main1.InitMMWasserTemp(clive.ILWassertemperatur)
    m_main1.InitMMWasserTemp(ViewConsole.ILWassertemperatur)
  End Sub
  Friend Sub InitMMWassertiefe()
    m_main1.InitMMWassertiefe(clive.ILWassertiefe)
    m_main1.InitMMWassertiefe(ViewConsole.ILWassertiefe)
  End Sub
  Friend Sub InitMMWindspeed()
    m_main1.InitMMWindspeed(clive.ILWindspeed)
    m_main1.InitMMWindspeed(ViewConsole.ILWindspeed)
  End Sub
  Friend Sub InitMMLuftdruck()
    m_main1.InitMMLuftdruck(clive.ILLuftdruck)
    m_main1.InitMMLuftdruck(ViewConsole.ILLuftdruck)
  End Sub
  Friend Sub InitMMLuftTemp()
    m_main1.InitMMLuftTemp(clive.ILLufttemperatur)
    m_main1.InitMMLuftTemp(ViewConsole.ILLufttemperatur)
  End Sub
  Friend Sub InitMMSpeed()
    m_main1.InitMMSpeed(clive.ILSpeed)
    m_main1.InitMMSpeed(ViewConsole.ILSpeed)
  End Sub

  'Nur als Info anzeigen, wann das letzte Backup war --> wenn das ber eine im Config hinterlegte Anzahl von Tagen zurckliegt --> warnen und Nachfragen, ob jetzt ein Backup gemacht werden soll
  Private Sub CheckLastManualBackup()
    Dim DV_Backup As DV_Config = db.DK_Config.GetConfig(TConfig.LastManualBackup)
    Dim WarnReminder As Boolean = False
    Boolean.TryParse(DV_Backup.S, WarnReminder)

    If WarnReminder Then
      ' With D ten days back and I = 7, 10 > 7 and the reminder opens; at exactly 7 days it does
      ' not.
      If Date.UtcNow.Subtract(DV_Backup.D).TotalDays > DV_Backup.I Then
        Dim frmBackup As New frm_BackupReminder
        frmBackup.StartPosition = FormStartPosition.Manual
        frmBackup.Location = GetLocationToCenterForm(frmBackup)
        ' Only OK starts a backup; the reminder form is closed and disposed either way.
        If frmBackup.ShowDialog = Windows.Forms.DialogResult.OK Then
          CreateManualBackup()
        End If
        frmBackup.Close()
        m_main1.DisposeObject(frmBackup)
      End If
    End If
  End Sub


  ''' <summary>
  ''' Only D changes, so the reminder switch and day limit stay as configured.
  ''' </summary>
  Private Sub MemorizeLastManualBackup()
    Dim dvBackup As DV_Config = db.DK_Config.GetConfig(TConfig.LastManualBackup)
    dvBackup.D = Date.UtcNow
    db.DK_Config.Update(dvBackup)
  End Sub

  Private Sub btn_DBBackup_Click(sender As Object, e As EventArgs) Handles btn_DBBackup.Click
    CreateManualBackup()
  End Sub

  ''' <summary>
  ''' Suggests a file name stamped to the minute in DirBackup. The backup time is recorded, and
  ''' success reported, only when fCopy returns True.
  ''' </summary>
  Friend Sub CreateManualBackup()
    Dim sfdBackup As New SaveFileDialog With {.InitialDirectory = DirBackup,
                                               .Filter = String.Format("{0} (*.tcdb)|*.tcdb", TT.GetText(eLabelID.DBFilesTCDB)),
                                               .FileName = String.Format("TripCon_{0}.tcdb", Format(Now, "yyyyMMdd_HHmm")),
                                               .OverwritePrompt = False}
    If sfdBackup.ShowDialog = Windows.Forms.DialogResult.OK Then
      ' Handles pending window messages before the file copy starts.
      Application.DoEvents()
      Dim backupdb As String = sfdBackup.FileName
      If FileOperationAPIWrapper.fCopy(db.fn_Database, backupdb, False) = True Then
        'copy sucessful
        MemorizeLastManualBackup()
        DialogBox.Show(TT.GetText(eLabelID.DBBackupErfolgsmeldung), DlgStyle_Close, 0, 0)
      End If
      m_main1.DisposeObject(sfdBackup)
      sfdBackup = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Refused while a trip is open. Otherwise the restore goes ahead only after the confirmation
  ''' returns 1 and a file is chosen.
  ''' </summary>
  Private Sub btn_RestoreFromBackup_Click(sender As Object, e As EventArgs) Handles btn_RestoreFromBackup.Click
    If TripIsOpen Then
      DialogBox.Show(TT.GetText(eLabelID.CloseTripBeforeAction), DlgStyle_Close, 0, 0)
    Else
      'Ablauf: In Dialog bestgtigen lassen, dass man das jetzt will...
      ofd_DBRestore.InitialDirectory = DirBackup
      If DialogBox.Show(TT.GetText(eLabelID.DBRestoreFrage), DlgStyle_WiederherstellenAbbrechen, 0, 0) = 1 Then 'OK
        If ofd_DBRestore.ShowDialog = Windows.Forms.DialogResult.OK Then
          PrepareDatabaseRestore(ofd_DBRestore.FileName)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Autolog is switched off and the form is torn down before the database file is replaced. The
  ''' backup date is renewed only when RestoreDatabase returns True; log files and the form are
  ''' renewed in every case.
  ''' Exceptions are logged rather than rethrown, and SetFullSize runs in every case.
  ''' </summary>
  Friend Sub PrepareDatabaseRestore(filename As String)
    SetSmallSize()
    chk_AutoLog.CheckState = CheckState.Unchecked
    ' Marks that the success path already reopened the log files and the form, so the Finally
    ' block does not do both a second time.
    Dim formRenewed As Boolean = False

    Try
      'FormTabs Hide() und Dispose(), alle Variablen freigeben
      PrepareToClose()
      SetSingleProgress(-1, TT.GetText(eLabelID.DBRestorePhase1))
      If db.RestoreDatabase(filename) Then
        OpenLogFiles(True)
        InitForm("DBRestore", True)
        formRenewed = True
        MemorizeLastManualBackup()
      End If

    Catch ex As Exception
      LogInfo(ex.Message, eLogInfoType.error, 0)
    Finally
      If Not formRenewed Then
        OpenLogFiles(True)
        InitForm("DBRestore", True)
      End If
      SetFullSize(True)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same open-trip guard as restore. Autolog is switched off before CreateInitialDB
  ''' rebuilds the form.
  ''' </summary>
  Private Sub btn_DBCreateInitial_Click(sender As Object, e As EventArgs) Handles btn_DBCreateInitial.Click

    If TripIsOpen Then
      DialogBox.Show(TT.GetText(eLabelID.CloseTripBeforeAction), DlgStyle_Close, 0, 0)
    Else
      If DialogBox.Show(TT.GetText(eLabelID.DBDeleteFrage), DlgStyle_DBErzeugenAbbrechen, 0, 0) = 1 Then 'OK
        chk_AutoLog.CheckState = CheckState.Unchecked
        CreateInitialDB(False)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Rebuilds through RenewDatabase inside the same teardown and InitForm bracket. No Catch is
  ''' present, so an exception still restores the cursor and size in Finally and then propagates to
  ''' the caller.
  ''' </summary>
  Private Sub it_DBCreateStamm_Click(sender As Object, e As EventArgs) Handles btn_DBCreateStamm.Click
    If TripIsOpen Then
      DialogBox.Show(TT.GetText(eLabelID.CloseTripBeforeAction), DlgStyle_Close, 0, 0)
    Else
      If DialogBox.Show(TT.GetText(eLabelID.DBDeleteStammFrage), DlgStyle_DBErzeugenAbbrechen, 0, 0) = 1 Then 'OK
        chk_AutoLog.CheckState = CheckState.Unchecked
        Me.Cursor = Cursors.WaitCursor
        SetSmallSize()

        Try
          'FormTabs Hide() und Dispose(), alle Variablen freigeben
          PrepareToClose()

          SetSingleProgress(-1, TT.StringCreateDB)
          db.RenewDatabase(True, True, True, True)

          InitForm("CreateStammDB", True)
          btn_Close.Enabled = True

        Finally
          Me.Cursor = Cursors.Default
          SetFullSize(True)
          Application.DoEvents()
        End Try
      End If
    End If
  End Sub

  ''' <summary>
  ''' InnerCall True only creates the database and records the backup time, without tearing down or
  ''' rebuilding the form. False wraps the same work in PrepareToClose, OpenLogFiles and InitForm,
  ''' restoring cursor and size in Finally.
  ''' </summary>
  Friend Sub CreateInitialDB(ByVal InnerCall As Boolean)
    Me.Cursor = Cursors.WaitCursor
    If InnerCall Then
      SetSingleProgress(-1, TT.StringCreateDB)
      m_main1.CreateInitialDB()
      MemorizeLastManualBackup()
    Else
      SetSmallSize()
      Try
        'FormTabs Hide() und Dispose(), alle Variablen freigeben
        PrepareToClose()

        SetSingleProgress(-1, TT.StringCreateDB)
        m_main1.CreateInitialDB()
        ' Recording the backup time here makes the reminder in CheckLastManualBackup count from
        ' the new database.
        MemorizeLastManualBackup()

        'Manuelles Fenster-Refresh
        OpenLogFiles(True)
        InitForm("CreateInitialDB", True)
        btn_Close.Enabled = True

      Finally
        Me.Cursor = Cursors.Default
        SetFullSize(True)
        Application.DoEvents()
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Returns whatever UpdateDatabase reports. When the file is missing, it shows the path and kills
  ''' the process, so Return is not reached on that path.
  ''' </summary>
  Friend Function TestDatabaseByProgrammstart() As Boolean
    Dim datenbankeKonvertiert As Boolean = False

    Me.Cursor = Cursors.WaitCursor
    Try
      If File.Exists(db.fn_Database) Then
        datenbankeKonvertiert = db.UpdateDatabase()
      Else
        MessageBox.Show(TT.StringDBNotFoundError & vbCrLf & vbCrLf & db.fn_Database)
        Process.GetCurrentProcess.Kill()
      End If

    Finally
      Me.Cursor = Cursors.Default
    End Try

    Return datenbankeKonvertiert
  End Function

  'Wenn ja, Backup in Backup-Ordner ablegen, Backup-Ordner erzeugen, falls notwendig
  Friend Sub AutoBackup(ByVal PreName As String, DeleteOldBackups As Boolean)
    ' Names the file TripCon_<PreName>_<yyyyMMdd_HHmm>.tcdb and joins it straight onto DirBackup,
    ' so DirBackup has to end with a path separator.
    Dim DirBackupTrip As String

    SetSingleProgress(-1, TT.StringBackupDB())
    DirBackupTrip = DirBackup
    If Not (Directory.Exists(DirBackupTrip)) Then
      Directory.CreateDirectory(DirBackupTrip)
    End If
    Dim backupdb As String = DirBackupTrip & String.Format("TripCon_{0}_{1}.tcdb", PreName, Format(Now, "yyyyMMdd_HHmm"))
    If FileOperationAPIWrapper.fCopy(db.fn_Database, backupdb, True) = True Then
      'copy sucessful
      If DeleteOldBackups Then
        Dim oldbackupdbs As New List(Of String)
        ' Runs only after a successful copy and matches TripCon_<PreName>_*.tcdb. It deletes each
        ' match except the new file, compared by full path, which leaves one backup per PreName.
        oldbackupdbs.AddRange(Directory.GetFiles(DirBackupTrip, String.Format("TripCon_{0}_*.tcdb", PreName)))

        For Each fn As String In oldbackupdbs
          If Path.GetFullPath(fn) <> Path.GetFullPath(backupdb) Then
            File.Delete(fn)
          End If
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' The NMEA timer is stopped for the cleanup and restarted in Finally, even when the cleanup
  ''' throws. The LastCleanup date is stamped only after CleanupDatabase returns.
  ''' </summary>
  Private Sub it_ClearDatabase_Click(sender As Object, e As EventArgs) Handles btn_ClearDatabase.Click
    If DialogBox.Show(TT.GetText(eLabelID.DBCleanupFrage), DlgStyle_ClearOrNot, 0, 0) = 1 Then
      Try
        Me.Cursor = Cursors.WaitCursor
        tmr_GetNMEA.Stop()
        SetSmallSize()
        SetSingleProgress(-1, TT.GetText(eLabelID.DBCleanupVorgang))
        'bekommen Werte-Rckgabe
        Dim FreigeboxterSpeicherOdData As Integer = db.CleanupDatabase

        Dim dvCleanup As DV_Config = db.DK_Config.GetConfig(TConfig.LastCleanup)
        dvCleanup.D = Date.UtcNow
        db.DK_Config.Update(dvCleanup)

        'ein "1024" rausgek's (2x!)
        DialogBox.Show(String.Format(TT.GetText(eLabelID.DBCleanupErfolgsmeldung), FreigeboxterSpeicherOdData / 1024), DlgStyle_Close, 0, 0)
      Finally
        Me.Cursor = Cursors.Default
        SetFullSize(False)
        tmr_GetNMEA.Start()
        Application.DoEvents()
      End Try
    End If
  End Sub

  Private Sub btn_EdtSchiffsdaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EdtSchiffsdaten.Click

    Dim pHierName As String = String.Format("{0}.btn_EdtSchiffsdaten_Click", Name)
    ' Names the caller by sender.ToString, or by a placeholder text when sender is Nothing.
    ' StartSubFunction and StopDauerSubFunction bracket the dialog and the refresh.
    Dim ActualProcName As String = String.Format("{0} --> {1}.btn_EdtSchiffsdaten_Click", IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)
    StartSubFunction(ActualProcName)

    Dim s As New frmSchiffe2

    With s
      .Owner = Me
      .StartPosition = FormStartPosition.CenterParent
      .ShowDialog()
    End With
    m_main1.DisposeObject(s)

    ' Runs after the ship dialog closes, so any ship changes reach InitBesegelung.
    InitBesegelung(pHierName)

    StopDauerSubFunction(ActualProcName)

  End Sub

  Private Sub btn_EdtParamValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EdtParamValue.Click
    Dim p As New frmParameter2
    With p
      .Owner = Me
      .StartPosition = FormStartPosition.CenterParent
      .ShowDialog()
    End With
    m_main1.DisposeObject(p)

  End Sub

  Private Sub btn_EdtPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EdtPersons.Click
    Dim p As New frmPersons
    p.Owner = Me
    p.StartPosition = FormStartPosition.CenterParent
    ' Prefers the LastShip config ID when above zero, then the current trip's ship; if neither
    ' exists, ShipID is left unset.
    Dim DV_Config As DV_Config = db.DK_Config.GetConfig(TConfig.LastShip)
    If DV_Config.I > 0 Then
      p.ShipID = DV_Config.I
    Else
      If oLogEntry.Trip.Ship IsNot Nothing Then
        p.ShipID = oLogEntry.Trip.Ship.ID
      End If
    End If
    p.ShowDialog()
    m_main1.DisposeObject(p)
    p = Nothing
  End Sub

  Private Sub btn_EdtConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn_ConfigAllgemein.Click, btn_ConfigCameras.Click, btn_ConfigFolders.Click, btn_ConfigNMEA.Click, _
                    btn_ConfigUnits.Click
    ' One handler serves five buttons, with a separate sender test for each; exactly one branch
    ' matches.
    If sender.Equals(btn_ConfigAllgemein) Then
      OpenConfiguration(frmConfig.eConfigStyle.Allgemein)
    End If
    If sender.Equals(btn_ConfigCameras) Then
      OpenConfiguration(frmConfig.eConfigStyle.Cameras)
    End If
    If sender.Equals(btn_ConfigFolders) Then
      OpenConfiguration(frmConfig.eConfigStyle.Folders)
    End If
    If sender.Equals(btn_ConfigNMEA) Then
      ' Stops the background reconnect before GetNMEA so both do not run at once.
      If tmrGoFreeReconnect.Enabled Then
        'vorher verbunden und das geht gerade im Hintergrund...
        tmrGoFreeReconnect.Stop()
      End If
      GetNMEA(True)
      ' True when either GPS or NMEA is unlicensed; only then does the trial window apply.
      If Not (lic.AllowGPS And lic.AllowNMEA) Then
        'NMEA-Zugriff aus dieser Lizenz wird eingeschrnkt - Wenn diese Version als Medientest schon ber NMEA lief, bleibts dabei
        If UsingNMEA And TripIsOpen Then
          ' Starts the trial window only once. After the tick sets TCBasis_NMEABlocked, this never
          ' starts a window again.
          If Not (TCBasis_NMEABlocked Or TCBasis_NMEAConnected) Then
            TCBasis_NMEAConnected = True
            TCBasis_NMEAConnectionTime = Now
          End If
        End If
      End If

      Dim frmConfig = New frm_DataSource
      frmConfig.ShowDialog(CType(Me, IWin32Window))
      m_main1.DisposeObject(frmConfig)
    End If
    If sender.Equals(btn_ConfigUnits) Then
      'Einheiten können sich ändern
      Dim oUnitDistance As eLabelID = UnitDistance
      Dim oUnitSpeedOverGround As eLabelID = UnitSpeed
      Dim oUnitTemperatur As eLabelID = UnitTemperatur
      Dim oUnitBaroPressure As eLabelID = UnitBaroPressure
      Dim oUnitWassertiefe As eLabelID = UnitWaterDepth
      Dim oUnitWindspeed As eLabelID = UnitWindspeed
      OpenConfiguration(frmConfig.eConfigStyle.Units)
      Dim UnitsChanged As Boolean = False


      If Not (oUnitDistance = UnitDistance) Then
        UnitsChanged = True
        m_main1.RecalculateTriplog(oUnitDistance)
        ViewTripLog()
      End If
      If Not (oUnitSpeedOverGround = UnitSpeed) Then
        UnitsChanged = True
        m_main1.RecalculateSpeed(oUnitSpeedOverGround)
        ViewSpeed()
      End If
      If Not (oUnitTemperatur = UnitTemperatur) Then
        UnitsChanged = True
        m_main1.RecalculateLufttemperatur(oUnitTemperatur)
        m_main1.RecalculateWassertemperatur(oUnitTemperatur)
        ViewLufttemperatur()
        ViewWassertemperatur()
      End If
      If Not (oUnitBaroPressure = UnitBaroPressure) Then
        UnitsChanged = True
        m_main1.RecalculateLuftdruck(oUnitBaroPressure)
        ViewLuftdruck()
      End If
      If Not (oUnitWassertiefe = UnitWaterDepth) Then
        UnitsChanged = True
        m_main1.RecalculateWassertiefe(oUnitWassertiefe)
        ViewWassertiefe()
      End If
      If Not (oUnitWindspeed = UnitWindspeed) Then
        UnitsChanged = True
        m_main1.RecalculateWindspeed(oUnitWindspeed)
        ViewWind()
      End If

    End If

  End Sub

  ''' <summary>
  ''' Shows the configuration page modally, disposes it, then calls GetNMEA(True) again, as the NMEA
  ''' config branch does.
  ''' </summary>
  Private Sub OpenConfiguration(ByVal ConfigStyle As frmConfig.eConfigStyle)
    Dim fConfig = New frmConfig(ConfigStyle)

    With fConfig
      .Owner = Me
      .StartPosition = FormStartPosition.CenterScreen
      .ShowDialog()
    End With

    m_main1.DisposeObject(fConfig)


    GetNMEA(True)
  End Sub

  Private Sub btn_AISInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If frm_AisInfo Is Nothing Then
      frm_AisInfo = New frm_AISInfo
      frm_AisInfo.connectLiveNMEAData()
    End If
    frm_AisInfo.init(Nothing, oLogEntry)
    frm_AisInfo.Show(CType(Me, IWin32Window))
  End Sub

#Region "Start / Ende einer Tour"
  Private Sub btn_StartEndTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If TripIsOpen Then
      EndTrip(True)
    Else
      StartTrip()
    End If
  End Sub
  ''' <summary>
  ''' Clears both positions before the start dialog.
  ''' </summary>
  Private Sub StartTrip()
    AktPosition = Nothing
    LastPosition = Nothing

    Dim fStartTrip As New frm_TripStart(clive)
    With fStartTrip
      .Owner = Me
      .StartPosition = FormStartPosition.CenterParent
      .ShowDialog()
    End With

    ' As when it is loaded, autolog starts only where the licence allows it (without, its tab is removed).
    Dim startAutolog As Boolean = fStartTrip.chk_Autolog.Checked And lic.AllowAutolog
    m_main1.DisposeObject(fStartTrip)

    'AutoLog starten (StartTrip wird vor eigentlichem Losfahren vielleicht einige Zeit vor echtem Starttermin eingegeben...?)
    If startAutolog Then
      ' A failed TestAutolog only switches to the autolog tab; autolog is still switched on
      ' afterwards.
      If Not TestAutolog() Then
        TabControl1.SelectedTab = tab_Autolog
      End If
      chk_AutoLog.Checked = True 'CheckedChangedAutologEvent
    Else
      chk_AutoLog.Checked = False
    End If
  End Sub

  Private Sub btn_EndTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    EndTrip(True)
  End Sub

  ''' <summary>
  ''' CloseButtonVisible sets both the form's close button and its title-bar control box, so False
  ''' leaves neither way to close it.
  ''' </summary>
  Private Sub EndTrip(ByVal CloseButtonVisible As Boolean)

    Dim fEndTrip As New frm_TripConclude

    With fEndTrip
      .Owner = Me
      .StartPosition = FormStartPosition.CenterParent
      .btn_Close.Visible = CloseButtonVisible
      .ControlBox = CloseButtonVisible
      .ShowDialog()
    End With

    m_main1.DisposeObject(fEndTrip)
  End Sub

#End Region
  ''' <summary>
  ''' The parameter hides the property of the same name, hence Me.TripIsOpen.
  ''' </summary>
  Friend Sub SetTripState(ByVal TripIsOpen As Boolean)

    Select Case TripIsOpen
      Case True
        Me.TripIsOpen = True
        clive.ImageKeyTripButton = "endtrip"
        clive.LabelTripButton = TT.GetText(eLabelID.EndTrip)
        clive.btn_CrewButton.Enabled = True
        clive.lst_LivePersons.Enabled = True
      Case False
        ' Setting the trip ID to 0 and _CanWriteTracklog to False each stop WriteTracklog. The log
        ' sum, positions and tick counter are reset for the next trip.
        _ActiveTrip.ID = 0
        Me.TripIsOpen = False
        clive.ImageKeyTripButton = "starttrip"
        clive.LabelTripButton = TT.GetText(eLabelID.StartTrip)
        clive.TripInfo = String.Empty
        clive.lstPersons = New List(Of DC_Person)
        clive.lst_LivePersons.Enabled = False
        clive.btn_CrewButton.Enabled = False
        'Triplogzhler zurcksetzen
        _SumCalculatedLog = 0
        AktPosition = Nothing
        LastPosition = Nothing
        _TmrLogTicks = 0
        _CanWriteTracklog = False
    End Select

    ViewLastLog()
  End Sub

  'Owner wird null, wenn aufgerufen von Button siehe btn_WipePicture_Click
  Friend Sub WriteAutoLog(ByVal e As eLogEvent, Optional ByVal Owner As Form = Nothing)
    ' Does nothing unless a trip is open and autolog is licensed.
    If TripIsOpen And lic.AllowAutolog Then
      Me.Cursor = Cursors.WaitCursor

      Try

        ' For Stop_Log the triplog is read first. The snapshot is taken before WriteLogEntry, so
        ' pWithAutoSnapshot is already set when the entry is written.
        If e = eLogEvent.Stop_Log Then
          GetNMEA_TripLog()
        End If

        CreateAutoSnapshot()
        WriteLogEntry(String.Format("{0}.WriteAutoLog", Name), e, db.DK_Persons.GetAutoLogPerson())
      Finally
        Me.Cursor = Cursors.Default
      End Try
    End If
  End Sub
  Private Sub CreateAutoSnapshot()
    If AddPicToEachEntry Then
      ' A snapshot needs multimedia licensed, or MFD control licensed with an MFD camera selected,
      ' and capture not stopped.
      If lic.AllowMultimedia Or (lic.AllowMFDControl And SelectedCamera.Type = eCameraType.MFD) Then
        If (MultimediaStyle <> eMultimediaStyle.StopCapture) Then
          pWithAutoSnapshot = CreateSnapshot(_AutoSnapshot, False)
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Builds the text as the skipper line, then the crew line, then one line per other job. Later
  ''' persons overwrite the skipper and crew lines, so only the last of each survives. With A as
  ''' skipper holding job Navigator and B holding Job_Skipper, the result is the Skipper line for A,
  ''' the CrewMember line for B, and "Navigator: A".
  ''' </summary>
  Friend Function GetJobs() As String
    Dim jobperson As String = String.Empty
    Dim skipperperson As String = String.Empty
    Dim jobs As String = String.Empty
    Dim positive As Boolean
    For Each pa As TPersonDetail In SharedVar.JobInfo.GetSelectedItems()
      positive = True
      If pa.IsSkipper Then
        'skipper possible to have only one per one log entry
        skipperperson = TT.GetText(eLabelID.Skipper) & pa.Person.ToString & vbNewLine
      End If
      If pa.Job.LabelID = eLabelID.Job_Skipper Then
        jobperson = TT.GetText(eLabelID.CrewMember) & pa.Person.ToString & vbNewLine
        positive = False
      End If
      If positive Then
        jobs &= String.Format("{0}: {1}" & vbNewLine, pa.Job.Label, pa.Person.ToString)
      End If
    Next
    Return skipperperson & jobperson & jobs
  End Function

  ''' <summary>
  ''' A DV_ParamValue comes back unchanged. A string is stored as a new log-event value. Anything
  ''' else goes to GetRoutineeintrag.
  ''' </summary>
  Private Function GetLogevent(ByVal logevent As Object) As DV_ParamValue
    If TypeOf logevent Is DV_ParamValue Then
      Return CType(logevent, DV_ParamValue)
    ElseIf TypeOf logevent Is String Then
      Dim pvpa As DV_ParamValueAdd
      pvpa.Active = eActive.Active
      pvpa.PID = GetParameter(TParameter.LogEvent).ID
      pvpa.Name = myTrim(logevent.ToString)
      ' The new ID from Insert is looked up at once. If the lookup gives ID 0, the name is matched
      ' without regard to case against clive.lstLogevents. If nothing matches, a value with ID 0
      ' is returned.
      Dim ApPV As DV_ParamValue = db.DK_ParamValue.GetParamValue(db.DK_ParamValue.Insert(pvpa, False), eFilter.Ohne)
      'ohne FKT_SearchApValues kann es sein, dass die Logevent-Liste muss neu erstellt sein...
      If ApPV.ID = 0 Then
        'Gab's aber schon...
        For Each RoutineEintrag As Object In clive.lstLogevents
          If String.Compare(RoutineEintrag.ToString, pvpa.Name, True) = 0 Then
            ApPV = CType(RoutineEintrag, DV_ParamValue)
            Exit For
          End If
        Next
      End If
      Return ApPV
    Else
      Return m_main1.GetRoutineeintrag(clive.lstLogevents)
    End If
  End Function

  ''' <summary>
  ''' Needs ground speed. With the apparent item checked, it computes true wind from apparent wind
  ''' and ground course; with the true item checked, it computes apparent wind from true wind. A
  ''' wind value already present is never overwritten.
  ''' </summary>
  Private Sub SetCalculatedWind()
    If oLogEntry.GroundSpeed IsNot Nothing Then
      Dim SGM As Double = oLogEntry.GroundSpeed.Value
      If it_WindSchein.Checked And oLogEntry.TrueWind Is Nothing Then
        If oLogEntry.ApparentWind IsNot Nothing AndAlso oLogEntry.GroundCourse IsNot Nothing Then
          With oLogEntry.ApparentWind
            Dim RichtungApparent As Double = .Direction
            Dim SpeedApparent As Double = .Speed
            'Eigentlich die Berechnung hier smtlich berflssig, da False(GoFree nur Kompasskurs liefert...
            oLogEntry.TrueWind = New DC_VWind
            oLogEntry.TrueWind.Direction = CalculateKursWindWahr(SGM, SpeedApparent, RichtungApparent, oLogEntry.GroundCourse.Value)
            oLogEntry.TrueWind.Speed = CalculateSpeedWindWahr(SGM, SpeedApparent, RichtungApparent)
          End With
        End If
      ElseIf it_WindWahr.Checked And oLogEntry.ApparentWind Is Nothing Then
        If oLogEntry.TrueWind IsNot Nothing Then
          With oLogEntry.TrueWind
            Dim RichtungTrue As Double = .Direction
            Dim SpeedTrue As Double = .Speed
            oLogEntry.ApparentWind = New DC_VWind
            oLogEntry.ApparentWind.Direction = CalculateKursWindSchein(SGM, SpeedTrue, RichtungTrue)
            oLogEntry.ApparentWind.Speed = CalculateSpeedWindSchein(SGM, SpeedTrue, RichtungTrue)
          End With
        End If
      End If
    End If
  End Sub


#End Region


End Class 'frmMain
