' Adds a log entry to a trip after the fact, or edits an existing one, through a console control
' that holds one input frame per measurement. The constructor stores the template entry with its
' UTC time bounds and trip-log bounds, then builds context menus. The Shown handler runs Init,
' LockAutoValues and InitLogEntry in that order: lists are filled first, then the template's
' stored values are converted from storage units (nautical miles, knots, metres, Celsius, hPa,
' UTC) into the display units chosen in m_Tools. The radio menus pick which template field a frame
' shows and receives. On save, GetConsoleValues converts the inputs back into _template and
' WriteLogentry validates and inserts it with its comment, sails, jobs and images. An edited entry
' is inserted as a new row whose ParentID is the old ID, after which the old row is deleted.
Imports OBLEVIO.CommonDefinitions
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.Common
Imports TripCon.Classes
Imports TripconConsole

Public Class frm_LogNachtrag
	''' <summary>
	''' Taken from the template in the constructor; InitTrip reads its locations and ship, and the
	''' trip editor receives this same object.
	''' </summary>
	Friend _Trip As def.DV_Trip
	''' <summary>
	''' The entry being added or edited: every View method reads from it, GetConsoleValues writes
	''' the inputs back into it and WriteLogentry inserts it.
	''' </summary>
	Friend _template As def.DV_Log
	''' <summary>
	''' True when an existing entry is edited; it selects the branch in Init, InitLogEntry,
	''' ViewImage, LockAutoValues, SetTime and WriteLogentry.
	''' </summary>
	Private _EditLogentry As Boolean
	''' <summary>
	''' Upper UTC bound for the entry time; InitDate, SetTime and the inclusive check in
	''' WriteLogentry all use it together with _MinDZ.
	''' </summary>
	Private _MaxDZ As Date
	Private _MinDZ As Date
	''' <summary>
	''' Trip-log upper bound in nautical miles; Nothing means there is no upper bound, and the code
	''' then substitutes Double.MaxValue.
	''' </summary>
	Private _MaxTrip As Double?
	''' <summary>
	''' Trip-log lower bound in nautical miles, converted with NmToKm wherever kilometres are
	''' displayed.
	''' </summary>
	Private _MinTrip As Double
	''' <summary>
	''' Only read by LockAutoValues for an edited entry: False locks the date frame.
	''' </summary>
	Private _EnableTimeEdit As Boolean

	''' <summary>
	''' Each of the following menus holds radio-style items; the checked item decides which template
	''' field the matching View method shows and which field GetConsoleValues writes on save.
	''' </summary>
	Private mnu_ChgSpeed As AnimatedContextMenuStrip
	Private it_GroundSpeed As ToolStripMenuItem
	Private it_WaterSpeed As ToolStripMenuItem

	Private mnu_Kurs As AnimatedContextMenuStrip
	Private it_missKurs As ToolStripMenuItem
	Private it_RechtKurs As ToolStripMenuItem
	Private it_MagVarEast As ToolStripMenuItem
	Private it_MagVarWest As ToolStripMenuItem

	Private mnu_Wind As AnimatedContextMenuStrip
	Private it_WindWahr As ToolStripMenuItem
	Private it_WindSchein As ToolStripMenuItem

	''' <summary>
	''' Keel, waterline and transducer are the three depth references; the checked one determines
	''' the offset applied in SetDepth, ViewWasserTiefe and GetConsoleValues.
	''' </summary>
	Private mnu_Depth As AnimatedContextMenuStrip
	Private it_WTKeel As ToolStripMenuItem
	Private it_WTSurface As ToolStripMenuItem
	Private it_WTTransducer As ToolStripMenuItem

	''' <summary>
	''' The N/S and E/W items carry the sign of the position, because the inputs themselves only
	''' hold absolute values.
	''' </summary>
	Private mnu_Position As AnimatedContextMenuStrip
	Private it_PosLat_N As ToolStripMenuItem
	Private it_PosLat_S As ToolStripMenuItem
	Private it_PosLon_E As ToolStripMenuItem
	Private it_PosLon_W As ToolStripMenuItem

	Private mnu_ViewImages As AnimatedContextMenuStrip
	Private it_DelImage As ToolStripMenuItem
	Private it_AddImage As ToolStripMenuItem

	''' <summary>
	''' Created by the main form in the constructor; InitAntrieb disposes it and builds a fresh one
	''' for new entries on sailing ships.
	''' </summary>
	Private pViewBesegelung As LSSegel
	''' <summary>
	''' Engine view for motor ships; both views sit in gbx_Antrieb, and only one of them is made
	''' visible.
	''' </summary>
	Private pViewMotorisierung As New LSMotor
	Private DlgStyle_Close As DialogStyle
	''' <summary>
	''' Stored pictures of the entry, loaded once by ViewImage when editing and empty for a new
	''' entry; WriteLogentry compares the console's images against this list to decide which ones to
	''' keep.
	''' </summary>
	Private pLogPictures As List(Of def.DV_BinDat)
	Private _MultimediaCount As Integer
	Private _MultimediaPosition As Integer
	''' <summary>
	''' Multimedia rows of the entry, filled by ViewMultimedia; only the first row is passed to the
	''' console.
	''' </summary>
	Private _LogMultimedia As List(Of DV_BinDat)
	''' <summary>
	''' Save-button image, loaded lazily on the first paint and reused afterwards.
	''' </summary>
	Private TransparentSaveImage As Bitmap
	''' <summary>
	''' Hover flag set by the mouse enter/leave handlers and passed to the painter.
	''' </summary>
	Private WriteLog_MouseIsOver As Boolean
	''' <summary>
	''' Crew job list captured by CanWrite or by the edit branch of WriteLogentry, then passed to
	''' WriteChangedJobs after a successful insert.
	''' </summary>
	Private _lstCrewJobs As List(Of DV_Job)

	''' <summary>
	''' Stores the template and its bounds before anything reads them, builds the designer controls,
	''' wires the console's events to this form and hooks the coordinate formatters. It then creates
	''' the context menus; their CheckLast methods already call the View methods, which read
	''' _template, so the fields must be set first. Loading the lists and the full set of values
	''' waits for the Shown event.
	''' </summary>
	Public Sub New(ByVal template As OBLEVIO.DBConnector.def.DV_Log, ByVal EditLogentry As Boolean, ByVal MinDZ As Date, ByVal MaxDZ As Date, ByVal MinTrip As Double, MaxTrip As Double?, ByVal EnableTimeEdit As Boolean)
		Me._template = template
		Me._Trip = template.Trip
		Me._EditLogentry = EditLogentry
		Me._MinDZ = MinDZ
		Me._MaxDZ = MaxDZ
		Me._MinTrip = MinTrip
		Me._MaxTrip = MaxTrip
		Me._EnableTimeEdit = EnableTimeEdit
		InitializeComponent()

		' Starts the comment box empty; LockAutoValues reloads the stored comment for an edited
		' entry.
		console.Comment = String.Empty
		TranslateGUI()
		AddHandler console.EventClickCrewButton, AddressOf btn_CrewInfo_Click
		AddHandler console.btn_EditWriteLogentry.MouseEnter, AddressOf btn_WriteLog_MouseEnter
		AddHandler console.btn_EditWriteLogentry.MouseLeave, AddressOf btn_WriteLog_MouseLeave
		AddHandler console.btn_EditWriteLogentry.Paint, AddressOf btn_WriteLog_Paint
		AddHandler console.EventClickSaveButton, AddressOf SaveButtonClick
		AddHandler console.lst_Logevent.SelectedIndexChanged, AddressOf lst_LogEvent_SelectedIndexChanged
		AddHandler console.EventLogentryImageIndexChanged, AddressOf Handle_LogentryImageIndexChanged
		AddHandler console.EventClickCancelButton, AddressOf btn_Close_Click
		AddHandler console.EventClickTripButton, AddressOf btn_EditTrip_Click
		' These delegates read the hemisphere menu items, which exist only after
		' CreateContextMenus below.
		console.ILLatitude.CustomFormatLatitude = AddressOf FormatLatitude
		console.ILLongitude.CustomFormatLongitude = AddressOf FormatLongitude

		console.ImageKeyTripButton = "edit"
		' Each Init*Menu sets its initial check from the main form's view menus and re-shows the
		' template's value for that frame.
		CreateContextMenus()

		DlgStyle_Close = m_Tools.MainForm.Get_DlgStyle_Close(Me)

		pViewBesegelung = m_Tools.MainForm.CreateLSSegel

		pViewBesegelung.TabStop = False
		pViewMotorisierung.TabStop = False
		' Both propulsion views are added here; ViewAntrieb and InitAntrieb later decide which one
		' is visible.
		console.gbx_Antrieb.Controls.AddRange(New Control() {pViewBesegelung, pViewMotorisierung})
		InitBackColor()
		' The labels stay hidden until the Shown handler has filled the frames.
		console.LabelVisibleState(False)
	End Sub

	Private Sub frm_LogNachtrag_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		' F1 opens the help file at its first page.
		If e.KeyCode = Keys.F1 Then
			m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
		End If
	End Sub

	''' <summary>
	''' Runs the real initialisation once the form is on screen, timed between StartSubFunction and
	''' StopDauerSubFunction under a name built from the sender. Init fills the pick lists and
	''' bounds before InitLogEntry selects items in them, and InitLogEntry runs after
	''' LockAutoValues, so the locks and unlocks in ViewLogEvent and ViewWind have the last word.
	''' </summary>
	Private Sub frm_LogNachtrag_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
		Dim ProcName As String = String.Format("{0}.frm_LogNachtrag_Shown", Name)
		Dim DauerSubFuncName As String = String.Format("{0} --> {1}.frm_LogNachtrag_Shown", m_Tools.IIf(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Name)

		m_Tools.StartSubFunction(DauerSubFuncName)

		' The multimedia frame is enabled only when the licence allows multimedia.
		console.gbx_Multimedia.Enabled = m_Tools.lic.AllowMultimedia

		Init()
		LockAutoValues()
		InitLogEntry()
		console.LabelVisibleState(True)
		m_Tools.StopDauerSubFunction(DauerSubFuncName)
	End Sub

	Private Sub CreateContextMenus()
		InitSpeedMenu()
		InitWindMenu()
		InitDepthMenu()
		InitKursMenu()
		InitPositionMenu()
		InitViewImagesMenu()
	End Sub

	''' <summary>
	''' Fills the lists and ranges the console needs before values are shown; the list of allowed
	''' dates is built only for a new entry.
	''' </summary>
	Private Sub Init()
		InitTrip()
		InitMiniMaxi()
		InitLogEvent()
		FillCrewListe()
		InitBewoelkung()
		InitNiederschlag()
		InitSicht()
		If Not _EditLogentry Then
			InitDate()
		End If
		InitPosition()
	End Sub

	''' <summary>
	''' Shows the "from - to" route and the ship name, with a drive-type prefix for motor and
	''' sailing ships only; it is called again after the trip editor closes, so the header reflects
	''' any edits.
	''' </summary>
	Private Sub InitTrip()
		Me.console.TripInfo = String.Format("{0} - {1}", Me._Trip.FromLocation, Me._Trip.ToLocation)
		Select Case _Trip.Ship.TypeOfDrive
			Case def.eAntriebsArt.Motor
				console.ShipInfo = m_Translation.TT.GetText(def.eLabelID.PowerBoat) & "     " & _Trip.Ship.ShipName
			Case def.eAntriebsArt.Segel
				console.ShipInfo = m_Translation.TT.GetText(def.eLabelID.Sailing) & "     " & _Trip.Ship.ShipName
			Case Else
				console.ShipInfo = Me._Trip.Ship.ShipName
		End Select
	End Sub

	''' <summary>
	''' Copies every stored value of the template into the console, each View method converting to
	''' display units. For an edited entry, propulsion is shown only when IsAutolog is false for its
	''' status. For a new entry, a template with an ID above zero is treated as a source entry and
	''' shown; otherwise InitAntrieb builds empty propulsion controls from the ship's configuration.
	''' </summary>
	Private Sub InitLogEntry()
		ViewDateTime()
		SetMinMaxTriplog()
		ViewTripLog()
		ViewSpeed()
		ViewPosition()
		ViewKurs()
		If Me._EditLogentry Then
			If Not (m_Translation.TT.IsAutolog(Me._template.Status) And Me._EditLogentry) Then
				ViewAntrieb(_template)
			End If
		Else
			If Me._template.ID > 0 Then
				ViewAntrieb(_template)
			Else
				InitAntrieb()
			End If
		End If
		ViewSeegang()
		ViewLogEvent()
		ViewWasserTiefe()
		ViewWasserTemp()
		ViewLuftdruck()
		ViewLuftTemp()
		ViewBewoelkung()
		ViewNiederschlag()
		ViewSicht()
		ViewWind()
		ViewImage()
		ViewMultimedia()
		' Runs last, so the writer and status labels are set after everything else has been shown.
		InitTemplateLog()
	End Sub

	Private Sub frm_LogNachtrag_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
	End Sub

	''' <summary>
	''' Each input gets its allowed range from m_main1; this must happen before the values are
	''' assigned.
	''' </summary>
	Private Sub InitMiniMaxi()
		m_main1.InitMMWasserTemp(console.ILWassertemperatur)
		m_main1.InitMMLuftTemp(console.ILLufttemperatur)
		m_main1.InitMMSeegang(console.ILSeegang)
		m_main1.InitMMLuftdruck(console.ILLuftdruck)
		m_main1.InitMMSpeed(console.ILSpeed)
		m_main1.InitMMWindspeed(console.ILWindspeed)
		m_main1.InitMMWassertiefe(console.ILWassertiefe)
	End Sub

	''' <summary>
	''' Sets the trip-log input range in the display unit. In kilometres the minimum is rounded up
	''' and the maximum rounded down to tenths, so the range shown never leaves the nautical-mile
	''' range: if MinTrip·NmToKm is 18.52 the minimum becomes 18.6, and a maximum of 37.04 becomes
	''' 37.0. With no maximum the range is open-ended.
	''' </summary>
	Private Sub SetMinMaxTriplog()
		If m_Tools.UnitDistance = def.eLabelID.Kilometer Then
			console.ILTriplog.MinValue = Math.Ceiling(Me._MinTrip * m_Tools.NmToKm * 10) / 10
			If Me._MaxTrip.HasValue Then
				console.ILTriplog.MaxValue = Math.Floor(Me._MaxTrip.Value * m_Tools.NmToKm * 10) / 10
			Else
				console.ILTriplog.MaxValue = Double.MaxValue
			End If
		Else
			console.ILTriplog.MinValue = Me._MinTrip
			If Me._MaxTrip.HasValue Then
				console.ILTriplog.MaxValue = Me._MaxTrip.Value
			Else
				console.ILTriplog.MaxValue = Double.MaxValue
			End If
		End If
	End Sub

