''' <summary>
''' Shows a wait window while an external report program runs, then closes when that program is
''' done. The first constructor stores the title and wait-text label IDs, the program path and its
''' arguments. It can write this window's handle into the arguments so the report program can close
''' the window itself. When the window is first shown, the program is started with the database path
''' added to its arguments. A 500 ms timer polls for the program's exit as a fallback. On close, the
''' time from start to close is logged from a shared stopwatch.
''' </summary>
Public Class frm_CreateReport
    Private fn As String = String.Empty
    Private Params As String = String.Empty
    Private Hidden As Boolean = False
    Private _TitelLabelID As OBLEVIO.DBConnector.def.eLabelID
    Private _WaitInfoLabelID As OBLEVIO.DBConnector.def.eLabelID
    Private sw As New Stopwatch
    Private _FixedTitel As Boolean = False
    Private ReportProcess As Process
    Private WithEvents tmr_ProcessExited As New Timer With {.Interval = 500}

    Friend Sub New(ByVal TitelLabelID As OBLEVIO.DBConnector.def.eLabelID,
                   ByVal WaitInfoLabelID As OBLEVIO.DBConnector.def.eLabelID,
                   ByVal ExecuteFile As String,
                   ByVal Parameters As String,
                   ByVal InsertFormHandleIntoParameters As Boolean,
                   Optional ByVal HideProcess As Boolean = False)
        InitializeComponent()
        _TitelLabelID = TitelLabelID
        _WaitInfoLabelID = WaitInfoLabelID
        fn = ExecuteFile
        If InsertFormHandleIntoParameters Then
            ' Parameters must hold a {0} placeholder; for example "-h {0}" with handle 6699
            ' becomes "-h 6699". Reading Handle here creates the window handle before the form is
            ' shown.
            Me.Params = String.Format(Parameters, Me.Handle.ToInt32)
        Else
            Me.Params = Parameters
        End If
        Me.Hidden = HideProcess
    End Sub

    ''' <summary>
    ''' Load skips TranslateGUI, so this title stays.
    ''' </summary>
    Public Sub New(ByVal Titel As String)
        InitializeComponent()
        Text = Titel
        _FixedTitel = True
    End Sub

#Region "Form"

#Region "Form Load"
    Private Sub frm_CreateReport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            m_Tools.OpenHelpFile(m_Tools.eHelpContext.FirstPage)
        End If
    End Sub

    Private Sub frm_CreateReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set by the title-only constructor, which leaves fn empty, so Shown starts no process.
        If Not _FixedTitel Then TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Text = m_Translation.TT.GetText(_TitelLabelID)
        ' Any {0} in the translated text becomes a line break.
        lbl_WaitInfo.Text = String.Format(m_Translation.TT.GetText(_WaitInfoLabelID), vbNewLine)
    End Sub

    Friend Sub UpdateWaitInfo(ByVal value As String)
        lbl_WaitInfo.Text = value
        ' Refresh repaints at once, so the new text appears even if the UI thread stays busy
        ' afterwards.
        lbl_WaitInfo.Refresh()
    End Sub

    Private Sub frm_CreateReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        sw.Reset()
        If System.IO.File.Exists(fn) Then
            sw.Start()
            Dim psi As New ProcessStartInfo(fn)
            ' For example, Params "-r 5" and database C:\x.db give -r 5 -db "C:\x.db"; the quotes
            ' keep a path with spaces as one argument.
            psi.Arguments = String.Format("{0} -db ""{1}""", Params, db.fn_Database)
            m_Tools.LogInfo(String.Format("{0} {1}", psi.FileName, psi.Arguments), m_Tools.eLogInfoType.info, 0)
            psi.UseShellExecute = True
            If Hidden Then
                psi.CreateNoWindow = True
                psi.WindowStyle = ProcessWindowStyle.Hidden
            Else
                psi.WindowStyle = ProcessWindowStyle.Maximized
            End If
            ReportProcess = Process.Start(psi)
            ' Process.Start can return Nothing with shell execute; the timer runs only with a real
            ' process, so Tick never reads Nothing.
            tmr_ProcessExited.Enabled = ReportProcess IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' The report program closes this window with WM_CLOSE when done; the wait also ends when it has
    ''' ended without doing so (on an error after its file is written).
    ''' </summary>
    Private Sub tmr_ProcessExited_Tick(sender As Object, e As EventArgs) Handles tmr_ProcessExited.Tick
        If ReportProcess.HasExited Then Close()
    End Sub
#End Region

    Private Sub frm_CreateReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        sw.Stop()
        tmr_ProcessExited.Stop()
        ' If the file was missing, the stopwatch never started and this logs 0 ms.
        m_Tools.LogInfo(String.Format("frm_CreateReport_FormClosed elapsed after {0} ms", sw.ElapsedMilliseconds), m_Tools.eLogInfoType.info, 0)
    End Sub

#End Region

End Class
