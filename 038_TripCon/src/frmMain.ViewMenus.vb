' Builds the right-click menus on the view console's speed and wind panels, each offering two
' mutually exclusive display modes, and routes depth menu clicks to one of three depth views.
' CreateViewContextMenus runs the Init routines and then clears the console's drive values. Each
' Init disposes the previous menu held in a form field, creates items whose click handlers call a
' Set routine, and attaches the menu to its group box. It then picks the starting mode from the
' checked state of a matching item elsewhere on the form. Set routines flip the item checks, set
' the group box caption from TT and refresh the panel.
Imports System.Math
Imports OBLEVIO.Common '-- Errorhandling, Translator, INIFileAccess...
Imports OBLEVIO.IPTextbox
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.DBConnector.def
Imports System.Threading
Imports System.Data.OleDb
Imports TripCon.m_Main

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub CreateViewContextMenus(ByVal sender As Object)
        '-- 12.02.18 --> sender added for bug finding reasons
        Dim mySub = String.Format("{0}.CreateViewContextMenus", Me.Name)
        ' The same string is passed to StartSubFunction and StopDauerSubFunction; the sender text,
        ' or a placeholder when sender is Nothing, shows which caller triggered the rebuild.
        Dim SubFunctionText As String = String.Format("{0} --> {1}.CreateViewContextMenus", If(Not IsNothing(sender), sender.ToString, "[Sender is Nothing]"), Me.Name)
        Call StartSubFunction(SubFunctionText)

        ' Each Init disposes its existing menu before creating a new one, so calling this routine
        ' again replaces the menus rather than adding a second copy.
        Call InitViewSpeedMenu()
        Call InitViewWindMenu()
        Call InitViewDepthMenu()
        Call InitViewKursMenu()
        Call InitAntrieb()

        '-- 31.12.17 setzt die Werte Weg, Kurs, Zeit, BRT, Abtrift in den Viewbereich Antrieb auf 0
        Call Me.ViewConsole.Clear()

        Call StopDauerSubFunction(SubFunctionText)
    End Sub

    Private Sub DisposeViewContextMenus()
        DisposeContextMenu(mnu_Position)
        DisposeContextMenu(mnu_Kurs)
        DisposeContextMenu(mnu_Depth)
        DisposeContextMenu(mnu_Wind)
        DisposeContextMenu(mnu_ChgSpeed)
        DisposeContextMenu(mnu_LifeBild)
    End Sub

#Region "ViewSpeed"
    Private Sub it_ViewGroundSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewSpeed(eLabelID.Speedbar_UG)
    End Sub
    Private Sub it_ViewWaterSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewSpeed(eLabelID.Speedbar_ThrowTheWater)
    End Sub
    ''' <summary>
    ''' A LabelID of zero or less does nothing. A positive ID matching neither case leaves the
    ''' checks and the caption unchanged but still calls ViewSpeed.
    ''' </summary>
    Private Sub SetViewSpeed(ByVal LabelID As Integer)
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.Speedbar_UG
                    it_ViewGroundSpeed.Checked = True
                    ViewConsole.gbx_Speed.Text = TT.GetText(eLabelID.Speedbar_UG)
                    it_ViewWaterSpeed.Checked = False
                Case eLabelID.Speedbar_ThrowTheWater
                    it_ViewWaterSpeed.Checked = True
                    ViewConsole.gbx_Speed.Text = TT.GetText(eLabelID.Speedbar_ThrowTheWater)
                    it_ViewGroundSpeed.Checked = False
            End Select
            Call ViewSpeed()
        End If
    End Sub
    Private Sub CheckLastViewSpeed()
        Dim LogbuchAktive As Boolean

        ' LogbuchAktive is always True here, so the test reduces to it_WaterSpeed.Checked. Checked
        ' selects through-the-water speed, and unchecked selects speed over ground.
        LogbuchAktive = True
        If LogbuchAktive = it_WaterSpeed.Checked Then
            Call SetViewSpeed(eLabelID.Speedbar_ThrowTheWater)
        Else
            Call SetViewSpeed(eLabelID.Speedbar_UG)
        End If
    End Sub
    Private Sub InitViewSpeedMenu()
        Call DisposeContextMenu(mnu_ViewChgSpeed)
        mnu_ViewChgSpeed = New AnimatedContextMenuStrip
        mnu_ViewChgSpeed.Renderer = New OBLEVIO.Common.RadioCheckRenderer

        ' Captions are read from TT when the menu is built, so they reflect the translator's state
        ' at the time of this call.
        it_ViewGroundSpeed = New System.Windows.Forms.ToolStripMenuItem(TT.GetText(eLabelID.Speedbar_UG), Nothing, _
                                               AddressOf Me.it_ViewGroundSpeed_Click)
        mnu_ViewChgSpeed.Items.Add(it_ViewGroundSpeed)
        it_ViewWaterSpeed = New System.Windows.Forms.ToolStripMenuItem(TT.GetText(eLabelID.Speedbar_ThrowTheWater), Nothing, _
                                                AddressOf Me.it_ViewWaterSpeed_Click)
        mnu_ViewChgSpeed.Items.Add(it_ViewWaterSpeed)
        ' Assigning the strip to gbx_Speed makes a right-click on the speed box open it.
        ViewConsole.gbx_Speed.ContextMenuStrip = mnu_ViewChgSpeed
        ' Runs only after both items exist, because SetViewSpeed writes their Checked flags.
        Call CheckLastViewSpeed()
    End Sub