#Region "Speed"
	Private Sub it_GroundSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetSpeed(def.eLabelID.GroundSpeed)
	End Sub

	Private Sub it_WaterSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetSpeed(def.eLabelID.WaterSpeed)
	End Sub

	''' <summary>
	''' Checks one speed item, titles the frame to match, unlocks the speed frame and re-shows the
	''' template speed stored for that reference. An unknown label leaves the checks unchanged but
	''' still re-shows the value.
	''' </summary>
	Private Sub SetSpeed(ByVal LabelID As Integer)
		Select Case LabelID
			Case def.eLabelID.GroundSpeed
				Me.it_GroundSpeed.Checked = True
				console.gbx_Speed.Text = m_Translation.TT.GetText(def.eLabelID.GroundSpeed)
				Me.it_WaterSpeed.Checked = False
			Case def.eLabelID.WaterSpeed
				Me.it_WaterSpeed.Checked = True
				console.gbx_Speed.Text = m_Translation.TT.GetText(def.eLabelID.WaterSpeed)
				Me.it_GroundSpeed.Checked = False
		End Select

		LockAutoSpeed()
		ViewSpeed()
	End Sub

	''' <summary>
	''' Builds the speed menu; CheckLastSpeed then mirrors the main form's speed view so that both
	''' windows start on the same reference.
	''' </summary>
	Private Sub InitSpeedMenu()
		mnu_ChgSpeed = New AnimatedContextMenuStrip()
		mnu_ChgSpeed.Renderer = New RadioCheckRenderer()

		it_GroundSpeed = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.GroundSpeed), Nothing, AddressOf it_GroundSpeed_Click)
		mnu_ChgSpeed.Items.Add(it_GroundSpeed)
		it_WaterSpeed = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.WaterSpeed), Nothing, AddressOf it_WaterSpeed_Click)
		mnu_ChgSpeed.Items.Add(it_WaterSpeed)

		console.gbx_Speed.ContextMenuStrip = mnu_ChgSpeed
		CheckLastSpeed()
	End Sub

	''' <summary>
	''' Ground speed when the main form's ground-speed item is checked, water speed otherwise.
	''' </summary>
	Private Sub CheckLastSpeed()
		If m_Tools.MainForm.it_ViewGroundSpeed.CheckState = CheckState.Checked Then
			SetSpeed(eLabelID.GroundSpeed)
		Else
			SetSpeed(eLabelID.WaterSpeed)
		End If
	End Sub
#End Region
#Region "WindMenu"

	Private Sub it_WindWahr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetWind(eLabelID.TrueWind)
	End Sub

	Friend Sub it_WindSchein_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetWind(eLabelID.ApparentWind)
	End Sub

	''' <summary>
	''' Checks one wind item, titles the frame with the label's text, unlocks the wind frame and
	''' re-shows the matching stored wind.
	''' </summary>
	Private Sub SetWind(ByVal LabelID As Integer)
		Select Case LabelID
			Case eLabelID.ApparentWind
				it_WindSchein.Checked = True
				it_WindWahr.Checked = False
			Case eLabelID.TrueWind
				it_WindWahr.Checked = True
				it_WindSchein.Checked = False
		End Select

		console.gbx_Wind.Text = m_Translation.TT.GetText(LabelID)
		LockAutoWind()
		ViewWind()
	End Sub

	Private Sub SaveLastWind(ByVal LabelID As Integer)
		Dim _Conf As def.DV_Config

		_Conf = db.DK_Config.GetConfig(def.TConfig.LastWind)
		_Conf.I = LabelID
		db.DK_Config.Update(_Conf)
	End Sub

	''' <summary>
	''' Builds the true/apparent wind menu and selects its starting reference from the main form's
	''' view state.
	''' </summary>
	Private Sub InitWindMenu()
		mnu_Wind = New AnimatedContextMenuStrip()
		mnu_Wind.Renderer = New RadioCheckRenderer()

		it_WindWahr = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.TrueWind), Nothing, AddressOf it_WindWahr_Click)
		mnu_Wind.Items.Add(it_WindWahr)
		it_WindSchein = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.ApparentWind), Nothing, AddressOf it_WindSchein_Click)
		mnu_Wind.Items.Add(it_WindSchein)

		console.gbx_Wind.ContextMenuStrip = mnu_Wind
		CheckLastWind()
	End Sub

	''' <summary>
	''' Apparent wind when the main form's apparent-wind view is checked, true wind otherwise.
	''' </summary>
	Private Sub CheckLastWind()
		Dim _AngezeigterWind As Boolean = True
		Dim _EnterLastWind As Integer
		_AngezeigterWind = m_Tools.MainForm.it_ViewWindSchein.Checked

		Select Case _AngezeigterWind
			Case True
				_EnterLastWind = eLabelID.ApparentWind
			Case False
				_EnterLastWind = eLabelID.TrueWind
		End Select

		If _EnterLastWind > 0 Then
			SetWind(_EnterLastWind)
		Else
			SetWind(eLabelID.TrueWind)
		End If
	End Sub

#End Region
#Region "WaterDepth"
	Private Sub it_WTKeel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetDepth(eLabelID.Keel)
	End Sub

	Private Sub it_WTSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetDepth(eLabelID.WaterLine)
	End Sub

	Private Sub it_WTTransducer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetDepth(eLabelID.Transducer)
	End Sub

	''' <summary>
	''' Converts the number already in the depth input from the reference that is checked now to the
	''' new one, so a value the user typed follows the switch. Offsets come from the ship: Draft_Max
	''' for the keel and TransInstDepth for the transducer, scaled by MToFaden or MToFt when the
	''' display unit is Faden or feet.
	''' </summary>
	Private Sub SetDepth(ByVal LabelID As eLabelID)
		' With an empty field the arithmetic keeps Nothing, and the menu checks and the frame title still change.
			Dim Wassertiefe As System.Nullable(Of Double) = console.ILWassertiefe.Value
			' In metres with Draft_Max 1.8 and TransInstDepth 0.5, a waterline depth of 10.0
			' becomes 8.2 at the keel, and a transducer depth of 9.5 becomes 8.2 by subtracting
			' 1.3. If no other item is checked, or the target is already checked, no case matches
			' and the value stays the same.
			Select Case LabelID
				Case eLabelID.Keel
					Select Case True
						Case it_WTSurface.CheckState = CheckState.Checked
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe -= _template.Trip.Ship.Draft_Max * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe -= _template.Trip.Ship.Draft_Max * m_Tools.MToFt
								Else
									Wassertiefe -= _template.Trip.Ship.Draft_Max
								End If
							End If
						Case it_WTTransducer.CheckState = CheckState.Checked
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe -= _template.Trip.Ship.Draft_Max * m_Tools.MToFaden - CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe -= _template.Trip.Ship.Draft_Max * m_Tools.MToFt - CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFt
								Else
									Wassertiefe -= _template.Trip.Ship.Draft_Max - CDbl(_template.Trip.Ship.TransInstDepth)
								End If
							End If
					End Select
					' The checks change only after the arithmetic, because the cases above read
					' the previous check state.
					Me.it_WTKeel.Checked = True
					console.gbx_Wassertiefe.Text = m_Translation.TT.GetText(def.eLabelID.Keel)
					Me.it_WTSurface.Checked = False
					Me.it_WTTransducer.Checked = False
				' The reverse of the keel case: from the keel the draft is added back, and from
				' the transducer its installation depth is added back, for example 8.2 + 1.8 =
				' 10.0.
				Case eLabelID.WaterLine
					Select Case True
						Case it_WTKeel.Checked = True
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe += _template.Trip.Ship.Draft_Max * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe += _template.Trip.Ship.Draft_Max * m_Tools.MToFt
								Else
									Wassertiefe += _template.Trip.Ship.Draft_Max
								End If
							End If
						Case it_WTTransducer.Checked = True
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe += CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe += CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFt
								Else
									Wassertiefe += CDbl(_template.Trip.Ship.TransInstDepth)
								End If
							End If
					End Select
					Me.it_WTSurface.Checked = True
					console.gbx_Wassertiefe.Text = m_Translation.TT.GetText(def.eLabelID.WaterLine)
					Me.it_WTKeel.Checked = False
					Me.it_WTTransducer.Checked = False
				' From the waterline the transducer depth is subtracted (10.0 → 9.5); from the
				' keel the draft minus the transducer depth is added (8.2 + 1.3 = 9.5).
				Case eLabelID.Transducer
					Select Case True
						Case it_WTSurface.Checked = True
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe -= CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe -= CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFt
								Else
									Wassertiefe -= CDbl(_template.Trip.Ship.TransInstDepth)
								End If
							End If
						Case it_WTKeel.Checked = True
							If m_Tools.UnitWaterDepth = eLabelID.Faden Then
								Wassertiefe += _template.Trip.Ship.Draft_Max * m_Tools.MToFaden - CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFaden
							Else
								If m_Tools.UnitWaterDepth = eLabelID.Foot Then
									Wassertiefe += _template.Trip.Ship.Draft_Max * m_Tools.MToFt - CDbl(_template.Trip.Ship.TransInstDepth) * m_Tools.MToFt
								Else
									Wassertiefe += _template.Trip.Ship.Draft_Max - CDbl(_template.Trip.Ship.TransInstDepth)
								End If
							End If
					End Select
					Me.it_WTTransducer.Checked = True
					console.gbx_Wassertiefe.Text = m_Translation.TT.GetText(def.eLabelID.Transducer)
					Me.it_WTKeel.Checked = False
					Me.it_WTSurface.Checked = False
			End Select
			' Writes the result back; Nothing stays Nothing.
			console.ILWassertiefe.Value = Wassertiefe
	End Sub

	''' <summary>
	''' CheckLastDepth runs while no depth item is checked yet, so SetDepth only sets the check and
	''' the title; ViewWasserTiefe later computes the shown value from the stored surface depth.
	''' </summary>
	Private Sub InitDepthMenu()
		mnu_Depth = New AnimatedContextMenuStrip()
		mnu_Depth.Renderer = New RadioCheckRenderer()

		it_WTKeel = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Keel), Nothing, AddressOf it_WTKeel_Click)
		mnu_Depth.Items.Add(it_WTKeel)
		it_WTSurface = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.WaterLine), Nothing, AddressOf it_WTSurface_Click)
		mnu_Depth.Items.Add(it_WTSurface)
		it_WTTransducer = New ToolStripMenuItem(m_Translation.TT.GetText(eLabelID.Transducer), Nothing, AddressOf it_WTTransducer_Click)
		mnu_Depth.Items.Add(it_WTTransducer)
		CheckLastDepth()
		console.gbx_Wassertiefe.ContextMenuStrip = mnu_Depth
	End Sub

	''' <summary>
	''' Transducer takes precedence over waterline, and keel is the fallback when neither is checked
	''' in the main form.
	''' </summary>
	Private Sub CheckLastDepth()
		Select Case True
			Case m_Tools.MainForm.it_ViewWTTransducer.CheckState = CheckState.Checked
				SetDepth(eLabelID.Transducer)
			Case m_Tools.MainForm.it_ViewWTSurface.CheckState = CheckState.Checked
				SetDepth(eLabelID.WaterLine)
			Case Else
				SetDepth(eLabelID.Keel)
		End Select
	End Sub
#End Region
#Region "Kurs"
	Private Sub it_MissKurs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetKurs(eLabelID.MagneticCourse)
	End Sub

	Private Sub it_RechtKurs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetKurs(eLabelID.GroundCourse)
	End Sub

	''' <summary>
	''' Checks one course item, titles the frame, unlocks the course frame and re-shows the stored
	''' course for that reference.
	''' </summary>
	Private Sub SetKurs(ByVal LabelID As Integer)
		Select Case LabelID
			Case eLabelID.MagneticCourse
				Me.it_missKurs.Checked = True
				console.gbx_Course.Text = m_Translation.TT.GetText(def.eLabelID.MagneticCourse)
				Me.it_RechtKurs.Checked = False
			Case eLabelID.GroundCourse
				Me.it_RechtKurs.Checked = True
				console.gbx_Course.Text = m_Translation.TT.GetText(def.eLabelID.GroundCourse)
				Me.it_missKurs.Checked = False
		End Select

		LockAutoKurs()
		ViewKurs()
	End Sub

	Private Sub InitKursMenu()
		mnu_Kurs = New AnimatedContextMenuStrip()
		mnu_Kurs.Renderer = New RadioCheckRenderer()

		it_missKurs = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.MagneticCourse), Nothing, AddressOf it_MissKurs_Click)
		mnu_Kurs.Items.Add(it_missKurs)
		it_RechtKurs = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.GroundCourse), Nothing, AddressOf it_RechtKurs_Click)
		mnu_Kurs.Items.Add(it_RechtKurs)

		CheckLastKurs()
		console.gbx_Course.ContextMenuStrip = mnu_Kurs
	End Sub

	''' <summary>
	''' Magnetic course when the main form's magnetic item is checked, ground course otherwise.
	''' </summary>
	Private Sub CheckLastKurs()
		If m_Tools.MainForm.it_ViewMissKurs.Checked Then
			SetKurs(eLabelID.MagneticCourse)
		Else
			SetKurs(eLabelID.GroundCourse)
		End If
	End Sub
