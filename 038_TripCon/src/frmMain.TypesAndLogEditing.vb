' Handles the main form's actions on the log entry shown in the console: showing AIS traffic
' recorded during that entry's trip, opening the entry in an edit dialog, and deleting it. It also
' opens the weather preview image in an external program. Each log action works on the shared
' field _ViewLogentry. Deleting also keeps lv_Logentries, _lst_LogsToView and the console's
' LogentryIndex in step with the database. Small helper types for value/unit text, tab indices and
' speed pairs sit alongside.
Imports System.Collections.Generic
Imports System.Linq

Imports TripCon.Classes

Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports Html2Image

Partial Public Class frmMain
    Inherits Form

    Public Delegate Sub CountChanged_DelegateObject()
    Public Delegate Sub AutoUploadQueueCountChanged_DelegateObject(ByVal entriesInQueue As Integer)
    Private Delegate Sub DataRecorded_Delegate(ByVal e As AsyncWebResponse.DataReceivedEventArgs)

    ''' <summary>
    ''' Defines the various reasons for reconnecting to GoFree servers
    ''' </summary>
    Private Enum eGoFreeReconnectAction
        none
        AllGoFreeServices
        GoFreeRTSP
    End Enum

    ''' <summary>
    ''' My own data structure, uses ToString() to get it's information
    ''' </summary>
    Private Structure TValueUnit
        Friend Value As Int32
        Friend Unit As eLabelID
        ''' <summary>
        ''' Int32.MinValue, the constructor's default for Unit, marks a value without a unit, so New
        ''' TValueUnit(12) prints "12", while a value with a unit prints the number, a space and the
        ''' translated unit text.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Me.Unit <> Int32.MinValue Then
                'mit Einheit
                Return String.Format("{0} {1}", Me.Value, m_Translation.TT.GetText(Me.Unit))
            Else
                'ohne einheit
                Return Me.Value.ToString
            End If
        End Function

        Public Sub New(ByVal Value As Int32, Optional ByVal Unit As eLabelID = Int32.MinValue)
            Me.Value = Value
            Me.Unit = Unit
        End Sub
    End Structure

#Region "Hinweise immer stellen"
#End Region

#Region "Render-Weather Stuff"
#End Region

#Region "Console der Holding Registerseite"
#End Region

