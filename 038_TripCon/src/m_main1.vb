' Imports NMEA 0183 log files into the trip selected in the main list view, then opens a dialog
' for adding logbook entries from the collected sentences, and provides helpers for status icons,
' beep sequences, the title bar, the updater and unit-dependent input ranges. DefaultNMEAImport
' (file dialog), MagicplexNMEAImport (FTP listing fetched on a BackgroundWorker into the module
' field ImportFiles) and EasyLogbookNMEAImport (removable drive search) each collect file names
' and hand them to ImportFile. ImportFile groups sentences under the timestamp of the preceding
' RMC sentence and passes fixes to WriteTrackInfo, which shares LastDZ and lastValidTrackInfo with
' it, so both are reset at the start of each trip. Each Recalculate* method converts a live value
' from the previous unit, lets the matching InitMM* method reset the input's range, then writes
' the converted value back.
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEA0183
Imports System.IO
Imports OBLEVIO.NMEA0183.NMEAListenerThread
Imports OBLEVIO.WIBReaderDll
Imports TripCon.Classes
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Schema
Imports System.Xml.XPath
Imports System.Threading.Thread
Imports TripConDataImport
Imports System.Net
Imports System.Net.Mail
Imports Mapi
Imports OBLEVIO.TwitterApi
Imports GD
Imports System.DirectoryServices.DirectoryEntry
Imports System.Security.Principal
Imports System.Management
Imports OBLEVIO.ExifData.ExifTools
Imports System.ComponentModel
Imports System.Threading
Imports System.Data.SqlClient
Imports TripCon.localconstants
Imports OBLEVIO.RtspMediaControl.Rtsp
Imports TripConCommonStaticStuff
Imports System.Deployment.Application
Imports FileOperations
Imports OBLEVIO.NMEA0183.RDFInfo
Imports System.Runtime.InteropServices
Imports System.Diagnostics