#End Region
#Region "Position"
	Private Sub it_PosLat_N_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetLatitude(eLabelID.North)
	End Sub

	Private Sub it_PosLat_S_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetLatitude(eLabelID.South)
	End Sub

	Private Sub it_PosLon_E_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetLongitude(eLabelID.East)
	End Sub

	Private Sub it_PosLon_W_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		SetLongitude(eLabelID.West)
	End Sub

	''' <summary>
	''' Sets only the hemisphere check and the unit text; the input keeps its absolute value, and
	''' GetConsoleValues applies the sign on save.
	''' </summary>
	Private Sub SetLatitude(ByVal LabelID As eLabelID)
		Select Case LabelID
			Case eLabelID.North
				it_PosLat_N.CheckState = CheckState.Checked
				it_PosLat_S.CheckState = CheckState.Unchecked
			Case eLabelID.South
				it_PosLat_N.CheckState = CheckState.Unchecked
				it_PosLat_S.CheckState = CheckState.Checked
		End Select
		console.ILLatitude.Unit = m_Translation.TT.GetText(LabelID)
	End Sub

	Private Sub SetLongitude(ByVal LabelID As eLabelID)
		Select Case LabelID
			Case eLabelID.East
				it_PosLon_E.CheckState = CheckState.Checked
				it_PosLon_W.CheckState = CheckState.Unchecked
			Case eLabelID.West
				it_PosLon_E.CheckState = CheckState.Unchecked
				it_PosLon_W.CheckState = CheckState.Checked
		End Select
		console.ILLongitude.Unit = m_Translation.TT.GetText(LabelID)
	End Sub

	''' <summary>
	''' Builds the hemisphere menu with a separator between latitude and longitude, starting at
	''' North and West; ViewPosition later re-checks the items from the sign of the stored position.
	''' </summary>
	Private Sub InitPositionMenu()
		mnu_Position = New AnimatedContextMenuStrip()
		mnu_Position.Renderer = New RadioCheckRenderer()

		it_PosLat_N = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.North), Nothing, AddressOf it_PosLat_N_Click)
		mnu_Position.Items.Add(it_PosLat_N)
		it_PosLat_S = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.South), Nothing, AddressOf it_PosLat_S_Click)
		mnu_Position.Items.Add(it_PosLat_S)
		mnu_Position.Items.Add("-")
		it_PosLon_E = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.East), Nothing, AddressOf it_PosLon_E_Click)
		mnu_Position.Items.Add(it_PosLon_E)
		it_PosLon_W = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.West), Nothing, AddressOf it_PosLon_W_Click)
		mnu_Position.Items.Add(it_PosLon_W)
		console.gbx_Position.ContextMenuStrip = mnu_Position

		Me.SetLatitude(eLabelID.North)
		Me.SetLongitude(eLabelID.West)
	End Sub
#End Region
#Region "ImageMenu"

	''' <summary>
	''' Opens the image picker modally over this form; only when it reports an added image is its
	''' result passed to the console, and the dialog is disposed either way.
	''' </summary>
	Private Sub it_AddImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim frmAddImage As frm_AddImage

		frmAddImage = New frm_AddImage
		frmAddImage.Owner = Me
		frmAddImage.StartPosition = FormStartPosition.CenterParent
		frmAddImage.ShowDialog()
		If frmAddImage.ImageAdded Then
			console.AddLogentryImages(frmAddImage._Result)
		End If
		m_main1.DisposeObject(frmAddImage)
		frmAddImage = Nothing
	End Sub

	''' <summary>
	''' Removes the image currently shown and updates the "n of m" header.
	''' </summary>
	Private Sub it_DelImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		console.RemoveCurrentLogentryImage()
		RefreshImageIndexCount()
	End Sub

	''' <summary>
	''' Builds the add/delete image menu, using ButtonPics images by index.
	''' </summary>
	Private Sub InitViewImagesMenu()

		mnu_ViewImages = New AnimatedContextMenuStrip()
		it_AddImage = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.AddPicture), Nothing, AddressOf it_AddImage_Click)
		it_AddImage.ImageAlign = ContentAlignment.MiddleLeft
		it_AddImage.Image = ButtonPics.Images(3)
		mnu_ViewImages.Items.Add(it_AddImage)
		it_DelImage = New ToolStripMenuItem(m_Translation.TT.GetText(def.eLabelID.DelPicture), Nothing, AddressOf it_DelImage_Click)
		it_DelImage.ImageAlign = ContentAlignment.MiddleLeft
		it_DelImage.Image = ButtonPics.Images(2)
		mnu_ViewImages.Items.Add(it_DelImage)

		console.gbx_ViewPicture.ContextMenuStrip = mnu_ViewImages
	End Sub
#End Region

	''' <summary>
	''' Loads the active log events. The template's own event is appended when it is inactive, so a
	''' stored custom event remains selectable. For a new entry, events for which IsDienstwechsel is
	''' true are removed; the loop runs backwards so that RemoveAt does not skip the item that
	''' shifts into the freed index.
	''' </summary>
	Friend Sub InitLogEvent()
		Dim _lst_Logevents As List(Of DV_ParamValue)

		_lst_Logevents = db.DK_ParamValue.GetListeParamValue(def.eActive.Ja, TParameter.LogEvent)
		If _template.LogEvent.Active = def.eActive.Nein Then
			_lst_Logevents.Add(_template.LogEvent)
		End If

		For iEvent As Integer = _lst_Logevents.Count - 1 To 0 Step -1
			If (m_Translation.TT.IsDienstwechsel(_lst_Logevents(iEvent).LabelID) And Not Me._EditLogentry) Then
				_lst_Logevents.RemoveAt(iEvent)
			End If
		Next

		console.lstLogevents = _lst_Logevents
	End Sub


	''' <summary>
	''' Lists the trip's crew and preselects the one whose person ID matches the template's writer;
	''' if several match the last one wins, and with no match the writer stays Nothing.
	''' </summary>
	Private Sub FillCrewListe()
		Dim liste_person As List(Of DV_Crew) = db.DK_Crew.GetListeCrew(_Trip.ID)
		Dim SelectedWriter As Object = Nothing

		For iCrew As Integer = 0 To liste_person.Count - 1
			If _template.LogWriter.ID = liste_person(iCrew).Person.ID Then
				SelectedWriter = liste_person(iCrew)
			End If
		Next
		console.lstPersons = liste_person
		console.LogWriter = SelectedWriter
	End Sub

	''' <summary>
	''' Active cloud values, with an empty DV_ParamValue labelled KeinWert inserted at index 0 so
	''' that no value can be chosen.
	''' </summary>
	Friend Sub InitBewoelkung()
		Dim lst_Clouds As List(Of DV_ParamValue)
		Dim keinWert As New DV_ParamValue

		lst_Clouds = db.DK_ParamValue.GetListeParamValue(def.eActive.Ja, TParameter.Bewoelkung)
		keinWert.Label = m_Translation.TT.GetText(def.eLabelID.KeinWert)
		lst_Clouds.Insert(0, keinWert)

		console.lstClouds = lst_Clouds
	End Sub

	''' <summary>
	''' Same pattern as the clouds list: the empty KeinWert item sits first.
	''' </summary>
	Friend Sub InitNiederschlag()
		Dim lst_Niederschlag As List(Of DV_ParamValue)
		Dim keinWert As New DV_ParamValue

		lst_Niederschlag = db.DK_ParamValue.GetListeParamValue(def.eActive.Ja, TParameter.Niederschlag)
		keinWert.Label = m_Translation.TT.GetText(def.eLabelID.KeinWert)
		lst_Niederschlag.Insert(0, keinWert)

		console.lstPrecipitation = lst_Niederschlag
	End Sub

	''' <summary>
	''' Same pattern for visibility.
	''' </summary>
	Friend Sub InitSicht()
		Dim lst_Sicht As List(Of DV_ParamValue)
		Dim keinWert As New DV_ParamValue

		lst_Sicht = db.DK_ParamValue.GetListeParamValue(def.eActive.Ja, TParameter.Sicht)
		keinWert.Label = m_Translation.TT.GetText(def.eLabelID.KeinWert)
		lst_Sicht.Insert(0, keinWert)

		console.lstSight = lst_Sicht
	End Sub

	''' <summary>
	''' Lists each calendar day from _MinDZ through _MaxDZ (UTC) in the program's time zone, in which
	''' the console shows and reads the time. The start is cut to midnight so the first day is
	''' included even when _MinDZ has a time. From 14:00 on day 1 to 09:00 on day 3 this gives three days.
	''' </summary>
	Private Sub InitDate()
		Dim lstDZ As List(Of String) = New List(Of String)
		Dim ctDZ As Date

		ctDZ = TimeZoneInfo.ConvertTimeFromUtc(Me._MinDZ, OBLEVIO.DBConnector.converter.defaultTimeZone).Date
		While ctDZ <= TimeZoneInfo.ConvertTimeFromUtc(Me._MaxDZ, OBLEVIO.DBConnector.converter.defaultTimeZone)
			lstDZ.Add(ctDZ.ToShortDateString)
			ctDZ = ctDZ.AddDays(1)
		End While
		console.AllowedDates = lstDZ
	End Sub

#Region "Init Position"
	''' <summary>
	''' m_main1 sets the latitude and longitude input ranges.
	''' </summary>
	Private Sub InitPosition()
		m_main1.InitMMPosition(console.ILLatitude, console.ILLongitude)
	End Sub
#End Region
#Region "Init_TemplateLog"
	''' <summary>
	''' Clears the writer and status labels, then for an edited entry fills them from the template;
	''' EntryState returns the status image and text through its ByRef arguments.
	''' </summary>
	Private Sub InitTemplateLog()
		console.LastLogWriter = String.Empty
		console.LogStatus = String.Empty
		console.LogStatusImage = Nothing

		If Me._EditLogentry Then
			console.LastLogWriter = _template.LogWriter.ToString
			Dim statusImage As Image = Nothing
			Dim statusText As String = String.Empty
			m_main1.EntryState(_template.Status, statusImage, statusText)
			console.LogStatus = statusText
			console.LogStatusImage = statusImage
		End If
	End Sub