#Region "Logeinträge"

    ''' <summary>
    ''' Zeigt AIS Informationen zum markierten Log in einem Trip an
    ''' </summary>
    Private Sub Handle_ViewAISInfo_Click(sender As Object, e As EventArgs)
        ' The AIS query covers the trip's whole time span; for the trip that is still active, the
        ' end is moved to the current time so messages received since then are included.
        Dim dtVon = _ViewLogentry.Trip.FromDZ
        Dim dtBis = _ViewLogentry.Trip.ToDZ

        If _ViewLogentry.Trip.ID = _ActiveTrip.ID Then
            'aktiver Trip -> bis Jetzt!
            dtBis = Date.Now
        End If

        Dim frm As New frm_AISInfo With {
                .extTitle = Me.ViewConsole.TripInfo
            }

        Dim aisBasicInfos = New OBLEVIO.NMEA0183.AIS.AisBasicInformations()
        ' Each stored raw sentence is decoded as AIVDM and fed, with its receive time, into a
        ' single accumulator, so the dialog receives the combined information of all vessels seen
        ' in the range.
        For Each ch As DC_NMEARawData In db.getAISInfo(dtVon, dtBis)
            aisBasicInfos.update(New OBLEVIO.NMEA0183.AIS.AIVDM(ch.Rawdata), ch.ReceiveDZ)
        Next

        frm.init(aisBasicInfos, _ViewLogentry)
        frm.ShowDialog(Me)
        m_main1.DisposeObject(frm)
    End Sub

    Private Sub btn_EditLogEntry_Click(sender As Object, e As EventArgs)
        Try
            ' The wait cursor is restored in Finally even if the editor throws; any exception is
            ' shown to the user in full instead of being passed on.
            Cursor = Cursors.WaitCursor
            EditLogEntry(_ViewLogentry)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub EditLogEntry(logentry As DV_Log)
        Dim z0 As Nullable(Of Double)
        Dim z1 As Nullable(Of Double)
        ' z0 and z1 are filled by reference with the trip's minimum and maximum log values for the
        ' entry's trip and time; a missing minimum becomes 0, while the maximum is passed on as
        ' nullable.
        db.DK_Log.GetMinMaxTripLog(logentry.Trip.ID, logentry.TripDZ, z0, z1, True)
        Dim tripLogMinValue As Double = 0
        If (z0.HasValue = True) Then
            tripLogMinValue = z0.Value
        End If

        ' Manual start position is required so that the Location computed on the next line is used
        ' instead of a position chosen by the framework.
        Dim logentryEditor As New frm_LogNachtrag(logentry, True, Date.MinValue, Date.MaxValue, tripLogMinValue, z1, False) With {
            .Owner = Me,
            .StartPosition = FormStartPosition.Manual
        }
        logentryEditor.Location = m_Tools.GetLocationToCenterForm(logentryEditor)
        logentryEditor.ShowDialog()
        m_main1.DisposeObject(logentryEditor)
    End Sub

    Private Sub btn_DeleteLogEntry_Click(sender As Object, e As EventArgs)
        If DialogBox.Show(m_Translation.TT.GetText(54003), DlgStyle_DeleteOrNot, 0, 0) = MsgBoxResult.Ok Then

            Dim delLogDetailsId = Me._ViewLogentry.ID
            Dim idx As Integer = Me.ViewConsole.LogentryIndex

            ' The lists and the console are updated only when the database reports at least one
            ' deleted row; otherwise the view stays as it was.
            Dim affectedRows = db.DK_Log.Delete(delLogDetailsId, True)
            If affectedRows > 0 Then

                ' Each loop leaves right after Remove, so enumeration does not continue over a
                ' collection that was just changed.
                For Each it As ListViewItem In Me.lv_Logentries.Items
                    Dim llD As DC_LogDetails = DirectCast(it.Tag, DC_LogDetails)
                    If llD.ID = delLogDetailsId Then
                        Me.lv_Logentries.Items.Remove(it)
                        Exit For
                    End If
                Next

                For Each v In Me._lst_LogsToView
                    If v.ID = delLogDetailsId Then
                        Me._lst_LogsToView.Remove(v)
                        Exit For
                    End If
                Next

                ' The selection moves to the previous entry: deleting index 3 selects index 2,
                ' while deleting index 0 keeps 0, which now holds the former second entry. If the
                ' list is empty, the console is cleared instead.
                If idx > 0 Then idx -= 1
                Me.ViewConsole.LogentryIndex = -1
                If idx >= 0 And idx < Me._lst_LogsToView.Count Then
                    'vorhanden Index vorhanden -> Console danach verwenden!
                    Me.ViewConsole.LogentryIndex = idx
                Else
                    'Console reset!
                    Me.ViewConsole.Clear()
                End If

            End If

        End If
    End Sub

#End Region

    Private Sub pic_WEPreview_Click(sender As Object, e As EventArgs) Handles pic_WEPreview.Click
        If pic_WEPreview.Image IsNot Nothing Then
            ' The image is written as JPEG to a temp file whose extension comes from translation
            ' text 49900, then opened with the program associated with that extension; the code
            ' waits for input idle only when a process object is returned.
            Dim filename As String = m_Tools.ChangeFileExt(My.Computer.FileSystem.GetTempFileName, "." & m_Translation.TT.GetText(49900))

            pic_WEPreview.Image.Save(filename, System.Drawing.Imaging.ImageFormat.Jpeg)
            Dim myProcess As Process = System.Diagnostics.Process.Start(filename)
            If myProcess IsNot Nothing Then
                myProcess.WaitForInputIdle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Explicit values 0 to 6 give each page a fixed integer index.
    ''' </summary>
    Private Enum eTabPages
        Config = 0
        Console = 1
        Eintragungen = 2
        Auswertung = 3
        Autolog = 4
        TCModule = 5
        Wetter = 6
    End Enum

    Private Enum eWeatherViewStyle
        ListFolders
        ListDatabase
        ListWeatherInfobox
    End Enum

    Private Structure TSpeedValueForLogComment
        Friend AktSpeed As Double
        Friend LastSpeed As Double
        Public Sub New(ByVal _AktSpeed As Double, ByVal _LastSpeed As Double)
            AktSpeed = _AktSpeed
            LastSpeed = _LastSpeed
        End Sub
    End Structure


End Class
