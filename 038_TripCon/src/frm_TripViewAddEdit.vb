' Shows a dialog for adding, viewing or editing one trip: its start and destination places and
' times, ship, territory, tank volumes and engine hours at start and end, crew, picture and
' maximum-speed record. The caller sets _Trip and the _EditTrip/_ShowTrip flags before showing it.
' Load sizes the form by mode. Shown fills the ship list, whose selection handler builds the two
' tank/engine panels, then loads territories, attaches the shared crew control, applies the mode
' and copies the stored trip into the controls. Saving runs InputError, then ChangeTrip or
' AddNewTrip, which write to the database, update MainForm's lists, commit and close.
Imports System.IO
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes
Imports TripCon.m_main1
Imports TripCon.m_Translation
Imports TripCon.m_Tools
Public Class frm_TripViewAddEdit

   ''' <summary>
   ''' Start and destination panels are filled in parallel with the same tanks in the same order,
   ''' and SetTankVol relies on that. The two tank buttons show only one of them at a time.
   ''' </summary>
   Private pLSTankVol_Start As New Classes.LSTankVol
   Private pLSTankVol_Ziel As New Classes.LSTankVol
   Private lst_LCLS As New List(Of String)
   ''' <summary>
   ''' Set from the shared crew control by InputError, and only when adding. AddNewTrip iterates it,
   ''' so a passing InputError must run first.
   ''' </summary>
   Private lstCrew As List(Of TPersonDetail)
   ''' <summary>
   ''' Assigned in InputError only when every earlier check passed. If several crew members carry a
   ''' flag, the last one wins. Skipper.Person becomes the new trip's skipper.
   ''' </summary>
   Private Skipper, Helmsman As TPersonDetail

   ''' <summary>
   ''' Fetched in Shown and used by InputError to show the collected error messages.
   ''' </summary>
   Private dlgStyle_Close As DialogStyle

   ''' <summary>
   ''' Must be non-Nothing in every mode, because FillShips reads _Trip.Ship and InitLastTrip reads
   ''' _Trip.ID. With neither flag set, the form is in add mode.
   ''' </summary>
   Friend _Trip As DV_Trip
   Friend _EditTrip As Boolean
   Friend _ShowTrip As Boolean

   Private _MaxDateTime As Date

   ''' <summary>
   ''' Weather records in the trip's FromDZ–ToDZ span. They are reloaded after the weather dialog
   ''' closes.
   ''' </summary>
   Private _lst_Weather As List(Of DC_Weather)

   ''' <summary>
   ''' Active territory values of each kind, loaded once by InitRevier. FillRevier copies one of the
   ''' two lists into lst_Revier, depending on the checked radio button.
   ''' </summary>
   Private _lstBinnenRevier As New List(Of DV_ParamValue)
   Private _lstSeeRevier As New List(Of DV_ParamValue)

   ''' <summary>
   ''' Local times built by InputError from the separate date and time pickers. Save converts them
   ''' to UTC.
   ''' </summary>
   Private TripStartDZ, TripZielDZ As Date
   ''' <summary>
   ''' The textbox whose text was last selected by a click, so a repeated click in the same box does
   ''' not reselect it.
   ''' </summary>
   Private FocusedObject As Object

   ''' <summary>
   ''' Picture bytes waiting to be saved. pImageID holds the stored picture's record ID; both are
   ''' loaded from the database in edit mode.
   ''' </summary>
   Dim pImage As MemoryStream
   Dim pImageID As Integer


   ''' <summary>
   ''' Unhooks and removes the shared crew control, so it is not disposed along with this form and
   ''' no longer calls into it.
   ''' </summary>
   Private Sub frm_TripNachtrag_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      RemoveHandler SharedVar.JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
      pnl_Crew.Controls.Remove(SharedVar.JobInfo)
   End Sub

   Private Sub frm_TripNachtrag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      If e.KeyCode = Keys.F1 Then
         OpenHelpFile(eHelpContext.FirstPage)
      End If
   End Sub

   ''' <summary>
   ''' Width depends on mode: 610 with the max-speed panel, 420 without it, and 865 in add mode, the
   ''' only mode that shows the crew panel.
   ''' </summary>
   Private Sub frm_TripNachtrag_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

      InitBackColor()

      TranslateGUI()

      lbl_ViewLongitude.Text = "000° 00,000' " & TT.GetText(eLabelID.IDC_BUTTON_E)
      lbl_ViewLatitude.Text = "00° 00,000' " & TT.GetText(eLabelID.IDC_BUTTON_N)
      btn_EditTrip.Visible = _ShowTrip
      btn_SaveTrip.Visible = Not _ShowTrip

      If _EditTrip Or _ShowTrip Then
         'editieren oder anzeigen
         If _Trip.FromDZ = _Trip.ToDZ Then _Trip.ToDZ = Date.UtcNow
         Dim MaxSpeed As DV_MaxSpeed = db.DK_MaxSpeed.GetMaxSpeed(_Trip.ID)
         ' An ID above zero means a max-speed record exists for this trip.
         If MaxSpeed.ID > 0 Then
            pnl_MaxSpeed.Visible = True
            lbl_Crew.Visible = False
            pnl_Crew.Visible = False
            Me.Size = New Size(610, 584)
            FillMaxSpeedInfo(MaxSpeed)
         Else
            pnl_MaxSpeed.Visible = False
            lbl_Crew.Visible = False
            pnl_Crew.Visible = False
            Me.Size = New Size(420, 584)
         End If
         _lst_Weather = GetWeatherByTrip(_Trip)
         btn_ViewWetter.Enabled = _lst_Weather.Count > 0

         Dim Pic As DV_BinDat = db.DK_BinDat.GetTripPicture(_Trip.ID)
         btn_EtappenFoto.Enabled = Pic.ID > 0

         ' The end time and end tank values stay locked while the trip being edited is the main
         ' form's open active trip.
         btn_ZielTank.Enabled = Not EditingActiveTrip
         dtp_ZielDate.Enabled = Not EditingActiveTrip
         dtp_ZielTime.Enabled = Not EditingActiveTrip
      Else
         pnl_MaxSpeed.Visible = False
         lbl_Crew.Visible = True
         pnl_Crew.Visible = True
         Me.Size = New Size(865, 584)
         btn_ViewWetter.Enabled = False
      End If

   End Sub


   ''' <summary>
   ''' True only when this form's trip is MainForm's active trip and that trip is open.
   ''' </summary>
   Private ReadOnly Property EditingActiveTrip As Boolean
      Get
         Return (MainForm._ActiveTrip.ID = _Trip.ID) And MainForm.TripIsOpen
      End Get
   End Property

   Private Sub TranslateGUI()

      lbl_Ships.Text = TT.GetText(eLabelID.IDC_LABEL_SHIP)
      lbl_ZielOrt.Text = TT.GetText(eLabelID.IDC_LABEL_DESTINATION)
      lbl_StartOrt.Text = TT.GetText(eLabelID.IDC_LABEL_STARTLOCATION)
      btn_StartTank.Text = TT.GetText(eLabelID.IDC_LABEL_AT_START)
      btn_ZielTank.Text = TT.GetText(eLabelID.IDC_LABEL_AT_DESTINATION)
      btn_Close.Text = TT.GetText(eLabelID.IDC_LABEL_CANCEL)
      btn_SaveTrip.Text = TT.GetText(eLabelID.IDC_LABEL_SAVE_TRIP)
      btn_EditTrip.Text = TT.GetText(eLabelID.IDC_LABEL_EDIT_TRIP)
      btn_EtappenFoto.Text = TT.GetText(eLabelID.IDC_LABEL_TRIP_PICTURE)
      Label1.Text = TT.GetText(eLabelID.IDC_LABEL_MAX_SPEED_IN_TRIP)
      gbx_ViewKurs.Text = TT.GetText(eLabelID.IDC_LABEL_COURSE_ABOVE_GROUND)
      fb_ViewKurs.MainText = TT.GetText(eLabelID.IDC_LABEL_COURSE)
      gbx_ViewSpeed.Text = TT.GetText(eLabelID.IDC_LABEL_SPEED_ABOVE_GROUND)
      gbx_ViewPosition.Text = TT.GetText(eLabelID.IDC_LABEL_POSITION)
      lbl_ViewBreite.Text = TT.GetText(eLabelID.IDC_LABEL_LATITUDE)
      lbl_ViewLaenge.Text = TT.GetText(eLabelID.IDC_LABEL_LONGITUDE)
      gbx_ViewTime.Text = TT.GetText(eLabelID.IDC_LABEL_LOCALTIME)
      lbl_Crew.Text = TT.GetText(eLabelID.IDC_LABEL_CREW)
      btn_ViewWetter.Text = TT.GetText(eLabelID.IDC_LABEL_WEATHER)
      rb_Seerevier.Text = TT.GetText(eLabelID.IDC_NMEA_SEA)
      rb_Binnenrevier.Text = TT.GetText(eLabelID.IDC_NMEA_INLAND)

      Me.Text = TT.GetText(eLabelID.IDC_FORMTEXT_TRIP_ADD)
   End Sub

   ''' <summary>
   ''' The hemisphere letter comes from the sign and the absolute value is formatted. For example,
   ''' latitude -12.5 is shown as 12.5 with S. Zero counts as S or W. A missing course hides the
   ''' needle and shows "---" instead.
   ''' </summary>
   Private Sub FillMaxSpeedInfo(ByVal MaxSpeed As DV_MaxSpeed)
      lbl_ViewSystime.Text = Format$(TT.convertDateTime(MaxSpeed.CreateDZ), "dd.MM.yyyy HH:mm:ss")

      If MaxSpeed.GroundSpeed.HasValue Then
         lbl_ViewSpeed.Text = String.Format("{0:0.0} {1}", MaxSpeed.GroundSpeed.Value, TT.GetText(eLabelID.IDC_UNIT_KN))
      Else
         lbl_ViewSpeed.Text = "---"
      End If
      If MaxSpeed.Latitude.HasValue Then
         If MaxSpeed.Latitude.Value > 0 Then
            lbl_ViewLatitude.Text = FormatLatitude(Math.Abs(MaxSpeed.Latitude.Value), TT.GetText(eLabelID.IDC_BUTTON_N))
         Else
            lbl_ViewLatitude.Text = FormatLatitude(Math.Abs(MaxSpeed.Latitude.Value), TT.GetText(eLabelID.IDC_BUTTON_S))
         End If
      Else
         lbl_ViewLatitude.Text = "---"
      End If

      If MaxSpeed.Longitude.HasValue Then
         If MaxSpeed.Longitude.Value > 0 Then
            lbl_ViewLongitude.Text = FormatLongitude(Math.Abs(MaxSpeed.Longitude.Value), TT.GetText(eLabelID.IDC_BUTTON_E))
         Else
            lbl_ViewLongitude.Text = FormatLongitude(Math.Abs(MaxSpeed.Longitude.Value), TT.GetText(eLabelID.IDC_BUTTON_W))
         End If
      Else
         lbl_ViewLongitude.Text = "---"
      End If

      If MaxSpeed.GroundCourse.HasValue Then
         fb_ViewKurs.Angle = MaxSpeed.GroundCourse.Value
      Else
         fb_ViewKurs.ShowNeedle = False
         fb_ViewKurs.AutoUpdateSubText = False
         fb_ViewKurs.SubText = "---"
      End If

   End Sub

   ''' <summary>
   ''' The order matters. FillShips sets the ship index, which raises SelectedIndexChanged and
   ''' builds the tank and engine rows from the mode flags. InitRevier must run before InitLastTrip
   ''' so the territory can be matched, and the mode setup runs before the stored values are copied
   ''' in.
   ''' </summary>
   Private Sub frm_TripNachtrag_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

      dlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)

      FillShips()

      InitRevier()

      pnl_Tanks.Controls.AddRange(New Control() {pLSTankVol_Start, pLSTankVol_Ziel})

      AddHandler SharedVar.JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
      pnl_Crew.Controls.Add(SharedVar.JobInfo)

      If _EditTrip Then
         InitEditTrip()
      ElseIf _ShowTrip Then
         InitShowTrip()
      Else
         ' Add mode resets the shared crew control and makes it editable.
         SharedVar.InitJobInfo()
         SharedVar.JobInfo.ReadOnly = False
         SharedVar.JobInfo.LoadPersons(0)
      End If

      InitLastTrip()
   End Sub

   ''' <summary>
   ''' View mode disables every input. btn_EditTrip can later switch the form to edit mode.
   ''' </summary>
   Private Sub InitShowTrip()
      Me.Text = TT.GetText(eLabelID.IDC_FORMTEXT_TRIP_VIEW)
      btn_SaveTrip.Visible = False
      btn_EditTrip.Visible = True
      edt_Startort.Enabled = False
      edt_Zielort.Enabled = False
      pnl_Tanks.Enabled = False
      lst_Schiffe.Enabled = False
      lst_Revier.Enabled = False
      dtp_StartDate.Enabled = False
      dtp_StartTime.Enabled = False
      dtp_ZielDate.Enabled = False
      dtp_ZielTime.Enabled = False
      rb_Binnenrevier.Enabled = False
      rb_Seerevier.Enabled = False

   End Sub

   ''' <summary>
   ''' Also reached from show mode via btn_EditTrip. Flipping the flags makes the next save take the
   ''' ChangeTrip path. The ship and start time stay locked, and the end is locked for the active
   ''' trip. The stored picture is loaded into pImage, so saving keeps it unless the picture dialog
   ''' replaces it.
   ''' </summary>
   Private Sub InitEditTrip()
      _ShowTrip = False
      _EditTrip = True
      Me.Text = TT.GetText(eLabelID.IDC_FORMTEXT_TRIP_EDIT)
      btn_SaveTrip.Text = TT.GetText(eLabelID.IDC_LABEL_SAVE_CHANGES)
      btn_SaveTrip.Visible = True
      btn_EditTrip.Visible = False
      edt_Startort.Enabled = True
      edt_Zielort.Enabled = True
      pnl_Tanks.Enabled = True
      lst_Schiffe.Enabled = False
      rb_Binnenrevier.Enabled = True
      rb_Seerevier.Enabled = True
      lst_Revier.Enabled = True
      dtp_StartDate.Enabled = False
      dtp_StartTime.Enabled = False
      dtp_ZielDate.Enabled = Not EditingActiveTrip
      dtp_ZielTime.Enabled = Not EditingActiveTrip
      btn_EtappenFoto.Enabled = True

      If _EditTrip Or _ShowTrip Then
         Dim Pic As DV_BinDat = db.DK_BinDat.GetTripPicture(_Trip.ID)
         pImage = Pic.Value
         pImageID = Pic.ID
      End If

   End Sub

   ''' <summary>
   ''' Selects the trip's ship if it is in the list, otherwise the first ship. With no ships, no
   ''' selection is made and the tank panels are not built.
   ''' </summary>
   Private Sub FillShips()
      Dim Index As Integer = 0

      lst_Schiffe.Items.Clear()
      lst_Schiffe.Items.AddRange(db.DK_Ships.GetListeShips().ToArray)

      If lst_Schiffe.Items.Count > 0 Then
         If _Trip.Ship IsNot Nothing Then
            For Each lItem As DC_Ship In lst_Schiffe.Items
               If lItem.ID.Equals(_Trip.Ship.ID) Then
                  Index = lst_Schiffe.Items.IndexOf(lItem)
                  Exit For
               End If
            Next
         End If

         lst_Schiffe.SelectedIndex = Index
      End If
   End Sub

   ''' <summary>
   ''' Copies both territory kinds into the form's lists, then fills the combo for the currently
   ''' checked radio button.
   ''' </summary>
   Private Sub InitRevier()
      _lstBinnenRevier.Clear()
      Dim lst As List(Of DV_ParamValue) = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Binnenrevier)
      If lst.Count > 0 Then
         For i As Integer = 0 To lst.Count - 1
            _lstBinnenRevier.Add(lst(i))
         Next
      End If

      _lstSeeRevier.Clear()
      lst = db.DK_ParamValue.GetListeParamValue(eActive.Active, TParameter.Seerevier)
      If lst.Count > 0 Then
         For i As Integer = 0 To lst.Count - 1
            _lstSeeRevier.Add(lst(i))
         Next
      End If
      FillRevier()
   End Sub

   ''' <summary>
   ''' After the modal person dialog closes, the crew control is reloaded so newly added persons can
   ''' be picked.
   ''' </summary>
   Private Sub Handle_AddPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim frm As New frmPersons()

      frm.Owner = Me
      frm.StartPosition = FormStartPosition.CenterParent
      frm.ShowDialog()

      DisposeObject(frm)

      SharedVar.JobInfo.ReadOnly = False
      SharedVar.JobInfo.LoadPersons(0)
   End Sub

   ''' <summary>
   ''' For a stored trip (ID &gt; 0), copies its values into the controls. Stored times pass through
   ''' TT.convertDateTime before they are shown. A new trip only gets empty place fields.
   ''' </summary>
   Private Sub InitLastTrip()
      If _Trip.ID > 0 Then
         ' _Trip.Ship must be set for a stored trip.
         Dim LastShipID As Integer = _Trip.Ship.ID
         For i As Integer = 0 To lst_Schiffe.Items.Count - 1
            If DirectCast(lst_Schiffe.Items.Item(i), DC_Ship).ID = LastShipID Then
               lst_Schiffe.SelectedIndex = i
               Exit For
            End If
         Next


         edt_Startort.Text = _Trip.FromLocation
         edt_Zielort.Text = _Trip.ToLocation
         dtp_StartDate.Value = TT.convertDateTime(_Trip.FromDZ)
         dtp_StartTime.Value = TT.convertDateTime(_Trip.FromDZ)
         dtp_ZielDate.Value = TT.convertDateTime(_Trip.ToDZ)
         dtp_ZielTime.Value = TT.convertDateTime(_Trip.ToDZ)

         ' Checking a radio button raises CheckedChanged, which calls FillRevier. That loads the
         ' matching kind before the search below. If the territory is not found, the first item
         ' selected by FillRevier stays selected.
         If _Trip.Territory.Parameter.PName = TParameter.Binnenrevier Then
            rb_Binnenrevier.Checked = True
         Else
            rb_Seerevier.Checked = True
         End If

         For i As Integer = 0 To lst_Revier.Items.Count - 1
            If DirectCast(lst_Revier.Items(i), DV_ParamValue).ID = _Trip.Territory.ID Then
               lst_Revier.SelectedIndex = i
               Exit For
            End If
         Next
      Else
         edt_Startort.Text = ""
         edt_Zielort.Text = ""
      End If
   End Sub

   Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
      Me.Close()
   End Sub

   ''' <summary>
   ''' Edit mode updates _Trip in place and keeps its FromDZ, since the start pickers are disabled.
   ''' Add mode builds a new trip whose start comes from the pickers, converted to UTC.
   ''' </summary>
   Private Sub btn_SaveTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveTrip.Click
      lst_LCLS.Clear()
      If Not InputError() Then

         Dim o As DV_Trip
         If _EditTrip Then
            o = _Trip
         Else
            o = New DV_Trip()
            o.FromDZ = TripStartDZ.ToUniversalTime
         End If

         o.Territory = DirectCast(lst_Revier.SelectedItem, DV_ParamValue)
         o.FromLocation = edt_Startort.Text
         o.ToLocation = edt_Zielort.Text
         o.ToDZ = TripZielDZ.ToUniversalTime
         ' Engine hours are collected from both panels and stamped with the trip's start and end.
         o.HoursOfMotoring = GetHoursOfMotoring(o.FromDZ, o.ToDZ)

         If _EditTrip Then
            ChangeTrip(o)
         Else
            o.Skipper = Me.Skipper.Person
            AddNewTrip(o)
         End If

         If MainForm._ActiveTrip.ID = 0 Then
            MainForm.InitLastLogInfo(True, False)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Adds one entry per engine row of the start panel, dated StartDZ, then one per row of the end
   ''' panel, dated ZielDZ. For example, two engines give four entries, the first two at the start
   ''' time.
   ''' </summary>
   Private Function GetHoursOfMotoring(ByVal StartDZ As Date, ByVal ZielDZ As Date) As List(Of DC_HoursOfMotoring)
      Dim MoT As New List(Of DC_HoursOfMotoring)
      For Each Eng As DC_Engine In pLSTankVol_Start.GetMotorstunden
         Dim h As New DC_HoursOfMotoring
         h.Engine = Eng
         h.HoursOfMotoring = Eng.MotorHours
         h.CreateDZ = StartDZ
         MoT.Add(h)
      Next

      For Each Eng As DC_Engine In pLSTankVol_Ziel.GetMotorstunden
         Dim h As New DC_HoursOfMotoring
         h.Engine = Eng
         h.HoursOfMotoring = Eng.MotorHours
         h.CreateDZ = ZielDZ
         MoT.Add(h)
      Next
      Return MoT
   End Function

   ''' <summary>
   ''' Writes each start panel volume as the tank's start volume for this trip, and each end panel
   ''' volume as its end volume. Tanks are matched by their own IDs.
   ''' </summary>
   Private Sub UpdateTanks(ByVal TripID As Integer)
      Dim lst As List(Of TTankVolDetail)
      lst = pLSTankVol_Start.GetTankItems()
      For Each i As TTankVolDetail In lst
         db.DK_Reservoir.UpdateVolStart(i.Tank.ID, TripID, i.Volume)
      Next

      lst = pLSTankVol_Ziel.GetTankItems()
      For Each i As TTankVolDetail In lst
         db.DK_Reservoir.UpdateVolEnd(i.Tank.ID, TripID, i.Volume)
      Next
   End Sub

   ''' <summary>
   ''' Saves the edit as status Changed, then updates the tanks and the picture, pushes the new
   ''' object to the owner form and MainForm, commits once and closes.
   ''' </summary>
   Private Sub ChangeTrip(ByVal o As DV_Trip)
      o.Status = eStatus.Changed
      db.DK_Trips.UpdateEditedTrip(o)

      UpdateTanks(o.ID)

      ' A non-empty pending picture is inserted as a new photo record. Otherwise any stored trip
      ' picture is deleted.
      If pImage IsNot Nothing AndAlso pImage.Length > 0 Then
         'make add
         Dim binDat As New DV_BinDat
         binDat.TripID = o.ID
         binDat.Value = pImage
         binDat.DefBinDat = 1
         binDat.BinType = eBinType.Foto
         db.DK_BinDat.Insert(binDat)
      Else
         Dim Pic As DV_BinDat = db.DK_BinDat.GetTripPicture(o.ID)
         If Pic.ID > 0 Then
            db.DK_BinDat.Delete(Pic.ID)
         End If
      End If

      ' When the form was opened from the log-entry form, that form, its template and MainForm's
      ' viewed log entry receive the updated trip.
      If TypeOf Owner Is frm_LogNachtrag Then
         MainForm._ViewLogentry.Trip = o
         CType(Owner, frm_LogNachtrag)._Trip = o
         CType(Owner, frm_LogNachtrag)._template.Trip = o
      End If

      Dim lItem As ListViewItem = Nothing

      If MainForm._ActiveTrip.ID = o.ID Then MainForm._ActiveTrip = o

      Dim Trip As New DV_TripDetails
      ' Finds this trip's row, updates its cached labels and removes it, so InsertFoundTrip below
      ' can add it back with the new text. If no row matches, Trip stays the fresh DV_TripDetails
      ' and the ID check skips the refresh.
      For i As Integer = 0 To MainForm.lv_FoundTrips.Items.Count - 1
         Dim tA As DV_TripDetails = CType(MainForm.lv_FoundTrips.Items(i).Tag, DV_TripDetails)
         If tA.ID = o.ID Then
            tA.Revier = o.Territory.Label
            tA.FromLocation = o.FromLocation
            tA.ToLocation = o.ToLocation
            Trip = tA
            MainForm.lv_FoundTrips.Items.RemoveAt(i)
            Exit For
         End If
      Next

      If Trip.ID > 0 Then
         lItem = MainForm.InsertFoundTrip(Trip, False)
         MainForm.RefreshLogEntries()

         ' Every log in view gets the updated trip. Each one is removed and reinserted at the same
         ' index, so the list order is kept.
         For i As Integer = 0 To MainForm._lst_LogsToView.Count - 1
            Dim Log As DV_Log = MainForm._lst_LogsToView(i)
            Log.Trip = o
            MainForm._lst_LogsToView.RemoveAt(i)
            MainForm._lst_LogsToView.Insert(i, Log)
         Next

         MainForm.ViewConsole.TripInfo = Trip.FromLocation & " - " & Trip.ToLocation
      End If

      If lItem IsNot Nothing Then
         lItem.Selected = True
         HighlightSelectedItems(MainForm.lv_FoundTrips)
      End If

      ' The single Commit covers all the database writes made above.
      MainForm.SetTripColor(o.Status)
      db.Commit()

      Me.Close()
   End Sub


   ''' <summary>
   ''' Inserts the trip with status Open and continues only when Insert returns a positive value.
   ''' The new o.ID is then used as the key for the picture, crew, tanks and list row.
   ''' </summary>
   Private Sub AddNewTrip(ByVal o As DV_Trip)
      o.Ship = DirectCast(lst_Schiffe.SelectedItem, DC_Ship)
      o.FromLocation = myTrim(edt_Startort.Text)
      o.ToLocation = myTrim(edt_Zielort.Text)
      o.Status = eStatus.Open

      If db.DK_Trips.Insert(o) > 0 Then
         If pImage IsNot Nothing AndAlso pImage.Length > 0 Then
            'make add
            Dim binDat As New DV_BinDat
            binDat.TripID = o.ID
            binDat.Value = pImage
            binDat.DefBinDat = 1
            binDat.BinType = eBinType.Foto
            db.DK_BinDat.Insert(binDat)
         ElseIf pImageID > 0 Then
            db.DK_BinDat.Delete(pImageID)
         End If

         ' Inserts one crew record per selected person. Each new crew ID is handed back to the
         ' shared control, keyed by the person's ID.
         For i As Integer = 0 To lstCrew.Count - 1
            Dim item As DV_Crew = New DV_Crew()
            item.Person = lstCrew.Item(i).Person
            item.TripID = o.ID
            Dim CrewID As Integer = db.DK_Crew.Insert(item)
            SharedVar.JobInfo.UpdateMemberID(item.Person.ID, CrewID)
         Next

         SetTankVol(o)

         ' The water depth calculation takes the sensor's mounting depth and the maximum draft of
         ' the chosen ship.
         CalcWaterDepth.EinbautiefeSensor = CType(o.Ship.TransInstDepth, Double)
         CalcWaterDepth.Tiefgang = o.Ship.Draft_Max

         Dim FoundTrip As New DV_TripDetails()

         FoundTrip.StartDZ = o.FromDZ
         FoundTrip.ZielDZ = o.ToDZ
         FoundTrip.FromLocation = o.FromLocation
         FoundTrip.ID = o.ID
         FoundTrip.Revier = o.Territory.ToString
         FoundTrip.ShipName = o.Ship.ShipName
         FoundTrip.ToLocation = o.ToLocation
         FoundTrip.TripDistance = 0

         ' MainForm's found-trip list is cleared, so the new trip becomes its only row, checked
         ' and focused, before the log entries are refreshed.
         MainForm.ClearFoundTrips()
         MainForm.lv_Logentries.Items.Clear()

         Dim lItem As ListViewItem = MainForm.InsertFoundTrip(FoundTrip, False)

         ' WriteLog performs the commit for everything inserted above.
         WriteLog(o)

         MainForm.lv_FoundTrips.FocusedItem = Nothing
         lItem.Checked = True
         MainForm.lv_FoundTrips.FocusedItem = lItem
         MainForm.RefreshLogEntries()

         If MainForm._ActiveTrip.ID = 0 Then
            MainForm.InitLastLogInfo(True, False)
         End If

         Me.Close()
      End If
   End Sub

   ''' <summary>
   ''' Creates an automatic log entry at the trip's start time, written by the auto-log person. Only
   ''' if it is inserted are the jobs written, the comment added, the changes committed and the form
   ''' closed.
   ''' </summary>
   Private Sub WriteLog(ByVal Trip As DV_Trip)
      Dim Logentry As New DV_Log
      Logentry.Trip = Trip
      Logentry.LogEvent = db.DK_ParamValue.GetLogEvent(eLogEvent.AutoLog)

      Logentry.LogWriter = db.DK_Persons.GetAutoLogPerson()
      Logentry.Status = eStatus.AutoLog
      Logentry.TripDZ = Trip.FromDZ

      If db.DK_Log.Insert(Logentry, True) > 0 Then
         Dim Jobs As List(Of DV_Job) = MainForm.GetListeJobs(Logentry, False)
         MainForm.WriteChangedJobs(Jobs, Trip.ID, Logentry.ID, False)

         LogBemerkung(Logentry)

         db.Commit()

         Me.Close()
      End If
   End Sub

   ''' <summary>
   ''' The comment text is the translated "trip added" line followed by MainForm.GetJobs, stamped
   ''' with the current UTC time.
   ''' </summary>
   Private Sub LogBemerkung(ByVal Log As DV_Log)
      Dim strBemerkung As String = TT.GetText(eLabelID.IDC_LABEL_LOG_COMMENT_TRIP_ADDED) & vbNewLine
      strBemerkung &= MainForm.GetJobs
      Dim comment As New DV_Comment
      With comment
         .Comment = strBemerkung
         .LogID = Log.ID
         .CreateDZ = Date.UtcNow
      End With
      db.DK_Comment.Insert(comment)
   End Sub

   ''' <summary>
   ''' Returns True if any check fails. Every message is shown in one dialog, and each checked
   ''' field's error mark is set or cleared. TripStartDZ and TripZielDZ are always rebuilt first
   ''' because the save reads them. When editing the active trip, only the start place is checked.
   ''' </summary>
   Private Function InputError() As Boolean
      Dim Rc As Boolean = False
      Dim strErrMsg As String = String.Empty
      Dim ErrMsg As New System.Text.StringBuilder

      Dim strValue As String
      '=======================================================
      Dim dtStartDate As Date = dtp_StartDate.Value
      Dim tmpTime As Date = dtp_StartTime.Value
      ' The day comes from the date picker and the time of day from the time picker. For example,
      ' a time value of 14:30:15 gives that day at 14:30:15, without milliseconds.
      TripStartDZ = New Date(dtStartDate.Year, dtStartDate.Month, dtStartDate.Day, tmpTime.Hour, tmpTime.Minute, tmpTime.Second)

      Dim dtZielDate As Date = dtp_ZielDate.Value
      tmpTime = dtp_ZielTime.Value
      TripZielDZ = New Date(dtZielDate.Year, dtZielDate.Month, dtZielDate.Day, tmpTime.Hour, tmpTime.Minute, tmpTime.Second)

      If Not EditingActiveTrip Then
         ' Stundenzähler
         For Each Eng1 As DC_Engine In pLSTankVol_Start.GetMotorstunden
            For Each Eng2 As DC_Engine In pLSTankVol_Ziel.GetMotorstunden
               If Eng1.ID <> Eng2.ID Then Continue For
               Dim Ctrl As Control = pLSTankVol_Ziel.GetMotorstundenControl(Eng1.ID)
               If Not Ctrl Is Nothing Then
                  If Eng1.MotorHours > Eng2.MotorHours Then
                     strErrMsg = TT.GetText(eLabelID.IDC_LOG_ERROR_VALUE_ENGHOURS_TO_SMALL)
                     Err.SetError(Ctrl, strErrMsg)
                     ErrMsg.AppendLine(strErrMsg)
                     Rc = True
                  Else
                     Err.SetError(Ctrl, "")
                  End If
                  Exit For
               End If
            Next
         Next
         ' The end must be strictly later than the start.
         If TripStartDZ >= TripZielDZ Then
            strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_DATE_TO_SMALL)
            Err.SetError(dtp_ZielTime, strErrMsg)
            ErrMsg.AppendLine(strErrMsg)
            Rc = True
         Else
            ' Editing allows one trip in the span, the trip itself, while adding allows none. For
            ' example, an edit with a count of 1 passes and a count of 2 fails.
            Dim reduce As Integer = 0
            If _EditTrip Then reduce = 1
            If db.DK_Trips.GetTripCount(TripStartDZ, TripZielDZ) > reduce Then
               strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_TRIP_INTERSECT)
               Err.SetError(dtp_ZielTime, strErrMsg)
               ErrMsg.AppendLine(strErrMsg)
               Rc = True
            Else
               Err.SetError(dtp_ZielTime, "")
            End If
         End If

         ' The destination must be non-empty and pass IsValidFilename. The message lists the
         ' characters that are not allowed.
         strValue = myTrim(edt_Zielort.Text)
         If strValue = "" Then
            strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_NOT_EXIST)
            Err.SetError(edt_Zielort, strErrMsg)
            ErrMsg.AppendLine(strErrMsg)
            Rc = True
         ElseIf Not IsValidFilename(strValue) Then
            strErrMsg = String.Format(TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER), "\/:*?""<>|")
            Err.SetError(edt_Zielort, strErrMsg)
            ErrMsg.AppendLine(strErrMsg)
            Rc = True
         Else
            Err.SetError(edt_Zielort, "")
         End If

         If lst_Schiffe.SelectedIndex < 0 Then
            strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_NO_SHIP_SELECTED)
            Err.SetError(lst_Schiffe, strErrMsg)
            ErrMsg.AppendLine(strErrMsg)
            Rc = True
         Else
            Err.SetError(lst_Schiffe, "")
         End If
         If lst_Revier.SelectedIndex < 0 Then
            strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_NOT_SELECTED)
            Err.SetError(lst_Revier, strErrMsg)
            ErrMsg.AppendLine(strErrMsg)
            Rc = True
         Else
            Err.SetError(lst_Revier, "")
         End If
         '=======================================================
         If Not _EditTrip Then
            lstCrew = SharedVar.JobInfo.GetSelectedItems
            strErrMsg = SharedVar.JobInfo.InputError
            If strErrMsg <> String.Empty Then
               ErrMsg.AppendLine(strErrMsg)
            End If
            Rc = Rc Or strErrMsg <> String.Empty

            If Not Rc Then
               For i As Integer = 0 To lstCrew.Count - 1
                  If lstCrew(i).IsSkipper Then
                     Skipper = lstCrew(i)
                  End If
                  If lstCrew(i).IsHelmsman Then
                     Helmsman = lstCrew(i)
                  End If
               Next
            End If
         End If
      End If

      ' The start place is checked in every mode, including while editing the active trip.
      strValue = myTrim(edt_Startort.Text)
      If strValue = "" Then
         strErrMsg = TT.GetText(eLabelID.IDC_LABEL_ERROR_NO_STARTLOCATION)
         Err.SetError(edt_Startort, strErrMsg)
         ErrMsg.AppendLine(strErrMsg)
         Rc = True
      ElseIf Not IsValidFilename(strValue) Then
         strErrMsg = String.Format(TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER), "\/:*?""<>|")
         Err.SetError(edt_Startort, strErrMsg)
         ErrMsg.AppendLine(strErrMsg)
         Rc = True
      Else
         Err.SetError(edt_Startort, "")
      End If

      If ErrMsg.Length > 0 Then
         DialogBox.Show(ErrMsg.ToString, dlgStyle_Close, 0, 0)
      End If
      Return Rc
   End Function

   ''' <summary>
   ''' Pairs the two panels by index: the i-th start tank's ID is stored with the i-th end volume.
   ''' Both panels are built from the same tank list in the same order. If the start list is
   ''' Nothing, nothing is written.
   ''' </summary>
   Private Sub SetTankVol(ByVal obj As DV_Trip)
      Dim lst1 As List(Of TTankVolDetail) = pLSTankVol_Start.GetTankItems()
      Dim lst2 As List(Of TTankVolDetail) = pLSTankVol_Ziel.GetTankItems()

      If Not IsNothing(lst1) Then
         For i As Integer = 0 To lst1.Count - 1
            db.DK_Reservoir.UpdateVolStart(lst1(i).Tank.ID, obj.ID, lst1(i).Volume)
            db.DK_Reservoir.UpdateVolEnd(lst1(i).Tank.ID, obj.ID, lst2(i).Volume)
         Next
      End If
   End Sub


   ''' <summary>
   ''' Rebuilds both panels from scratch for the selected ship. First come the drinking water,
   ''' diesel and waste tanks with their icons. Then, if the ship has engines, a separator (only
   ''' when tanks were added), an engine header and the engine rows.
   ''' </summary>
   Private Sub lst_Schiffe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Schiffe.SelectedIndexChanged

      pLSTankVol_Start.Clear()
      pLSTankVol_Ziel.Clear()

      Dim Ship As DC_Ship = DirectCast(lst_Schiffe.SelectedItem, DC_Ship)
      Dim lstTank As List(Of DV_Reservoir) = db.DK_Reservoir.GetListeReservoirByShip(Ship.ID)
      Dim Img As Bitmap = Nothing
      Dim added As Boolean
      If lstTank.Count > 0 Then

         pLSTankVol_Start.AddTankHeader()
         pLSTankVol_Ziel.AddTankHeader()

         For i As Integer = 0 To lstTank.Count - 1
            ' Reservoirs of any other type get no row.
            Select Case lstTank(i).ResType.LabelID
               Case eLabelID.IDC_ObjectType_TrinkWater,
                  eLabelID.IDC_ObjectType_Diesel,
                  eLabelID.IDC_ObjectType_Waste
                  Select Case lstTank(i).ResType.LabelID
                     Case eLabelID.IDC_ObjectType_TrinkWater : Img = CType(ButtonPics.Images.Item(5), Bitmap)
                     Case eLabelID.IDC_ObjectType_Diesel : Img = CType(ButtonPics.Images.Item(4), Bitmap)
                     Case eLabelID.IDC_ObjectType_Waste : Img = CType(ButtonPics.Images.Item(3), Bitmap)
                  End Select

                  pLSTankVol_Start.AddTank(lstTank(i), Img)
                  pLSTankVol_Ziel.AddTank(lstTank(i), Img)

                  If _EditTrip Or _ShowTrip Then
                     ' A negative volume means none is stored, so the row keeps its initial value.
                     Dim Vol As Integer = db.DK_Reservoir.GetVolStart(lstTank(i).ID, _Trip.ID)
                     If Vol >= 0 Then
                        pLSTankVol_Start.SetTankItem(lstTank(i).ID, Vol)
                     End If
                     Vol = db.DK_Reservoir.GetVolEnd(lstTank(i).ID, _Trip.ID)
                     If Vol >= 0 Then
                        pLSTankVol_Ziel.SetTankItem(lstTank(i).ID, Vol)
                     End If
                  End If
            End Select
         Next
         added = True
      End If


      Dim lstEngine As List(Of DV_ShipEngine) = db.DK_ShipEngine.GetListeShipEngines(Ship.ID, _Trip.ID)

      If lstEngine.Count > 0 Then
         If added Then
            added = True
            pLSTankVol_Start.AddLine()
            pLSTankVol_Ziel.AddLine()
         End If

         pLSTankVol_Start.AddMotorHeader()
         pLSTankVol_Ziel.AddMotorHeader()

         ' Stored trips take their rows from the hours recorded on _Trip, so the engines shown are
         ' the recorded ones. In add mode, each of the ship's engines is added with no hours.
         If _EditTrip Or _ShowTrip Then
            For Each Eng As DC_HoursOfMotoring In _Trip.MotorHoursOnStart
               pLSTankVol_Start.AddMotor(Eng.Engine, Eng.HoursOfMotoring, CType(ButtonPics.Images.Item(7), Bitmap))
            Next

            For Each Eng As DC_HoursOfMotoring In _Trip.MotorHoursOnEnd
               pLSTankVol_Ziel.AddMotor(Eng.Engine, Eng.HoursOfMotoring, CType(ButtonPics.Images.Item(7), Bitmap))
            Next
         Else
            For Each Eng As DV_ShipEngine In lstEngine
               pLSTankVol_Start.AddMotor(Eng.Engine, Nothing, CType(ButtonPics.Images.Item(7), Bitmap))
            Next
            For Each Eng As DV_ShipEngine In lstEngine
               pLSTankVol_Ziel.AddMotor(Eng.Engine, Nothing, CType(ButtonPics.Images.Item(7), Bitmap))
            Next
         End If
      End If

   End Sub

   ''' <summary>
   ''' The two tank buttons switch which panel is visible.
   ''' </summary>
   Private Sub btn_StartTank_OB_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_StartTank.OB_Pressed
      pLSTankVol_Start.Visible = True
      pLSTankVol_Ziel.Visible = False
   End Sub

   Private Sub btn_ZielTank_OB_Pressed(ByVal sender As Object, ByVal e As OBLEVIO.OfficeButtonEventArgs) Handles btn_ZielTank.OB_Pressed
      pLSTankVol_Ziel.Visible = True
      pLSTankVol_Start.Visible = False
   End Sub

   ''' <summary>
   ''' Colours come from the professional colour table and are reapplied whenever the system colours
   ''' change.
   ''' </summary>
   Private Sub InitBackColor()
      Dim c As Color = ProfessionalColors.ImageMarginGradientMiddle
      pnl_Crew.BackColor = c
      pnl_Tanks.BackColor = c

      c = ProfessionalColors.ButtonPressedHighlight
      gbx_ViewKurs.BackColor = c
      gbx_ViewPosition.BackColor = c
      gbx_ViewSpeed.BackColor = c
      gbx_ViewTime.BackColor = c
   End Sub

   Private Sub frm_TripNachtrag_SystemColorsChanged(sender As Object, e As EventArgs) Handles MyBase.SystemColorsChanged
      InitBackColor()
   End Sub

   ''' <summary>
   ''' The first click in a place box selects all its text. Later clicks in the same box leave the
   ''' caret where the user clicks.
   ''' </summary>
   Private Sub Handle_TextClick(sender As Object, e As EventArgs) Handles edt_Startort.Click, edt_Zielort.Click

      If Not sender Is Nothing AndAlso Not sender.Equals(FocusedObject) Then
         DirectCast(sender, TextBox).SelectAll()
         FocusedObject = sender
      End If

   End Sub

   ''' <summary>
   ''' In edit and show modes, the stored picture is reloaded from the database each time the dialog
   ''' opens. Show mode disables saving. Only an OK result replaces pImage.
   ''' </summary>
   Private Sub btn_EtappenFoto_Click(sender As Object, e As EventArgs) Handles btn_EtappenFoto.Click
      Dim frm As frm_AddPicture = New frm_AddPicture(TT.GetText(eLabelID.IDC_NMEA_PICTURE))

      frm.Owner = Me
      frm.StartPosition = FormStartPosition.CenterParent
      If _EditTrip Or _ShowTrip Then
         Dim Pic As DV_BinDat = db.DK_BinDat.GetTripPicture(_Trip.ID)
         pImage = Pic.Value
         pImageID = Pic.ID
      End If
      frm.Uc_AddFoto1.PictureBinDat = pImage

      frm.Uc_AddFoto1.SplitContainer1.Panel2.Enabled = Not _ShowTrip

      frm.btn_Save.Enabled = Not _ShowTrip

      If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
         pImage = frm.Uc_AddFoto1.PictureBinDat
      End If

      DisposeObject(frm)
      frm = Nothing

   End Sub

   ''' <summary>
   ''' The weather dialog is editable only in edit mode. Afterwards the list is reloaded, and the
   ''' button stays enabled only if records remain.
   ''' </summary>
   Private Sub btn_ViewWetter_Click(sender As Object, e As EventArgs) Handles btn_ViewWetter.Click
      Dim frm As frm_ViewWetter

      frm = New frm_ViewWetter
      frm.Owner = Me
      frm.StartPosition = FormStartPosition.CenterParent
      frm.FillWeather(_lst_Weather, _EditTrip)
      frm.ShowDialog()
      DisposeObject(frm)

      _lst_Weather = GetWeatherByTrip(_Trip)
      btn_ViewWetter.Enabled = _lst_Weather.Count > 0
   End Sub

   ''' <summary>
   ''' Returns the weather records between the two times.
   ''' </summary>
   Friend Function GetWeatherByTrip(ByVal FromDZ As Date, ByVal ToDZ As Date) As List(Of DC_Weather)
      Return db.DK_Weather.GetListeWeather(FromDZ, ToDZ)
   End Function

   Friend Function GetWeatherByTrip(ByVal Trip As DV_Trip) As List(Of DC_Weather)
      Return GetWeatherByTrip(Trip.FromDZ, Trip.ToDZ)
   End Function

   ''' <summary>
   ''' Switching the radio button raises both handlers, one unchecking and one checking, and each
   ''' rebuilds the list.
   ''' </summary>
   Private Sub rb_Binnenrevier_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Binnenrevier.CheckedChanged
      FillRevier()
   End Sub

   Private Sub rb_Seerevier_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Seerevier.CheckedChanged
      FillRevier()
   End Sub

   ''' <summary>
   ''' Refills the combo with the checked kind and selects the first entry, so any earlier selection
   ''' is lost.
   ''' </summary>
   Private Sub FillRevier()
      lst_Revier.Items.Clear()

      If rb_Binnenrevier.Checked Then
         For Each ParamValue As DV_ParamValue In _lstBinnenRevier
            lst_Revier.Items.Add(ParamValue)
         Next

      Else
         For Each ParamValue As DV_ParamValue In _lstSeeRevier
            lst_Revier.Items.Add(ParamValue)
         Next
      End If

      If lst_Revier.Items.Count > 0 Then lst_Revier.SelectedIndex = 0

   End Sub

   ''' <summary>
   ''' Switches a viewed trip into edit mode without reopening the form.
   ''' </summary>
   Private Sub btn_EditTrip_Click(sender As Object, e As EventArgs) Handles btn_EditTrip.Click
      InitEditTrip()
   End Sub

End Class