#End Region
	''' <summary>
	''' Applies only to edited entries: the date is locked unless time editing is allowed, and
	''' events marked BeimStart are locked. Trip log, speed, course and wind are unlocked. The
	''' comment stored for the entry is loaded into the comment box.
	''' </summary>
	Friend Sub LockAutoValues()
		If Me._EditLogentry Then
			If Not Me._EnableTimeEdit Then
				console.LockAutomaticCapturedValue(uc_Console.eInputFrame.Date)
			End If
			If Me._template.LogEvent.Active = def.eActive.BeimStart Then
				console.LockAutomaticCapturedValue(uc_Console.eInputFrame.Logevent)
			End If
			console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Triplog)
			LockAutoSpeed()
			LockAutoKurs()
			console.Comment = db.DK_Comment.GetComment(Me._template.ID).Comment
			LockAutoWind()
		End If
	End Sub

	''' <summary>
	''' Unlocks the wind-speed frame with the extra True flag; SetWind calls it on every reference
	''' change.
	''' </summary>
	Private Sub LockAutoWind()
		console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Windspeed, True)
	End Sub

	Private Sub LockAutoKurs()
		console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Kurs)
	End Sub

	Private Sub LockAutoSpeed()
		console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Speed, True)
	End Sub

	''' <summary>
	''' Shows the stored UTC time in display form; SetTime may replace it for a new entry.
	''' </summary>
	Private Sub ViewDateTime()
		console.TripDZ = m_Translation.TT.convertDateTime(Me._template.TripDZ)
		SetTime()
	End Sub

	''' <summary>
	''' The trip log is stored in nautical miles and shown in kilometres when that unit is set, so
	''' 10 nm shows as 10·NmToKm. The range is set again first, so the value meets the current
	''' bounds.
	''' </summary>
	Private Sub ViewTripLog()
		If Not Me._template.TripLog Is Nothing Then
			SetMinMaxTriplog()
			If m_Tools.UnitDistance = def.eLabelID.Kilometer Then
				console.ILTriplog.Value = Me._template.TripLog.Value * m_Tools.NmToKm
			Else
				console.ILTriplog.Value = Me._template.TripLog.Value
			End If
		Else
			console.ILTriplog.Value = Nothing
		End If
	End Sub

	''' <summary>
	''' Shows the stored speed for whichever reference is checked; knots are stored and km/h is
	''' derived with KnToKmh. With neither item checked the input is left untouched.
	''' </summary>
	Private Sub ViewSpeed()
		Select Case True
			Case it_GroundSpeed.CheckState = CheckState.Checked
				If Not Me._template.GroundSpeed Is Nothing Then
					Dim _value As Double

					_value = Me._template.GroundSpeed.Value
					If m_Tools.UnitSpeed = def.eLabelID.km_hour Then
						console.ILSpeed.Value = _value * m_Tools.KnToKmh
					Else
						console.ILSpeed.Value = _value
					End If
				Else
					console.ILSpeed.Value = Nothing
				End If
			Case it_WaterSpeed.CheckState = CheckState.Checked
				If Not Me._template.WaterSpeed Is Nothing Then
					Dim _value As Double
					_value = Me._template.WaterSpeed.Value
					If m_Tools.UnitSpeed = def.eLabelID.km_hour Then
						console.ILSpeed.Value = _value * m_Tools.KnToKmh
					Else
						console.ILSpeed.Value = _value
					End If
				Else
					console.ILSpeed.Value = Nothing
				End If
		End Select
	End Sub

	''' <summary>
	''' The sign of the stored coordinates picks the hemisphere items, while the inputs get absolute
	''' values: −33.9 shows as 33.9 with South checked. Without a position, both inputs are cleared.
	''' </summary>
	Private Sub ViewPosition()
		Dim strNorthSouth As String = m_Translation.TT.GetText(eLabelID.North)
		Dim strEastWest As String = m_Translation.TT.GetText(eLabelID.East)
		Dim latitude As Double
		Dim longitude As Double

		If Not Me._template.Position Is Nothing Then
			latitude = Me._template.Position.Latitude
			longitude = Me._template.Position.Longitude
		End If

		If latitude >= 0 Then
			it_PosLat_S.Checked = False
			it_PosLat_N.Checked = True
			strNorthSouth = m_Translation.TT.GetText(eLabelID.North)
		Else
			it_PosLat_S.Checked = True
			it_PosLat_N.Checked = False
			strNorthSouth = m_Translation.TT.GetText(eLabelID.South)
		End If

		If longitude >= 0 Then
			it_PosLon_W.Checked = False
			it_PosLon_E.Checked = True
			strEastWest = m_Translation.TT.GetText(eLabelID.East)
		Else
			it_PosLon_W.Checked = True
			it_PosLon_E.Checked = False
			strEastWest = m_Translation.TT.GetText(eLabelID.West)
		End If

		If Not Me._template.Position Is Nothing Then
			console.ILLatitude.Value = Math.Abs(latitude)
			console.ILLatitude.Unit = strNorthSouth
			console.ILLongitude.Value = Math.Abs(longitude)
			console.ILLongitude.Unit = strEastWest
		Else
			console.ILLatitude.Value = Nothing
			console.ILLongitude.Value = Nothing
		End If

	End Sub

	''' <summary>
	''' Shows the stored course for the checked reference as whole degrees, or clears the compass
	''' when none is stored.
	''' </summary>
	Private Sub ViewKurs()
		Select Case True
			Case it_missKurs.CheckState = CheckState.Checked
				If Not Me._template.MagneticCourse Is Nothing Then
					Dim _value As Integer

					_value = Me._template.MagneticCourse.Value
					console.SetCourseValue(_value)
				Else
					console.SetCourseValue(Nothing)
				End If
			Case it_RechtKurs.CheckState = CheckState.Checked
				If Not Me._template.GroundCourse Is Nothing Then
					Dim _value As Integer

					_value = Me._template.GroundCourse.Value
					console.SetCourseValue(_value)
				Else
					console.SetCourseValue(Nothing)
				End If
		End Select
	End Sub

	''' <summary>
	''' Rebuilds the propulsion view from a stored entry, but only for statuses other than Routine
	''' and Routinebeginn. On sailing ships the entry's set sails are added with their reef kind and
	''' status, plus its engine states; an entry with no sails falls back to FillAntrieb with the
	''' ship's configuration. Motor ships load the engine states of the entry by its ID.
	''' </summary>
	Private Sub ViewAntrieb(ByVal log As DV_Log)
		Dim _StatusAntrieb As Boolean
		Dim _lSetSail As List(Of DV_SetSail)
		Dim _SailPosID As LSSegel.eSegelart

		pViewBesegelung.Clear()
		pViewMotorisierung.Clear()
		If log.Status <> def.eStatus.Routine And log.Status <> def.eStatus.Routinebeginn Then
			If _Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
				pViewBesegelung.TabStop = True
				_StatusAntrieb = (log.Status = def.eStatus.Routine Or log.Status = def.eStatus.Routinebeginn)
				If _StatusAntrieb Then
					console.gbx_Antrieb.FocusWidth = 0
				Else
					console.gbx_Antrieb.FocusWidth = 2
				End If

				If Not log.Sails Is Nothing AndAlso log.Sails.Count > 0 Then
					_lSetSail = log.Sails
					If _lSetSail.Count > 0 Then
						For iSetSail As Integer = 0 To _lSetSail.Count - 1
							' Maps the reef kind of the sail's label to the view's sail kind; any
							' other label is treated as Motor.
							Select Case _lSetSail(iSetSail).Sail.SailNameReduced.ReefTypeLabelID
								Case def.eLabelID.Binderiff
									_SailPosID = LSSegel.eSegelart.Bindereff
								Case def.eLabelID.Vollsegel
									_SailPosID = LSSegel.eSegelart.Ohne_Reff
								Case def.eLabelID.Rollreff
									_SailPosID = LSSegel.eSegelart.Rollreff
								Case Else
									_SailPosID = LSSegel.eSegelart.Motor
							End Select

							pViewBesegelung.AddItem(_lSetSail(iSetSail).Sail, _SailPosID, 0, _StatusAntrieb)
							' Roller-reefed sails are restored from their percentage, while full
							' sails, slab-reefed sails and label 0 are restored from their
							' position ID; other labels get no status.
							Select Case _lSetSail(iSetSail).Sail.SailNameReduced.ReefTypeLabelID
								Case 0, def.eLabelID.Vollsegel, def.eLabelID.Binderiff
									pViewBesegelung.SetSegelStatus(_lSetSail(iSetSail).Sail.ID, _lSetSail(iSetSail).SailPosID.ID, _SailPosID)
								Case def.eLabelID.Rollreff
									pViewBesegelung.SetSegelStatus(_lSetSail(iSetSail).Sail.ID, _lSetSail(iSetSail).SailPosPercent, _SailPosID)
							End Select
						Next

						If Not log.EngineState Is Nothing Then
							For Each EngineState As DC_EngineState In log.EngineState
								pViewBesegelung.AddMotor(EngineState.Engine, eMotorStatus.Aus, _StatusAntrieb)
								pViewBesegelung.SetMotorStatus(EngineState.Engine.ID, EngineState.Power)
							Next
						End If
					End If
				Else
					FillAntrieb(_Trip.Ship.ID, _StatusAntrieb)
				End If
				pViewMotorisierung.Visible = False
				pViewBesegelung.Visible = True
			Else
				pViewMotorisierung.TabStop = True
				pViewMotorisierung.Visible = False

				Dim vMotorStatus As List(Of DC_EngineState)
				Dim Motorliste As List(Of DC_EngineState)

				vMotorStatus = db.DK_EngineState.GetListeEngines(log.ID)
				Motorliste = vMotorStatus

				For Each Motor As DC_EngineState In Motorliste
					' The single-engine flag is True only when the entry has exactly one engine
					' state.
					pViewMotorisierung.AddItem(Motor.Engine, (vMotorStatus.Count = 1), False)
					pViewMotorisierung.SelectItem(Motor.Engine.ID, Motor.OilPressure, Motor.RevCount)
				Next
				pViewBesegelung.Visible = False
				pViewMotorisierung.Visible = True
			End If
		Else
			' For routine entries neither view is filled, and both stay out of the tab order.
			pViewBesegelung.TabStop = False
			pViewMotorisierung.TabStop = False
		End If
	End Sub

	''' <summary>
	''' Builds empty propulsion controls for a new entry from the ship's configuration. On sailing
	''' ships the constructor's sail view is disposed; a new one is built only when a ship with an
	''' ID above zero is found for the trip, and it lists every sail and every engine in the
	''' switched-off state. Motor ships get one item per engine.
	''' </summary>
	Friend Sub InitAntrieb()
		If _template.Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
			m_main1.DisposeObject(pViewBesegelung)
			pViewBesegelung = Nothing

			Dim _Ship As New DC_Ship
			If _template.Trip.ID > 0 Then
				_Ship = db.DK_Ships.GetShipByTripID(_template.Trip.ID)
			End If
			If _Ship.ID > 0 Then
				pViewBesegelung = m_Tools.MainForm.CreateLSSegel
				pViewBesegelung.Visible = False

				Dim _ShipSails As List(Of DV_ShipSail)
				Dim _SailPosID As LSSegel.eSegelart

				_ShipSails = db.DK_ShipSails.GetListeShipSails(_Ship.ID)
				For iSail As Integer = 0 To _ShipSails.Count - 1
					Select Case _ShipSails(iSail).SailNameReduced.ReefTypeLabelID
						Case def.eLabelID.Binderiff
							_SailPosID = LSSegel.eSegelart.Bindereff
						Case def.eLabelID.Rollreff
							_SailPosID = LSSegel.eSegelart.Rollreff
						Case def.eLabelID.Vollsegel
							_SailPosID = LSSegel.eSegelart.Ohne_Reff
					End Select
					pViewBesegelung.AddItem(_ShipSails(iSail), _SailPosID, 0, False)
				Next

				For Each ShipEngine As DV_ShipEngine In _Ship.Engines
					pViewBesegelung.AddMotor(ShipEngine.Engine, eMotorStatus.Aus, False)
				Next

				console.gbx_Antrieb.Controls.Add(pViewBesegelung)
				pViewMotorisierung.Visible = False
				pViewBesegelung.Visible = True
			End If
		Else
			console.gbx_Antrieb.Controls.Add(pViewMotorisierung)
			pViewMotorisierung.Visible = False
			pViewBesegelung.Visible = False
			Dim lEngines As List(Of DC_Engine)

			lEngines = db.DK_Engine.GetListeEngine(_template.Trip.Ship.ID)
			For Each Engine As DC_Engine In lEngines
				' With exactly one engine, the single-engine flag is passed for that item.
				pViewMotorisierung.AddItem(Engine, lEngines.Count = 1, False)
			Next
			pViewMotorisierung.Visible = True
		End If
	End Sub

	''' <summary>
	''' Adds the ship's sails and engines to the sail view with the given read-only flag; it does
	''' nothing for ships that are not sailing ships.
	''' </summary>
	Private Sub FillAntrieb(ByVal ShipID As Integer, ByVal [readonly] As Boolean)
		If _template.Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
			Dim _ShipSails As List(Of DV_ShipSail)
			Dim _SailPosID As LSSegel.eSegelart

			_ShipSails = db.DK_ShipSails.GetListeShipSails(ShipID)
			If _ShipSails.Count > 0 Then
				For iSail As Integer = 0 To _ShipSails.Count - 1
					Select Case _ShipSails(iSail).SailNameReduced.ReefTypeLabelID
						Case def.eLabelID.Binderiff
							_SailPosID = LSSegel.eSegelart.Bindereff
						Case def.eLabelID.Vollsegel
							_SailPosID = LSSegel.eSegelart.Ohne_Reff
						Case def.eLabelID.Rollreff
							_SailPosID = LSSegel.eSegelart.Rollreff
						Case Else
							_SailPosID = LSSegel.eSegelart.Motor
					End Select
					pViewBesegelung.AddItem(_ShipSails(iSail), _SailPosID, 0, [readonly])
				Next
			End If

			For Each ShipEngine As DV_ShipEngine In _Trip.Ship.Engines
				pViewBesegelung.AddMotor(ShipEngine.Engine, eMotorStatus.Aus, [readonly])
			Next
		End If
	End Sub

	''' <summary>
	''' Sea state is shown as stored, on the Beaufort unit set in TranslateGUI.
	''' </summary>
	Private Sub ViewSeegang()
		If Not Me._template.Sea Is Nothing Then
			console.ILSeegang.Value = Me._template.Sea.Value
		Else
			console.ILSeegang.Value = Nothing
		End If
	End Sub

	''' <summary>
	''' Shows the stored event. For an edited autolog entry the frame is locked and only the label
	''' is shown, red for Landfall and blue otherwise. For IsDienstwechsel events it is locked as
	''' well but the list selection continues. The list item with the template's ID is selected;
	''' failing that, an inactive event is shown as free text; otherwise the Dienstbeginn item is
	''' selected, provided it is not the first item.
	''' </summary>
	Private Sub ViewLogEvent()
		If Me._EditLogentry AndAlso m_Translation.TT.IsAutolog(Me._template.Status) Then
			console.LockAutomaticCapturedValue(uc_Console.eInputFrame.Logevent)
			console.lbl_Logevent.Text = Me._template.LogEvent.ToString
			If Me._template.LogEvent.LabelID = eLabelID.Landfall Then
				console.lbl_Logevent.ForeColor = Color.Red
			Else
				console.lbl_Logevent.ForeColor = Color.Blue
			End If
			Exit Sub
		ElseIf Me._EditLogentry AndAlso m_Translation.TT.IsDienstwechsel(Me._template.LogEvent.LabelID) Then
			console.LockAutomaticCapturedValue(uc_Console.eInputFrame.Logevent)
			console.lbl_Logevent.Text = Me._template.LogEvent.ToString
			console.lbl_Logevent.ForeColor = System.Drawing.SystemColors.WindowText
		End If
		If console.lst_Logevent.Items.Count > 0 Then
			Dim iID As Integer = -1
			Dim iNraID As Integer = -1

			For i As Integer = 0 To console.lst_Logevent.Items.Count - 1
				If CType(console.lst_Logevent.Items(i), DV_ParamValue).LabelID = eLabelID.Dienstbeginn Then iNraID = i
				If CType(console.lst_Logevent.Items(i), DV_ParamValue).ID = Me._template.LogEvent.ID Then iID = i
			Next
			If iID >= 0 Then
				console.lst_Logevent.SelectedIndex = iID
			ElseIf Me._template.LogEvent.Active = eActive.Nein Then
				console.lst_Logevent.SelectedIndex = -1
				console.lst_Logevent.Text = Me._template.LogEvent.Label
			Else
				If iNraID > 0 Then
					console.lst_Logevent.SelectedIndex = iNraID
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' The depth is stored below the surface in metres, converted to the display unit, and reduced
	''' by the checked reference's offset in the same unit. In metres with 10.0 stored and Draft_Max
	''' 1.8, the keel reading is 8.2; in feet it is 10·MToFt − 1.8·MToFt.
	''' </summary>
	Private Sub ViewWasserTiefe()
		If Not Me._template.DepthBelowSurface Is Nothing Then
			Dim DepthBelowSurface As Double
			Dim wDepth As Double

			DepthBelowSurface = Me._template.DepthBelowSurface.Value
			Select Case True
				Case it_WTKeel.CheckState = CheckState.Checked
					If m_Tools.UnitWaterDepth = eLabelID.Faden Then
						wDepth = DepthBelowSurface * m_Tools.MToFaden - Me._template.Trip.Ship.Draft_Max * m_Tools.MToFaden
					Else
						If m_Tools.UnitWaterDepth = eLabelID.Foot Then
							wDepth = DepthBelowSurface * m_Tools.MToFt - Me._template.Trip.Ship.Draft_Max * m_Tools.MToFt
						Else
							wDepth = DepthBelowSurface - Me._template.Trip.Ship.Draft_Max
						End If
					End If
				Case it_WTSurface.CheckState = CheckState.Checked
					If m_Tools.UnitWaterDepth = eLabelID.Faden Then
						wDepth = DepthBelowSurface * m_Tools.MToFaden
					Else
						If m_Tools.UnitWaterDepth = eLabelID.Foot Then
							wDepth = DepthBelowSurface * m_Tools.MToFt
						Else
							wDepth = DepthBelowSurface
						End If
					End If
				Case it_WTTransducer.CheckState = CheckState.Checked
					If m_Tools.UnitWaterDepth = eLabelID.Faden Then
						wDepth = DepthBelowSurface * m_Tools.MToFaden - CDbl(Me._template.Trip.Ship.TransInstDepth) * m_Tools.MToFaden
					Else
						If m_Tools.UnitWaterDepth = eLabelID.Foot Then
							wDepth = DepthBelowSurface * m_Tools.MToFt - CDbl(Me._template.Trip.Ship.TransInstDepth) * m_Tools.MToFt
						Else
							wDepth = DepthBelowSurface - CDbl(Me._template.Trip.Ship.TransInstDepth)
						End If
					End If
			End Select
			console.ILWassertiefe.Value = wDepth
		Else
			console.ILWassertiefe.Value = Nothing
		End If
	End Sub

	''' <summary>
	''' Stored in Celsius and converted when Fahrenheit is the unit.
	''' </summary>
	Private Sub ViewWasserTemp()
		If Not Me._template.WaterTemp Is Nothing Then
			Dim _value As Double

			If m_Tools.UnitTemperatur = eLabelID.Fahrenheit Then
				_value = m_Tools.CelsiusToFahrenheit(Me._template.WaterTemp.Value)
			Else
				_value = Me._template.WaterTemp.Value
			End If
			console.ILWassertemperatur.Value = _value
		Else
			console.ILWassertemperatur.Value = Nothing
		End If
	End Sub

	''' <summary>
	''' Stored in hPa and converted with hPaToTorr when mmHg is the unit.
	''' </summary>
	Private Sub ViewLuftdruck()
		If Not Me._template.AirPressure Is Nothing Then
			Dim _value As Double

			If m_Tools.UnitBaroPressure = def.eLabelID.mmHG Then
				_value = Me._template.AirPressure.Value * m_Tools.hPaToTorr
			Else
				_value = Me._template.AirPressure.Value
			End If
			console.ILLuftdruck.Value = _value
		Else
			console.ILLuftdruck.Value = Nothing
		End If
	End Sub

	Private Sub ViewLuftTemp()
		If Not Me._template.AirTemp Is Nothing Then
			Dim _value As Double

			If m_Tools.UnitTemperatur = eLabelID.Fahrenheit Then
				_value = m_Tools.CelsiusToFahrenheit(Me._template.AirTemp.Value)
			Else
				_value = Me._template.AirTemp.Value
			End If
			console.ILLufttemperatur.Value = _value
		Else
			console.ILLufttemperatur.Value = Nothing
		End If
	End Sub

	''' <summary>
	''' Cloud, precipitation and visibility objects are passed through unchanged; the console
	''' matches them against the lists filled in Init.
	''' </summary>
	Private Sub ViewBewoelkung()
		console.Clouds = Me._template.Clouds
	End Sub

	Private Sub ViewNiederschlag()
		console.Precipitation = Me._template.Precipitation
	End Sub

	Private Sub ViewSicht()
		console.Sight = Me._template.Sight
	End Sub

	''' <summary>
	''' Shows the stored wind for the checked reference, converting knots to m/s, km/h or Beaufort.
	''' An automatically recorded wind without a speed is shown as "no value". A manual wind is
	''' shown and its frame unlocked; when no wind is stored at all, both direction and speed are
	''' passed as Nothing.
	''' </summary>
	Private Sub ViewWind()
		Select Case True
			Case it_WindWahr.CheckState = CheckState.Checked
				Dim _Windspeed As Double?
				Dim _WindDir As Integer?
				Dim _AutoRecord As Boolean
				Dim _value As Double?

				If Not Me._template.TrueWind Is Nothing Then
					_Windspeed = Me._template.TrueWind.Speed
					_WindDir = Me._template.TrueWind.Direction
					_AutoRecord = Me._template.TrueWind.AutoRecord
				End If

				If m_Tools.UnitWindspeed = eLabelID.m_second AndAlso _Windspeed.HasValue Then
					_value = _Windspeed * m_Tools.KnToMs
				ElseIf m_Tools.UnitWindspeed = eLabelID.windKmh AndAlso _Windspeed.HasValue Then
					_value = _Windspeed * m_Tools.KnToKmh
				ElseIf m_Tools.UnitWindspeed = eLabelID.windBeaufort AndAlso _Windspeed.HasValue Then
					_value = m_Tools.WindToBft(_Windspeed)
				Else
					_value = _Windspeed
				End If

				If _AutoRecord Then
					If _Windspeed.HasValue Then
						console.SetWindValue(_WindDir, _value)
					Else
						console.SetNoValue(uc_Console.eInputFrame.Windspeed)
					End If
				Else
					console.SetWindValue(_WindDir, _value)
					console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Windspeed)
				End If

			Case it_WindSchein.CheckState = CheckState.Checked
				Dim _Windspeed As Double?
				Dim _WindDir As Integer?
				Dim _AutoRecord As Boolean
				Dim _value As Double?

				If Not Me._template.ApparentWind Is Nothing Then
					_Windspeed = Me._template.ApparentWind.Speed
					_WindDir = Me._template.ApparentWind.Direction
					_AutoRecord = Me._template.ApparentWind.AutoRecord
				End If

				If m_Tools.UnitWindspeed = eLabelID.m_second AndAlso _Windspeed.HasValue Then
					_value = _Windspeed * m_Tools.KnToMs
				ElseIf m_Tools.UnitWindspeed = eLabelID.windKmh AndAlso _Windspeed.HasValue Then
					_value = _Windspeed * m_Tools.KnToKmh
				ElseIf m_Tools.UnitWindspeed = eLabelID.windBeaufort AndAlso _Windspeed.HasValue Then
					_value = m_Tools.WindToBft(_Windspeed)
				Else
					_value = _Windspeed
				End If

				If _AutoRecord Then
					If _Windspeed.HasValue Then
						console.SetWindValue(_WindDir, _value)
					Else
						console.SetNoValue(uc_Console.eInputFrame.Windspeed)
					End If
				Else
					console.SetWindValue(_WindDir, _value)
					console.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.Windspeed)
				End If

		End Select
	End Sub

	''' <summary>
	''' For a new entry only: a template time outside the allowed UTC range is replaced by the
	''' midpoint of the range, computed in OLE-automation days, so bounds of 08:00 and 12:00 on one
	''' day give 10:00. The template gets the same time, which ShowCrewInfo later passes on.
	''' </summary>
	Private Sub SetTime()
		If Not Me._EditLogentry Then
			Dim _DZ As Date = console.TripDZ
			Dim _lowerDZ As Date = Me._MinDZ
			Dim _upperDZ As Date = Me._MaxDZ

			If Me._template.TripDZ < _lowerDZ Or Me._template.TripDZ > _upperDZ Then
				Dim dMin As Double = _lowerDZ.ToOADate
				Dim dMax As Double = _upperDZ.ToOADate
				' The bounds are UTC, so is their midpoint (an unspecified time would be read as local time).
				_DZ = Date.SpecifyKind(Date.FromOADate(dMin + (dMax - dMin) / 2), DateTimeKind.Utc)
			End If
			console.TripDZ = m_Translation.TT.convertDateTime(_DZ)
			Me._template.TripDZ = _DZ
		End If
	End Sub

	''' <summary>
	''' For an edited entry the stored pictures are loaded once (the Nothing check prevents a
	''' reload) and their streams are given to the console; a new entry starts with an empty list.
	''' </summary>
	Private Sub ViewImage()
		If _EditLogentry Then
			If pLogPictures Is Nothing Then
				pLogPictures = db.DK_BinDat.GetListePictures(_template.ID)
				Dim lstLogEntryIcons As List(Of System.IO.MemoryStream) = New List(Of System.IO.MemoryStream)
				For Each bindat As def.DV_BinDat In pLogPictures
					lstLogEntryIcons.Add(bindat.Value)
				Next
				console.LogentryImages = lstLogEntryIcons
			End If
		Else
			pLogPictures = New List(Of def.DV_BinDat)
		End If

		Dim _LogentryImage As Integer = 0
		If pLogPictures.Count > 0 Then
			For i As Integer = 0 To pLogPictures.Count - 1
				If pLogPictures(i).DefBinDat = 1 Then
					console.LogentryImageIndex = _LogentryImage
					Exit For
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Queries multimedia by the entry's ID, or by 0 for a new entry, and shows only the first
	''' item.
	''' </summary>
	Private Sub ViewMultimedia()
		Dim _LogID As Integer = 0

		If _EditLogentry Then
			_LogID = _template.ID
		End If
		_LogMultimedia = db.DK_BinDat.GetListeMultimedia(_LogID)
		If _LogMultimedia.Count > 0 Then
			console.MultimediaItem = New uc_Console.TMultimediaItem(_LogMultimedia(0).BinType.ToString, _LogMultimedia(0).Value)
		Else
			console.MultimediaItem = Nothing
		End If
	End Sub

	''' <summary>
	''' Edits the same trip object modally, then refreshes the header from it.
	''' </summary>
	Private Sub btn_EditTrip_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim TripViewAddEdit As New frm_TripViewAddEdit With {._Trip = Me._Trip, ._EditTrip = True}

		TripViewAddEdit.Owner = Me
		TripViewAddEdit.StartPosition = FormStartPosition.CenterParent
		TripViewAddEdit.ShowDialog()
		m_main1.DisposeObject(TripViewAddEdit)
		InitTrip()
	End Sub

	Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Builds crew text for the comment from the job selection shared through SharedVar: a skipper
	''' line first, then the NraTn line, then "job: person" for every other job that is not flagged
	''' for deletion. The skipper and NraTn parts are assigned, not appended, so only the last match
	''' of each is kept.
	''' </summary>
	Private Function GetJobs() As String
		Dim sResultSchiffsfuehrer As String = String.Empty
		Dim sResultNraTn As String = String.Empty
		Dim result As String = String.Empty
		Dim doShow As Boolean

		Dim _JobInfo As List(Of Classes.TPersonDetail) = SharedVar.JobInfo.GetSelectedItems
		For Each _pers As Classes.TPersonDetail In _JobInfo
			doShow = Not _pers.Delete
			If _pers.IsSkipper Then
				sResultSchiffsfuehrer = m_Translation.TT.GetText(eLabelID.Skipper) & _pers.Person.ToString & vbCrLf
			End If
			If _pers.Job.LabelID = eLabelID.NraTn Then
				sResultNraTn = m_Translation.TT.GetText(eLabelID.NraTnInfo) & _pers.Person.ToString & vbCrLf
				doShow = False
			End If
			If doShow Then
				result &= String.Format("{0}: {1}" & vbCrLf, _pers.Job.Label, _pers.Person.ToString)
			End If
		Next
		Return sResultSchiffsfuehrer & sResultNraTn & result
	End Function

	Private Sub btn_CrewInfo_Click(ByVal sender As Object, ByVal e As EventArgs)
		ShowCrewInfo(String.Empty)
	End Sub

	''' <summary>
	''' Opens the crew dialog centred on the screen, first resetting the shared job info. Edit style
	''' is enabled when the event is an IsDienstwechsel event: the selected one for a new entry, the
	''' stored one for an edit. On OK the job text is appended to the comment after a blank line; on
	''' cancel the shared info is reset again, so CanWrite sees no change.
	''' </summary>
	Private Sub ShowCrewInfo(ViewMessage As String)
		Dim frmCrewInfo As New frm_CrewInfo
		Dim strAddInfo As String

		frmCrewInfo.Owner = Me
		frmCrewInfo.StartPosition = FormStartPosition.Manual
		frmCrewInfo.Location = m_Tools.GetLocationToCenterForm(frmCrewInfo)
		frmCrewInfo.ViewMessage = ViewMessage
		SharedVar.InitJobInfo()

		Dim _CTL As Object = console.Logevent
		If Not IsNothing(_CTL) AndAlso ((m_Translation.TT.IsDienstwechsel(CType(_CTL, def.DV_ParamValue).LabelID) And Not Me._EditLogentry) Or (Me._EditLogentry And m_Translation.TT.IsDienstwechsel(_template.LogEvent.LabelID))) Then
			frmCrewInfo.SetStyleEdit(True)
		End If
		frmCrewInfo._FromDZ = _template.TripDZ
		frmCrewInfo._Trip = _Trip
		If frmCrewInfo.ShowDialog = DialogResult.OK Then
			If console.Comment <> String.Empty Then
				console.Comment = console.Comment & vbCrLf & vbCrLf
			End If
			strAddInfo = GetJobs()
			console.Comment = console.Comment & strAddInfo
		Else
			SharedVar.InitJobInfo()
		End If

		m_main1.DisposeObject(frmCrewInfo)

		frmCrewInfo = Nothing
	End Sub

	''' <summary>
	''' Edit fields use the system's inactive-caption colour and are repainted when system colours
	''' change.
	''' </summary>
	Private Sub InitBackColor()
		Dim _color As Color

		_color = SystemColors.GradientInactiveCaption

		console.ColorEdit = _color
	End Sub

	Private Sub frm_LogNachtrag_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
		InitBackColor()
	End Sub

