Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' TripCon (038) started in this process as the program joins it. The data folder
''' (CommonApplicationData\OBLEVIO GmbH\TripCon, /usr/share under Mono) gets the empty database and the default
''' settings that ship in the program folder, as 021's CheckNeededFiles copies them; a folder found there is put
''' aside and back (test classes join the collection "CommonAppData"). Start creates frmMain on one STA thread with
''' a message loop and shows it, so its Load and Shown run. Run acts on that thread; the modal dialogs the program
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

    Private Shared Sub EnsureUiThread()
        If Ui IsNot Nothing Then Return
        Dim ready As New ManualResetEventSlim()
        Dim t As New Thread(Sub()
                                Ui = New Control()
                                Ui.CreateControl()
                                Dim h As IntPtr = Ui.Handle
                                Tick = New Windows.Forms.Timer With {.Interval = 100}
                                Tick.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.Wait()
    End Sub

    ''' <summary>Runs an action on TripCon's thread and waits for it (dialogs it opens are answered meanwhile).</summary>
    Public Sub Run(Action As Action)
        EnsureUiThread()
        Current = Me
        Ui.Invoke(Action)
    End Sub

    Public Function Run(Of T)(Func As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = Func())
        Return result
    End Function

    ''' <summary>Creates and shows frmMain and waits until its Shown has run.</summary>
    Public Sub Start()
        Dim shown As New ManualResetEventSlim()
        Run(Sub()
                Main = New TripCon.frmMain()
                AddHandler Main.Shown, Sub() shown.Set()
                Main.Show()
            End Sub)
        If Not shown.Wait(120000) Then Throw New TimeoutException("frmMain was not shown")
        Run(Sub() Application.DoEvents())
    End Sub

    ''' <summary>Clicks a control of frmMain (found by name) on TripCon's thread.</summary>
    Public Sub Click(Name As String)
        Run(Sub() CType(Find(Of Control)(Name), Object).PerformClick())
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
                    f.BeginInvoke(Sub() stepOf(f))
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

    ''' <summary>A file dialog (open or save): the file name given, then OK.</summary>
    Public Shared Function FileName(Name As String) As Action(Of Form)
        Return Sub(f As Form)
                   Dim dialog As FileDialog = FindFileDialog(f)
                   dialog.FileName = Name
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Private Shared Function FindFileDialog(f As Form) As FileDialog
        For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(FileDialog).IsAssignableFrom(fi.FieldType) Then Return CType(fi.GetValue(f), FileDialog)
        Next
        Throw New InvalidOperationException("no file dialog: " & Describe(f))
    End Function

    Private Shared Function Buttons(c As Control) As IEnumerable(Of Button)
        Dim list As New List(Of Button)
        For Each child As Control In c.Controls
            If TypeOf child Is Button Then list.Add(CType(child, Button))
            list.AddRange(Buttons(child))
        Next
        Return list
    End Function
#End Region

    ''' <summary>
    ''' Stops what frmMain started (its timer, the NMEA, barometer and upload threads), closes the database and
    ''' the window without its FormClosed (which ends the process), and puts the data folder back.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing Then
            Run(Sub()
                    Main.tmr_GetNMEA.Stop()
                    TripCon.NMEA_Stuff.nmea.stopThread()
                    TripCon.WeatherStuff.StopWIBThread()
                    TripCon.th_AutoUpload.ExitThread()
                    TripCon.db.CloseConnection()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        f.Hide()
                        f.Dispose()
                    Next
                End Sub)
        End If
        ' ends TripCon's thread, so that other tests may show their forms on theirs
        If Ui IsNot Nothing Then Ui.Invoke(Sub() Application.ExitThread()) : Ui = Nothing
        Current = Nothing
        If Directory.Exists(Company) Then Directory.Delete(Company, True)
        If Directory.Exists(Aside) Then Directory.Move(Aside, Company)
    End Sub

End Class