Partial Module m_main1


    ''' <summary>
    ''' Pitch for every beep in both sequences. It is declared before the two arrays because module
    ''' field initializers run in declaration order; moving it below them would hand GetBeep a
    ''' frequency of 0.
    ''' </summary>
    Dim freq As Integer = 2400
    ''' <summary>
    ''' Beep plays this sequence only for eSoundfile.TCBeforeSnapshot; every other sound value gets
    ''' pBeepAfterSnapshot.
    ''' </summary>
    Public pBeepBeforeSnapshot() As GD.TBeep = {TripCon.m_Tools.GetBeep(freq, 700, 600), TripCon.m_Tools.GetBeep(freq, 700, 600), TripCon.m_Tools.GetBeep(freq, 2100, 0)} ' 3x Snapshot, Pausen dazwischen
    Public pBeepAfterSnapshot() As GD.TBeep = {TripCon.m_Tools.GetBeep(freq, 300, 100), TripCon.m_Tools.GetBeep(freq, 300, 100)}        '2x Snapshot beendet
    ''' <summary>
    ''' Time of the last RMC fix that passed the interval test in WriteTrackInfo. ImportFile sets it
    ''' to Date.MinValue before each trip, so the first in-window fix of every trip always passes
    ''' that test.
    ''' </summary>
    Friend LastDZ As DateTime

    ''' <summary>
    ''' Closes and disposes a form or other disposable. Close is found by reflection as a public
    ''' parameterless method, so types without one are only disposed. An exception from Close is
    ''' shown in a message box, and Dispose still runs because it sits in Finally. Nothing is
    ''' ignored.
    ''' </summary>
    Sub DisposeObject(ByVal obj As IDisposable)
        If obj Is Nothing Then Return
        Try
            Dim method As Reflection.MethodInfo = obj.GetType().GetMethod("Close", New Type() {})
            If method IsNot Nothing Then
                method.Invoke(obj, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            obj.Dispose()
            GC.SuppressFinalize(obj)
            GC.Collect()
            GC.Collect()
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Copies time, position, speed and course from a valid RMC sentence into ti and returns True
    ''' only when both SoG and CoG have a value of zero or more. The fields of ti are overwritten
    ''' even when the result is False. For example, SoG 5.2 with no CoG value leaves the new
    ''' position in ti but returns False, and ImportFile then skips that sentence.
    ''' </summary>
    Friend Function GetPositionAndTime(ByVal rmc As TRMC, ByRef ti As DV_TrackInfo) As Boolean
        GetPositionAndTime = False
        If rmc.isValid Then
            ' SpecifyKind only marks the parsed time as UTC without shifting the clock value, so
            ' the trip window compare in WriteTrackInfo and the yyyyMMddHHmmss keys in ImportFile
            ' use the time exactly as logged.
            ti.CreateDZ = Date.SpecifyKind(rmc.UTCTime.Value, DateTimeKind.Utc)
            ti.Latitude = rmc.Position.Value.getLatitude
            ti.Longitude = rmc.Position.Value.getLongitude
            ti.Speed = rmc.SoG
            ti.CoG = rmc.CoG
            GetPositionAndTime = ((rmc.SoG.HasValue AndAlso rmc.SoG.Value >= 0) And (rmc.CoG.HasValue AndAlso rmc.CoG.Value >= 0))
            ' Positionsdaten ohne Speed und Cog sind nicht speicherwürdig
        End If
    End Function

    ''' <summary>
    ''' Takes only latitude and longitude from a valid GLL sentence; CreateDZ, Speed and CoG in ti
    ''' keep whatever they held before.
    ''' </summary>
    Friend Function GetPosition(ByVal gll As TGLL, ByRef ti As DV_TrackInfo) As Boolean
        GetPosition = False
        If gll.isValid Then
            ti.Latitude = gll.Position.getLatitude
            ti.Longitude = gll.Position.getLongitude
            GetPosition = True
        End If
    End Function

    ''' <summary>
    ''' Same as the GLL overload but for GGA sentences: only the position is copied, and the result
    ''' just reports isValid.
    ''' </summary>
    Friend Function GetPosition(ByVal gga As TGGA, ByRef ti As DV_TrackInfo) As Boolean
        GetPosition = False
        If gga.isValid Then
            ti.Latitude = gga.Position.getLatitude
            ti.Longitude = gga.Position.getLongitude
            GetPosition = True
        End If
    End Function

    ''' <summary>
    ''' Reads every given log file once per selected trip. An RMC sentence opens a bundle keyed by
    ''' its time to the second, and the VLW, MTW, VTG, VHW, MWV, VWR, MTA, MMB, DBT, DPT, MDA and
    ''' XDR sentences that follow fill the empty slots of that bundle. The fix from an RMC is
    ''' written through WriteTrackInfo only when the next RMC line arrives. After all files, pending
    ''' writes are committed, and for each trip that had a write attempt, ViewAddOLLogentry is shown
    ''' with that trip's bundles.
    ''' </summary>
    Friend Sub ImportFile(ByVal Filenames As List(Of String), ByVal IsEasyLogbook As Boolean)
        If Filenames Is Nothing OrElse Filenames.Count = 0 Then Return
        ' Holds at most one trip, the first selected list item; with nothing selected the loops
        ' below do no work, countPosData stays 0 and the no-data message is shown.
        Dim lstTrips As List(Of TNMEAImport) = GetListOfTripsToImportFromNMEALog(MainForm.lv_FoundTrips)
        Dim lstImported As New List(Of TNMEAImport)
        MainForm.Cursor = Cursors.WaitCursor
        ' Progress form shown modeless so the file loop can keep running; it is only repainted by
        ' the throttled frm.Refresh calls inside the loop.
        Dim frm As New frm_CreateReport(eLabelID.LID_BackupCreateRestoreSQL, eLabelID.LID_BackupDBCopy, Nothing, Nothing, False, False)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        frm.Show(MainForm)
        frm.Refresh()

        ' Bundles per trip, keyed by TripID. Add would throw on a repeated TripID, which cannot
        ' occur while the trip list holds a single entry.
        Dim BundlesDictionary As New Dictionary(Of Integer, Dictionary(Of String, NMEABundle))
        ' Measures time since the last progress repaint so frm.Refresh runs only after more than
        ' 100 ms of import work.
        Dim sw As New Stopwatch
        sw.Start()
        ' Sum of WriteTrackInfo results (0 or 1 each) over all trips and files; only this decides
        ' between the entry dialog and the no-data message.
        Dim countPosData As Integer = 0
        Try

            For Each Trip As TNMEAImport In lstTrips
                Dim NMEABundles As New Dictionary(Of String, NMEABundle)
                BundlesDictionary.Add(Trip.TripID, NMEABundles)
                ' Key of the bundle that non-RMC sentences attach to. It stays empty after a
                ' rejected RMC, and no bundle is ever stored under an empty key, so sentences
                ' following a rejected fix are dropped.
                Dim lastDate As String = String.Empty
                ' Clears the previous fix used by CheckValidPosition so the first fix of this trip
                ' is not compared against one from another trip.
                ResetLastValidTrackInfo()

                Dim ti As New DV_TrackInfo
                ' True while ti holds an accepted RMC fix that has not been written yet; the write
                ' happens at the next RMC line, so all sentences between two RMCs have been
                ' bundled by then.
                Dim doWriteTrackInfo As Boolean = False
                'Die zur Trip gehörenden Zeiten aus der DB lesen und in eine Collection speichern
                Dim lst = db.DK_TrackInfo.GetListeTrackInfo(Trip.TripID)
                ' Timestamps of points already stored for this trip, in the same yyyyMMddHHmmss
                ' form as the bundle keys. An RMC whose second is already stored opens no new
                ' bundle, so importing the same file twice adds no duplicate bundles for those
                ' seconds.
                Dim existingPositions As New List(Of String)
                For Each w As DV_TrackInfo In lst
                    Dim s As String = String.Format("{0:yyyyMMddHHmmss}", w.CreateDZ)
                    If existingPositions.Contains(s) = False Then
                        existingPositions.Add(s)
                    End If
                Next

                ' Restarting the interval filter for each trip, because WriteTrackInfo compares
                ' against LastDZ and a value left from the previous trip could suppress the first
                ' fixes of this one.
                LastDZ = Date.MinValue
                For Each File As String In Filenames
                    Dim finfo As New FileInfo(File)
                    ' Errors are caught per file: the message is shown and the next file is read,
                    ' keeping what earlier files already added.
                    Try
                        Dim LogStream As StreamReader = finfo.OpenText
                        While Not LogStream.EndOfStream
                            Dim sLine As String = LogStream.ReadLine
                            ' Lines without '$' are ignored. Anything before the first '$' is cut
                            ' off, so a line such as "12:00:01 $GPRMC,..." is parsed from
                            ' "$GPRMC,...".
                            If sLine.IndexOf("$") >= 0 Then
                                Dim s As String = sLine.Substring(sLine.IndexOf("$"))
                                Dim dataType As eNMEADataType = getNMEADataType(s)
                                Select Case dataType
                                    Case eNMEADataType.ndtUnknown
                                        Continue While
                                    Case eNMEADataType.ndtRMC
                                        ' Writes the fix from the previous RMC before this RMC
                                        ' overwrites ti. The trip is recorded in lstImported
                                        ' whether WriteTrackInfo returned 0 or 1.
                                        If doWriteTrackInfo Then
                                            doWriteTrackInfo = False
                                            countPosData += WriteTrackInfo(ti, Trip)
                                            If lstImported.Contains(Trip) = False Then
                                                lstImported.Add(Trip)
                                            End If
                                        End If
                                        ' Cleared before parsing, so if this RMC is rejected
                                        ' below, the sentences that follow it are not attached to
                                        ' the previous fix's bundle.
                                        lastDate = String.Empty
                                        Dim rmc As New TRMC(s)
                                        ' The shift of 7168 days is applied before
                                        ' GetPositionAndTime, so CreateDZ, the trip window check
                                        ' and the bundle key all use the shifted time;
                                        ' TEasyLogbookFile.ToString applies the same shift to file
                                        ' names.
                                        If IsEasyLogbook Then
                                            rmc.UTCTime = rmc.UTCTime.Value.AddDays(7168)
                                        End If
                                        doWriteTrackInfo = GetPositionAndTime(rmc, ti)
                                        If doWriteTrackInfo = False Then
                                            ' ohne PositionAndTime können wir nichts machen
                                            Continue While
                                        End If

                                        ' Stop, check and Start keep the stopwatch counting only
                                        ' import time; it is reset only after a repaint, so small
                                        ' intervals add up until they pass 100 ms.
                                        sw.Stop()
                                        If sw.ElapsedMilliseconds > 100 Then
                                            frm.Refresh()
                                            sw.Reset()
                                        End If
                                        sw.Start()

                                        ' Two RMCs within the same second get the same key, so the
                                        ' second one adds no bundle. If the key already exists in
                                        ' NMEABundles, later sentences can still fill empty slots
                                        ' of that earlier bundle; if it exists only in the stored
                                        ' positions, they are dropped.
                                        lastDate = String.Format("{0:yyyyMMddHHmmss}", rmc.UTCTime)
                                        If NMEABundles.ContainsKey(lastDate) Or existingPositions.Contains(lastDate) Then
                                            Continue While
                                        Else
                                            NMEABundles.Add(lastDate, New NMEABundle)
                                            NMEABundles.Item(lastDate).RMC = rmc
                                        End If
                                    ' Every non-RMC case follows one rule: parse, then attach only
                                    ' when a bundle exists for lastDate and its slot is still
                                    ' empty, so the first sentence of each type after an RMC is
                                    ' kept. Continue While in these Else branches acts like
                                    ' falling through, because nothing follows the Select in the
                                    ' loop body; code added after the Select would be skipped for
                                    ' rejected sentences.
                                    Case eNMEADataType.ndtVLW
                                        Dim vlw As New TVLW(s)
                                        ' A VLW sentence is stored in the bundle property named
                                        ' VLV.
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).VLV) Then
                                            NMEABundles.Item(lastDate).VLV = vlw
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtMTW
                                        Dim mtw As New TMTW(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).MTW) Then
                                            NMEABundles.Item(lastDate).MTW = mtw
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtVTG
                                        Dim vtg As New TVTG(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).VTG) Then
                                            NMEABundles.Item(lastDate).VTG = vtg
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtVHW
                                        Dim vhw As New TVHW(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).VHW) Then
                                            NMEABundles.Item(lastDate).VHW = vhw
                                        Else
                                            Continue While
                                        End If
                                    ' MWV and VWR fill separate slots, so a bundle can hold one of
                                    ' each for the same second.
                                    Case eNMEADataType.ndtMWV
                                        Dim mwv As New TMWV(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).MWV) Then
                                            NMEABundles.Item(lastDate).MWV = mwv
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtVWR
                                        Dim vwr As New TVWR(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).VWR) Then
                                            NMEABundles.Item(lastDate).VWR = vwr
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtMTA
                                        Dim mta As New TMTA(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).MTA) Then
                                            NMEABundles.Item(lastDate).MTA = mta
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtMMB
                                        Dim mmb As New TMMB(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).MMB) Then
                                            NMEABundles.Item(lastDate).MMB = mmb
                                        Else
                                            Continue While
                                        End If
                                    ' DBT and DPT are likewise kept side by side rather than one
                                    ' replacing the other.
                                    Case eNMEADataType.ndtDBT
                                        Dim dbt As New TDBT(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).DBT) Then
                                            NMEABundles.Item(lastDate).DBT = dbt
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtDPT
                                        Dim dpt As New TDPT(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).DPT) Then
                                            NMEABundles.Item(lastDate).DPT = dpt
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtMDA
                                        Dim mda As New TMDA(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).MDA) Then
                                            NMEABundles.Item(lastDate).MDA = mda
                                        Else
                                            Continue While
                                        End If
                                    Case eNMEADataType.ndtXDR
                                        Dim xdr As New TXDR(s)
                                        If NMEABundles.ContainsKey(lastDate) AndAlso IsNothing(NMEABundles.Item(lastDate).XDR) Then
                                            NMEABundles.Item(lastDate).XDR = xdr
                                        Else
                                            Continue While
                                        End If
                                End Select
                            End If
                        End While
                        ' Reached only when the whole file was read without an exception.
                        LogStream.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Next
            Next
        Finally
            ' Commit runs once after all trips, and also when an exception escapes the per-file
            ' handler, such as one from reading the stored positions; the cursor and progress form
            ' are restored either way.
            db.Commit()
            MainForm.Cursor = Cursors.Default
            frm.Close()
        End Try
        ' BundlesDictionary has an entry for each trip in lstImported, because the entry is added
        ' at the start of every trip's loop before any write can add the trip.
        If countPosData > 0 Then
            For Each i As TNMEAImport In lstImported
                ViewAddOLLogentry(i, BundlesDictionary(i.TripID), Nothing, Nothing)
            Next
        Else
            DialogBox.Show(TT.GetText(eLabelID.LID_ImportNoValidData), MainForm.DlgStyle_Close, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Shows the modal dialog for adding logbook entries from the bundles and returns the entries
    ''' it inserted, or an empty list when it is not confirmed with OK. On OK, the trip's distance
    ''' is read again, written into the matching selected list item (sub item 5, rounded to two
    ''' decimals plus the distance unit text) and the log entry view is refreshed. The form is
    ''' always released through DisposeObject.
    ''' </summary>
    Friend Function ViewAddOLLogentry(ByVal Trip As TNMEAImport, ByVal NMEABundles As Dictionary(Of String, NMEABundle), ByVal LastPosition As TPosition, ByVal lastmanlog As DV_Log) As List(Of DV_Log)
        Dim lst As New List(Of DV_Log)
        Dim frm As New frm_AddOLEntry(Trip, NMEABundles, LastPosition, lastmanlog)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        If frm.ShowDialog = DialogResult.OK Then
            lst = frm.InsertedLogentries
            'Distance aktualisieren
            For Each li As ListViewItem In MainForm.lv_FoundTrips.SelectedItems
                ' The Tag holds the DV_TripDetails set when the list was filled; writing it back
                ' below keeps the updated distance even if that type is a value type.
                Dim DVTrip As DV_TripDetails = li.Tag
                If DVTrip.ID = Trip.TripID Then
                    DVTrip.TripDistance = db.DK_Trips.GetTripDistance(Trip.TripID)
                    li.Tag = DVTrip
                    ' For example, a distance of 12.3456 is shown as "12.35" followed by a space
                    ' and the unit label.
                    li.SubItems(5).Text = Math.Round(DVTrip.TripDistance, 2).ToString & " " & TT.GetText(eLabelID.LID_NM)
                    MainForm.lv_FoundTrips.RedrawItems(li.Index, li.Index, True)
                    Exit For
                End If
            Next
            MainForm.RefreshLogEntries()
        End If
        DisposeObject(frm)
        frm = Nothing
        Return lst
    End Function

    ''' <summary>
    ''' Opens a multi-select file dialog only when a trip is selected; otherwise nothing happens.
    ''' The chosen files go to ImportFile with IsEasyLogbook False.
    ''' </summary>
    Friend Sub DefaultNMEAImport()
        Dim lstTrips As List(Of TNMEAImport) = GetListOfTripsToImportFromNMEALog(MainForm.lv_FoundTrips)
        If lstTrips.Count > 0 Then
            Dim UserImportFiles As New OpenFileDialog
            ' A shell namespace string is used as the starting location instead of a file system
            ' folder.
            UserImportFiles.InitialDirectory = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
            UserImportFiles.Multiselect = True
            If UserImportFiles.ShowDialog = DialogResult.OK Then
                ImportFile(New List(Of String)(UserImportFiles.FileNames), False)
            End If
            UserImportFiles.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Lists the log files on the device card over FTP and lets the user pick which to import.
    ''' GetMagicplexLogfiles returns Nothing when no connection was made or the listing failed, and
    ''' then this returns without a message; an empty listing shows the no-logs message instead.
    ''' </summary>
    Friend Sub MagicplexNMEAImport()
        Dim ImportFiles As List(Of String) = GetMagicplexLogfiles()
        If ImportFiles Is Nothing Then
            Return
        End If
        If ImportFiles.Count > 0 Then
            Dim frm As New frm_ImportFiles(eLabelID.LID_ImportMagicplexlogfile)
            frm.Owner = MainForm
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = GetLocationToCenterForm(frm)

            ' The stored device address is read once and given to every list entry so each entry
            ' can reach the same FTP server.
            Dim cfg = db.DK_Config.GetConfig(TConfig.MagicplexFTPIPAddress)

            For Each file As String In ImportFiles
                Dim finfo As New FileInfo(file)
                Dim MagicplexLogbookFile As New TMagicplexLogbookFile(file, cfg.S)
                frm.lst_Files.Items.Add(MagicplexLogbookFile)
            Next
            ' Preselects the first file so the dialog opens with a current selection.
            If frm.lst_Files.Items.Count > 0 Then frm.lst_Files.SelectedIndex = 0
            If frm.ShowDialog = DialogResult.OK Then
                ImportFile(frm.SelectedFiles, False)
            End If
            DisposeObject(frm)
            frm = Nothing
        Else
            DialogBox.Show(TT.GetText(eLabelID.LID_ImportMagicplexNoLogsFound), MainForm.DlgStyle_Close, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Asks the user to insert the SD card and continues only when the dialog returns 1. It then
    ''' looks for a folder whose top level holds a "GPSLog-" file: first the roots of removable
    ''' drives, then a folder picked by the user. A picked folder without such files starts the
    ''' drive scan again, and cancelling the picker ends without import. The found folder's log
    ''' files are offered in a list and imported with IsEasyLogbook True.
    ''' </summary>
    Friend Sub EasyLogbookNMEAImport()
        If DialogBox.Show(TT.GetText(eLabelID.LID_ImportEasyLogbookInsertSD), MainForm.DlgStyle_Close, 0, 0) <> 1 Then
            Return
        End If
        Dim bFound As Boolean = False
        Dim lastkey As String = String.Empty
        While bFound = False
            ' Three drive scans run back to back with no wait between them.
            For i = 3 To 1 Step -1
                For Each d As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
                    If d.DriveType = IO.DriveType.Removable Then
                        'Versuchen ob die SD Karte in dem Laufwerk nun dieselbe ist, die wir brauchen...
                        Try
                            ' Keeps the last removable root tried, even without a match, so the
                            ' folder dialog can open there. Drives that throw, for example while
                            ' not ready, are skipped.
                            lastkey = d.RootDirectory.FullName
                            If SearchEasyLogFile(lastkey) Then
                                bFound = True
                                ' Exit For leaves only the drive loop; the check after it leaves
                                ' the three-pass loop, and bFound then ends the While.
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
                If bFound Then Exit For
            Next
            If Not bFound Then
                Dim fbd As New FolderBrowserDialog
                fbd.ShowNewFolderButton = False
                fbd.Description = TT.GetText(eLabelID.LID_ImportEasyLogbookSD) & vbCrLf & TT.GetText(eLabelID.PIC_16)
                ' With no removable drive seen, the picker starts at the same shell namespace
                ' location as the file dialog in DefaultNMEAImport.
                If lastkey = String.Empty Then
                    fbd.SelectedPath = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
                Else
                    fbd.SelectedPath = lastkey
                End If
                If fbd.ShowDialog = DialogResult.OK Then
                    If fbd.SelectedPath <> String.Empty Then
                        Try
                            If SearchEasyLogFile(fbd.SelectedPath) Then
                                lastkey = fbd.SelectedPath
                                bFound = True
                                Exit While
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    ' Cancelling the folder picker leaves bFound False, so nothing is listed or
                    ' imported.
                    Exit While
                End If
            End If
        End While
        If bFound Then
            Dim frm As New frm_ImportFiles(eLabelID.LID_ImportEasyLogbook)
            frm.Owner = MainForm
            frm.StartPosition = FormStartPosition.CenterParent
            ' Only the top level of lastkey is listed, with the same "GPSLog-" prefix test as
            ' SearchEasyLogFile, so the list has at least one entry when the folder is unchanged
            ' and SelectedIndex = 0 has an item to select.
            For Each f As String In Directory.GetFiles(lastkey)
                Dim finfo As New FileInfo(f)
                If finfo.Name.StartsWith("GPSLog-") Then
                    Dim EasyLogbookFile As New TEasyLogbookFile(f)
                    frm.lst_Files.Items.Add(EasyLogbookFile)
                End If
            Next
            frm.lst_Files.SelectedIndex = 0
            If frm.ShowDialog = DialogResult.OK Then
                ImportFile(frm.SelectedFiles, True)
            End If
            DisposeObject(frm)
            frm = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Returns True at the first top-level file in folder whose name starts with "GPSLog-". An
    ''' exception from Directory.GetFiles reaches the caller, which catches it.
    ''' </summary>
    Private Function SearchEasyLogFile(ByVal folder As String) As Boolean
        For Each f As String In Directory.GetFiles(folder)
            Dim finfo As New FileInfo(f)
            If finfo.Name.StartsWith("GPSLog-") Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Clears the previous fix so CheckValidPosition has no earlier point to compare the next fix
    ''' against.
    ''' </summary>
    Friend Sub ResetLastValidTrackInfo()
        lastValidTrackInfo = Nothing
    End Sub

    ''' <summary>
    ''' Last fix actually inserted; only inserted fixes become the reference for CheckValidPosition.
    ''' </summary>
    Dim lastValidTrackInfo As DV_TrackInfo = Nothing
    ''' <summary>
    ''' Returns 1 when ti was inserted for the trip and 0 otherwise. The fix must pass
    ''' CheckValidPosition against the last inserted fix, lie within VonDZ to BisDZ inclusive, and
    ''' be at least TrackInterval seconds after LastDZ. Example with TrackInterval = 10: fixes at 0,
    ''' 4, 10, 15 and 20 s insert at 0, 10 and 20, because each accepted fix moves LastDZ.
    ''' </summary>
    Friend Function WriteTrackInfo(ByVal ti As DV_TrackInfo, ByVal Trip As TNMEAImport) As Integer

        WriteTrackInfo = 0
        If CheckValidPosition(lastValidTrackInfo, ti) = False Then Return 0
        If ti.CreateDZ < Trip.VonDZ Or ti.CreateDZ > Trip.BisDZ Then Return 0

        Dim tspZeitunterschiede As TimeSpan = ti.CreateDZ.Subtract(LastDZ)
        ' LastDZ advances whenever this interval test passes, even if the condition below blocks
        ' the insert, so the spacing of fixes stays the same in both cases.
        If tspZeitunterschiede.TotalSeconds >= TrackInterval Then
            Dim tsp As TimeSpan = ti.CreateDZ.Subtract(Trip.VonDZ)
            ' Either lic.AllowNMEAImport is set, or the fix lies less than TCBasis_TestingDuration
            ' minutes after the trip start; otherwise the fix is counted as 0.
            If lic.AllowNMEAImport Or tsp.TotalMinutes < TCBasis_TestingDuration Then
                ti.TripID = Trip.TripID
                ' TripID is set on ti just before the insert, so the caller does not need to fill
                ' it.
                db.DK_TrackInfo.Insert(ti, False)
                lastValidTrackInfo = ti
                WriteTrackInfo = 1
            End If
            LastDZ = ti.CreateDZ 'Dieser darf nur hier gesetzt werden, denn er wird zum Filtern benötigt.
        End If

    End Function

    ''' <summary>
    ''' Builds a list from the first selected item only, so the result holds zero or one trip. Its
    ''' Tag must be a DV_TripDetails; StartDZ and ZielDZ become the window that WriteTrackInfo
    ''' enforces.
    ''' </summary>
    Friend Function GetListOfTripsToImportFromNMEALog(ByVal lv As ListView) As List(Of TNMEAImport)
        Dim lstTrips As New List(Of TNMEAImport)
        Dim Trip As DV_TripDetails
        If lv.SelectedItems.Count > 0 Then
            Trip = lv.SelectedItems.Item(0).Tag
            Dim NMEATrip As New TNMEAImport
            NMEATrip.TripID = Trip.ID
            NMEATrip.VonDZ = Trip.StartDZ
            NMEATrip.BisDZ = Trip.ZielDZ
            lstTrips.Add(NMEATrip)
        End If
        Return lstTrips
    End Function

    Friend Function CreateInitialDB() As Boolean
        Return db.CreateDatabase()
    End Function

    ''' <summary>
    ''' Returns whether the address dialog was confirmed with OK.
    ''' </summary>
    Private Function TestFTPMagicplex() As Boolean
        TestFTPMagicplex = AskAndTestForMagicplexIPAddress()
    End Function

    ''' <summary>
    ''' Runs three checks in order, stopping at the first failure: address format, Ping, then
    ''' lic.TestMagicplexFTP. On success, if no device address was stored before,
    ''' SetMagicplexDefaults writes address and port into the TCP config and the port into the UDP
    ''' config; otherwise only the TCP config address is replaced and its port kept. The address is
    ''' then stored and True returned; any failure returns False.
    ''' </summary>
    Friend Function TryFTPConnect(ByVal IPAddress As String) As Boolean
        TryFTPConnect = False
        If IsValidIPAddress(IPAddress) AndAlso Ping(IPAddress) AndAlso lic.TestMagicplexFTP(IPAddress) Then
            Dim cfg As DV_Config = db.DK_Config.GetConfig(TConfig.MagicplexFTPIPAddress)
            ' S is empty only when no device address has been stored yet; that first-time case
            ' also sets the ports.
            If cfg.S = String.Empty Then
                SetMagicplexDefaults(IPAddress)
            Else
                Dim cfg2 As DV_Config = db.DK_Config.GetConfig(TConfig.NMEA_TCPConfig)
                cfg2.S = IPAddress
                db.DK_Config.Update(cfg2)
            End If
            cfg.S = IPAddress
            db.DK_Config.Update(cfg)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs ConnectFTP on a BackgroundWorker but waits for it, pumping messages with DoEvents so
    ''' the window keeps responding. GetMagicplexLogfiles relies on this: ImportFiles is filled when
    ''' the call returns.
    ''' </summary>
    Private Sub StartBGW(ByVal IPAddress As String)
        MainForm.Cursor = Cursors.WaitCursor
        Dim bgw As New System.ComponentModel.BackgroundWorker
        AddHandler bgw.DoWork, AddressOf Worker_DoWork
        AddHandler bgw.RunWorkerCompleted, AddressOf Worker_Completed
        bgw.RunWorkerAsync(IPAddress)
        While bgw.IsBusy
            Application.DoEvents()
        End While
        MainForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The argument is the IP address string passed to RunWorkerAsync.
    ''' </summary>
    Private Sub Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ConnectFTP(e.Argument.ToString, e)
    End Sub

    ''' <summary>
    ''' An empty Result means the listing worked and nothing is shown; otherwise the error text left
    ''' by ConnectFTP is shown. ConnectFTP catches its own exceptions, so errors arrive here as
    ''' Result rather than in e.Error.
    ''' </summary>
    Private Sub Worker_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If Not e.Cancelled AndAlso e.Error Is Nothing Then
            Dim res As String = e.Result.ToString
            If Not String.IsNullOrEmpty(res) Then
                Dim DlgStyle As DialogStyle = MainForm.Get_DlgStyle_Close(MainForm)
                DialogBox.Show(res, DlgStyle, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filled by ConnectFTP on the worker thread and read by GetMagicplexLogfiles after StartBGW
    ''' returns; it stays Nothing when the listing is not reached or fails.
    ''' </summary>
    Dim ImportFiles As List(Of String)

    ''' <summary>
    ''' Lists the card folder of the FTP server at IPAddress, using default NetworkCredential values
    ''' and passive mode (UseActive False). e.Result stays empty on success and receives the
    ''' not-reachable text or the exception message otherwise.
    ''' </summary>
    Private Sub ConnectFTP(ByVal IPAddress As String, e As System.ComponentModel.DoWorkEventArgs)
        e.Result = String.Empty
        Dim Credentials As New Net.NetworkCredential
        Dim FTPPath As String = String.Format("ftp://{0}/card/", IPAddress)
        Dim UseActive As Boolean = False
        Try
            If IsValidIPAddress(IPAddress) AndAlso Ping(IPAddress) Then
                Dim ftpClient As New FTP
                ImportFiles = FTP.GetFileList(FTPPath, Credentials, UseActive)
            Else
                e.Result = TT.GetText(eLabelID.LID_FTPError2AdressNotReachable)
            End If
        Catch ex As Exception
            e.Result = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Tries the stored address first; if TryFTPConnect fails, the address dialog is shown and,
    ''' when it is confirmed, the config is read again so StartBGW gets the value stored at that
    ''' point. Returns Nothing when neither path reaches StartBGW or the listing fails.
    ''' </summary>
    Private Function GetMagicplexLogfiles() As List(Of String)
        ImportFiles = Nothing
        Dim cfg = db.DK_Config.GetConfig(TConfig.MagicplexFTPIPAddress)
        If TryFTPConnect(cfg.S) Then
            StartBGW(cfg.S)
        Else
            If TestFTPMagicplex() Then
                cfg = db.DK_Config.GetConfig(TConfig.MagicplexFTPIPAddress)
                StartBGW(cfg.S)
            End If
        End If
        Return ImportFiles
    End Function

    ''' <summary>
    ''' Puts the device address and port into the TCP NMEA config and the same port into the UDP
    ''' NMEA config; the UDP address is left unchanged.
    ''' </summary>
    Private Sub SetMagicplexDefaults(ByVal IPAddress As String)
        Dim cfg As DV_Config = db.DK_Config.GetConfig(TConfig.NMEA_TCPConfig)
        cfg.S = IPAddress
        cfg.I = 29350 ' laut Datenblatt: TCP/UDP Port 29350
        db.DK_Config.Update(cfg)

        cfg = db.DK_Config.GetConfig(TConfig.NMEA_UDPConfig)
        cfg.I = 29350 ' laut Datenblatt: TCP/UDP Port 29350
        db.DK_Config.Update(cfg)
    End Sub

    ''' <summary>
    ''' Shows the address dialog owned by MainForm and returns True only on OK; the form is released
    ''' through DisposeObject in both cases.
    ''' </summary>
    Private Function AskAndTestForMagicplexIPAddress() As Boolean
        Dim frm As New frm_ImportMagicplex()
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        AskAndTestForMagicplexIPAddress = False
        If frm.ShowDialog(MainForm) = DialogResult.OK Then
            AskAndTestForMagicplexIPAddress = True
        End If
        DisposeObject(frm)
    End Function

    ''' <summary>
    ''' Maps a link status to an icon and a text. The twelve named values form four groups, each
    ''' covering the direct, online and indirect variant: all OK gives green, other person cannot
    ''' send gives yellow, and the two not-allowed groups give red with different texts. Any other
    ''' status gives red and is formatted into the unknown-error text.
    ''' </summary>
    Friend Sub EntryState(ByVal Status As eStatus, ByRef Image As Image, ByRef Text As String)
        Select Case Status
            Case eStatus.LinkStatusDirectly_OK, eStatus.LinkStatusOnline_OK, eStatus.LinkStatusIndirect_OK
                Image = MainForm.ButtonPics.Images.Item("green")
                Text = TT.GetText(eLabelID.LID_LinkMayTransmitDirectly)
            Case eStatus.LinkStatusDirectly_OtherPersonCannotSend, eStatus.LinkStatusOnline_OtherPersonCannotSend, eStatus.LinkStatusIndirect_OtherPersonCannotSend
                Image = MainForm.ButtonPics.Images.Item("yellow")
                Text = TT.GetText(eLabelID.LID_LinkMayTransmitTextsDirectly)
            Case eStatus.LinkStatusDirectly_NotAllowedToReceiveFiles, eStatus.LinkStatusOnline_NotAllowedToReceiveFiles, eStatus.LinkStatusIndirect_NotAllowedToReceiveFiles
                Image = MainForm.ButtonPics.Images.Item("red")
                Text = TT.GetText(eLabelID.LID_LinkMayTransmitPicturesIndirectly)
            Case eStatus.LinkStatusDirectly_NotAllowedToReceiveTexts, eStatus.LinkStatusOnline_NotAllowedToReceiveTexts, eStatus.LinkStatusIndirect_NotAllowedToReceiveTexts
                Image = MainForm.ButtonPics.Images.Item("red")
                Text = TT.GetText(eLabelID.LID_LinkMayTransmitTextsIndirectly)
            Case Else
                Image = MainForm.ButtonPics.Images.Item("red")
                Text = String.Format(TT.GetText(eLabelID.LID_LinkErrorUnknown), Status)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the first DV_ParamValue in lst whose LabelID is LID_Routineeintrag. Items of other
    ''' types are skipped, and a null list or no match gives Nothing.
    ''' </summary>
    Function GetRoutineeintrag(ByVal lst As ICollection) As DV_ParamValue
        If Not lst Is Nothing Then
            For Each g As Object In lst
                If TypeOf g Is DV_ParamValue Then
                    Dim pv As DV_ParamValue = g
                    If pv.LabelID = eLabelID.LID_Routineeintrag Then
                        Return pv
                    End If
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Plays a sequence on a new thread so the caller is not blocked by Console.Beep and Sleep. The
    ''' thread is a foreground thread by default, so the process stays alive until the sequence
    ''' ends.
    ''' </summary>
    Friend Sub Beep(ByVal Soundfile As eSoundfile)
        Dim thread1 As New ParameterizedThreadStart(AddressOf DoWork)
        Dim th As New Threading.Thread(thread1)
        Dim bs As Object = pBeepAfterSnapshot
        If Soundfile = eSoundfile.TCBeforeSnapshot Then bs = pBeepBeforeSnapshot
        th.Start(bs)
    End Sub

    ''' <summary>
    ''' Plays each TBeep in order: Console.Beep blocks for dur milliseconds at freq, then the thread
    ''' sleeps for pause milliseconds. obj must be a TBeep array.
    ''' </summary>
    Private Sub DoWork(ByVal obj As Object)
        Dim pBeep() As TBeep = obj
        For Each b As TBeep In pBeep
            Console.Beep(b.freq, b.dur)
            Threading.Thread.Sleep(b.pause)
        Next
    End Sub

    ''' <summary>
    ''' Colors each selected item and its sub items with the system highlight colors; the sub items
    ''' are set too because they can carry their own colors. Items that are not selected are not
    ''' changed here.
    ''' </summary>
    Public Sub HighlightSelectedItems(ByVal lv As ListView)
        For Each l As ListViewItem In lv.SelectedItems
            l.BackColor = SystemColors.Highlight
            l.ForeColor = SystemColors.HighlightText
            For Each s As ListViewItem.ListViewSubItem In l.SubItems
                s.BackColor = l.BackColor
                s.ForeColor = l.ForeColor
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the main window caption from the first matching edition flag, in the order checked
    ''' here, with the admin prefix for admin users and the product version filled into the caption
    ''' text. In the basic branch, German expiry text is appended when a yearly or monthly serial
    ''' number is present.
    ''' </summary>
    Public Sub RefreshTitleText()
        Dim version As String = Application.ProductVersion
        Dim strAdmin As String = String.Empty
        If CurrentUserIsAdmin() Then
            strAdmin = TT.GetText(eLabelID.LID_AdminPrefix)
        End If
        If lic.TripConBasic Then
            'functional and graphical equal trip con basic.. with duration ..
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaptionTCBasic), version)
            If lic.SerialNumbers.ContainsKey(eOption.TCCompleteJahreslizenz) Then
                MainForm.Text &= " (Jahreslizenz abgelaufen am " & lic.ExpirationDate & ")"
            ElseIf lic.SerialNumbers.ContainsKey(eOption.TCCompleteMonatslizenz) Then
                MainForm.Text &= " (Monatslizenz abgelaufen am " & lic.ExpirationDate & ")"
            End If
        ElseIf lic.TripConCompleteJahreslizenz OrElse lic.TripConCompleteMonatslizenz Then
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaptionTCCompleteJahreslizenz), version, lic.ExpirationDate.ToShortDateString)
        ElseIf lic.TripConComplete Then
            Dim Titlebar As String = TT.GetText(eLabelID.LID_TitleBarCaptionTCCompleteJahreslizenz)
            ' Cuts the caption before "(" and also drops the character in front of it, so a text
            ' of the form "Name {0} (...)" becomes "Name {0}". The caption text must contain "(":
            ' without it IndexOf gives -1 and Substring throws.
            Titlebar = Titlebar.Substring(0, Titlebar.IndexOf("(") - 1)
            MainForm.Text = strAdmin & String.Format(Titlebar, version)
        ElseIf lic.TripConPro Then
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaptionTCPRO), version)
        ElseIf lic.TCLite Then
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaptionTCLite), version)
        ElseIf lic.Enterprise Then
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaptionEnterprise), version)
        Else
            MainForm.Text = strAdmin & String.Format(TT.GetText(eLabelID.LID_TitleBarCaption), version)
        End If
    End Sub

    ''' <summary>
    ''' Starts TripConUpdater.exe from the application folder if it exists, passing "-modul
    ''' &lt;name&gt;" when a module name is given. The command line is written to the console, and a
    ''' failed start is ignored.
    ''' </summary>
    Public Sub StartUpdater(ByVal unknownModul As String)
        Dim Path As String = System.IO.Path.Combine(Application.StartupPath, "TripConUpdater.exe")
        If System.IO.File.Exists(Path) Then
            Dim p As New ProcessStartInfo(Path)
            If Not String.IsNullOrEmpty(unknownModul) Then
                p.Arguments = String.Format("-modul {0}", unknownModul)
            End If
            Console.WriteLine(String.Format("{0} {1}", p.FileName, p.Arguments))
            Try
                System.Diagnostics.Process.Start(p)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every InitMM* method sets range, step and unit text on an InputLabel from the current unit
    ''' setting, and DecimalCount comes from the step through GetDecCount, so a step of 1 and a step
    ''' of 0.1 lead to different decimal counts.
    ''' </summary>
    Public Sub InitMMWasserTemp(ByVal il As InputLabel)
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitTemperatur = eLabelID.LID_Fahrenheit Then
            max = 105
            min = 30
            sc = 1
            u = TT.GetText(eLabelID.LID_Fahrenheit)
        Else
            max = 40
            min = 0
            sc = 1
            u = TT.GetText(eLabelID.LID_Celsius)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    ''' <summary>
    ''' Depth range depends on the unit: fathoms and meters share the step 0.1, feet use 0.5.
    ''' </summary>
    Public Sub InitMMWassertiefe(ByVal il As InputLabel)
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitWaterDepth = eLabelID.LID_Fathoms Then
            max = 5500
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_Fathoms)
        ElseIf UnitWaterDepth = eLabelID.LID_Feets Then
            max = 30000
            min = 0
            sc = 0.5
            u = TT.GetText(eLabelID.LID_Feets)
        Else
            max = 10000
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_Meters)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    ''' <summary>
    ''' The unit that is not knots, km/h or Beaufort falls to the last branch, which uses m/s.
    ''' </summary>
    Public Sub InitMMWindspeed(ByVal il As InputLabel)
        'knopen=42
        'beaufort=12
        'km/h=150
        'm/s=84
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitWindspeed = eLabelID.LID_Knots Then
            max = 42
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_Knots)
        ElseIf UnitWindspeed = eLabelID.LID_KPH Then
            max = 150
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_KPH)
        ElseIf UnitWindspeed = eLabelID.LID_Beaufort Then
            max = 12
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_Beaufort)
        Else
            max = 84
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_MeterPerSecond)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    ''' <summary>
    ''' Millimeters of mercury get their own range; millibar and the hectopascal default share one
    ''' range.
    ''' </summary>
    Public Sub InitMMLuftdruck(ByVal il As InputLabel)
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitBaroPressure = eLabelID.LID_MilliMeterOfMercury Then
            max = 820
            min = 635
            sc = 1
            u = TT.GetText(eLabelID.LID_MilliMeterOfMercury)
        ElseIf UnitBaroPressure = eLabelID.LID_Millibar Then
            max = 1090
            min = 850
            sc = 1
            u = TT.GetText(eLabelID.LID_Millibar)
        Else
            max = 1090
            min = 850
            sc = 1
            u = TT.GetText(eLabelID.LID_Hectopascals)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    Public Sub InitMMLuftTemp(ByVal il As InputLabel)
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitTemperatur = eLabelID.LID_Fahrenheit Then
            max = 140
            min = -5
            sc = 1
            u = TT.GetText(eLabelID.LID_Fahrenheit)
        Else
            max = 60
            min = -20
            sc = 1
            u = TT.GetText(eLabelID.LID_Celsius)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    Public Sub InitMMSpeed(ByVal il As InputLabel)
        Dim max As Integer
        Dim min As Integer
        Dim sc As Decimal
        Dim u As String
        If UnitSpeed = eLabelID.LID_NauticMile Then
            max = 110
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_NauticMile)
        Else
            max = 60
            min = 0
            sc = 0.1
            u = TT.GetText(eLabelID.LID_Kmh)
        End If
        il.MaxValue = max
        il.MinValue = min
        il.SmallChange = sc
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = u
    End Sub

    ''' <summary>
    ''' Uses a fixed range and step for every unit setting.
    ''' </summary>
    Public Sub InitMMSeegang(ByVal il As InputLabel)
        il.MaxValue = 20
        il.MinValue = 0
        il.SmallChange = 0.5
        il.DecimalCount = GetDecCount(il.SmallChange)
        il.Unit = TT.GetText(eLabelID.LID_eLoggen)
    End Sub

    ''' <summary>
    ''' Ranges are in arc minutes: 90 * 60 = 5400 for latitude and 180 * 60 = 10800 for longitude,
    ''' with 0 as minimum for both. Steps work out to 0.001, 0.1 and 6 minutes for small, large and
    ''' extra-large changes.
    ''' </summary>
    Public Sub InitMMPosition(ByVal lat As InputLabel, ByVal lon As InputLabel)
        lat.MaxValue = 90 * 60
        lat.MinValue = 0
        lat.SmallChange = 0.001
        lat.LargeChange = lat.SmallChange * 100
        lat.ExtraLargeChange = lat.LargeChange * 60
        lat.Unit = TT.GetText(eLabelID.LID_Latitude)

        lon.MaxValue = 180 * 60
        lon.MinValue = 0
        lon.SmallChange = 0.001
        lon.LargeChange = lon.SmallChange * 100
        lon.ExtraLargeChange = lon.LargeChange * 60
        lon.Unit = TT.GetText(eLabelID.LID_Longitude)
    End Sub

    ''' <summary>
    ''' Reads the trip log value in the old unit, converts it, reinitializes the input, then writes
    ''' the converted value back. lastUnit names the old unit: NM is multiplied by NmToKm, any other
    ''' unit by KmToNm. With no value, val stays 0 and nothing is written back.
    ''' </summary>
    Public Sub RecalculateTriplog(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILTriplog.Value.HasValue Then
            val = MainForm.clive.ILTriplog.Value.Value
            If lastUnit = eLabelID.LID_NM Then
                val *= NmToKm
            Else
                val *= KmToNm
            End If
        End If
        ' The range for the new unit is applied before the converted value is written, so the
        ' value is set against the new limits rather than the old ones.
        MainForm.InitMMTriplog()
        If MainForm.clive.ILTriplog.Value.HasValue Then
            MainForm.clive.ILTriplog.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Same order as RecalculateTriplog: km/h is converted with KmhToKn, any other previous unit
    ''' with KnToKmh.
    ''' </summary>
    Public Sub RecalculateSpeed(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILSpeed.Value.HasValue Then
            val = MainForm.clive.ILSpeed.Value.Value
            If lastUnit = eLabelID.LID_Kmh Then
                val *= KmhToKn
            Else
                val *= KnToKmh
            End If
        End If
        MainForm.InitMMSpeed()
        If MainForm.clive.ILSpeed.Value.HasValue Then
            MainForm.clive.ILSpeed.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Celsius becomes Fahrenheit, any other previous unit is treated as Fahrenheit and converted
    ''' to Celsius.
    ''' </summary>
    Public Sub RecalculateLufttemperatur(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILLufttemperatur.Value.HasValue Then
            val = MainForm.clive.ILLufttemperatur.Value.Value
            If lastUnit = eLabelID.LID_Celsius Then
                val = CelsiusToFahrenheit(val)
            Else
                val = FahrenheitToCelsius(val)
            End If
        End If
        MainForm.InitMMLuftTemp()
        If MainForm.clive.ILLufttemperatur.Value.HasValue Then
            MainForm.clive.ILLufttemperatur.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Example: 30 °C becomes 86 °F, which fits the Fahrenheit maximum of 105 but not the Celsius
    ''' maximum of 40, which is why InitMMWasserTemp runs before the value is written back.
    ''' </summary>
    Public Sub RecalculateWassertemperatur(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILWassertemperatur.Value.HasValue Then
            val = MainForm.clive.ILWassertemperatur.Value.Value
            If lastUnit = eLabelID.LID_Celsius Then
                val = CelsiusToFahrenheit(val)
            Else
                val = FahrenheitToCelsius(val)
            End If
        End If
        MainForm.InitMMWasserTemp()
        If MainForm.clive.ILWassertemperatur.Value.HasValue Then
            MainForm.clive.ILWassertemperatur.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Hectopascal and millibar are treated as equal: a value is converted only between either of
    ''' them and millimeters of mercury, so switching between hPa and mbar keeps the number
    ''' unchanged.
    ''' </summary>
    Public Sub RecalculateLuftdruck(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILLuftdruck.Value.HasValue Then
            val = MainForm.clive.ILLuftdruck.Value.Value
            If lastUnit = eLabelID.LID_Hectopascals Then
                If UnitBaroPressure = eLabelID.LID_MilliMeterOfMercury Then
                    val *= hPaToTorr
                End If
            ElseIf lastUnit = eLabelID.LID_Millibar Then
                If UnitBaroPressure = eLabelID.LID_MilliMeterOfMercury Then
                    val *= hPaToTorr
                End If
            Else
                If UnitBaroPressure <> eLabelID.LID_MilliMeterOfMercury Then
                    val *= TorrTohPa
                End If
            End If
        End If
        MainForm.InitMMLuftdruck()
        If MainForm.clive.ILLuftdruck.Value.HasValue Then
            MainForm.clive.ILLuftdruck.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Each pair of the three depth units has its own direct factor, so one conversion is done
    ''' instead of converting through meters.
    ''' </summary>
    Public Sub RecalculateWassertiefe(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILWassertiefe.Value.HasValue Then
            val = MainForm.clive.ILWassertiefe.Value.Value
            If lastUnit = eLabelID.LID_Fathoms Then
                If UnitWaterDepth = eLabelID.LID_Feets Then
                    val *= FadenToFt
                Else
                    val *= FadenToM
                End If
            ElseIf lastUnit = eLabelID.LID_Feets Then
                If UnitWaterDepth = eLabelID.LID_Fathoms Then
                    val *= FtToFaden
                Else
                    val *= FtToM
                End If
            Else
                If UnitWaterDepth = eLabelID.LID_Fathoms Then
                    val *= MToFaden
                Else
                    val *= MToFt
                End If
            End If
        End If
        MainForm.InitMMWassertiefe()
        If MainForm.clive.ILWassertiefe.Value.HasValue Then
            MainForm.clive.ILWassertiefe.Value = val
        End If
    End Sub

    ''' <summary>
    ''' Converts a wind speed between Beaufort, km/h, knots and m/s, with the m/s case as the final
    ''' Else for lastUnit. Moving from Beaufort rounds the value with CInt before BftTokn, and
    ''' moving to Beaufort goes through knots into WindToBft. CInt rounds halves to even, so 4.5 Bft
    ''' is treated as 4 and 5.5 as 6.
    ''' </summary>
    Public Sub RecalculateWindspeed(ByVal lastUnit As eLabelID)
        Dim val As Double
        If MainForm.clive.ILWindspeed.Value.HasValue Then
            val = MainForm.clive.ILWindspeed.Value.Value

            If lastUnit = eLabelID.LID_Beaufort Then
                If UnitWindspeed = eLabelID.LID_KPH Then
                    val = BftTokn(CInt(val)) * KnToKmh
                ElseIf UnitWindspeed = eLabelID.LID_Knots Then
                    val = BftTokn(CInt(val))
                Else
                    val = BftTokn(CInt(val)) * KnToMs
                End If
            ElseIf lastUnit = eLabelID.LID_KPH Then
                If UnitWindspeed = eLabelID.LID_Beaufort Then
                    val = WindToBft(val * KmhToKn)
                ElseIf UnitWindspeed = eLabelID.LID_Knots Then
                    val = val * KmhToKn
                Else
                    val = val * KmhToMs
                End If
            ElseIf lastUnit = eLabelID.LID_Knots Then
                If UnitWindspeed = eLabelID.LID_Beaufort Then
                    val = WindToBft(val)
                ElseIf UnitWindspeed = eLabelID.LID_KPH Then
                    val = val * KnToKmh
                Else
                    val = val * KnToMs
                End If
            Else
                If UnitWindspeed = eLabelID.LID_Beaufort Then
                    val = WindToBft(val * MsToKn)
                ElseIf UnitWindspeed = eLabelID.LID_KPH Then
                    val = val * MsToKmh
                Else
                    val = val * MsToKn
                End If
            End If
        End If
        MainForm.InitMMWindspeed()
        If MainForm.clive.ILWindspeed.Value.HasValue Then
            MainForm.clive.ILWindspeed.Value = val
        End If
    End Sub

    ''' <summary>
    ''' List entry for a log file on the card: it keeps the full path for import and shows a
    ''' corrected file name in the list.
    ''' </summary>
    Friend Class TEasyLogbookFile
        Implements IFilename

        Private _Filename As String

        Friend ReadOnly Property Filename As String Implements IFilename.Filename
            Get
                Return _Filename
            End Get
        End Property

        Sub New(ByVal Filename As String)
            _Filename = Filename
        End Sub

        ''' <summary>
        ''' Reads yy, MM and dd from the six characters after the 7-character "GPSLog-" prefix, so
        ''' the name needs at least 13 characters. A two-digit year that would fall after the
        ''' current year when read as 20yy is placed in the 1900s. The date is shifted by the same
        ''' 7168 days as the RMC times in ImportFile and shown as GPSLog-yyMMdd.txt.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim finfo As New FileInfo(Filename)
            Dim y As String = finfo.Name.Substring(7, 2)
            Dim m As String = finfo.Name.Substring(9, 2)
            Dim d As String = finfo.Name.Substring(11, 2)
            Dim yearInt As Integer = 0
            Dim monthInt As Integer = 1
            Dim dayInt As Integer = 1
            Integer.TryParse(y, yearInt)
            yearInt += m_Tools.IIf(yearInt + 2000 > Date.Now.Year, 1900, 2000)
            Integer.TryParse(m, monthInt)
            Integer.TryParse(d, dayInt)
            Dim dt As New Date(yearInt, monthInt, dayInt)
            dt = dt.AddDays(7168) 'Easylogbook shows wrong year
            Return String.Format("GPSLog-{0:yyMMdd}.txt", dt)
        End Function
    End Class

    ''' <summary>
    ''' List entry for a log file on the device card: it holds the remote file name and the device
    ''' address, and shows only the file name part.
    ''' </summary>
    Friend Class TMagicplexLogbookFile
        Implements IFilename

        Private _Filename As String
        Private _ipaddress As String

        Friend ReadOnly Property Filename As String Implements IFilename.Filename
            Get
                Return _Filename
            End Get
        End Property

        Sub New(ByVal Filename As String, ByVal ipaddress As String)
            _Filename = Filename
            _ipaddress = ipaddress
        End Sub

        ''' <summary>
        ''' Downloads the file into the temp folder and returns the local path, or an empty string
        ''' when the target check fails or any exception occurs.
        ''' </summary>
        Friend Function DownloadFile() As String
            DownloadFile = String.Empty
            Try
                Dim Credentials As New Net.NetworkCredential
                Dim FTPPath As String = String.Format("ftp://{0}/card/" & _Filename, _ipaddress)
                Dim UseActive As Boolean = False
                Dim tempFolder As String = IO.Path.GetFullPath(IO.Path.GetTempPath)
                ' GetFileName drops any folder part of the remote name. The target must start with
                ' the temp folder path and be longer than it, otherwise nothing is downloaded; an
                ' empty remote name, for example, gives the temp folder itself and returns empty.
                Dim target As String = IO.Path.GetFullPath(IO.Path.Combine(tempFolder, IO.Path.GetFileName(_Filename)))
                If target.Length <= tempFolder.Length OrElse Not target.StartsWith(tempFolder, StringComparison.OrdinalIgnoreCase) Then
                    Return String.Empty
                End If
                FTP.Download(FTPPath, target, Credentials, UseActive)
                Return target
            Catch ex As Exception
            End Try
        End Function

        Public Overrides Function ToString() As String
            ToString = (New FileInfo(Filename)).Name
        End Function
    End Class


End Module