#Region "Save Button"
	''' <summary>
	''' Invalidate forces a repaint so the button painter picks up the new hover state.
	''' </summary>
	Private Sub btn_WriteLog_MouseEnter(sender As Object, e As EventArgs)
		WriteLog_MouseIsOver = True
		console.btn_EditWriteLogentry.Invalidate()
	End Sub

	Private Sub btn_WriteLog_MouseLeave(sender As Object, e As EventArgs)
		WriteLog_MouseIsOver = False
		console.btn_EditWriteLogentry.Invalidate()
	End Sub

	''' <summary>
	''' The save image is loaded once and made transparent at magenta; DoRectangle paints the button
	''' with gradient colours and the hover state.
	''' </summary>
	Private Sub btn_WriteLog_Paint(sender As Object, e As PaintEventArgs)
		If TransparentSaveImage Is Nothing Then
			TransparentSaveImage = My.Resources.save
			TransparentSaveImage.MakeTransparent(Color.Magenta)
		End If

		m_Tools.DoRectangle(console.btn_EditWriteLogentry, e,
			m_Tools.SysColorToClVerlauf(ProfessionalColors.ImageMarginGradientEnd, Color.White),
			m_Tools.SysColorToClVerlauf(Color.Red, Color.White),
			m_Tools.SysColorToClVerlauf(SystemColors.ControlDarkDark, Color.White),
			TransparentSaveImage,
			m_Tools.eImageAlign.iaLeft, WriteLog_MouseIsOver)
	End Sub
#End Region

	''' <summary>
	''' Labels the crew button ChgCrew for IsDienstwechsel events and Jobs otherwise, judging by the
	''' stored event when editing and by the selected event for a new entry.
	''' </summary>
	Private Sub lst_LogEvent_SelectedIndexChanged(sender As Object, e As EventArgs)
		If Me._EditLogentry Then
			If m_Translation.TT.IsDienstwechsel(_template.LogEvent.LabelID) Then
				console.LabelCrewButton = m_Translation.TT.GetText(def.eLabelID.ChgCrew)
				console.ImageKeyCrewButton = "edit"
			Else
				console.LabelCrewButton = m_Translation.TT.GetText(def.eLabelID.Jobs)
				console.ImageKeyCrewButton = "edit"
			End If

		Else
			Dim _CTL As Object = console.Logevent

			If Not IsNothing(_CTL) Then
				If m_Translation.TT.IsDienstwechsel(CType(_CTL, def.DV_ParamValue).LabelID) Then
					console.LabelCrewButton = m_Translation.TT.GetText(def.eLabelID.ChgCrew)
					console.ImageKeyCrewButton = "edit"
				Else
					console.LabelCrewButton = m_Translation.TT.GetText(def.eLabelID.Jobs)
					console.ImageKeyCrewButton = "edit"
				End If
			End If
		End If
	End Sub

	Private Sub Handle_LogentryImageIndexChanged(sender As Object, e As EventArgs)
		RefreshImageIndexCount()
	End Sub

	''' <summary>
	''' The header shows a 1-based position: index 2 of 5 pictures is passed to the format text as 3
	''' and 5. With no pictures it shows the Info_NoMoreImage text.
	''' </summary>
	Private Sub RefreshImageIndexCount()
		If console.LogentryImageCount > 0 Then
			Dim thisPosition As Integer = console.LogentryImageIndex + 1
			Dim thisNumberOfDoc As Integer = console.LogentryImageCount
			console.LabelHeaderPicture = String.Format(m_Translation.TT.GetText(def.eLabelID.ImagesPosition), thisPosition, thisNumberOfDoc)
		Else
			console.LabelHeaderPicture = m_Translation.TT.GetText(def.eLabelID.Info_NoMoreImage)
		End If
	End Sub

	''' <summary>
	''' The title label says whether this is an edited entry or a new one.
	''' </summary>
	Private Sub frm_LogNachtrag_Load(sender As Object, e As EventArgs) Handles Me.Load
		If Me._EditLogentry = True Then
			console.LabelNewEntryFrom = m_Translation.TT.GetText(def.eLabelID.EditLogFrom)
		Else
			console.LabelNewEntryFrom = m_Translation.TT.GetText(def.eLabelID.NewLogFrom)
		End If
	End Sub

	''' <summary>
	''' Sets every label text and unit from the translation table and m_Tools' unit settings. The
	''' TripDZ header is set twice; the second assignment, the time-zone ID, is the one that
	''' remains.
	''' </summary>
	Private Sub TranslateGUI()
		console.LabelHeaderLogevent = m_Translation.TT.GetText(def.eLabelID.Logevent)
		console.LabelHeaderMultimedia = m_Translation.TT.GetText(def.eLabelID.ViewAudio)
		console.LabelButtonPlayMultimedia = m_Translation.TT.GetText(def.eLabelID.PlayAudio)
		console.LabelHeaderPicture = m_Translation.TT.GetText(def.eLabelID.ViewPictures)
		console.LabelTripButton = m_Translation.TT.GetText(def.eLabelID.Mninf_Routine)
		console.LabelEtappe = m_Translation.TT.GetText(def.eLabelID.Stage)
		console.LabelHeaderComment = m_Translation.TT.GetText(def.eLabelID.Comment)
		console.LabelHeaderSeegang = m_Translation.TT.GetText(def.eLabelID.Seegang)
		console.LabelHeaderWassertemperatur = m_Translation.TT.GetText(def.eLabelID.Wassertemperatur)
		console.LabelHeaderWassertiefe = m_Translation.TT.GetText(def.eLabelID.Wassertiefe)
		console.LabelHeaderLastLogentry = m_Translation.TT.GetText(def.eLabelID.LastLogentry)
		console.LabelViewFrom = m_Translation.TT.GetText(def.eLabelID.ViewFrom)
		console.LabelViewLogState = m_Translation.TT.GetText(def.eLabelID.ViewLogState)

		console.LabelButtonCancel = m_Translation.TT.GetText(def.eLabelID.Cancel)
		console.LabelButtonWrite = m_Translation.TT.GetText(def.eLabelID.LogWrite)

		console.LabelHeaderWind = m_Translation.TT.GetText(def.eLabelID.Wind)
		console.LabelWind = m_Translation.TT.GetText(def.eLabelID.WindLabel)
		console.LabelHeaderSight = m_Translation.TT.GetText(def.eLabelID.Sight)
		console.LabelHeaderPrecipitation = m_Translation.TT.GetText(def.eLabelID.Niederschlag)
		console.LabelHeaderClouds = m_Translation.TT.GetText(def.eLabelID.Clouds)
		console.LabelHeaderLufttemperatur = m_Translation.TT.GetText(def.eLabelID.Lufttemperatur)
		console.LabelHeaderLuftdruck = m_Translation.TT.GetText(def.eLabelID.Luftdruck)
		console.LabelHeaderAntrieb = m_Translation.TT.GetText(def.eLabelID.Propulsion)
		console.LabelCourse = m_Translation.TT.GetText(def.eLabelID.Course)
		console.LabelHeaderSpeed = m_Translation.TT.GetText(def.eLabelID.Speed)
		console.LabelHeaderPosition = m_Translation.TT.GetText(def.eLabelID.Position)
		console.LabelLongitude = m_Translation.TT.GetText(def.eLabelID.longitude)
		console.LabelLatitude = m_Translation.TT.GetText(def.eLabelID.latitude)
		console.LabelHeaderTriplog = m_Translation.TT.GetText(def.eLabelID.Triplog)
		console.LabelHeaderTripDZ = m_Translation.TT.GetText(def.eLabelID.TripDZ)
		console.LabelHeaderCrew = m_Translation.TT.GetText(def.eLabelID.Crew)

		console.ILLuftdruck.Unit = m_Translation.TT.GetText(m_Tools.UnitBaroPressure)
		console.ILLufttemperatur.Unit = m_Translation.TT.GetText(m_Tools.UnitTemperatur)
		console.ILWassertiefe.Unit = m_Translation.TT.GetText(m_Tools.UnitWaterDepth)
		console.ILWassertemperatur.Unit = m_Translation.TT.GetText(m_Tools.UnitTemperatur)
		console.ILWindspeed.Unit = m_Translation.TT.GetText(m_Tools.UnitWindspeed)
		console.ILSpeed.Unit = m_Translation.TT.GetText(m_Tools.UnitSpeed)
		console.ILTriplog.Unit = m_Translation.TT.GetText(m_Tools.UnitDistance)
		console.ILSeegang.Unit = m_Translation.TT.GetText(def.eLabelID.Beaufort)
		console.LabelHeaderTripDZ = m_Tools.DefaultTimeZone.Id
		Me.Text = m_Translation.TT.GetText(def.eLabelID.LogEdit)
	End Sub

	''' <summary>
	''' Copies the inputs into the template, writes it, then commits. The commit runs whenever
	''' WriteLogentry returns, including after it has stopped at a validation message.
	''' </summary>
	Sub SaveButtonClick(sender As Object, e As EventArgs)
		GetConsoleValues(console, _template)
		WriteLogentry()
		db.Commit()
	End Sub

#Region "GetConsoleValues"
	''' <summary>
	''' Converts each filled input back into storage units and a new value object on the log,
	''' carrying AutoRecord over from the value it replaces. An empty input leaves the stored value
	''' untouched, except course and wind, which are cleared for the checked reference.
	''' </summary>
	Private Sub GetConsoleValues(ByVal ucConsole As uc_Console, ByRef log As def.DV_Log)

		If ucConsole.ILTriplog.Value Is Nothing Then
		Else
			Dim _TripLog As New def.DC_VTriplog

			' Kilometres are converted back to nautical miles with KmToNm.
			_TripLog.Value = ucConsole.ILTriplog.Value
			If m_Tools.UnitDistance = def.eLabelID.Kilometer Then
				_TripLog.Value *= m_Tools.KmToNm
			End If
			_TripLog.AutoRecord = Not log.TripLog Is Nothing AndAlso log.TripLog.AutoRecord

			log.TripLog = _TripLog
		End If

		If ucConsole.ILSpeed.Value Is Nothing Then
		Else
			Dim _Speed As New def.DC_VSpeed

			_Speed.Value = ucConsole.ILSpeed.Value
			If m_Tools.UnitSpeed = def.eLabelID.km_hour Then
				_Speed.Value *= m_Tools.KmhToKn
			End If
			Select Case True
				Case it_GroundSpeed.CheckState = CheckState.Checked
					_Speed.AutoRecord = Not log.GroundSpeed Is Nothing AndAlso log.GroundSpeed.AutoRecord
					log.GroundSpeed = _Speed
				Case it_WaterSpeed.CheckState = CheckState.Checked
					_Speed.AutoRecord = Not log.WaterSpeed Is Nothing AndAlso log.WaterSpeed.AutoRecord
					log.WaterSpeed = _Speed
			End Select
		End If

		' A position is written only when both coordinates are present; the hemisphere items
		' restore the sign, so 33.9 with South checked is stored as −33.9.
		If Not ucConsole.ILLatitude.Value Is Nothing And Not ucConsole.ILLongitude.Value Is Nothing Then
			Dim _Position As New def.DC_VPosition

			_Position.AutoRecord = Not log.Position Is Nothing AndAlso log.Position.AutoRecord
			If it_PosLat_N.Checked = True Then
				_Position.Latitude = ucConsole.ILLatitude.Value
			Else
				_Position.Latitude = -ucConsole.ILLatitude.Value
			End If
			If it_PosLon_E.Checked = True Then
				_Position.Longitude = ucConsole.ILLongitude.Value
			Else
				_Position.Longitude = -ucConsole.ILLongitude.Value
			End If
			log.Position = _Position
		End If

		If ucConsole.ILSeegang.Value Is Nothing Then
		Else
			Dim _Sea As New def.DC_VSea

			_Sea.Value = ucConsole.ILSeegang.Value
			_Sea.AutoRecord = Not log.Sea Is Nothing AndAlso log.Sea.AutoRecord
			log.Sea = _Sea
		End If

		If ucConsole.ILWassertiefe.Value Is Nothing Then
		Else
			Dim wDepth As Double = ucConsole.ILWassertiefe.Value

			' Keel and transducer readings get the CalcWaterDepth values added, scaled to the
			' display unit; the depth is then stored in metres.
			Select Case True
				Case it_WTKeel.Checked = True
					Select Case m_Tools.UnitWaterDepth
						Case def.eLabelID.Faden
							wDepth += CalcWaterDepth.Tiefgang * m_Tools.MToFaden
						Case (def.eLabelID.Foot)
							wDepth += CalcWaterDepth.Tiefgang * m_Tools.MToFt
						Case (def.eLabelID.Meter)
							wDepth += CalcWaterDepth.Tiefgang
					End Select
				Case it_WTTransducer.Checked = True
					Select Case m_Tools.UnitWaterDepth
						Case def.eLabelID.Faden
							wDepth += CalcWaterDepth.EinbautiefeSensor * m_Tools.MToFaden
						Case (def.eLabelID.Foot)
							wDepth += CalcWaterDepth.EinbautiefeSensor * m_Tools.MToFt
						Case (def.eLabelID.Meter)
							wDepth += CalcWaterDepth.EinbautiefeSensor
					End Select
			End Select
			' Metres need no scaling; Faden and feet are converted to metres, so a keel reading of
			' 8.2 m with a draft of 1.8 is stored as 10.0.
			Select Case m_Tools.UnitWaterDepth
				Case def.eLabelID.Faden
					wDepth *= m_Tools.FadenToM
				Case (def.eLabelID.Foot)
					wDepth *= m_Tools.FtToM
			End Select

			Dim _WaterDepth As New def.DC_VWaterDepth
			_WaterDepth.Value = wDepth
			_WaterDepth.AutoRecord = Not log.DepthBelowSurface Is Nothing AndAlso log.DepthBelowSurface.AutoRecord
			log.DepthBelowSurface = _WaterDepth
		End If

		If ucConsole.ILWassertemperatur.Value Is Nothing Then
		Else
			Dim _WaterTemp As New def.DC_VTemperature

			_WaterTemp.Value = ucConsole.ILWassertemperatur.Value
			' Fahrenheit inputs are stored as Celsius.
			If m_Tools.UnitTemperatur = eLabelID.Fahrenheit Then
				_WaterTemp.Value = m_Tools.FahrenheitToCelsius(_WaterTemp.Value)
			End If
			_WaterTemp.AutoRecord = Not log.WaterTemp Is Nothing AndAlso log.WaterTemp.AutoRecord
			log.WaterTemp = _WaterTemp
		End If

		If ucConsole.ILLuftdruck.Value Is Nothing Then
		Else
			Dim _AirPressure As New def.DC_VAirPressure

			_AirPressure.Value = ucConsole.ILLuftdruck.Value
			' mmHg inputs are stored in hPa.
			If m_Tools.UnitBaroPressure = eLabelID.mmHG Then
				_AirPressure.Value *= m_Tools.TorrTohPa
			End If
			_AirPressure.AutoRecord = Not log.AirPressure Is Nothing AndAlso log.AirPressure.AutoRecord
			log.AirPressure = _AirPressure
		End If

		If ucConsole.ILLufttemperatur.Value Is Nothing Then
		Else
			Dim _airTemp As New def.DC_VTemperature

			_airTemp.Value = ucConsole.ILLufttemperatur.Value
			If m_Tools.UnitTemperatur = eLabelID.Fahrenheit Then
				_airTemp.Value = m_Tools.FahrenheitToCelsius(_airTemp.Value)
			End If
			_airTemp.AutoRecord = Not log.AirTemp Is Nothing AndAlso log.AirTemp.AutoRecord
			log.AirTemp = _airTemp
		End If

		' The compass angle is stored as the course for the checked reference; the other
		' reference's course is left as it is.
		If Not ucConsole.fbKompassCourse.Angle Is Nothing Then
			Dim _course As New def.DC_VCourse

			_course.Value = ucConsole.fbKompassCourse.Angle
			Select Case True
				Case it_missKurs.CheckState = CheckState.Checked
					log.MagneticCourse = _course
				Case it_RechtKurs.CheckState = CheckState.Checked
					log.GroundCourse = _course
			End Select
		Else
			Select Case True
				Case it_missKurs.CheckState = CheckState.Checked
					log.MagneticCourse = Nothing
				Case it_RechtKurs.CheckState = CheckState.Checked
					log.GroundCourse = Nothing
			End Select
		End If

		If ucConsole.ILWindspeed.Value Is Nothing Then
			Select Case True
				Case it_WindWahr.CheckState = CheckState.Checked
					log.TrueWind = Nothing
				Case it_WindSchein.CheckState = CheckState.Checked
					log.ApparentWind = Nothing
			End Select
		Else
			Dim _WIND As New def.DC_VWind

			_WIND.Speed = ucConsole.ILWindspeed.Value
			If Not ucConsole.fbKompassWind.Angle Is Nothing Then _WIND.Direction = ucConsole.fbKompassWind.Angle
			' Beaufort inputs are rounded with CInt before being converted to knots; km/h and m/s
			' are scaled to knots.
			If m_Tools.UnitWindspeed = eLabelID.windBeaufort Then
				_WIND.Speed = m_Tools.BftTokn(CInt(_WIND.Speed))
			ElseIf m_Tools.UnitWindspeed = eLabelID.windKmh Then
				_WIND.Speed *= m_Tools.KmhToKn
			ElseIf m_Tools.UnitWindspeed = eLabelID.m_second Then
				_WIND.Speed *= m_Tools.MsToKn
			End If
			Select Case True
				Case it_WindSchein.Checked = True
					_WIND.AutoRecord = Not log.ApparentWind Is Nothing AndAlso log.ApparentWind.AutoRecord
					log.ApparentWind = _WIND
				Case it_WindWahr.Checked = True
					_WIND.AutoRecord = Not log.TrueWind Is Nothing AndAlso log.TrueWind.AutoRecord
					log.TrueWind = _WIND
			End Select

			Select Case True
				Case it_WindWahr.CheckState = CheckState.Checked
					log.TrueWind = _WIND
				Case it_WindSchein.CheckState = CheckState.Checked
					log.ApparentWind = _WIND
			End Select
		End If
	End Sub
