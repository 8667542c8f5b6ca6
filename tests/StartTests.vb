Imports FPLM_Client.FPLM

Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub RefusedLicenceShowsErrorAndEndsProgram()
        StartProgram("LIC-0815")
        WaitFor(AddressOf Ended)
        Assert.Contains(MessageList(), Function(m) m.StartsWith("Beim Programmstart ist ein Fehler aufgetreten!") AndAlso m.Contains("Lizenzschlüssel"))
        Assert.Contains(StubLog(), Function(l) l.StartsWith("abgelehnt: InitializeRequest(cLicenseKey=LIC-0815"))
    End Sub

    <Fact>
    Public Sub NoServerGivesUpAfterFiveTries()
        Dim dStart As Date = Now
        StartStubs()
        Environment.SetEnvironmentVariable("FPLM_SERVER", "https://localhost:1/interface/fplm_v20.asmx")
        Launch("LIC-0815")
        WaitFor(AddressOf Ended, 120)
        Assert.Equal({"Keine Verbindung zum Aerolinq Server!"}, MessageList())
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
End Class
