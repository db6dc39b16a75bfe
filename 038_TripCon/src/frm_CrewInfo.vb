' A modal dialog that hosts the shared crew control SharedVar.JobInfo for one trip. Load fills the
' control with the trip's persons, passes _Trip and _FromDZ to m_Tools.InitPersons, puts the
' control into pnl_Crew and subscribes to its add-person event. FormClosing undoes both steps.
' Save sets DialogResult to OK only when JobInfo reports no input error. Cancel resets JobInfo
' before ending the dialog.
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.DBConnector
Imports TripCon.Classes

Public Class frm_CrewInfo

#Region "Eigenschaften"

    ''' <summary>
    ''' _Trip must be assigned before the form loads, because Load reads _Trip.ID. _FromDZ is only
    ''' passed on to m_Tools.InitPersons.
    ''' </summary>
    Friend _Trip As DV_Trip
    Friend _FromDZ As DateTime

    Private _EditMode As Boolean = False

#End Region

#Region "Dialogaufruf"
    'benötigt bei Botschaften, die als Dialog angezeigt werden (über MessageList)
    Friend ViewMessage As String = String.Empty

#End Region


#Region "Variableninitialisierung"
    Private dlgStyle_Close As DialogStyle
#End Region

#Region "Form-Routinen"

    ''' <summary>
    ''' Runs when JobInfo raises PersonAdd_Click. It shows the persons dialog modally, disposes it,
    ''' then makes JobInfo editable again and reloads its persons with 0, the same call btn_Edit
    ''' uses.
    ''' </summary>
    Private Sub Handle_AddPerson_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim personDlg As New frmPersons
        personDlg.StartPosition = FormStartPosition.CenterParent
        personDlg.ShowDialog()

        m_main1.DisposeObject(personDlg)

        SharedVar.JobInfo.ReadOnly = False
        SharedVar.JobInfo.RemoveDeletedPerson = False
        'Crewmitglieder neu laden, geladen wurde unter ".Trips", nicht was in SharedVar.JobInfo angezeigt wird
        SharedVar.JobInfo.LoadPersons(0)

    End Sub

#End Region


    ''' <summary>
    ''' Opens the dialog already in edit mode, with the same caption and button changes as btn_Edit.
    ''' CanAddPersons decides whether JobInfo's add button is usable. Unlike btn_Edit, it does not
    ''' reload the persons.
    ''' </summary>
    Friend Sub SetStyleEdit(ByVal CanAddPersons As Boolean)
        Me._EditMode = True
        Me.Text = m_Translation.TT.GetText(eLabelID.lid_Crew_sEdit)
        'Vorsorglich ReadOnly auf false, wird über DV_Tripdata gesetzt, widerspricht aber dem Anspruch, dass es nur
        'für die im Trip zugewiesenen Mitarbeiter ist
        SharedVar.JobInfo.ReadOnly = False
        SharedVar.JobInfo.btn_AddPerson.Enabled = CanAddPersons
        Me.btn_Save.Text = m_Translation.TT.GetText(eLabelID.lid_CrewInfo_Permanent)
        Me.btn_Save.ImageIndex = 0
        Me.btn_Save.Enabled = True
        Me.btn_Edit.Visible = False
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        'Eingabeprüfung
        Dim errMsg As String = SharedVar.JobInfo.InputError


        ' Any non-empty InputError keeps the dialog open. Setting DialogResult ends a modally
        ' shown form.
        If errMsg <> String.Empty Then
            DialogBox.Show(errMsg, Me.dlgStyle_Close, 0, 0)
            Exit Sub
        Else
            Me.DialogResult = DialogResult.OK
        End If

    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Resets the shared control before cancelling. Save does not reset it.
        SharedVar.JobInfo.InitProperties()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frm_CrewInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' JobInfo is a shared instance, so it must be detached here. Otherwise disposing this form
        ' would also dispose it as a child control, and the old handler would stay subscribed to
        ' it.
        RemoveHandler SharedVar.JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
        Me.pnl_Crew.Controls.Remove(SharedVar.JobInfo)
    End Sub

    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click
        Me.Text = m_Translation.TT.GetText(eLabelID.lid_Crew_sEdit)
        SharedVar.JobInfo.ReadOnly = False
        Me.btn_Save.Enabled = True
        Me.btn_Edit.Visible = False

        SharedVar.JobInfo.LoadPersons(0)

    End Sub

    Public Sub New()

        InitializeComponent()

        ' The same dialog style is used for the input-error message and the ViewMessage box.
        Me.dlgStyle_Close = m_Tools.MainForm.Get_DlgStyle_Close(Me)

        InitBackColor()

        TranslateGUI()
    End Sub

    Private Sub frm_CrewInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SharedVar.JobInfo.LoadPersons(Me._Trip.ID)

        'statt ,InitPersons wird die Trip-Crew nach dem Laden geladen und angezeigt
        m_Tools.InitPersons(Me._Trip, Me._FromDZ)

        ' The control is added in Load rather than in the constructor, so it pairs with its
        ' removal in FormClosing.
        Me.pnl_Crew.Controls.Add(SharedVar.JobInfo)

        AddHandler SharedVar.JobInfo.PersonAdd_Click, AddressOf Handle_AddPerson_Click
    End Sub

#Region "Translation"
    Private Sub TranslateGUI()
        Me.gbx_CrewInfo.Text = m_Translation.TT.GetText(eLabelID.lid_FrmCrewinfoGbxTitle)
        Me.btn_Close.Text = m_Translation.TT.GetText(eLabelID.lid_Cancel)
        Me.btn_Save.Text = m_Translation.TT.GetText(eLabelID.lid_Apply)
        Me.btn_Edit.Text = m_Translation.TT.GetText(eLabelID.lid_Edit)
        Me.Text = m_Translation.TT.GetText(eLabelID.lid_FrmCrewinfoFormCaption)
    End Sub
#End Region


    Private Sub frm_CrewInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
    End Sub

    Private Sub frm_CrewInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Information anzeigen
        If Me.ViewMessage <> String.Empty Then
            DialogBox.Show(Me.ViewMessage, Me.dlgStyle_Close, 0, 0)
        End If
    End Sub

#Region "BackColor anpassen"
    Private Sub InitBackColor()
        Dim col As System.Drawing.Color = System.Windows.Forms.ProfessionalColors.ImageMarginGradientMiddle
        Me.gbx_CrewInfo.BackColor = col
    End Sub

    ''' <summary>
    ''' Reapplies the profile color so the group box follows changes to the system colors.
    ''' </summary>
    Private Sub frm_CrewInfo_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        Me.InitBackColor()
    End Sub

#End Region

End Class
