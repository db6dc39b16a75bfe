Option Explicit On
Option Strict On
Imports TripconConsole
Imports System.Windows.Forms
Imports OBLEVIO.CommonDefinitions
Imports OBLEVIO.DBConnector.def
Imports TripCon.Classes
Imports OBLEVIO.NMEA0183
Imports OBLEVIO.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Autolog controls from the config rows. Without the Autolog license the tab is
    ''' removed and nothing is loaded, so none of the later handlers on this tab can fire from user
    ''' input.
    ''' </summary>
    Private Sub InitAutoLog()
        If Not m_Tools.lic.AllowAutolog Then
            TabControl1.TabPages.Remove(tab_Autolog)
            Return
        End If
        ' Setting Checked and SelectedIndex below raises the CheckedChanged and
        ' SelectedIndexChanged handlers; this flag makes them skip their database writes and NMEA
        ' warnings until loading is done.
        _InitializingAL = True
        Dim V As DV_Config

        V = db.DK_Config.GetConfig(TConfig.Autolog)
        ' The license is checked again here, so a stored 1 does not turn Autolog on without the
        ' license.
        chk_AutoLog.Checked = (V.I = 1) And m_Tools.lic.AllowAutolog

        V = db.DK_Config.GetConfig(TConfig.AddPicToEachEntry)
        m_Tools.AddPicToEachEntry = V.I = 1

        V = db.DK_Config.GetConfig(TConfig.ALIntervall)
        If V.I > 0 Then
            chk_ALInterval.Checked = True
            _StartALIntervall = CInt(V.F)
            If _StartALIntervall < 1 Then _StartALIntervall = 15
            If _StartALIntervall > 30 Then
                lst_ALIntervall.SelectedIndex = 0
            ElseIf _StartALIntervall > 15 Then
                lst_ALIntervall.SelectedIndex = 1
            Else
                lst_ALIntervall.SelectedIndex = 2
            End If
        Else
            ' When the flag is 0, the list selection and _StartALIntervall are left as they were.
            chk_ALInterval.Checked = False
        End If

        V = db.DK_Config.GetConfig(TConfig.ALDepthSurface)
        ' The depth and speed-delay rows are applied only when they exist (ID > 0). The other rows
        ' are applied without this check.
        If V.ID > 0 Then
            chk_ALWassertiefe.Checked = (V.I = 1)
            edt_ALWassertiefe.Value = V.F
            ' The pInitAL_* fields hold the last accepted value of each edit box. The Leave
            ' handlers restore this value when the user enters zero or less.
            pInitAL_Wassertiefe = edt_ALWassertiefe.Value
        End If
        V = db.DK_Config.GetConfig(TConfig.ALGroundSpeed)
        chk_ALGroundSpeed.Checked = (V.I = 1)
        edt_ALGroundSpeed.Value = V.F
        pInitAL_GroundSpeed = edt_ALGroundSpeed.Value

        V = db.DK_Config.GetConfig(TConfig.ALWaterSpeed)
        chk_ALWaterSpeed.Checked = (V.I = 1)
        edt_ALWaterSpeed.Value = V.F
        pInitAL_WaterSpeed = edt_ALWaterSpeed.Value

        V = db.DK_Config.GetConfig(TConfig.ALChangeCourse)
        chk_ALChangeCourse.Checked = (V.I = 1)
        edt_ALChangeCourse.Value = V.F
        pInitAL_ChangeCourse = edt_ALChangeCourse.Value

        V = db.DK_Config.GetConfig(TConfig.ALDistanz)
        chk_ALDistanz.Checked = (V.I = 1)
        edt_ALDistanz.Value = V.F
        pInitAL_Distanz = edt_ALDistanz.Value

        V = db.DK_Config.GetConfig(TConfig.ALSpeedDelay)
        If V.ID > 0 Then
            chk_ALSpeedDelay.Checked = (V.I = 1)
            ' The delay is stored one-based in F, and the list index is zero-based. For example, F
            ' = 3 selects index 2, and F = 0 or a negative value selects index 0.
            lst_ALSpeedDelay.SelectedIndex = m_Tools.IIf(V.F > 0, CInt(V.F) - 1, 0)
            pInitAL_SpeedDelay = lst_ALSpeedDelay.SelectedIndex + 1
        End If
        V = db.DK_Config.GetConfig(TConfig.ALRemoteFoto)
        chk_ALRemoteFoto.Checked = (V.I = 1) And m_Tools.lic.AllowMultimedia

        V = db.DK_Config.GetConfig(TConfig.KursWerteMitteln)
        chk_KursMitteln.Checked = V.I > 0
        Dim idx As Int32 = 0
        ' TryParse leaves idx at 0 when S is not a number. An index past the end of the list also
        ' falls back to the first entry.
        Int32.TryParse(V.S, idx)
        If idx <= lst_TimeMittel.Items.Count - 1 Then
            lst_TimeMittel.SelectedIndex = idx
        Else
            lst_TimeMittel.SelectedIndex = 0
        End If

        _InitializingAL = False
    End Sub

    ''' <summary>
    ''' Saves the master Autolog switch. Autolog cannot be switched on unless at least one trigger
    ''' is checked.
    ''' </summary>
    Private Sub chk_AutoLog_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AutoLog.CheckedChanged
        If Not _InitializingAL Then
            If chk_AutoLog.CheckState = CheckState.Checked Then
                If Not TestAutolog() Then
                    ' Setting CheckState here raises this handler again, and that inner call
                    ' stores 0. The outer call then stores 0 as well, before the message is shown.
                    chk_AutoLog.CheckState = CheckState.Unchecked
                    DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoAutologSpecified), DlgStyle_Close, 0, 0)
                End If
            End If
            Dim V As DV_Config
            V = db.DK_Config.GetConfig(TConfig.Autolog)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_AutoLog.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                ' A missing config row is only reported; the check box keeps the state the user
                ' chose.
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.Autolog))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any one of the eight trigger check boxes is checked, including remote
    ''' photo. Course averaging does not count as a trigger.
    ''' </summary>
    Private Function TestAutolog() As Boolean
        Return chk_ALInterval.CheckState = CheckState.Checked Or chk_ALGroundSpeed.CheckState = CheckState.Checked _
                Or chk_ALWaterSpeed.CheckState = CheckState.Checked Or chk_ALSpeedDelay.CheckState = CheckState.Checked _
                Or chk_ALChangeCourse.CheckState = CheckState.Checked Or chk_ALWassertiefe.CheckState = CheckState.Checked _
                Or chk_ALRemoteFoto.CheckState = CheckState.Checked Or chk_ALDistanz.CheckState = CheckState.Checked
    End Function

    ''' <summary>
    ''' Saves the interval when the list loses focus. Index 0, 1 and 2 store 60, 30 and 15 in F.
    ''' With no selection (index -1), F and the on/off flag are both stored as 0, whatever the check
    ''' box shows. _StartALIntervall is updated only when the row exists.
    ''' </summary>
    Private Sub lst_ALIntervall_Leave(sender As Object, e As EventArgs) Handles lst_ALIntervall.Leave
        Dim V As DV_Config = db.DK_Config.GetConfig(TConfig.ALIntervall)
        V.I = Convert.ToInt32(chk_ALInterval.CheckState = CheckState.Checked)
        Select Case lst_ALIntervall.SelectedIndex
            Case 0
                V.F = 60.0
            Case 1
                V.F = 30.0
            Case 2
                V.F = 15.0
            Case Else
                V.F = 0.0
                V.I = 0
        End Select
        If V.ID > 0 Then
            db.DK_Config.Update(V)
            _StartALIntervall = CInt(V.F)
        Else
            MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALIntervall))
        End If
    End Sub

    ''' <summary>
    ''' Saves the interval on/off flag. If no NMEA data is available, the user gets a warning, but
    ''' the box stays checked.
    ''' </summary>
    Private Sub chk_ALInterval_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALInterval.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALInterval.CheckState = CheckState.Checked Then
                If Not NMEAData.anyDataAreAvailable Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_DataAvailable0), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALIntervall)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALInterval.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALIntervall))
            End If
        End If
        ' This runs even during initialization, so the list's enabled state follows the check box
        ' loaded by InitAutoLog.
        lst_ALIntervall.Enabled = chk_ALInterval.Checked And chk_ALInterval.Enabled
    End Sub

    ''' <summary>
    ''' Selects the whole text on click so a new number replaces the old one. The cast only works
    ''' because the edit control derives from TextBoxBase.
    ''' </summary>
    Private Sub edt_ALWaterSpeed_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles edt_ALWaterSpeed.MouseUp
        CType(edt_ALWaterSpeed, TextBoxBase).SelectAll()
    End Sub

    ''' <summary>
    ''' Accepts only a positive water speed. On success, the flag and the value are saved, and the
    ''' value becomes the restore point. On zero or less, the last accepted value is put back and
    ''' focus returns to the box.
    ''' </summary>
    Private Sub edt_ALWaterSpeed_Leave(sender As Object, e As EventArgs) Handles edt_ALWaterSpeed.Leave
        If edt_ALWaterSpeed.Value > 0 Then
            Dim V = db.DK_Config.GetConfig(TConfig.ALWaterSpeed)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALWaterSpeed.CheckState = CheckState.Checked)
                V.F = edt_ALWaterSpeed.Value
                pInitAL_WaterSpeed = V.F
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALWaterSpeed))
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_InvalidSpeed), DlgStyle_Close, 0, 0)
            edt_ALWaterSpeed.Value = pInitAL_WaterSpeed
            edt_ALWaterSpeed.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The same pattern as the interval check box: a missing water-speed signal only produces a
    ''' warning, then the flag is saved and the edit box is enabled to match.
    ''' </summary>
    Private Sub chk_ALWaterSpeed_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALWaterSpeed.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALWaterSpeed.CheckState = CheckState.Checked Then
                If Not NMEAData.testWaterSpeed Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_WaterSpeed), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALWaterSpeed)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALWaterSpeed.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALWaterSpeed))
            End If
        End If
        edt_ALWaterSpeed.Enabled = chk_ALWaterSpeed.Checked And (chk_ALWaterSpeed.Enabled)
    End Sub

    Private Sub edt_ALGroundSpeed_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles edt_ALGroundSpeed.MouseUp
        CType(edt_ALGroundSpeed, TextBoxBase).SelectAll()
    End Sub

    ''' <summary>
    ''' The ground-speed threshold is validated and saved like the water speed. It must be positive,
    ''' or the last accepted value is restored.
    ''' </summary>
    Private Sub edt_ALGroundSpeed_Leave(sender As Object, e As EventArgs) Handles edt_ALGroundSpeed.Leave
        If edt_ALGroundSpeed.Value > 0 Then
            Dim V = db.DK_Config.GetConfig(TConfig.ALGroundSpeed)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALGroundSpeed.CheckState = CheckState.Checked)
                V.F = edt_ALGroundSpeed.Value
                pInitAL_GroundSpeed = V.F
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALGroundSpeed))
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_InvalidSpeed), DlgStyle_Close, 0, 0)
            edt_ALGroundSpeed.Value = pInitAL_GroundSpeed
            edt_ALGroundSpeed.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Warns when NMEA data has no ground speed, saves the flag, and enables the threshold box to
    ''' match.
    ''' </summary>
    Private Sub chk_ALGroundSpeed_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALGroundSpeed.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALGroundSpeed.CheckState = CheckState.Checked Then
                If Not NMEAData.testGroundSpeed Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_GroundSpeed), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALGroundSpeed)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALGroundSpeed.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALGroundSpeed))
            End If
        End If
        edt_ALGroundSpeed.Enabled = chk_ALGroundSpeed.Checked And (chk_ALGroundSpeed.Enabled)
    End Sub

    Private Sub edt_ALDistanz_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles edt_ALDistanz.MouseUp
        CType(edt_ALDistanz, TextBoxBase).SelectAll()
    End Sub

    ''' <summary>
    ''' The distance threshold must be positive. Values above 180 are reduced in steps of 180 before
    ''' saving, so 400 becomes 220 and then 40, and exactly 360 becomes 180. The reduced value is
    ''' written back into the box as well as into F.
    ''' </summary>
    Private Sub edt_ALDistanz_Leave(sender As Object, e As EventArgs) Handles edt_ALDistanz.Leave
        If edt_ALDistanz.Value > 0 Then
            While edt_ALDistanz.Value > 180
                edt_ALDistanz.Value -= 180
            End While
            Dim V = db.DK_Config.GetConfig(TConfig.ALDistanz)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALDistanz.CheckState = CheckState.Checked)
                V.F = edt_ALDistanz.Value
                pInitAL_Distanz = V.F
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALDistanz))
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_InvalidSpeed), DlgStyle_Close, 0, 0)
            edt_ALDistanz.Value = pInitAL_Distanz
            edt_ALDistanz.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The distance trigger checks for an NMEA position, not for a speed, before warning.
    ''' </summary>
    Private Sub chk_ALDistanz_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALDistanz.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALDistanz.CheckState = CheckState.Checked Then
                If Not NMEAData.testPosition Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_Position0), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALDistanz)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALDistanz.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALDistanz))
            End If
        End If
        edt_ALDistanz.Enabled = chk_ALDistanz.Checked And (chk_ALDistanz.Enabled)
    End Sub

    Private Sub edt_ALChangeCourse_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles edt_ALChangeCourse.MouseUp
        CType(edt_ALChangeCourse, TextBoxBase).SelectAll()
    End Sub

    ''' <summary>
    ''' The course-change threshold is handled like the distance: it must be positive and is reduced
    ''' in steps of 180 into the range above 0 up to 180. For example, 270 is stored as 90.
    ''' </summary>
    Private Sub edt_ALChangeCourse_Leave(sender As Object, e As EventArgs) Handles edt_ALChangeCourse.Leave
        If edt_ALChangeCourse.Value > 0 Then
            While edt_ALChangeCourse.Value > 180
                edt_ALChangeCourse.Value -= 180
            End While
            Dim V = db.DK_Config.GetConfig(TConfig.ALChangeCourse)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALChangeCourse.CheckState = CheckState.Checked)
                V.F = edt_ALChangeCourse.Value
                pInitAL_ChangeCourse = V.F
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALChangeCourse))
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_InvalidSpeed), DlgStyle_Close, 0, 0)
            edt_ALChangeCourse.Value = pInitAL_ChangeCourse
            edt_ALChangeCourse.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This handler is also attached to chk_KursMitteln, so toggling averaging saves the
    ''' course-change flag again. It then refreshes the enabled states, and that refresh saves the
    ''' averaging settings through SetKursEnableState.
    ''' </summary>
    Private Sub chk_ALChangeCourse_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALChangeCourse.CheckedChanged, chk_KursMitteln.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALChangeCourse.CheckState = CheckState.Checked Then
                ' The check uses the ground-course test but shows the ground-speed message text.
                If Not NMEAData.testGroundCourse Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_GroundSpeed), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALChangeCourse)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALChangeCourse.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALChangeCourse))
            End If
        End If
        SetKursEnableState()
    End Sub

    ''' <summary>
    ''' chk_KursMitteln therefore has two handlers. With both attached, SetKursEnableState, and with
    ''' it SaveKursMittelState, runs twice per toggle.
    ''' </summary>
    Private Sub chk_KursMitteln_CheckedChanged(sender As Object, e As EventArgs) Handles chk_KursMitteln.CheckedChanged
        SetKursEnableState()
    End Sub

    Private Sub lst_ValueMittel_SelectedIndexChanged(sender As Object, e As EventArgs)
        SaveKursMittelState()
    End Sub

    ''' <summary>
    ''' This handler is also attached to lst_ALSpeedDelay, so changing the delay saves the averaging
    ''' settings. The delay itself is saved only by lst_ALSpeedDelay_Leave.
    ''' </summary>
    Private Sub lst_TimeMittel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_TimeMittel.SelectedIndexChanged, lst_ALSpeedDelay.SelectedIndexChanged
        SaveKursMittelState()
    End Sub

    ''' <summary>
    ''' The course threshold and the averaging check box are usable only while the course trigger is
    ''' checked and enabled. The averaging time list additionally needs averaging to be checked. The
    ''' averaging state is saved after every refresh.
    ''' </summary>
    Private Sub SetKursEnableState()
        Dim V As Boolean = chk_ALChangeCourse.Checked And (chk_ALChangeCourse.Enabled)
        edt_ALChangeCourse.Enabled = V
        chk_KursMitteln.Enabled = V
        lst_TimeMittel.Enabled = V And chk_KursMitteln.Checked
        SaveKursMittelState()
    End Sub

    Private Sub SaveKursMittelState()
        ' Writes nothing while loading, or before FormIsInit is set, so events raised while the
        ' form is being built do not overwrite the stored row. A missing row is skipped without a
        ' message.
        If Not _InitializingAL And FormIsInit Then
            Dim V As DV_Config = db.DK_Config.GetConfig(TConfig.KursWerteMitteln)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_KursMitteln.Checked)
                ' The index is stored as text, which InitAutoLog parses back. An empty selection
                ' is stored as -1.
                V.S = lst_TimeMittel.SelectedIndex.ToString
                db.DK_Config.Update(V)
            End If
        End If
    End Sub

    Private Sub edt_ALWassertiefe_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles edt_ALWassertiefe.MouseUp
        CType(edt_ALWassertiefe, TextBoxBase).SelectAll()
    End Sub

    ''' <summary>
    ''' The water-depth threshold must be positive. Otherwise the last accepted depth is restored
    ''' and focus returns to the box.
    ''' </summary>
    Private Sub edt_ALWassertiefe_Leave(sender As Object, e As EventArgs) Handles edt_ALWassertiefe.Leave
        If edt_ALWassertiefe.Value > 0 Then
            Dim V = db.DK_Config.GetConfig(TConfig.ALDepthSurface)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALWassertiefe.CheckState = CheckState.Checked)
                V.F = edt_ALWassertiefe.Value
                pInitAL_Wassertiefe = V.F
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALDepthSurface))
            End If
        Else
            DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_InvalidSpeed), DlgStyle_Close, 0, 0)
            edt_ALWassertiefe.Value = pInitAL_Wassertiefe
            edt_ALWassertiefe.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Warns when NMEA data has no water depth, saves the flag, and enables the depth box to match.
    ''' </summary>
    Private Sub chk_ALWassertiefe_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALWassertiefe.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALWassertiefe.CheckState = CheckState.Checked Then
                If Not NMEAData.testWassertiefe Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoDepthchart000), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALDepthSurface)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALWassertiefe.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALDepthSurface))
            End If
        End If
        edt_ALWassertiefe.Enabled = chk_ALWassertiefe.Checked And (chk_ALWassertiefe.Enabled)
    End Sub

    ''' <summary>
    ''' Stores the selected delay one-based, so index 0 is saved as 1. This matches the minus-one
    ''' step in InitAutoLog.
    ''' </summary>
    Private Sub lst_ALSpeedDelay_Leave(sender As Object, e As EventArgs) Handles lst_ALSpeedDelay.Leave
        Dim V = db.DK_Config.GetConfig(TConfig.ALSpeedDelay)
        If V.ID > 0 Then
            V.I = Convert.ToInt32(chk_ALSpeedDelay.CheckState = CheckState.Checked)
            V.F = lst_ALSpeedDelay.SelectedIndex + 1
            pInitAL_SpeedDelay = V.F
            db.DK_Config.Update(V)
        Else
            MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALSpeedDelay))
        End If
    End Sub

    ''' <summary>
    ''' The speed-delay trigger depends on ground speed, so it runs the same NMEA test as the
    ''' ground-speed trigger before saving its flag.
    ''' </summary>
    Private Sub chk_ALSpeedDelay_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALSpeedDelay.CheckedChanged
        If Not _InitializingAL Then
            If chk_ALSpeedDelay.CheckState = CheckState.Checked Then
                If Not NMEAData.testGroundSpeed Then DialogBox.Show(m_Translation.TT.GetText(eLabelID.frmMain_NoNMEA_GroundSpeed0), DlgStyle_Close, 0, 0)
            End If
            Dim V = db.DK_Config.GetConfig(TConfig.ALSpeedDelay)
            If V.ID > 0 Then
                V.I = Convert.ToInt32(chk_ALSpeedDelay.CheckState = CheckState.Checked)
                db.DK_Config.Update(V)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALSpeedDelay))
            End If
        End If
        lst_ALSpeedDelay.Enabled = chk_ALSpeedDelay.Checked And (chk_ALSpeedDelay.Enabled)
    End Sub

    ''' <summary>
    ''' Only saves the remote-photo flag. There is no NMEA check here, and no dependent control to
    ''' enable.
    ''' </summary>
    Private Sub chk_ALRemoteFoto_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ALRemoteFoto.CheckedChanged
        If Not _InitializingAL Then
            Dim V As CheckState = chk_ALRemoteFoto.CheckState
            Dim C = db.DK_Config.GetConfig(TConfig.ALRemoteFoto)
            If C.ID > 0 Then
                C.I = Convert.ToInt32(chk_ALRemoteFoto.CheckState = CheckState.Checked)
                db.DK_Config.Update(C)
            Else
                MsgBox(String.Format(m_Translation.TT.GetText(eLabelID.frmMain_MissingRowInConfig), TConfig.ALRemoteFoto))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the current ground course from NMEA data. It updates LastAutoValue, the console's
    ''' course input and the course alarm, and it may raise an Autolog entry when the course change
    ''' reaches the threshold. Every failure path ends at Ground_error.
    ''' </summary>
    Private Sub GetNMEA_GroundCourse()
        If Not m_Tools.TestModuleGPS Then
            LastAutoValue.GroundCourse = Nothing
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.it_RechtKurs)
            GoTo Ground_error
        End If
        ' A missing value means no valid course is available right now. RMCCourseIsValid records
        ' this for other code.
        Dim Value As Integer? = NMEAData.getGroundCourse
        If Not Value.HasValue Then
            RMCCourseIsValid = False
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.it_RechtKurs)
            GoTo Ground_error
        Else
            LastAutoValue.GroundCourse = Value
            RMCCourseIsValid = True
            ' When the course input is not in automatic mode, SetKurs is called first. The checked
            ' state is then tested again, because SetKurs may have changed it.
            If Not (it_RechtKurs.Checked) Then SetKurs(eLogEvent.ChangeGroundCourse, True)
            If it_RechtKurs.Checked Then
                ' With a positive averaging time span, and while pGroundSpeedOverTimeSpan is not
                ' set, the console shows input with progress instead of locking the value. While
                ' that progress is above 0, the method returns early: no value is shown and no
                ' Autolog trigger is tested on this call.
                If GroundCourseTimeSpan > 0 Then
                    If Not pGroundSpeedOverTimeSpan Then
                        clive.EnableCourseInputWithProgress(pGroundCourseProgress)
                        clive.gbx_Course.Alarm = False
                        If clive.gbx_Course.Progress > 0 Then Return
                    Else
                        clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.it_RechtKurs, pGroundCourseProgress)
                    End If
                Else
                    clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.it_RechtKurs, pGroundCourseProgress)
                End If
            End If
            If it_RechtKurs.Checked Then
                clive.SetCourseValue(Value.Value)
            Else
                ' In manual mode, the menu item's click handler is invoked directly instead of
                ' writing a value into the console.
                Me.it_RechtKurs_Click(Me, EventArgs.Empty)
            End If
            ' Tests the trigger only when Autolog and the course-change trigger are both on and no
            ' entry is already pending. This keeps a second trigger from overwriting the pending
            ' event.
            If chk_AutoLog.CheckState = CheckState.Checked _
                                            AndAlso Not _WriteAutoLogEntry _
                                            AndAlso chk_ALChangeCourse.CheckState = CheckState.Checked Then
                Dim mittel As Integer = 0
                If chk_KursMitteln.Checked Then
                    ' The averaging time comes from the selected TValueUnit's Value. Zero means no
                    ' averaging is asked for.
                    mittel = CType(lst_TimeMittel.SelectedItem, TValueUnit).Value
                End If
                ' getKursabweichung works with KursAlt and KursNeu and returns the deviation, or
                ' Nothing when no deviation can be given yet. For example, with a threshold of 30,
                ' a deviation of 35 raises an entry and a deviation of 20 does not.
                Dim v_new As Integer? = NMEAData.getKursabweichung(Value.Value, mittel, KursAlt, KursNeu)
                If v_new.HasValue AndAlso v_new.Value >= edt_ALChangeCourse.Value Then
                    ' The stored course data is cleared after a trigger, so the next deviation is
                    ' measured from a fresh start rather than firing again on the same change.
                    NMEAData.clearGroundCourse()
                    _WriteAutoLogEntry = True
                    _WriteAutoLogEvent = eLogEvent.Au_ALChangeCourse
                    Exit Sub
                End If
            End If
            ' The normal path leaves here, so the error block below runs only after a GoTo.
            Exit Sub
        End If
Ground_error:
        LastAutoValue.GroundCourse = Nothing
        ' The course alarm is raised only while the course input is automatic, and its state
        ' follows toggle on each call. In manual mode it is always cleared.
        If it_RechtKurs.Checked Then
            If toggle Then
                clive.gbx_Course.Alarm = True
            Else
                clive.gbx_Course.Alarm = False
            End If
        Else
            clive.gbx_Course.Alarm = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the current GPS position. It fills LastAutoValue, shifts AktPosition and LastPosition
    ''' on a tick schedule, shows the position in the console, and then runs the
    ''' ground-speed-over-time check.
    ''' </summary>
    Private Sub GetNMEA_Position()
        If Not m_Tools.TestModuleGPS Then
            LastAutoValue.Latitude = Nothing
            LastAutoValue.Longitude = Nothing
            ' Without the GPS module, tracklog writing is blocked and the alarm is cleared rather
            ' than following toggle. Nothing in this method sets _CanWriteTracklog back to True.
            _CanWriteTracklog = False
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.il_Position)
            clive.gbx_Position.Alarm = False
            Exit Sub
        End If
        Dim PositionAktuell As New TPosition(NMEAData.getPosition)
        If PositionAktuell.isAvailable Then
            clive.LockAutomaticCapturedValue(uc_Console.eInputFrame.il_Position)
            With PositionAktuell
                LastAutoValue.Latitude = .getLatitude
                LastAutoValue.Longitude = .getLongitude
                ' On tick 0 with a trip open, only AktPosition is set, so LastPosition keeps its
                ' previous value. On other ticks, both positions shift only every
                ' LogCalcGPSModFaktor ticks. With a factor of 5, they shift on ticks 5, 10, 15 and
                ' so on, and also on tick 0 when no trip is open.
                If _TmrLogTicks = 0 And TripIsOpen Then
                    AktPosition = New TPosition(LastAutoValue.Latitude.Value, LastAutoValue.Longitude.Value)
                Else
                    If _TmrLogTicks Mod m_Tools.LogCalcGPSModFaktor = 0 Then
                        LastPosition = AktPosition
                        AktPosition = New TPosition(LastAutoValue.Latitude.Value, LastAutoValue.Longitude.Value)
                    End If
                End If
            End With
            ' The console shows the magnitude of each coordinate, and the sign is carried by the
            ' hemisphere unit from m_Tools. For example, a latitude of -33.5 is shown as 33.5 with
            ' the unit getLatitudeUnit returns for -33.5.
            Dim lat As Double = PositionAktuell.getLatitude
            Dim latUnit As String = m_Tools.getLatitudeUnit(lat)
            Dim Lon As Double = PositionAktuell.getLongitude
            Dim lonUnit As String = m_Tools.getLongitudeUnit(Lon)
            clive.ILLatitude.Value = Math.Abs(lat)
            clive.ILLatitude.Unit = latUnit
            clive.ILLongitude.Value = Math.Abs(Lon)
            clive.ILLongitude.Unit = lonUnit
            ' Runs only when a position is available. CheckGroundSpeedOverTimeSpan therefore
            ' always works with freshly updated positions.
            CheckGroundSpeedOverTimeSpan()
        Else
            LastAutoValue.Latitude = Nothing
            LastAutoValue.Longitude = Nothing
            clive.UnlockAutomaticCapturedValue(uc_Console.eInputFrame.il_Position)
            _CanWriteTracklog = False
            ' With the module present but no fix, the position alarm follows toggle, the same way
            ' the course alarm does.
            If toggle Then
                clive.gbx_Position.Alarm = True
            Else
                clive.gbx_Position.Alarm = False
            End If
        End If
    End Sub
End Class