#End Region

#Region "ViewWind"
    Private Sub it_ViewWindWahr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewWind(eLabelID.Windanzeiger_Wahrwind)
    End Sub
    Friend Sub it_ViewWindSchein_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewWind(eLabelID.Windanzeiger_Spoerwind)
    End Sub
    Private Sub SetViewWind(ByVal LabelID As Integer)
        If LabelID > 0 Then
            Select Case LabelID
                Case eLabelID.Windanzeiger_Spoerwind
                    it_ViewWindSchein.Checked = True
                    it_ViewWindWahr.Checked = False
                Case eLabelID.Windanzeiger_Wahrwind
                    it_ViewWindWahr.Checked = True
                    it_ViewWindSchein.Checked = False
            End Select
            ' The caption is set outside the Select, so any positive LabelID changes the wind
            ' caption, even one that matches neither case.
            ViewConsole.gbx_Wind.Text = TT.GetText(LabelID)    'Name der Bezeichnung
            Call ViewWind()
        End If
    End Sub
    Private Sub CheckLastViewWind()
        Dim LogbuchAktive As Boolean

        LogbuchAktive = True
        ' Because LogbuchAktive is always True, the apparent-wind view is chosen exactly when
        ' it_WindSchein is checked, and the true-wind view otherwise.
        If LogbuchAktive = it_WindSchein.Checked Then
            Call SetViewWind(eLabelID.Windanzeiger_Spoerwind)
        Else
            Call SetViewWind(eLabelID.Windanzeiger_Wahrwind)
        End If
    End Sub
    Private Sub InitViewWindMenu()
        ' Disposing first keeps only one wind menu alive per rebuild.
        Call DisposeContextMenu(mnu_ViewWind)
        mnu_ViewWind = New AnimatedContextMenuStrip
        mnu_ViewWind.Renderer = New OBLEVIO.Common.RadioCheckRenderer

        it_ViewWindWahr = New System.Windows.Forms.ToolStripMenuItem(TT.GetText(eLabelID.Windanzeiger_Wahrwind), Nothing, _
                                               AddressOf Me.it_ViewWindWahr_Click)
        mnu_ViewWind.Items.Add(it_ViewWindWahr)
        it_ViewWindSchein = New System.Windows.Forms.ToolStripMenuItem(TT.GetText(eLabelID.Windanzeiger_Spoerwind), Nothing, _
                                                AddressOf Me.it_ViewWindSchein_Click)
        mnu_ViewWind.Items.Add(it_ViewWindSchein)
        ViewConsole.gbx_Wind.ContextMenuStrip = mnu_ViewWind
        ' The initial mode is applied only after the menu has been attached to gbx_Wind.
        Call CheckLastViewWind()
    End Sub
#End Region

#Region "ViewDepth"
    ''' <summary>
    ''' Each depth handler passes one of three depth IDs to SetViewDepth: below keel, below surface
    ''' or below transducer.
    ''' </summary>
    Private Sub it_ViewWTKeel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewDepth(eLabelID.DepthView_UK)
    End Sub
    Private Sub it_ViewWTSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewDepth(eLabelID.DepthView_BelowSurface)
    End Sub
    Private Sub it_ViewWTTransducer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SetViewDepth(eLabelID.DepthView_BelowTransducer)
    End Sub
#End Region

End Class
