' xUnit tests that start the program and check how it starts, handles server settings, opens
' addresses and ends. They use helpers inherited from ProgramTest to launch the program, wait for
' conditions or for the program to end, and find open forms. Results are checked through the
' collected message texts, the stub log and control properties, which the tests read inside OnUI
' calls on the owning form. Most tests begin from StartDemo and take the returned frmMain as their
' entry point.
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports FPLM_Client.FPLM

Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub RefusedLicenceShowsErrorAndEndsProgram()
        ' The stub refuses this key, so start-up must report a licence error and end; the stub's
        ' log line records the refused InitializeRequest with the key.
        StartProgram("LIC-0815")
        WaitFor(AddressOf Ended)
        Assert.Contains(MessageList(), Function(m) m.StartsWith("Beim Programmstart ist ein Fehler aufgetreten!") AndAlso m.Contains("Lizenzschlüssel"))
        Assert.Contains(StubLog(), Function(l) l.StartsWith("abgelehnt: InitializeRequest(cLicenseKey=LIC-0815"))
    End Sub

    <Fact>
    Public Sub NoServerGivesUpAfterFiveTries()
        Dim dStart As Date = Now
        StartStubs()
        ' This points the program at port 1 on localhost, where the connection attempts are
        ' expected to fail.
        Environment.SetEnvironmentVariable("FPLM_SERVER", "https://localhost:1/interface/fplm_v20.asmx")
        Launch("LIC-0815")
        WaitFor(AddressOf Ended, 120)
        Assert.Equal({"Keine Verbindung zum Aerolinq Server!"}, MessageList())
        ' A run of at least 40 seconds shows the program kept trying before giving up; 120 matches
        ' the longer wait given to WaitFor above.
        Assert.InRange((Now - dStart).TotalSeconds, 40, 120)
    End Sub

    <Fact>
    Public Sub DemoStartShowsStationAndBoard()
        Dim xMain As frmMain = StartDemo()
        OnUI(xMain, Sub()
                        Assert.Equal("EDZZ   Demo-Flugplatz", xMain.lblAirport.Text)
                        Assert.StartsWith("SR ", xMain.lblSR_SS.Text)
                        Assert.StartsWith("01. Jan", xMain.lblTime.Text)
                        Assert.True(xMain.VFRFlugpläneToolStripMenuItem.Enabled)
                        Assert.False(xMain.EinstellungenToolStripMenuItem.Enabled)
                        Assert.True(xMain.FlightPlans.Columns.Contains("SendDEPARR"))
                        Assert.Equal("HH:mm", xMain.FlightPlans.Columns("EOBT").DefaultCellStyle.Format)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ServerSettingsAreApplied()
        Dim xMain As frmMain = StartDemo()
        ' The server time is 30 minutes behind UTC, beyond the 10-minute limit, so the clock
        ' warning is expected. The window position "100/200/600/800" must become Rectangle(200,
        ' 100, 800, 600), so the fields are read as top, left, height and width.
        CallPrivate(xMain, "InitForm_Final", New InitializeReply With {.ServerTime = Date.UtcNow.AddMinutes(-30), .InitStatus = "OK",
            .InitMessage = "Wartung heute ab 22 Uhr", .DispUTC = True, .DispECET = True, .ANSP_Zugang = "", .ICAO = "ZZZZ",
            .Name = "Segelfluggelände Musterberg", .Latitude = 50.0, .Longitude = 9.0, .Password = "", .WindowPos = "100/200/600/800",
            .FPLColumns = {New FPLColumn With {.ColumnName = "Callsign", .ColumnTitle = "Rufzeichen", .ColumnToolTip = "", .ColumnWidth = 90, .ColumnType = "TEXT"}}})
        Assert.Contains("Bitte beachten Sie folgende Informationen:" & vbNewLine & vbNewLine & "Wartung heute ab 22 Uhr", MessageList())
        Assert.Contains(MessageList(), Function(m) m.StartsWith("Ihre Systemuhrzeit weicht mehr als 10 Minuten von der Serverzeit ab."))
        OnUI(xMain, Sub()
                        Assert.Equal(New Rectangle(200, 100, 800, 600), xMain.Bounds)
                        Assert.Equal("Segelfluggelände Musterberg", xMain.lblAirport.Text)
                        Assert.StartsWith("BCMT ", xMain.lblSR_SS.Text)
                        Assert.True(xMain.AnzeigeInUTCToolStripMenuItem.Checked)
                        Assert.False(xMain.VFRFlugpläneToolStripMenuItem.Enabled)
                        ' The reply names only Callsign, yet SortCol and FPLInfo stay in front of
                        ' it, so these two columns remain ahead of the server's columns.
                        Assert.Equal({"SortCol", "FPLInfo", "Callsign"}, xMain.FlightPlans.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray)
                    End Sub)
    End Sub

    <Fact>
    Public Sub InfoShowsProgramInformation()
        Dim xMain As frmMain = StartDemo()
        OnUI(xMain, Sub() xMain.InfoToolStripMenuItem1.PerformClick())
        ' Both conditions are needed, since the splash form can be found before its info panel is
        ' shown.
        WaitFor(Function() Find(Of frmSplash)() IsNot Nothing AndAlso Find(Of frmSplash)().pnlInfo.Visible)
        Dim xSplash As frmSplash = Find(Of frmSplash)()
        Assert.Equal("Programm-Information", OnUI(xSplash, Function() xSplash.lblInfo.Text))
        Assert.Contains("Lizenziert für: DEMO", OnUI(xSplash, Function() xSplash.lblInfoVersion.Text))
        OnUI(xSplash, Sub() xSplash.cmdInfo.PerformClick())
        ' Clicking the info button must close the splash form entirely.
        WaitFor(Function() Find(Of frmSplash)() Is Nothing)
    End Sub

    <Fact>
    Public Sub HelpAndFieldLabelsOpenTheirAddress()
        ' The shell script appends each address it is given to a temp file, and BROWSER names it
        ' so that the test can read back which addresses were opened.
        Dim cRecord As String = Path.GetTempFileName()
        Dim cBrowser As String = cRecord & ".sh"
        File.WriteAllText(cBrowser, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & cRecord & "'" & vbLf)
        Process.Start("chmod", "+x " & cBrowser).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", cBrowser)
        Dim xMain As frmMain = StartDemo()
        OnUI(xMain, Sub() xMain.HilfeToolStripMenuItem1.PerformClick())
        Dim xInfo As frmFPLInfo = BoardTests.OpenDetails(xMain, "1001", "FPLInfo")
        ' Labels have no PerformClick, so the protected OnClick is invoked by reflection.
        OnUI(xInfo, Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(xInfo.lblEOBT, {EventArgs.Empty}))
        WaitFor(Function() File.ReadAllLines(cRecord).Length = 2)
        ' Lines are sorted because the two addresses may be opened in either order.
        Assert.Equal({"http://www.help.example/fm/help/fplfields_DE.htm#lblEOBT", "https://www.vendor.example/flugplan-manager/online-doku/"},
                     File.ReadAllLines(cRecord).OrderBy(Function(l) l, StringComparer.Ordinal).ToArray)
        Assert.False(Ended())
        Assert.Empty(MessageList())
    End Sub

    <Fact>
    Public Sub ProgramErrorIsReportedAndEndsProgram()
        Dim xMain As frmMain = StartDemo()
        ' BeginInvoke queues the error report without the test thread waiting for it, and the test
        ' then waits for the program to end.
        xMain.BeginInvoke(Sub() xMain.DocumentError(New InvalidOperationException("Testfehler im Raster")))
        WaitFor(AddressOf Ended)
        Assert.Contains("Ein Programmfehler ist aufgetreten. Bitte starten Sie den Flugplan-Manager neu!", MessageList())
        ' The reported exception's message must reach the stub as an ErrorProtocol entry.
        Assert.Contains(StubLog(), Function(l) l.StartsWith("ErrorProtocol ") AndAlso l.EndsWith(": Testfehler im Raster"))
    End Sub

    <Fact>
    Public Sub BeendenEndsProgram()
        Dim xMain As frmMain = StartDemo()
        OnUI(xMain, Sub() xMain.BeendenToolStripMenuItem1.PerformClick())
        WaitFor(AddressOf Ended)
        Assert.Empty(MessageList())
    End Sub
End Class