#End Region

#Region "WriteLog"
	''' <summary>
	''' Only CrewWechsel events require a checked crew. If the shared job info is unchanged the save
	''' is refused: with more than one person the crew dialog opens with a MF_MsgMustCheck message,
	''' otherwise a Mninf_CheckJob message is shown. When the job info has changed, the job list is
	''' captured for WriteChangedJobs.
	''' </summary>
	Private Function CanWrite() As Boolean
		Dim _Can As Boolean = True

		If _template.LogEvent.LabelID = eLabelID.CrewWechsel Then
			If Not SharedVar.JobInfo.Changed Then
				_Can = False
				If console.lstPersons.Count > 1 Then
					ShowCrewInfo(m_Translation.TT.GetText(def.eLabelID.MF_MsgMustCheck))
				Else
					Dim dlgText As String

					dlgText = m_Translation.TT.GetText(def.eLabelID.Mninf_CheckJob)

					DialogBox.Show(dlgText, DlgStyle_Close, 0, 0)
				End If
			Else
				_lstCrewJobs = m_Tools.MainForm.GetListeJobs(_template, False)
			End If
		End If

		Return _Can
	End Function

	''' <summary>
	''' Resolves the event from the console. A list pick is used as it is. Typed text is inserted as
	''' a new inactive LogEvent value and read back by its ID; when that yields ID 0, the first list
	''' item whose text matches the name, ignoring case, is used instead. Anything else falls back
	''' to the routine entry from the list.
	''' </summary>
	Private Function GetLogevent() As DV_ParamValue
		Dim RetValue As DV_ParamValue
		Dim _loglevent As Object = console.Logevent

		If TypeOf _loglevent Is def.DV_ParamValue Then
			RetValue = _loglevent
		ElseIf TypeOf _loglevent Is String Then
			Dim _Logevent As DV_ParamValueAdd

			_Logevent = New DV_ParamValueAdd
			_Logevent.Active = def.eActive.Nein
			_Logevent.PID = m_Tools.GetParameter(TParameter.LogEvent).ID
			_Logevent.Name = m_Tools.myTrim(_loglevent.ToString)

			Dim _ID As Integer
			Dim _loglayblogevent As DV_ParamValue

			_ID = db.DK_ParamValue.Insert(_Logevent, False)
			_loglayblogevent = db.DK_ParamValue.GetParamValue(_ID, def.eFilter.None)
			If _loglayblogevent.ID = 0 Then
				For Each itm As Object In console.lstLogevents
					If String.Compare(itm.ToString, _Logevent.Name, True) = 0 Then
						_loglayblogevent = itm
						Exit For
					End If
				Next
			End If
			RetValue = _loglayblogevent
		Else
			RetValue = m_main1.GetRoutineeintrag(console.lstLogevents)
		End If

		Return RetValue
	End Function

	''' <summary>
	''' Validates and stores the template. A new entry is checked against the UTC time range and the
	''' trip-log range, then inserted. An edit gets the manual form of its status, is checked
	''' against the trip-log range, and is inserted as a new row that replaces the old one. After a
	''' successful insert the main form's trip row and entry list are refreshed and the form closes.
	''' The Finally block restores the cursor on every exit.
	''' </summary>
	Private Sub WriteLogentry()
		Dim _engineState As def.DC_EngineState

		Me.Cursor = Cursors.WaitCursor
		Try
			' The selected writer must be a DV_Crew; its person becomes the writer.
			_template.LogWriter = CType(console.LogWriter, def.DV_Crew).Person
			If _EditLogentry = False Then
				If Not CanWrite() Then
					Exit Sub
				Else
					' Marks every recorded value as manual before the status is set to Dienst.
					_template.SetAllRecordTypeManual()
				End If
				_template.Status = def.eStatus.Dienst
				' The console shows the time in the program's time zone; the bounds and the entry are UTC.
				Dim _LogDZ As Date = TimeZoneInfo.ConvertTimeToUtc(console.TripDZ, OBLEVIO.DBConnector.converter.defaultTimeZone)
				' Both bounds are inclusive.
				If _LogDZ >= _MinDZ And _LogDZ <= _MaxDZ Then
					_template.TripDZ = _LogDZ
				Else
					Dim strText As String
					strText = String.Format(m_Translation.TT.GetText(def.eLabelID.MF_MsgTripDZ), _MinDZ.ToShortDateString & " " & _MinDZ.ToLongTimeString, _MaxDZ.ToShortDateString & " " & _MaxDZ.ToLongTimeString)
					DialogBox.Show(strText, DlgStyle_Close, 0, 0)
					Exit Sub
				End If

				' The stored trip log is compared in nautical miles; only the message converts the
				' bounds to kilometres, rounded to one decimal.
				Dim _TripLogValue As Double = _MinTrip
				Dim _MaxTripValue As Double = Double.MaxValue
				If Not _MaxTrip Is Nothing Then
					_MaxTripValue = _MaxTrip
				End If
				Dim _WinLOGValue As Double = 0
				Dim strtext2 As String

				If Not _template.TripLog Is Nothing Then
					_WinLOGValue = _template.TripLog.Value
				End If
				' And binds tighter than Or, so the check passes when the value lies in range or
				' when no trip log was entered.
				If Not (_WinLOGValue >= _MinTrip And _WinLOGValue <= _MaxTripValue Or _template.TripLog Is Nothing) Then
					Dim _unit As String
					Dim _StrMinTrip As String, _StrMaxTrip As String

					_unit = m_Translation.TT.GetText(m_Tools.UnitDistance)
					If m_Tools.UnitDistance = eLabelID.Kilometer Then
						_TripLogValue *= m_Tools.NmToKm
						_MaxTripValue *= m_Tools.NmToKm
					End If
					_StrMinTrip = Format(Math.Round(_TripLogValue, 1), "0.0") & " " & _unit
					_StrMaxTrip = Format(Math.Round(_MaxTripValue, 1), "0.0") & " " & _unit
					If Not _MaxTrip Is Nothing Then
						strtext2 = String.Format(m_Translation.TT.GetText(def.eLabelID.MF_MsgTripLog2), _StrMinTrip, _StrMaxTrip)
					Else
						strtext2 = String.Format(m_Translation.TT.GetText(def.eLabelID.MF_MsgTripLog), _StrMinTrip)
					End If
					DialogBox.Show(strtext2, DlgStyle_Close, 0, 0)
					Exit Sub
				End If

				If Not IsNothing(console.Clouds) Then
					_template.Clouds = console.Clouds
				End If

				If Not IsNothing(console.Precipitation) Then
					_template.Precipitation = console.Precipitation
				End If

				If Not IsNothing(console.Sight) Then
					_template.Sight = console.Sight
				End If

				' Sailing ships take the motor status from the sail view. Motor ships rebuild the
				' engine states and take each engine's power in turn until one reads Motor:
				' engines Aus, Motor, Aus give Motor; Aus, Aus give Aus; with no engines it stays
				' kA.
				If _template.Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
					_template.MotorStatus = pViewBesegelung.GetMotorStatus(_template.EngineState)
				Else
					_template.EngineState = GetEngineState()
					_template.MotorStatus = def.eMotorStatus.kA
					For Each _engineState In _template.EngineState
						If _template.MotorStatus = def.eMotorStatus.Motor Then
							Exit For
						Else
							_template.MotorStatus = _engineState.Power
						End If
					Next
				End If

				' The event is resolved last, just before the insert, because typed text may
				' insert a new parameter value.
				_template.LogEvent = GetLogevent()

				' After the insert, job changes (for IsDienstwechsel events), the comment, the
				' sails and the images are written with the new entry ID.
				If db.DK_Log.Insert(_template, False) > 0 Then
					If m_Translation.TT.IsDienstwechsel(_template.LogEvent.LabelID) Then
						m_Tools.MainForm.WriteChangedJobs(_lstCrewJobs, _Trip.ID, _template.ID, False)
					End If
					LogBemerkung(_template.ID)
					LogAntrieb(_template)
					If console.AddedLogentryImages.Count > 0 Then
						For i As Integer = 0 To console.AddedLogentryImages.Count - 1
							Dim wb As New def.DV_BinDat
							' The added image whose position in the combined list equals the
							' current index becomes the default: with no stored pictures and index
							' 1, the second added image is marked.
							wb.DefBinDat = Convert.ToInt32((i + console.LogentryImages.Count) = console.LogentryImageIndex)
							wb.BinType = def.eBinType.Logimage
							wb.LogID = _template.ID
							wb.Value = console.AddedLogentryImages(i)
							wb.CreateDZ = DateTime.UtcNow
							db.DK_BinDat.Insert(wb)
						Next
					End If
					Dim _FoundTrip As def.DV_TripDetails
					Dim _TripLarge As def.DV_TripDetails
					Dim _NewItem As ListViewItem = Nothing

					' Replaces the trip's row with freshly loaded details in the same position and
					' group, then selects it.
					For iTrip As Integer = 0 To m_Tools.MainForm.lv_FoundTrips.Items.Count - 1
						_FoundTrip = m_Tools.MainForm.lv_FoundTrips.Items(iTrip).Tag
						If _FoundTrip.ID = _template.Trip.ID Then
							_TripLarge = db.DK_Trips.GetTripDetails(_template.Trip.ID)
							_NewItem = New ListViewItem(m_Translation.TT.convertDateTime(_TripLarge.StartDZ).ToShortDateString)
							_NewItem.Tag = _TripLarge
							Dim Itemstring(4) As String

							Itemstring(0) = _TripLarge.ShipName
							Itemstring(1) = _TripLarge.Revier
							Itemstring(2) = _TripLarge.FromLocation
							Itemstring(3) = _TripLarge.ToLocation
							Itemstring(4) = Math.Round(_TripLarge.TripDistance, 2).ToString & " " & m_Translation.TT.GetText(def.eLabelID.Nm)
							_NewItem.SubItems.AddRange(Itemstring)
							_NewItem.Group = m_Tools.MainForm.lv_FoundTrips.Items(iTrip).Group
							m_Tools.MainForm.lv_FoundTrips.Items.RemoveAt(iTrip)
							m_Tools.MainForm.lv_FoundTrips.Items.Insert(iTrip, _NewItem)
							_NewItem.Selected = True
							Exit For
						End If
					Next

					' The entry list is filled anew from the selected trips (Mono raises no selection change when the
					' trip row is removed above), so the new entry is there to select.
					m_Tools.MainForm.RefreshLogEntries()
					For Each itm As ListViewItem In m_Tools.MainForm.lv_Logentries.Items
						If CType(itm.Tag, def.DC_LogDetails).ID = _template.ID Then
							itm.Selected = True
							Exit For
						End If
					Next
					Call m_main1.HighlightSelectedItems(m_Tools.MainForm.lv_FoundTrips)
					Close()
				End If
			Else
				' Captures the existing job list, then maps the status to its manual form;
				' Routinebeginn becomes Routine, and statuses not listed stay as they are.
				_lstCrewJobs = m_Tools.MainForm.GetListeJobs(_template, True)

				Select Case _template.Status
					Case def.eStatus.Dienst, def.eStatus.Dienst_manuell
						_template.Status = def.eStatus.Dienst_manuell
					Case def.eStatus.Segel, def.eStatus.Segel_manuell
						_template.Status = def.eStatus.Segel_manuell
					Case def.eStatus.Routinebeginn, def.eStatus.Routine
						_template.Status = def.eStatus.Routine
					Case def.eStatus.Polizeiboarding, def.eStatus.Polizeiboarding_manuell
						If _EditLogentry Then
							_template.Status = def.eStatus.Polizeiboarding_manuell
						Else
							_template.Status = def.eStatus.Dienst_manuell
						End If
					Case def.eStatus.Ereignis, def.eStatus.Ereignis_manuell
						_template.Status = def.eStatus.Ereignis_manuell
					Case def.eStatus.Manoever, def.eStatus.Manoever_manuell
						_template.Status = def.eStatus.Manoever_manuell
				End Select


				Dim iMinTrip As Double = Me._MinTrip
				Dim iMaxTrip As Double = Double.MaxValue
				If Not Me._MaxTrip Is Nothing Then
					iMaxTrip = Me._MaxTrip
				End If

				Dim _ImagesData As List(Of DV_BinDat)

				' Edited entries are held to the same trip-log range as new ones, with the message
				' in the display unit.
				If Not _template.TripLog Is Nothing Then
					Dim dTrip As Double = _template.TripLog.Value
					If dTrip < Me._MinTrip Or dTrip > iMaxTrip Then
						Dim strMsgText As String
						Dim _unit As String
						Dim strMinTrip As String
						Dim strMaxTrip As String

						_unit = m_Translation.TT.GetText(m_Tools.UnitDistance)
						If m_Tools.UnitDistance = eLabelID.Kilometer Then
							iMinTrip *= m_Tools.NmToKm
							iMaxTrip *= m_Tools.NmToKm
						End If
						strMinTrip = Format(Math.Round(iMinTrip, 1), "0.0") & " " & _unit
						strMaxTrip = Format(Math.Round(iMaxTrip, 1), "0.0") & " " & _unit
						If Not Me._MaxTrip Is Nothing Then
							strMsgText = String.Format(m_Translation.TT.GetText(def.eLabelID.MF_MsgTripLog2), strMinTrip, strMaxTrip)
						Else
							strMsgText = String.Format(m_Translation.TT.GetText(def.eLabelID.MF_MsgTripLog), strMinTrip)
						End If
						DialogBox.Show(strMsgText, DlgStyle_Close, 0, 0)
						Exit Sub
					End If
				End If
				' The new row records the old ID as its parent. Multimedia is read under the old
				' ID before the delete, so it can be attached to the new row.
				_template.ParentID = _template.ID
				_ImagesData = db.DK_BinDat.GetListeMultimedia(_template.ID)
				If Not console.Clouds Is Nothing Then
					_template.Clouds = console.Clouds
				End If
				If Not console.Precipitation Is Nothing Then
					_template.Precipitation = console.Precipitation
				End If
				If Not console.Sight Is Nothing Then
					_template.Sight = console.Sight
				End If
				' Propulsion is recomputed only for entries whose status is not an autolog status.
				If m_Translation.TT.IsAutolog(_template.Status) = False Then
					If _template.Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
						_template.MotorStatus = pViewBesegelung.GetMotorStatus(_template.EngineState)
					Else
						_template.EngineState = GetEngineState()
						_template.MotorStatus = def.eMotorStatus.kA
						For Each _engineState In _template.EngineState
							If _template.MotorStatus = def.eMotorStatus.Motor Then
								Exit For
							Else
								_template.MotorStatus = _engineState.Power
							End If
						Next
					End If
				End If
				' Events marked BeimStart and IsDienstwechsel events keep the stored event, since
				' their frame is locked; all others are read from the console again.
				If _template.LogEvent.Active = def.eActive.BeimStart Or m_Translation.TT.IsDienstwechsel(_template.LogEvent.LabelID) Then
				Else
					_template.LogEvent = GetLogevent()
				End If

				' The old row is deleted only after the new one has been inserted.
				If db.DK_Log.Insert(_template, False) > 0 Then
					db.DK_Log.Delete(_template.ParentID, False)
					If m_Translation.TT.IsDienstwechsel(_template.LogEvent.LabelID) Then
						m_Tools.MainForm.WriteChangedJobs(_lstCrewJobs, _Trip.ID, _template.ID, False)
					End If
					' Routine entries get no set-sail rows.
					If _template.Status <> def.eStatus.Routinebeginn And _template.Status <> def.eStatus.Routine Then
						LogAntrieb(_template)
					End If
					LogBemerkung(_template.ID)
					Dim Logentryimage As Integer = 0
					' Finds the stored picture whose stream equals the one currently shown, so
					' that its ID marks the default picture.
					If console.LogentryImageIndex >= 0 AndAlso console.LogentryImageIndex <= console.LogentryImages.Count - 1 Then
						For Each wb As def.DV_BinDat In pLogPictures
							If wb.Value.Equals(console.LogentryImages(console.LogentryImageIndex)) Then
								Logentryimage = wb.ID
								Exit For
							End If
						Next
					End If
					' Multimedia of the old row is re-inserted under the new ID.
					For Each wb As def.DV_BinDat In _ImagesData
						wb.DefBinDat = Convert.ToInt32(wb.ID = Logentryimage)
						wb.LogID = _template.ID
						db.DK_BinDat.Insert(wb)
					Next
					' Stored pictures still present in the console are re-inserted; removed ones
					' are dropped with the old row.
					For Each wb As def.DV_BinDat In pLogPictures
						If console.LogentryImages.Contains(wb.Value) Then
							wb.DefBinDat = Convert.ToInt32(wb.ID = Logentryimage)
							wb.LogID = _template.ID
							db.DK_BinDat.Insert(wb)
						End If
					Next
					' New images are shrunk to DBMaxSize_kb. One is marked default only when the
					' index points past the stored pictures: with 2 stored and index 3, the image
					' with i = 1 is marked.
					If console.AddedLogentryImages.Count > 0 Then
						For i As Integer = 0 To console.AddedLogentryImages.Count - 1
							Dim wb As New def.DV_BinDat
							If console.LogentryImageIndex > console.LogentryImages.Count - 1 Then
								wb.DefBinDat = Convert.ToInt32(i = (console.LogentryImageIndex - console.LogentryImages.Count))
							End If
							wb.BinType = def.eBinType.Logimage
							wb.LogID = _template.ID
							wb.Value = m_Tools.ShrinkImage(console.AddedLogentryImages(i), m_Tools.DBMaxSize_kb)
							wb.CreateDZ = DateTime.UtcNow
							db.DK_BinDat.Insert(wb)
						Next
					End If

					Dim _FoundTrip As def.DV_TripDetails
					Dim _TripLarge As def.DV_TripDetails
					Dim _NewItem As ListViewItem = Nothing

					For iTrip As Integer = 0 To m_Tools.MainForm.lv_FoundTrips.Items.Count - 1
						_FoundTrip = m_Tools.MainForm.lv_FoundTrips.Items(iTrip).Tag
						If _FoundTrip.ID = _template.Trip.ID Then
							_TripLarge = db.DK_Trips.GetTripDetails(_template.Trip.ID)
							_NewItem = New ListViewItem(m_Translation.TT.convertDateTime(_TripLarge.StartDZ).ToShortDateString)
							_NewItem.Tag = _TripLarge
							Dim Itemstring(4) As String

							Itemstring(0) = _TripLarge.ShipName
							Itemstring(1) = _TripLarge.Revier
							Itemstring(2) = _TripLarge.FromLocation
							Itemstring(3) = _TripLarge.ToLocation
							Itemstring(4) = Math.Round(_TripLarge.TripDistance, 2).ToString & " " & m_Translation.TT.GetText(def.eLabelID.Nm)
							_NewItem.SubItems.AddRange(Itemstring)
							_NewItem.Group = m_Tools.MainForm.lv_FoundTrips.Items(iTrip).Group
							m_Tools.MainForm.lv_FoundTrips.Items.RemoveAt(iTrip)
							m_Tools.MainForm.lv_FoundTrips.Items.Insert(iTrip, _NewItem)
							_NewItem.Selected = True
							Exit For
						End If
					Next
					' Puts the edited entry in place of the old one in the main form's view list,
					' at the same position.
					Dim iSelIndex As Integer = -1

					For i As Integer = 0 To m_Tools.MainForm._lst_LogsToView.Count - 1
						If m_Tools.MainForm._lst_LogsToView(i).ID = _template.ParentID Then
							iSelIndex = i
							Exit For
						End If
					Next
					If iSelIndex > -1 Then
						m_Tools.MainForm._lst_LogsToView.RemoveAt(iSelIndex)
						m_Tools.MainForm._lst_LogsToView.Insert(iSelIndex, _template)
					End If
					m_Tools.MainForm.ReviewEntry(_template)
					' The entry list is filled anew from the selected trips (Mono raises no selection change when the
					' trip row is removed above), so the new entry is there to select.
					m_Tools.MainForm.RefreshLogEntries()
					For Each itm As ListViewItem In m_Tools.MainForm.lv_Logentries.Items
						If CType(itm.Tag, def.DC_LogDetails).ID = _template.ID Then
							itm.Selected = True
							Exit For
						End If
					Next
					Call m_main1.HighlightSelectedItems(m_Tools.MainForm.lv_FoundTrips)
					Me.Close()
				End If

			End If
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Turns the motor view's selection into engine states; a revolution count above zero means
	''' Motor, otherwise Aus. No selection gives an empty list.
	''' </summary>
	Private Function GetEngineState() As List(Of def.DC_EngineState)
		Dim __result As New List(Of def.DC_EngineState)
		Dim _SelectedEngines As List(Of Classes.TMotorDetail) = pViewMotorisierung.GetSelectedItems

		If _SelectedEngines.Count > 0 Then
			For Each _selItem As Classes.TMotorDetail In _SelectedEngines
				Dim _engineState As New def.DC_EngineState

				_engineState.Engine = _selItem.Motor
				_engineState.OilPressure = _selItem.OilPressure
				_engineState.RevCount = _selItem.RevCount
				If _engineState.RevCount > 0 Then
					_engineState.Power = def.eMotorStatus.Motor
				Else
					_engineState.Power = def.eMotorStatus.Aus
				End If

				__result.Add(_engineState)
			Next
		End If
		Return __result
	End Function

	''' <summary>
	''' Only sailing ships get set-sail rows; engine states travel with the template itself.
	''' </summary>
	Private Sub LogAntrieb(ByVal Log As def.DV_Log)
		If Log.Trip.Ship.TypeOfDrive = def.eAntriebsArt.Segel Then
			LogBesegelung(Log)
		End If
	End Sub

	''' <summary>
	''' Inserts one set-sail row per sail status that the sail view reports, keyed to the entry's
	''' ID; a Nothing result writes no rows.
	''' </summary>
	Private Sub LogBesegelung(ByVal Log As def.DV_Log)
		Dim __result As List(Of Classes.TSailDetail) = pViewBesegelung.GetSegelStatus

		If Not IsNothing(__result) Then
			Dim _setSail As def.DV_SetSail

			For cnt As Integer = 0 To __result.Count - 1
				_setSail = Nothing
				_setSail.LogID = Log.ID
				_setSail.Sail = __result(cnt).Sail
				_setSail.SailPosID = __result(cnt).SailPos
				_setSail.SailPosPercent = __result(cnt).SailPosPercent
				db.DK_SetSails.Insert(_setSail)
			Next
		End If
	End Sub

	''' <summary>
	''' Inserts the trimmed comment box text with a UTC time on every save, whether or not the box
	''' holds text.
	''' </summary>
	Private Sub LogBemerkung(ByVal LogID As Integer)
		Dim _Comment As def.DV_Comment

		_Comment = Nothing
		_Comment.Comment = m_Tools.myTrim(console.Comment)
		_Comment.LogID = _template.ID
		_Comment.CreateDZ = DateTime.UtcNow
		db.DK_Comment.Insert(_Comment)
	End Sub
#End Region

	''' <summary>
	''' The hemisphere suffix comes from the checked menu item, so the displayed text follows the
	''' menu and not the sign of the value.
	''' </summary>
	Private Function FormatLatitude(value As Double) As String
		Dim zusatz As String = String.Empty

		If it_PosLat_S.Checked Then
			zusatz = m_Translation.TT.GetText(eLabelID.South)
		Else
			zusatz = m_Translation.TT.GetText(eLabelID.North)
		End If

		Return m_Tools.FormatLatitude(value, zusatz)
	End Function

	''' <summary>
	''' Same as FormatLatitude, but for East and West.
	''' </summary>
	Private Function FormatLongitude(value As Double) As String
		Dim zusatz As String = String.Empty

		If it_PosLon_W.Checked Then
			zusatz = m_Translation.TT.GetText(eLabelID.West)
		Else
			zusatz = m_Translation.TT.GetText(eLabelID.East)
		End If

		Return m_Tools.FormatLongitude(value, zusatz)
	End Function

End Class
