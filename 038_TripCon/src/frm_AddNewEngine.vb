' Collects a new engine's description and its oil-pressure and rev-counter maximum and step
' values, then inserts them as an active engine record through db.DK_Engine. After each insert it
' asks the form held in ParamForm to reload its engine list. It then either stays open for the
' next entry or closes when ExitAfterSave is set. Enter moves focus through the fields in a fixed
' order, and the first click into the description box selects its text.
Imports OBLEVIO.DBConnector.def
Public Class frm_AddNewEngine

  ''' <summary>
  ''' When False the form stays open after each save, so several engines can be entered in a row.
  ''' </summary>
  Friend ExitAfterSave As Boolean = False
  ''' <summary>
  ''' Only frmParameter2 and frmSchiffe2 instances are refreshed after a save; any other form, or
  ''' Nothing, gets no refresh because TypeOf on Nothing is False.
  ''' </summary>
  Friend ParamForm As Form
  Private Sub frm_AddNewEngine_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Closing never destroys the form, it only hides it, so the caller can show the same instance
    ' again with its ParamForm and ExitAfterSave settings kept.
    ' A modal close goes ahead (it keeps the instance as well), so the windows ShowDialog disabled
    ' are enabled again.
    e.Cancel = Not Modal
    Me.Hide()
  End Sub

  Private Sub frm_AddNewEngine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F1 Then
      OpenHelpFile(m_Tools.eHelpContext.FirstPage)
    ElseIf e.KeyCode = Keys.Enter Then
      ' Enter from the rev-counter step field only moves focus to the save button; it does not
      ' save.
      If (edt_Bezeichnung.Focused = True) Then
        Me.edt_OilPressureMax.Focus()
      ElseIf (edt_OilPressureMax.Focused) Then
        Me.edt_OilPressureStep.Focus()
      ElseIf (edt_OilPressureStep.Focused) Then
        Me.edt_RevCounterMax.Focus()
      ElseIf (edt_RevCounterMax.Focused) Then
        Me.edt_RevCounterStep.Focus()
      ElseIf (edt_RevCounterStep.Focused) Then
        Me.btn_AddMotor.Focus()
      End If

    End If
  End Sub

  Private Sub frm_AddNewEngine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    TranslateGUI()
  End Sub

  Private Sub TranslateGUI()
    Label1.Text = TT.GetText(eLabelID.Gen_Maximal)
    Label2.Text = TT.GetText(eLabelID.Gen_Step)
    lbl_RevCount.Text = TT.GetText(eLabelID.AntriebFrm_Drehzahl)
    lbl_OilPressureMax.Text = TT.GetText(eLabelID.Gen_Maximal)
    lbl_OilPressureStep.Text = TT.GetText(eLabelID.Gen_Step)
    lbl_OilPressure.Text = TT.GetText(eLabelID.AntriebFrm_Oeldruck)
    Label3.Text = TT.GetText(eLabelID.AntriebFrm_Bezeichnung)
    btn_AddMotor.Text = TT.GetText(eLabelID.Gen_Speichern)
    Button1.Text = TT.GetText(eLabelID.Gen_Abbruch)
    Me.Text = TT.GetText(eLabelID.VehicleForm_EngineAdd_Title)
    Me.edt_RevCounterStep.UnitText = TT.GetText(eLabelID.Gen_UnitRPM)
    Me.edt_RevCounterMax.UnitText = TT.GetText(eLabelID.Gen_UnitRPM)
    Me.edt_OilPressureStep.UnitText = TT.GetText(eLabelID.Gen_UnitPressureBar)
    Me.edt_OilPressureMax.UnitText = TT.GetText(eLabelID.Gen_UnitPressureBar)
  End Sub
  Private Sub btn_AddMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddMotor.Click

    ' Only the description is checked: a blank one returns focus to it and nothing is saved, while
    ' the numeric editors are taken as they stand.
    If myTrim(edt_Bezeichnung.Text) = "" Then
      edt_Bezeichnung.Focus()
      Exit Sub
    End If

    Dim dcEngine As New DC_Engine
    dcEngine.Comment = edt_Bezeichnung.Text
    dcEngine.Active = eActive.Activated
    dcEngine.OilPressure = New DC_MiniMaxi
    ' CInt rounds the maximum to an integer with banker's rounding, so 7.5 becomes 8 and 6.5
    ' becomes 6, while Step keeps its decimals through CDec.
    dcEngine.OilPressure.Maxi = CInt(edt_OilPressureMax.Value)
    dcEngine.OilPressure.Step = CDec(edt_OilPressureStep.Value)
    dcEngine.RevCounter = New DC_MiniMaxi
    dcEngine.RevCounter.Maxi = CInt(edt_RevCounterMax.Value)
    dcEngine.RevCounter.Step = CDec(edt_RevCounterStep.Value)
    db.DK_Engine.Insert(dcEngine, True)
    ' Clearing and refocusing before the owner refresh leaves the form ready for the next engine
    ' when it stays open.
    edt_Bezeichnung.Text = ""
    edt_Bezeichnung.Focus()

    If TypeOf (ParamForm) Is frmParameter2 Then
      CType(ParamForm, frmParameter2).FillAntrieb(33)
    ElseIf TypeOf (ParamForm) Is frmSchiffe2 Then
      CType(ParamForm, frmSchiffe2).InitAntrieb("frm_AddNewEngine")
    End If

    If Me.ExitAfterSave Then
      Me.Close()
    End If
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Me.Close()
  End Sub


  Private FocusedObject As Object


  Private Sub Handle_TextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_Bezeichnung.Click
    'Handle the text box control when user clicks. This function
    ' will make the text box value editable by first click.

    If Not sender Is Nothing Then
      ' FocusedObject remembers the box already selected, so only the first click after entering
      ' selects all and later clicks place the caret normally.
      If Not sender.Equals(FocusedObject) Then
        CType(sender, System.Windows.Forms.TextBox).SelectAll() 'Select the whole text for replacing

        FocusedObject = sender
      End If
    End If
  End Sub
  Private Sub Handle_TextLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edt_Bezeichnung.Leave
    ' Resetting on Leave makes the next click back into the box select all again.
    FocusedObject = Nothing
  End Sub
End Class
