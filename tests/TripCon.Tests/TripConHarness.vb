Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' TripCon (038) started in this process as the program joins it. The data folder
''' (CommonApplicationData\OBLEVIO GmbH\TripCon, /usr/share under Mono) gets the empty database and the default
''' settings that ship in the program folder, as 021's CheckNeededFiles copies them; a folder found there is put
''' aside and back (test classes join the collection "CommonAppData"). Start creates frmMain on TripCon's own STA thread
''' (one for the process, as TripCon's module state lives on it; it handles messages only while Run or WaitFor acts)
''' and shows it, so its Load and Shown run. Run acts on that thread; the modal dialogs the program
''' opens (DialogBox, MessageBox, file dialogs, its own forms) are answered in turn by the steps given to Answer.
''' A dialog with no step left is cancelled and listed in Unanswered; the quick start that opens while no ship
''' is stored is closed unless a step is given for it.
''' </summary>
Public NotInheritable Class TripConHarness
    Implements IDisposable

    Public Shared ReadOnly Company As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBLEVIO GmbH")
    Public Shared ReadOnly DataDir As String = Path.Combine(Company, "TripCon")
    Private ReadOnly Aside As String = Company & "-" & Guid.NewGuid().ToString("N")

    ''' <summary>The main window, once Start has run.</summary>
    Public Main As TripCon.frmMain
    ''' <summary>Window title and texts of every modal dialog seen, in order.</summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>Dialogs that no step was left for (they were cancelled).</summary>
    Public ReadOnly Unanswered As New List(Of String)

    Private ReadOnly Steps As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New HashSet(Of Form)

    Public Sub New()
        If Directory.Exists(Company) Then Directory.Move(Company, Aside)
        Directory.CreateDirectory(DataDir)
        File.Copy(Path.Combine(ExInstAppTests.Bin, "TripCon.tcdb"), Path.Combine(DataDir, "TripCon.tcdb"))
        File.Copy(Path.Combine(ExInstAppTests.Bin, "TripCon.exe.settings"), Path.Combine(DataDir, "Settings.xml"))
    End Sub

    ''' <summary>The database file TripCon works on.</summary>
    Public ReadOnly Property Database As String
        Get
            Return Path.Combine(DataDir, "TripCon.tcdb")
        End Get
    End Property

#Region "UI thread"
    Private Shared Ui As Control
    Private Shared WithEvents Tick As Windows.Forms.Timer
    Private Shared Current As TripConHarness
    Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)

    Private Shared Sub EnsureUiThread()
        If Ui IsNot Nothing Then Return
        Dim ready As New ManualResetEventSlim()
        Dim t As New Thread(Sub()
                                ' Mono's WindowsFormsSynchronizationContext posts to the thread of the process's first
                                ' control, which may be another test's; TripCon's BackgroundWorkers report back here.
                                WindowsFormsSynchronizationContext.AutoInstall = False
                                SynchronizationContext.SetSynchronizationContext(New UiContext())
                                Ui = New Control()
                                Ui.CreateControl()
                                Tick = New Windows.Forms.Timer With {.Interval = 100}
                                Tick.Start()
                                ready.Set()
                                ' Messages are pumped only while an action runs: Mono's X11 driver hangs when two
                                ' threads read the display at once, and other tests show their forms on their own thread.
                                For Each a As Action In Work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.Wait()
    End Sub

    Private NotInheritable Class UiContext
        Inherits SynchronizationContext

        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            Ui.BeginInvoke(d, state)
        End Sub

        Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
            Ui.Invoke(d, state)
        End Sub

        Public Overrides Function CreateCopy() As SynchronizationContext
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' Runs an action on TripCon's thread and waits for it; dialogs it opens are answered meanwhile, and the messages
    ''' it leaves (e.g. a Shown) are handled before it returns.
    ''' </summary>
    Public Sub Run(Action As Action)
        EnsureUiThread()
        Current = Me
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         Action()
                         Application.DoEvents()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(120000) Then
            Ui.BeginInvoke(Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   f.DialogResult = DialogResult.Cancel
                               Next
                           End Sub)
            Throw New TimeoutException("TripCon did not finish: " & String.Join(", ", Seen))
        End If
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Lets TripCon run (its timers, threads reporting back) until the condition holds; False after the seconds.</summary>
    Public Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 30) As Boolean
        Return Run(Function()
                       Dim sw As Stopwatch = Stopwatch.StartNew()
                       Do Until Condition() OrElse sw.Elapsed.TotalSeconds > Seconds
                           Application.DoEvents()
                           Thread.Sleep(20)
                       Loop
                       Return Condition()
                   End Function)
    End Function

    Public Function Run(Of T)(Func As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = Func())
        Return result
    End Function

    ''' <summary>Creates and shows frmMain and waits until its Shown has run.</summary>
    Public Sub Start()
        Dim shown As Boolean = False
        Run(Sub()
                Main = New TripCon.frmMain()
                AddHandler Main.Shown, Sub() shown = True
                Main.Show()
            End Sub)
        If Not WaitFor(Function() shown, 120) Then Throw New TimeoutException("frmMain was not shown")
    End Sub

    ''' <summary>
    ''' Clicks a button of frmMain (found by name) on TripCon's thread, after bringing its tab to the front as a user
    ''' would (a button that can't be selected, e.g. disabled, ignores the click).
    ''' </summary>
    Public Sub Click(Name As String)
        Run(Sub()
                Dim c As Control = Find(Of Control)(Name)
                Dim p As Control = c.Parent
                Do While p IsNot Nothing
                    If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
                    p = p.Parent
                Loop
                CType(c, Object).PerformClick()
            End Sub)
    End Sub

    ''' <summary>A control of frmMain by its name (also inside containers).</summary>
    Public Function Find(Of T As Control)(Name As String) As T
        Return CType(Main.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
        Dim h As TripConHarness = Current
        If h Is Nothing Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible AndAlso Not h.Answered.Contains(f) Then
                h.Answered.Add(f)
                h.Seen.Add(Describe(f))
                If h.Steps.Count > 0 Then
                    Dim stepOf As Action(Of Form) = h.Steps.Dequeue()
                    f.BeginInvoke(Sub()
                                      Try
                                          stepOf(f)
                                      Catch ex As Exception
                                          h.Unanswered.Add(Describe(f) & " (" & ex.Message & ")")
                                          f.DialogResult = DialogResult.Cancel
                                      End Try
                                  End Sub)
                ElseIf f.GetType().Name = "frm_QuickStart" Then
                    f.BeginInvoke(Sub() f.Close())
                Else
                    h.Unanswered.Add(Describe(f))
                    f.BeginInvoke(Sub() f.DialogResult = DialogResult.Cancel)
                End If
                Exit For
            End If
        Next
    End Sub

    Private Shared Function Describe(f As Form) As String
        Dim texts As New List(Of String) From {f.GetType().Name, f.Text}
        ' Mono's MessageBox draws its text itself.
        Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If message IsNot Nothing Then texts.Add(CStr(message.GetValue(f)))
        AddTexts(f, texts)
        Return String.Join(" | ", texts.Where(Function(s) Not String.IsNullOrEmpty(s)))
    End Function

    Private Shared Sub AddTexts(c As Control, texts As List(Of String))
        For Each child As Control In c.Controls
            If TypeOf child Is Label OrElse TypeOf child Is TextBoxBase Then texts.Add(child.Text)
            AddTexts(child, texts)
        Next
    End Sub
#End Region

#Region "answers"
    ''' <summary>Steps for the next modal dialogs, one a dialog, in the order they open.</summary>
    Public Sub Answer(ParamArray Answers() As Action(Of Form))
        For Each a As Action(Of Form) In Answers
            Steps.Enqueue(a)
        Next
    End Sub

    ''' <summary>A DialogBox: its button that gives the result n (1 = first button, e.g. yes/OK, 2 = no, 3 = cancel).</summary>
    Public Shared Function Result(n As Integer) As Action(Of Form)
        Return Sub(f As Form)
                   For Each b As Button In Buttons(f)
                       If b.Tag IsNot Nothing AndAlso CInt(b.Tag) = n Then b.PerformClick() : Return
                   Next
               End Sub
    End Function

    ''' <summary>Any modal form: closes it with the given dialog result (a MessageBox's OK, a form's OK or Cancel).</summary>
    Public Shared Function Close(r As DialogResult) As Action(Of Form)
        Return Sub(f As Form) f.DialogResult = r
    End Function

    ''' <summary>A form's button by its name or text.</summary>
    Public Shared Function Press(NameOrText As String) As Action(Of Form)
        Return Sub(f As Form) Buttons(f).First(Function(b) b.Name = NameOrText OrElse b.Text = NameOrText).PerformClick()
    End Function

    ''' <summary>
    ''' frm_TripStart: More first, then the places, the first person skipper and the second helmsman (the button that a
    ''' click on it reaches), and the start.
    ''' </summary>
    Public Shared Function TripStart(From As String, [To] As String, Optional More As Action(Of TripCon.frm_TripStart) = Nothing) As Action(Of Form)
        Return Sub(f As Form)
                   Dim s As TripCon.frm_TripStart = CType(f, TripCon.frm_TripStart)
                   If More IsNot Nothing Then More(s)
                   s.edt_Startort.Text = From
                   s.edt_Zielort.Text = [To]
                   Dim radios As List(Of RadioButton) = TripCon.SharedVar.JobInfo.Controls.OfType(Of RadioButton)().ToList()
                   radios(0).PerformClick()
                   Xunit.Assert.Same(radios(3), TripCon.SharedVar.JobInfo.GetChildAtPoint(radios(3).Location + New Drawing.Size(5, 5)))
                   radios(3).PerformClick()
                   s.btn_StartTrip.PerformClick()
               End Sub
    End Function

    ''' <summary>frm_TripConclude: the destination typed in, then the trip ended.</summary>
    Public Shared Function TripConclude([To] As String) As Action(Of Form)
        Return Sub(f As Form)
                   Dim c As TripCon.frm_TripConclude = CType(f, TripCon.frm_TripConclude)
                   c.edt_Zielort.Text = [To]
                   c.btn_EndTrip.PerformClick()
               End Sub
    End Function

    ''' <summary>A file dialog (open or save): the file name typed in, then its open/save button.</summary>
    Public Shared Function FileName(Name As String) As Action(Of Form)
        Return Sub(f As Form)
                   Controls(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Name
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Function Buttons(c As Control) As IEnumerable(Of Button)
        Return Controls(Of Button)(c)
    End Function

    Private Shared Function Controls(Of T As Control)(c As Control) As List(Of T)
        Dim list As New List(Of T)
        For Each child As Control In c.Controls
            If TypeOf child Is T Then list.Add(CType(child, T))
            list.AddRange(Controls(Of T)(child))
        Next
        Return list
    End Function
#End Region

    ''' <summary>Ends TripCon, keeping its data folder, and starts it again as a new process would.</summary>
    Public Sub Restart()
        [End]()
        Start()
    End Sub

    ''' <summary>
    ''' Stops what frmMain started (its timer, the NMEA, barometer and upload threads), closes the database and
    ''' the window without its FormClosed (which ends the process).
    ''' </summary>
    Private Sub [End]()
        If Main IsNot Nothing Then
            Run(Sub()
                    Main.tmr_GetNMEA.Stop()
                    TripCon.NMEA_Stuff.nmea.stopThread()
                    ' a new process starts with no instrument values: the next TripCon in this process gets none of these
                    Dim listener As OBLEVIO.NMEA0183.NMEAListenerThread = CType(TripCon.NMEA_Stuff.nmea, OBLEVIO.NMEA0183.NMEAThreadHandler).nmeathread
                    GetType(OBLEVIO.NMEA0183.NMEAListenerThread).GetField("_connection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(listener, New OBLEVIO.NMEA0183.Connection())
                    TripCon.WeatherStuff.StopWIBThread()
                    TripCon.th_AutoUpload.ExitThread()
                    TripCon.db.CloseConnection()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        f.Hide()
                        f.Dispose()
                    Next
                End Sub)
        End If
    End Sub

    ''' <summary>Ends TripCon and puts the data folder back.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        [End]()
        Current = Nothing
        If Directory.Exists(Company) Then Directory.Delete(Company, True)
        If Directory.Exists(Aside) Then Directory.Move(Aside, Company)
    End Sub

End Class

''' <summary>The licence's state that tests set in this process by their own call, never through a key.</summary>
Friend Module TestLicence
    ''' <summary>
    ''' Runs an action with the licence's state set in this process to an unexpired yearly Complete licence, and
    ''' puts the state back.
    ''' </summary>
    Friend Sub Licensed(Action As Action)
        Dim lic As TripCon.Classes.TripConLizenzanforderung = TripCon.m_Tools.lic
        Dim expiry As Reflection.FieldInfo = lic.GetType().GetField("_ExpirationDate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim serials As Dictionary(Of TripCon.Classes.eOption, String) = lic.SerialNumbers
        Dim oldExpiry As Object = expiry.GetValue(lic)
        lic.SerialNumbers = New Dictionary(Of TripCon.Classes.eOption, String) From {{TripCon.Classes.eOption.TCCompleteJahreslizenz, String.Empty}}
        expiry.SetValue(lic, Date.Today.AddDays(30))
        Try
            Action()
        Finally
            lic.SerialNumbers = serials
            expiry.SetValue(lic, oldExpiry)
        End Try
    End Sub
End Module
