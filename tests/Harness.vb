' Starts the FPLM server and the gateway, then runs the program's own Main on a dedicated STA
' thread and returns its main form. Tests reach that form only through OnUI, which invokes on the
' form's thread, and WaitFor, which polls a condition. A background thread started once,
' WatchDialogs, answers every message box and file dialog from the Answers queue and SaveAs,
' recording the box texts in Messages. Messages, Answers, SaveAs and the program reference are
' module-wide, which is why the assembly attribute runs tests one at a time. ProgramTest's Dispose
' calls EndProgram so each test leaves no running program or poll behind.
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as it starts itself (My.Application with a command line) on its own UI thread,
''' against the stand-ins; answers message boxes and file dialogs and records what they said.
''' </summary>
Friend Module Harness
    ''' <summary>
    ''' Replaced by every StartStubs call, so StubLog only shows calls of the current test's server.
    ''' </summary>
    Public Stubs As FPLMServer
    ''' <summary>
    ''' Created once per process; "N" formats the Guid as 32 hex digits without hyphens.
    ''' </summary>
    Public Outbox As String = Path.Combine(Path.GetTempPath(), "fplm-tests-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Written by the watcher thread and read by tests, so every access locks the list. Launch
    ''' clears it for each new program.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Dequeued once per message box. Launch does not clear it, so answers left unused carry over
    ''' to the next box.
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public SaveAs As String
    ''' <summary>
    ''' Doubles as the marker that the gateway and watcher already run, so a second call skips that
    ''' block.
    ''' </summary>
    Private xCertificate As X509Certificate2
    Private xUiThread As Thread
    Private xProgram As frmMain

    ''' <summary>
    ''' A fresh FPLM stand-in (its flights relative to now) for each start; the gateway once.
    ''' </summary>
    Public Sub StartStubs()
        If xCertificate Is Nothing Then
            Dim xCert As New X509Certificate2(StubMain.CERTIFICATE, "")
            Dim xGateway As New AFTNGateway(25, Outbox, xCert)
            ' A background thread does not keep the test process alive after the last test.
            Dim xWatcher As New Thread(AddressOf WatchDialogs) With {.IsBackground = True}
            xWatcher.Start()
            xCertificate = xCert
        End If
        Stubs = New FPLMServer(0, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "flights.txt"), xCertificate)
        ' Set in this process before Launch, so a program started afterwards in the same process
        ' reads the current server's port.
        Environment.SetEnvironmentVariable("FPLM_SERVER", "https://localhost:" & Stubs.Port & "/interface/fplm_v20.asmx")
    End Sub

    Public Function StartProgram(ParamArray args() As String) As frmMain
        StartStubs()
        Return Launch(args)
    End Function

    Public Function Launch(ParamArray args() As String) As frmMain
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        ' WinForms needs a single-threaded apartment on the thread that owns its forms.
        xUiThread = New Thread(Sub() FPLM_Client.My.MyApplication.Main(args))
        xUiThread.SetApartmentState(ApartmentState.STA)
        xUiThread.Start()
        ' Uses the default 20 s; a program that shows no main form fails here with a
        ' TimeoutException.
        WaitFor(Function() Find(Of frmMain)() IsNot Nothing AndAlso Find(Of frmMain)().Visible)
        xProgram = Find(Of frmMain)()
        Return xProgram
    End Function

    ''' <summary>
    ''' Starts without a key (demo mode), presses "Programm starten" and waits for the board.
    ''' </summary>
    Public Function StartDemo() As frmMain
        Dim xMain As frmMain = StartProgram()
        WaitFor(Function() Find(Of frmSplash)() IsNot Nothing AndAlso Find(Of frmSplash)().pnlDemo.Visible)
        Dim xSplash As frmSplash = Find(Of frmSplash)()
        OnUI(xSplash, Sub() xSplash.cmdDemo.PerformClick())
        ' The board counts as ready once the splash is gone and at least one flight row is shown.
        WaitFor(Function() Find(Of frmSplash)() Is Nothing AndAlso OnUI(xMain, Function() xMain.FlightPlans.Rows.Count) > 0)
        Return xMain
    End Function

    Public Function Ended() As Boolean
        Return Not xUiThread.IsAlive
    End Function

    Public Sub EndProgram()
        If xUiThread Is Nothing Then Return
        Dim xMain As frmMain = xProgram
        If xMain IsNot Nothing Then
            ' No poll of this program may still be under way when the next test's program runs.
            Dim xTimer As Timers.Timer = CType(GetMember(xMain, "_aTimer"), Timers.Timer)
            ' Disposing the timer stops further elapsed events. The sleep gives a handler already
            ' running time to start its threads, which the loop then joins for up to 30 s each.
            If xTimer IsNot Nothing Then xTimer.Dispose()
            Thread.Sleep(1500)
            For Each cThread As String In {"xThread", "xOtherThread"}
                Dim xThread As Thread = CType(GetMember(xMain, cThread), Thread)
                If xThread IsNot Nothing Then xThread.Join(30000)
            Next
            Try
                ' BeginInvoke throws InvalidOperationException once the form's handle is gone, as
                ' after a test where the program ended itself. That case is ignored.
                xMain.BeginInvoke(Sub() Application.Exit())
            Catch ex As InvalidOperationException
            End Try
        End If
        xUiThread.Join(30000)
        xUiThread = Nothing
    End Sub

    Public Function OpenForms() As Form()
        Try
            ' Enumerating OpenForms while the UI thread opens or closes a form can throw
            ' InvalidOperationException. An empty array lets every polling caller simply retry.
            Return Application.OpenForms.Cast(Of Form).ToArray
        Catch ex As InvalidOperationException
            Return {}
        End Try
    End Function

    Public Function Find(Of T As Form)() As T
        Return OpenForms().OfType(Of T).FirstOrDefault
    End Function

    Public Sub WaitFor(ByVal xCondition As Func(Of Boolean), Optional ByVal nSeconds As Integer = 20)
        Dim dEnd As Date = Now.AddSeconds(nSeconds)
        ' The condition is checked before the deadline, so it runs at least once. An exception it
        ' throws ends the wait at once.
        Do Until xCondition()
            If Now > dEnd Then Throw New TimeoutException("Bedingung nicht erfüllt. Meldungen: " & String.Join(" | ", MessageList()))
            Thread.Sleep(50)
        Loop
    End Sub

    Public Sub OnUI(ByVal xForm As Form, ByVal xAction As Action)
        ' Invoke blocks until the action has run on the form's thread and rethrows its exception
        ' here. Asserts inside the action therefore still fail the test.
        xForm.Invoke(xAction)
    End Sub

    Public Function OnUI(Of T)(ByVal xForm As Form, ByVal xFunction As Func(Of T)) As T
        Return CType(xForm.Invoke(xFunction), T)
    End Function

    Public Function MessageList() As String()
        SyncLock Messages
            ' Returns a copy, so the watcher can keep adding while the caller enumerates.
            Return Messages.ToArray
        End SyncLock
    End Function

    Public Function StubLog() As String()
        SyncLock Stubs.Log
            Return Stubs.Log.ToArray
        End SyncLock
    End Function

    ''' <summary>
    ''' Private members of the program's forms, for the state a licensed start would leave.
    ''' </summary>
    Public Function GetMember(ByVal xObject As Object, ByVal cName As String) As Object
        ' Finds only instance fields declared on the object's own runtime type. A misspelled name
        ' yields Nothing from GetField and then a NullReferenceException.
        Return xObject.GetType().GetField(cName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(xObject)
    End Function

    Public Sub SetMember(ByVal xObject As Object, ByVal cName As String, ByVal oValue As Object)
        xObject.GetType().GetField(cName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(xObject, oValue)
    End Sub

    Public Function CallPrivate(ByVal xObject As Object, ByVal cName As String, ParamArray args() As Object) As Object
        ' Runs on the calling thread, not the form's. An exception from the method arrives wrapped
        ' in a TargetInvocationException.
        Return xObject.GetType().GetMethod(cName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(xObject, args)
    End Function

    ''' <summary>
    ''' Closes each message box with the next queued answer (else Yes or OK) and records its text;
    ''' fills a file dialog with SaveAs and confirms it.
    ''' </summary>
    Private Sub WatchDialogs()
        ' xSeen makes each box or dialog handled once, even while it stays open for a few more
        ' polls.
        Dim xSeen As New HashSet(Of Form)
        Do
            Thread.Sleep(50)
            For Each xForm As Form In OpenForms()
                If xSeen.Contains(xForm) OrElse Not xForm.Visible Then Continue For
                ' The message box and file dialog forms are internal types of the WinForms
                ' implementation in use, found by type name and read through private fields.
                If xForm.GetType().Name = "MessageBoxForm" Then
                    xSeen.Add(xForm)
                    Dim nButtons As MessageBoxButtons = CType(GetMember(xForm, "msgbox_buttons"), MessageBoxButtons)
                    ' YesNo gets Yes, and every other button set gets OK unless an answer is
                    ' queued, for example a queued No for a YesNo box.
                    Dim nAnswer As DialogResult = If(nButtons = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
                    SyncLock Answers
                        If Answers.Count > 0 Then nAnswer = Answers.Dequeue()
                    End SyncLock
                    SyncLock Messages
                        Messages.Add(CStr(GetMember(xForm, "msgbox_text")))
                    End SyncLock
                    ' Setting DialogResult on the box's own thread closes the modal box and
                    ' returns that result to the program.
                    xForm.BeginInvoke(Sub() xForm.DialogResult = nAnswer)
                ElseIf xForm.GetType().Name = "DialogForm" AndAlso TypeOf GetMember(xForm, "owner") Is FileDialog Then
                    xSeen.Add(xForm)
                    Dim xDialog As FileDialog = CType(GetMember(xForm, "owner"), FileDialog)
                    Dim xFields As Type = GetType(FileDialog)
                    xForm.BeginInvoke(Sub()
                                          ' Types SaveAs as the file name and clicks the dialog's
                                          ' open/save button, as a user would.
                                          CType(xFields.GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(xDialog), ComboBox).Text = SaveAs
                                          CType(xFields.GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(xDialog), Button).PerformClick()
                                      End Sub)
                End If
            Next
        Loop
    End Sub
End Module

''' <summary>
''' Ends the program each test started.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes each test class instance after its test, so every test derived from this
        ' class ends its program.
        EndProgram()
    End Sub
End Class
