' Ends the currently open trip. On load, the open trip's ID is read from config, the start and
' destination fields are filled, and the pLSTankVol grid is built with tank rows and engine-hour
' rows. The engine hours shown at load are kept as a baseline, so that InputError rejects end
' values below them. btn_EndTrip_Click validates the input and writes the destination, max speed,
' end time and engine hours to the trip. It then clears the open trip from config, stores the end
' tank volumes and resets the main form.
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes

Public Class frm_TripConclude
    ''' <summary>
    ''' Grid holding the tank volume rows and engine-hour rows; it is filled by InitEndTrip,
    ''' compared against by InputError and read back when saving.
    ''' </summary>
    Private pLSTankVol As New LSTankVol

    Private Enum eVolArt
        Feces
        Fuel
        Water
    End Enum

    ''' <summary>
    ''' Snapshot of the engine rows taken right after they are built; stays empty when no trip is
    ''' open or the ship has no engines, so the hour check in InputError then does nothing.
    ''' </summary>
    Dim _Motorstunden_Start As New List(Of DC_Engine)
    ''' <summary>
    ''' Last text box that received SelectAll, so a second click on the same box can place the caret
    ''' instead of reselecting.
    ''' </summary>
    Dim FocusedObject As Object

    Private Sub frmEndTrip_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub


    Private Sub frmEndTrip_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TranslateGUI()
        InitEndTrip()
        pnl_Tanks.Controls.Add(pLSTankVol)
        InitBackColor()
    End Sub


    Private Sub TranslateGUI()
        lbl_ZielOrt.Text = TT.GetText(eLabelID.EndTrip_toLocation)
        lbl_StartOrt.Text = TT.GetText(eLabelID.EndTrip_FromLocation)
        btn_Close.Text = TT.GetText(eLabelID.btn_Cancel)
        btn_EndTrip.Text = TT.GetText(eLabelID.EndTrip_btnEndTrip)
        Me.Text = TT.GetText(eLabelID.EndTrip_btnEndTrip)
    End Sub

    Private Sub InitEndTrip()
        Dim AktTripID As Integer = db.DK_Config.GetConfig(TConfig.OpenTrip).I
        Dim HasContent As Boolean = False

        If AktTripID > 0 Then
            Dim AktTrip As DV_Trip = db.DK_Trips.GetTrip(AktTripID)

            ' Appends the trip's start time to the existing label text, formatted as
            ' day.month.year hour:minute.
            lbl_StartOrt.Text &= String.Format(" ({0})", Format(TT.convertDateTime(AktTrip.FromDZ), "dd.MM.yyyy HH:mm"))
            edt_Startort.Text = AktTrip.FromLocation
            edt_Zielort.Text = AktTrip.ToLocation

            Dim ImgTankArt As Bitmap = Nothing

            Dim lTankTyp As List(Of DV_Reservoir) = db.DK_Reservoir.GetListeReservoirByShip(AktTrip.Ship.ID)

            If lTankTyp.Count > 0 Then
                pLSTankVol.AddTankHeader()

                ' Beschriftung der Futter/Wasser-Buttons als Tanks
                For i As Integer = 0 To lTankTyp.Count - 1
                    ' Only black water, fuel and blue water reservoirs get a row, using button
                    ' images 4, 3 and 2 respectively; other reservoir types are skipped.
                    Select Case lTankTyp(i).ResType.LabelID
                        Case eLabelID.ResType_blackWater, eLabelID.ResType_fuel, eLabelID.ResType_blueWater
                            Select Case lTankTyp(i).ResType.LabelID
                                Case eLabelID.ResType_blackWater
                                    ImgTankArt = ButtonPics.Images(4)
                                Case eLabelID.ResType_fuel
                                    ImgTankArt = ButtonPics.Images(3)
                                Case eLabelID.ResType_blueWater
                                    ImgTankArt = ButtonPics.Images(2)
                            End Select

                            pLSTankVol.AddTank(lTankTyp(i), ImgTankArt)

                            ' Evtl. vorhandenen Anfangswert für Tank aus DB setzen
                            Dim Tankvol As Integer = db.DK_Reservoir.GetVolStart(lTankTyp(i).ID, AktTrip.ID)
                            ' Only a stored start volume of zero or more is put into the row; a
                            ' negative result leaves the row as AddTank created it.
                            If Tankvol >= 0 Then
                                pLSTankVol.SetTankItem(lTankTyp(i).ID, Tankvol)
                            End If
                    End Select
                Next
                ' Set whenever the ship has any reservoir, even if none matched the three types,
                ' so the separator line below is then still drawn.
                HasContent = True
            End If

            Dim Motorstunden As Dictionary(Of Integer, Decimal)
            ' Calculated hours for this trip, keyed by engine ID.
            Motorstunden = db.DK_Trips.CalculateHoursOfMotoring(AktTrip.ID)

            If db.DK_ShipEngine.GetListeShipEngines(AktTrip.Ship.ID, AktTrip.ID).Count > 0 Then
                If HasContent Then
                    pLSTankVol.AddLine()
                End If
                ' Motorstunden ins Grid (Anfangsstand aus Tabelle DC_HoursOfMotoring, Endstand aus der Berechnung
                pLSTankVol.AddMotorHeader()
                Dim motorStundenEnde As Decimal?
                For Each EngineStart As DC_HoursOfMotoring In AktTrip.MotorHoursOnStart
                    motorStundenEnde = Nothing
                    If Motorstunden.ContainsKey(EngineStart.Engine.ID) Then
                        ' End reading is the calculated trip hours plus the engine's stored hours,
                        ' e.g. 1200.5 stored plus 3.5 calculated gives 1204.0; engines missing
                        ' from the dictionary get Nothing.
                        motorStundenEnde = Motorstunden(EngineStart.Engine.ID) + EngineStart.Engine.MotorHours
                    End If
                    pLSTankVol.AddMotor(EngineStart.Engine, motorStundenEnde, ButtonPics.Images(5))
                Next

                ' Baseline for InputError, read back from the grid rather than from the trip.
                _Motorstunden_Start = pLSTankVol.GetMotorstunden
            End If

        Else
            ' Kein Trip geöffnet - alles löschen
            edt_Startort.Text = ""
            edt_Zielort.Text = ""
        End If
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Function InputError() As Boolean
        Dim ErrorState As Boolean = False
        Dim msg As String = String.Empty
        Dim Meldung As New System.Text.StringBuilder

        ' Zielort gefüllt und gültige Zeichen nach Windows-Dateinamenskonvention
        If (myTrim(edt_Zielort.Text) = "") Then
            msg = TT.GetText(eLabelID.EndTrip_Err_FromLocationEmpty)
            Err.SetError(edt_Zielort, msg)
            Meldung.AppendLine(msg)
            ErrorState = True
        ElseIf (Not IsValidFilename(myTrim(edt_Zielort.Text))) Then
            msg = String.Format(TT.GetText(eLabelID.EndTrip_Err_Invalid_Characters), "\/:*?""<>|")
            Err.SetError(edt_Zielort, msg)
            Meldung.AppendLine(msg)
            ErrorState = True
        Else
            Err.SetError(edt_Zielort, "")
        End If

        ' Matches each baseline engine to its current row by ID; Exit For leaves the inner loop
        ' once the match is handled. An end value equal to the start passes, and only a lower one
        ' is an error.
        For Each motorstunden_start As DC_Engine In _Motorstunden_Start
            For Each motorstunden_end As DC_Engine In pLSTankVol.GetMotorstunden
                If motorstunden_end.ID = motorstunden_start.ID Then
                    Dim c As Control = pLSTankVol.GetMotorstundenControl(motorstunden_start.ID)
                    If c IsNot Nothing Then
                        If motorstunden_start.MotorHours > motorstunden_end.MotorHours Then
                            msg = TT.GetText(eLabelID.Err_EndHour_MustHetHigher_Than_StartPoint)
                            Err.SetError(c, msg)
                            Meldung.AppendLine(msg)
                            ErrorState = True
                            Exit For
                        Else
                            Err.SetError(c, "")
                            Exit For
                        End If
                    End If
                End If
            Next
        Next

        ' All messages are collected and shown together in one dialog.
        If Meldung.Length > 0 Then
            Dim MsgForm As DialogStyle = MainForm.Get_DlgStyle_Close(Me)
            DialogBox.Show(Meldung.ToString, MsgForm, 0, 0)
        End If

        Return ErrorState
    End Function

    Private Sub btn_EndTrip_Click(sender As System.Object, e As System.EventArgs) Handles btn_EndTrip.Click
        ' Trip beenden:
        ' alle Werte prüfen
        ' die eingegebenen Müllmengen speichern
        ' den Trip beenden

        If (InputError()) Then
            Exit Sub
        End If

        ' The trip is re-read from the database via the config's open trip ID rather than reused
        ' from load.
        Dim aktConfig As DV_Config = db.DK_Config.GetConfig(TConfig.OpenTrip)
        Dim aktTrip As DV_Trip = db.DK_Trips.GetTrip(aktConfig.I)

        aktTrip.ToLocation = myTrim(edt_Zielort.Text)

        ' Evtl. neue Werte für Höchstgeschwindigkeit speichern
        If MainForm.MaxSpeed.IsAvailable Then
            aktTrip.MaxSpeed = db.DK_MaxSpeed.Insert(MainForm.MaxSpeed, aktTrip.ID)
        End If

        ' Etappenende eintragen
        aktTrip.ToDZ = DateTime.UtcNow

        ' Must follow setting ToDZ, because GetHoursOfMotoring stamps each new record with that
        ' end time.
        aktTrip.HoursOfMotoring = GetHoursOfMotoring(aktTrip)

        ' Each step runs only if the previous update changed a row: the trip first, then config,
        ' then tank volumes and the main form reset; if either update fails, the form stays open.
        If db.DK_Trips.Update(aktTrip) > 0 Then
            'Datensatz in Config löschen
            aktConfig.F = aktConfig.I
            aktConfig.I = 0
            If db.DK_Config.Update(aktConfig) > 0 Then
                ' Endmengen der Reservoirs in DB eintragen
                SetTankVol(aktTrip)
                ' alle Daten in Mainform zurücksetzen
                MainForm._ActiveTrip = New DV_Trip
                MainForm.SetTripState(False)
                MainForm.InitSearchTrip()
                ' Passes the ID and the saved engine-hour list on to the main form.
                MainForm.SetMotorHours(aktTrip.ID, aktTrip.HoursOfMotoring)
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns a new updated list of HoursOfMotoring for the given Trip.
    ''' </summary>
    Private Function GetHoursOfMotoring(Trip As DV_Trip) As List(Of DC_HoursOfMotoring)
        ' New entries are appended directly to the list returned by MotorHoursOnStart; no separate
        ' list is built here.
        Dim EngineMotorTime As List(Of DC_HoursOfMotoring) = Trip.MotorHoursOnStart
        For Each Engine As DC_Engine In pLSTankVol.GetMotorstunden
            Dim EngineMotor As New DC_HoursOfMotoring
            EngineMotor.Engine = Engine
            EngineMotor.HoursOfMotoring = Engine.MotorHours
            ' Each end record gets the trip end time that btn_EndTrip_Click set just before the
            ' call.
            EngineMotor.CreateDZ = Trip.ToDZ
            EngineMotorTime.Add(EngineMotor)
        Next
        Return EngineMotorTime
    End Function

    Private Sub SetTankVol(obj As DV_Trip)
        Dim TankVol As List(Of TTankVolDetail) = pLSTankVol.GetTankItems
        ' Skips saving when the grid returns no list; each item is written as an end volume for
        ' its tank and this trip.
        If Not IsNothing(TankVol) Then
            For i As Integer = 0 To TankVol.Count - 1
                db.DK_Reservoir.UpdateVolEnd(TankVol(i).Tank.ID, obj.ID, TankVol(i).Volume)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Für die Professional Renderer-Redzierung notwendig
    ''' </summary>
    Private Sub InitBackColor()
        Dim c As Color

        ' Panel background follows the professional renderer's image margin color, so it matches
        ' the toolstrip look; it is reapplied when system colors change.
        c = ProfessionalColors.ImageMarginGradientMiddle
        pnl_Tanks.BackColor = c
    End Sub

    ''' <summary>
    ''' Als Referenz für die Anpassung der Farbinit
    ''' </summary>
    Private Sub frmEndTrip_SystemColorsChanged(sender As Object, e As System.EventArgs) Handles MyBase.SystemColorsChanged
        InitBackColor()
    End Sub

    Private Sub Handle_TextClick(ByVal sender As Object, ByVal e As EventArgs) Handles edt_Startort.Click, edt_Zielort.Click
        ' The first click on a text box selects all of its text; further clicks on the same box
        ' leave the selection alone until the other box is clicked.
        If sender IsNot Nothing AndAlso Not sender.Equals(FocusedObject) Then
            DirectCast(sender, System.Windows.Forms.TextBox).SelectAll()
            FocusedObject = sender
        End If
    End Sub
End Class
