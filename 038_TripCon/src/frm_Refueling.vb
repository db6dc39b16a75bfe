' Records fuel fills for one ship and lists them with a consumption per engine hour. The
' constructor takes the ship and prefills the engine-hours field from its first engine. On Shown,
' the captions are translated and the list is built from the database. Save inserts a record built
' from the input fields, Delete removes the selected rows after confirmation, and both rebuild the
' list. Each list row carries its record in Tag, which Delete reads back.
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def

Public Class frm_Refueling
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Confirmation style for deleting; it is only set in TranslateForm, so it is filled once the
    ''' form has been shown.
    ''' </summary>
    Private DlgStyle_DeleteOrNot As TripCon.Classes.DialogStyle

    ''' <summary>
    ''' Ship whose refuelings are loaded, saved and reported; set once by the constructor.
    ''' </summary>
    Private _ship As DC_Ship

    Public Sub New(ship As DC_Ship)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _ship = ship

        ' Cleared first so a ship without engines leaves the field empty; otherwise only the first
        ' engine's hours are used, matching the EngineID chosen in Save.
        Me.il_HoursOfMotoring.Value = Nothing
        If _ship.Engines.Count > 0 Then
            Me.il_HoursOfMotoring.Value = CDbl(_ship.Engines(0).Engine.MotorHours)
        End If

    End Sub

    Private Sub frm_Refueling_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub frm_Refueling_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Done on Shown because the Load handler is empty.
        Call TranslateForm()

        Call FillRefuelOverview()

    End Sub

    Private Sub TranslateForm()

        Me.DlgStyle_DeleteOrNot = m_Tools.MainForm.Get_DlgStyle_DelOrNot(Me)

        Me.Text = TT.GetText(eLabelID.lid_RefuelingTitle)
        Me.gbx_RefuelOverview.Text = TT.GetText(eLabelID.lid_RefuelingOverview)
        Me.col_Date.Text = TT.GetText(eLabelID.lid_RefuelDate)
        Me.col_Time.Text = TT.GetText(eLabelID.lid_RefuelTime)
        Me.col_Quantity.Text = TT.GetText(eLabelID.lid_RefuelQuantity)
        Me.col_FullUp.Text = TT.GetText(eLabelID.lid_RefuelFulUp)
        Me.col_Average.Text = TT.GetText(eLabelID.lid_RefuelAVGConsumption)
        Me.col_HoursOfMotoring.Text = TT.GetText(eLabelID.lid_RefuelAT_MotorStunden)
        Me.gbx_Refueling.Text = TT.GetText(eLabelID.lid_RefuelData)
        Me.btn_CreateReport.Text = TT.GetText(eLabelID.lid_ButtonPrintReport)
        Me.btn_Delete.Text = TT.GetText(eLabelID.lid_ButtonDelete)
        Me.btn_Save.Text = TT.GetText(eLabelID.lid_ButtonSave)
        Me.lbl_Quantity.Text = TT.GetText(eLabelID.lid_RefuelQuantity)
        Me.lbl_HoursOfMotoring.Text = TT.GetText(eLabelID.lid_RefuelAT_MotorStunden)
        Me.btn_Close.Text = TT.GetText(eLabelID.lid_ButtonOK)
        Me.chk_FullUp.Text = TT.GetText(eLabelID.lid_RefuelFulUp)

    End Sub

    ''' <summary>
    ''' Quantities are summed from one full fill to the next, and at each full fill that sum is
    ''' divided by the engine hours since the previous full fill. Example: full at 100 h, then 20 l
    ''' not full, then 30 l full at 110 h gives 50 / 10 = 5.0 per hour. The 100 h fill's own
    ''' quantity is not counted, and the first full fill shows no average because lastMotorHours is
    ''' still 0. The result depends on the order GetListeRefueling returns.
    ''' </summary>
    Private Sub FillRefuelOverview()

        Me.lv_RefuelOverview.Items.Clear()

        Dim myRefuelList As List(Of DC_Refueling) = db.DK_Refueling.GetListeRefueling(_ship.ID)

        Dim hItem As ListViewItem

        Dim refuelings As String = String.Empty

        Dim avgFuel As String = String.Empty

        Dim lastMotorHours As Decimal = 0D

        Dim sumFuel As Decimal = 0D

        Dim txtQuantity As String = TT.GetText(eLabelID.lid_UnitLitre) ' "ltr"
        Dim txtHoursOfMotoring As String = TT.GetText(eLabelID.lid_UnitHour) ' "h"

        For Each ref In myRefuelList

            avgFuel = ""

            sumFuel = sumFuel + ref.Quantity

            If ref.FullUp Then

                If lastMotorHours > 0 Then

                    Dim MotorHours As Decimal = ref.HoursOfMotoring - lastMotorHours

                    ' An unchanged or lower hour counter leaves the average empty instead of
                    ' dividing by zero or a negative span; the sum is still reset below.
                    If MotorHours > 0 Then

                        avgFuel = String.Format("{0:0.0} {1}/{2}", sumFuel / MotorHours, txtQuantity, txtHoursOfMotoring)

                    End If

                End If

                lastMotorHours = ref.HoursOfMotoring

                sumFuel = 0D

            End If

            ' Datum
            hItem = New ListViewItem(ref.TimeOfRefuel.ToShortDateString())
            ' Zeit
            hItem.SubItems.Add(New ListViewItem.ListViewSubItem(hItem, TT.convertDateTime(ref.TimeOfRefuel).ToShortTimeString()))
            refuelings = String.Format("{0} {1}", ref.Quantity, TT.GetText(eLabelID.lid_UnitLitre))
            hItem.SubItems.Add(New ListViewItem.ListViewSubItem(hItem, refuelings))
            ' Marks full fills with "x"; other rows stay blank.
            hItem.SubItems.Add(New ListViewItem.ListViewSubItem(hItem, m_Tools.IIf(Of String)(ref.FullUp = True, "x", String.Empty)))
            hItem.SubItems.Add(New ListViewItem.ListViewSubItem(hItem, avgFuel))
            hItem.SubItems.Add(New ListViewItem.ListViewSubItem(hItem, String.Format("{0:0.0}", ref.HoursOfMotoring)))
            ' Delete reads the record back from Tag, and Insert(0) puts the last record processed
            ' at the top.
            hItem.Tag = ref
            Me.lv_RefuelOverview.Items.Insert(0, hItem)


        Next

    End Sub

    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click

        Dim quantity As Decimal = 0

        ' Nothing is saved when the quantity is empty or not positive; engine hours may be empty
        ' and are then stored as 0.
        If Me.il_Quantity.Value.HasValue Then

            quantity = CDec(Me.il_Quantity.Value.Value)

        Else
            Exit Sub
        End If

        If quantity <= 0 Then
            Exit Sub
        End If

        ' Date from the date picker plus the time of day from the time picker.
        Dim timeRefuel As DateTime = Me.dtp_Date.Value.Date.AddTicks(Me.dtp_Time.Value.TimeOfDay.Ticks)

        Dim hoursOfMotoring As Decimal = 0

        If Me.il_HoursOfMotoring.Value.HasValue Then

            hoursOfMotoring = CDec(Me.il_HoursOfMotoring.Value.Value)

        End If

        Dim fullUp As Boolean = Me.chk_FullUp.Checked

        Dim refuel As DC_Refueling = New DC_Refueling

        ' Stays 0 when the ship has no engines.
        refuel.EngineID = 0
        If _ship.Engines.Count > 0 Then
            refuel.EngineID = _ship.Engines(0).Engine.ID
        End If

        refuel.FullUp = fullUp

        refuel.HoursOfMotoring = hoursOfMotoring

        refuel.Quantity = quantity

        refuel.ShipID = _ship.ID

        refuel.TimeOfRefuel = timeRefuel

        Dim p_ID As Integer = db.DK_Refueling.Insert(refuel)

        ' Only a positive returned ID counts as success; just the quantity is reset, so date, time
        ' and hours stay for the next entry.
        If p_ID > 0 Then

            Me.il_Quantity.Value = 0

            ' Übersicht neu laden
            Call FillRefuelOverview()

        End If

    End Sub

    Private Sub btn_Delete_Click(sender As System.Object, e As System.EventArgs) Handles btn_Delete.Click

        Dim delIDList As New List(Of Integer)

        ' Collects the IDs of every selected row; with no selection nothing is asked or deleted.
        For Each item As ListViewItem In Me.lv_RefuelOverview.SelectedItems

            Dim p As DC_Refueling = CType(item.Tag, DC_Refueling)

            delIDList.Add(p.ID)

        Next

        If delIDList.Count > 0 Then

            Dim p_Msg As String = String.Format(TT.GetText(eLabelID.p027_Msg_DeleteRefuelings), delIDList.Count)

            If TripCon.Classes.DialogBox.Show(p_Msg, Me.DlgStyle_DeleteOrNot, 0, 0) = MsgBoxResult.Ok Then

                ' The list is reloaded only when the delete reports at least one affected row.
                If db.DK_Refueling.Delete(delIDList) > 0 Then
                    Call FillRefuelOverview()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the fuel report dialog modally for this ship, centred on this form, and disposes it
    ''' after it closes.
    ''' </summary>
    Private Sub btn_CreateReport_Click(sender As System.Object, e As System.EventArgs) Handles btn_CreateReport.Click
        Dim frmRptDlg = New frm_QuestRptFuelReport()


        frmRptDlg.Owner = Me
        frmRptDlg._ShipID = _ship.ID
        frmRptDlg.StartPosition = FormStartPosition.Manual
        ' Formular mittig zum aufrufenden Formular positionieren
        frmRptDlg.Location = m_Tools.GetLocationToCenterForm(frmRptDlg)
        frmRptDlg.ShowDialog(Me)
        m_main1.DisposeObject(frmRptDlg)
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
