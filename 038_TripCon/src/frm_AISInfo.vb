' Shows AIS vessel reports in a list and on a map, either from a logged snapshot passed to init or
' from the live NMEA AIS feed. Every entry goes through updateList, whether it is loaded at start
' or pushed by the EntryUpdated event. updateList fills one list row per entry and, once init has
' created the OsmData, also records the entry for the map. OsmData keeps each vessel's reports by
' MMSI and turns them into HTML on each ToString call. Without a prior init, connectLiveNMEAData
' fills the list but leaves the map without data.
Imports OBLEVIO.NMEA0183
Imports OBLEVIO.NMEA0183.AIS
Imports NMEA_Stuff
Imports OSMLibrary

Public Class frm_AISInfo
  ''' <summary>
  ''' Pairs an entry with its receive time; OsmData stores one of these per update, so a vessel's
  ''' history is kept.
  ''' </summary>
  Private Class AisData

    Private dz As DateTime
    Private data As AisBasicEntry

    Public Sub New(dz As DateTime, data As AisBasicEntry)
      Me.dz = dz
      Me.data = data
    End Sub

    Public ReadOnly Property ReceiveDZ As DateTime
      Get
        Return dz
      End Get
    End Property
    Public ReadOnly Property u As AisBasicEntry
      Get
        Return data
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Collects entries per vessel plus the own position and renders them as map HTML; lines and
  ''' icons are rebuilt from raw on every render.
  ''' </summary>
  Private Class OsmData
    Private dz As DateTime
    Private title As String = ""
    Private ownPopupText As String
    Private center As New LatLon(0, 0)
    Private lines As New List(Of OsmLineData)
    Private icons As New List(Of OsmIconData)
    ''' <summary>
    ''' Keyed by MMSI; each list grows by one per addAisEntry call, repeated entries included.
    ''' </summary>
    Private raw As New Dictionary(Of UInteger, List(Of AisData))
    Public Sub New(dz As DateTime, center As LatLon, ownPopupText As String)
      Me.dz = dz
      Me.center = center
      Me.ownPopupText = ownPopupText
    End Sub

    ''' <summary>
    ''' Rebuilds lines and icons first, so repeated calls show entries added since without
    ''' duplicating already drawn items.
    ''' </summary>
    Public Overrides Function ToString() As String
      updateData()
      Return (New HtmlGenerator(title, center, lines, icons)).doMagic()
    End Function

    Public Sub addAisEntry(entry As AisBasicEntry)
      If raw.ContainsKey(entry.MMSI) = False Then
        raw.Add(entry.MMSI, New List(Of AisData))
      End If
      raw(entry.MMSI).Add(New AisData(entry.LastUpdate, entry))
    End Sub

    ''' <summary>
    ''' Per MMSI, each stored entry with route points adds its own blue line, so three
    ''' route-carrying updates yield three lines; only the last stored entry places the ship icon.
    ''' </summary>
    Private Sub updateData()
      lines.Clear()
      icons.Clear()
      For Each P In raw
        Dim o As AisBasicEntry = Nothing
        For Each A As AisData In P.Value
          o = A.u
          If o.hasRoutePoints() Then
            Dim l As New OsmLineData("#0000ff")
            For Each rp As AisRoutePoint In o.getRoutePoints()
              l.addLatLon(New LatLon(rp.getLatitudeInGrad(), rp.getLongitudeInGrad()))
            Next
            lines.Add(l)
          End If
        Next

        If Not o Is Nothing Then
          ' Entry coordinates are divided by 60, the same scaling init applies to the logged own
          ' position; route points use their getLatitudeInGrad values instead.
          icons.Add(New OsmIconData(New LatLon(o.Latitude / 60, o.Longitude / 60), OsmIconData.eIcon.Icon_ShipWithRoute, String.Format("Sender: {0} (MMSI {1})", o.Vessel, o.MMSI)))
          ' With no own position, the first vessel processed becomes the center and later vessels
          ' add the own-ship icon there; with a center given, the own-ship icon is added once per
          ' vessel.
          If center Is Nothing Then
            center = New LatLon(o.Latitude / 60, o.Longitude / 60)
          Else
            icons.Add(New OsmIconData(center, OsmIconData.eIcon.Icon_Ship, ownPopupText))
          End If
        End If

      Next
    End Sub
  End Class

  ''' <summary>
  ''' Lets the event handler hand an entry to updateList through Control.Invoke.
  ''' </summary>
  Private Delegate Sub invokeUpdateList(entry As AisBasicEntry)
  Public extTitle As String = String.Empty
  Private osm As OsmData
	Private Sub frm_AISInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		initTranslation()
	End Sub

	Private Sub initTranslation()
		Me.Text = m_Translation.TT.GetText(391) 'AIS Report
		' extTitle has to be set before the form loads to appear in the caption.
		If String.IsNullOrEmpty(extTitle) = False Then
			Me.Text &= String.Format(" ({0})", extTitle)
		End If

		col_MMSI.Text = m_Translation.TT.GetText(392)		 'MMSI
		col_Vessel.Text = m_Translation.TT.GetText(393)		 'Vessel
		col_CallSign.Text = m_Translation.TT.GetText(394)	 'Call Sign
		col_Latitude.Text = m_Translation.TT.GetText(395)	 'Latitude
		col_Longitude.Text = m_Translation.TT.GetText(396)	 'Longitude
		col_Course.Text = m_Translation.TT.GetText(397)		 'Course
		col_Speed.Text = m_Translation.TT.GetText(398)		 'Speed
		col_Shiptype.Text = m_Translation.TT.GetText(399)	 'Type
		col_Destination.Text = m_Translation.TT.GetText(401)		 'Destination
		col_LastUpdate.Text = m_Translation.TT.GetText(400)	 'Updated
    btn_CreateImage.Text = m_Translation.TT.GetText(420) 'Create Image
    btn_refresh.Text = m_Translation.TT.GetText(76325) 'Refresh
  End Sub

  Public Sub connectLiveNMEAData()
    initLiveNMEAData()
    AddHandler NMEA_Stuff.NMEAData.AIVDM.EntryUpdated, AddressOf AIVDM_EntryUpdated
  End Sub

  Private Sub AIVDM_EntryUpdated(sender As Object, e As AisListenerBasicEventArgs)
    ' Invoke runs updateList on the form's UI thread and waits, so list changes never happen on
    ' the thread that raised the event.
    Me.Invoke(New invokeUpdateList(AddressOf updateList), e.Data)
  End Sub

  Private Sub updateList(entry As AisBasicEntry)
    Dim lvi As ListViewItem = getListViewItem(entry)

    ' Indexes 0 to 9 rely on the ten subitems getListViewItem creates, in the column order
    ' col_MMSI through col_LastUpdate.
    lvi.SubItems(0).Text = entry.MMSI.ToString()
    lvi.SubItems(1).Text = entry.Vessel
    lvi.SubItems(2).Text = entry.CallSign
    lvi.SubItems(3).Text = m_Tools.FormatLatitude(entry.Latitude)
    lvi.SubItems(4).Text = m_Tools.FormatLongitude(entry.Longitude)
    With lvi.SubItems(5)
      .Text = m_Tools.GetRichtung(entry.Course)
    End With
    lvi.SubItems(6).Text = String.Format("{0:0.#} kn", entry.Speed)
    lvi.SubItems(7).Text = entry.Shiptype.ToString()
    lvi.SubItems(8).Text = entry.Destination
    lvi.SubItems(9).Text = m_Translation.TT.convertDateTime(entry.LastUpdate).ToLongTimeString()

    ' Before init osm is Nothing and entries reach only the list; afterwards every update,
    ' including repeats for one MMSI, is appended to the map history.
    If osm Is Nothing = False Then
      osm.addAisEntry(entry)
    End If

  End Sub

  ''' <summary>
  ''' Finds the row whose Tag equals the entry, so an updated entry rewrites its row instead of
  ''' adding one; the search is linear in the row count.
  ''' </summary>
  Private Function getListViewItem(entry As AisBasicEntry) As ListViewItem
    For Each item As ListViewItem In lv.Items
      If item.Tag.Equals(entry) Then
        Return item
      End If
    Next

    ' A new ListViewItem already holds one subitem for its own text; the nine added make ten,
    ' matching the indexes updateList writes.
    Dim lvi As New ListViewItem()
    lvi.Tag = entry
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lvi.SubItems.Add(New ListViewItem.ListViewSubItem())
    lv.Items.Add(lvi)
    Return lvi
  End Function

  Public Sub init(aisData As AisBasicInformations, log As OBLEVIO.DBConnector.def.DV_Log)
    ' Own position comes from the log record, else from the main form's live latitude and
    ' longitude, negated when the S or W box is checked; otherwise it stays Nothing and OsmData
    ' centers on a vessel.
    Dim ownPosition As OSMLibrary.LatLon = Nothing
    If log.Position Is Nothing = False Then
      ownPosition = New OSMLibrary.LatLon(log.Position.Latitude / 60, log.Position.Longitude / 60)
    Else
      If m_Tools.MainForm.clive.ILLatitude.Value.HasValue Then
        If m_Tools.MainForm.clive.ILLongitude.Value.HasValue Then
          ownPosition = New OSMLibrary.LatLon(m_Tools.MainForm.clive.ILLatitude.Value.Value / 60 * If(m_Tools.MainForm.it_PosLat_S.Checked, -1, 1), m_Tools.MainForm.clive.ILLongitude.Value.Value / 60 * If(m_Tools.MainForm.it_PosLon_W.Checked, -1, 1))
        End If
      End If
    End If

    ' Created before the list is filled, so each updateList call below also feeds the map.
    osm = New OsmData(log.TripDZ, ownPosition, If(IsNothing(log.Trip.Ship) = False, log.Trip.Ship.ShipName, String.Empty))
    lv.Items.Clear()
    If aisData Is Nothing = False Then
      For Each pair In aisData.dict

        updateList(pair.Value)
      Next

    Else
      ' Without logged data the current live snapshot is shown; later live updates still need
      ' connectLiveNMEAData.
      initLiveNMEAData()
    End If
    ' The map HTML is rendered once here; entries added later appear only after the refresh
    ' button.
    OsmViewControl1.setDocumentText(osm.ToString())
    OsmViewControl1.Refresh()
  End Sub

  Private Sub initLiveNMEAData()
    ' Clears old rows, then gives each snapshot entry a row through updateList.
    lv.Items.Clear()
    For Each pair In NMEA_Stuff.NMEAData.AIVDM.getBasicData()
      Dim data As AisBasicEntry = pair.Value
      updateList(data)
    Next
  End Sub

  Private Sub frm_AISInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    ' A user close only hides the live (modeless) form, so FormClosed and the handler removal run
    ' only for other close reasons; a logged entry's dialog closes.
    If e.CloseReason = CloseReason.UserClosing AndAlso Not Me.Modal Then
      e.Cancel = True
      Me.Hide()
    End If
  End Sub

  Private Sub frm_AISInfo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    ' Detaches the live handler so the closed form no longer receives Invoke calls from feed
    ' updates.
    RemoveHandler NMEA_Stuff.NMEAData.AIVDM.EntryUpdated, AddressOf AIVDM_EntryUpdated
  End Sub

  Private Sub btn_CreateImage_Click(sender As Object, e As EventArgs) Handles btn_CreateImage.Click
    Clipboard.SetImage(OsmViewControl1.getAsImage())
    MessageBox.Show(m_Translation.TT.GetText(421)) 'Image copied to clipboard
  End Sub

	Private Sub btn_refresh_Click(sender As Object, e As EventArgs) Handles btn_refresh.Click
    ' Re-renders from every entry collected so far, including live ones added after init; does
    ' nothing before init.
    If osm Is Nothing = False Then
      OsmViewControl1.setDocumentText(osm.ToString())
    End If
  End Sub
End Class
