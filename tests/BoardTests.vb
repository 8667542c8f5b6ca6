' Exercises the demo client's main window from outside: each test starts the demo with StartDemo,
' then drives the menus, the flight grid and the details window, and checks what they show. Grid
' rows are found by their Tag, which holds the flight's entry number, and grid reads mostly go
' through OnUI so they run on the window's thread. The board fills from server polls and from a
' clock tick, so checks that depend on them wait with WaitFor instead of reading once. Some tests
' use CallPrivate and GetMember to reach private handlers and fields and feed the window a reply
' of their own.
Imports System.Drawing
Imports System.IO
Imports FPLM_Client.FPLM

Public Class BoardTests
    Inherits ProgramTest

    ''' <summary>
    ''' Rows are matched by their Tag, the flight's entry number. This gives Nothing when no row has
    ''' that entry, which Cell and OpenDetails do not check for.
    ''' </summary>
    Private Shared Function Row(ByVal xMain As frmMain, ByVal cEintrag As String) As DataGridViewRow
        Return xMain.FlightPlans.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Tag) = cEintrag)
    End Function

    Private Shared Function Cell(ByVal xMain As frmMain, ByVal cEintrag As String, ByVal cColumn As String) As DataGridViewCell
        Return OnUI(xMain, Function() Row(xMain, cEintrag).Cells(cColumn))
    End Function

    ''' <summary>
    ''' The entries are sorted, so the result can be compared with a fixed list whatever column the
    ''' grid is sorted by.
    ''' </summary>
    Private Shared Function Entries(ByVal xMain As frmMain) As String()
        Return OnUI(xMain, Function() xMain.FlightPlans.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Tag)).OrderBy(Function(t) t).ToArray)
    End Function

    ''' <summary>
    ''' Opens a flight's details by calling the grid's private click handler on the UI thread with
    ''' the column's and the row's index, instead of a real mouse click. The details window shows up
    ''' later, so it is awaited before being returned.
    ''' </summary>
    Friend Shared Function OpenDetails(ByVal xMain As frmMain, ByVal cEintrag As String, ByVal cColumn As String) As frmFPLInfo
        ' The clock tick fills the DEP/ARR button's Tag after a poll.
        WaitFor(Function() Cell(xMain, cEintrag, "SendDEPARR").Tag IsNot Nothing)
        OnUI(xMain, Sub() CallPrivate(xMain, "FlightPlans_CellClick", xMain.FlightPlans,
                                      New DataGridViewCellEventArgs(xMain.FlightPlans.Columns(cColumn).Index, Row(xMain, cEintrag).Index)))
        WaitFor(Function() Find(Of frmFPLInfo)() IsNot Nothing)
        Return Find(Of frmFPLInfo)()
    End Function

    <Fact>
    Public Sub BoardShowsActiveFlightsAndFollowsChanges()
        Dim xMain As frmMain = StartDemo()
        ' The clock tick writes its cells on the UI thread; Mono's grid breaks on writes from others.
        Dim bOtherThread As Boolean
        ' The flag only ever goes from False to True, so a single write from another thread
        ' anywhere in the test fails the check at its end.
        OnUI(xMain, Sub() AddHandler xMain.FlightPlans.CellValueChanged, Sub() bOtherThread = bOtherThread OrElse xMain.InvokeRequired)
        ' The board starts with 11 entries. The "only active" filter gives the same count in
        ' DisplayFiltersChangeTheBoard, and all flights of the day come to 13.
        Assert.Equal({"1001", "1002", "1003", "1004", "1005", "1006", "1007", "1008", "1011", "1012", "1013"}, Entries(xMain))
        ' The status is written after the rows appear, so the first status check waits for it
        ' instead of reading at once.
        WaitFor(Function() CStr(Cell(xMain, "1001", "Status").Value) <> "")
        Assert.Equal("Abflugslot vergeben", Cell(xMain, "1001", "Status").Value)
        Assert.Equal(Color.Yellow, Cell(xMain, "1001", "CTOT").Style.BackColor)
        Assert.StartsWith("Frühester Abflug in", Cell(xMain, "1001", "CTOT").ToolTipText)
        Assert.Equal(Color.Green, Cell(xMain, "1002", "CTOT").Style.BackColor)
        Assert.Equal("Slot verfallen!", Cell(xMain, "1003", "CTOT").ToolTipText)
        Assert.Equal("Berechnete Landezeit erreicht", Cell(xMain, "1006", "Status").Value)
        Assert.Equal("Inaktiv: Slot nicht bestätigt", Cell(xMain, "1012", "Status").Value)
        Assert.Equal("Flugplan verspätet", Cell(xMain, "1013", "Status").Value)
        Assert.Equal("DEP", Cell(xMain, "1001", "SendDEPARR").Tag)
        Assert.Equal("Landemeldung senden", Cell(xMain, "1006", "SendDEPARR").ToolTipText)
        Assert.Equal("Ausweich-Landemeldung senden", Cell(xMain, "1008", "SendDEPARR").ToolTipText)
        Assert.Equal("SortCol", OnUI(xMain, Function() xMain.FlightPlans.SortedColumn.Name))
        Assert.StartsWith("Letzter Kontakt zum Server: ", OnUI(xMain, Function() xMain.toolLastUpdate.GetToolTip(xMain.lblTime)))

        ' A follow-on reported to the server shows on the next poll, in that row only.
        Assert.True(OnUI(xMain, Function() xMain.WriteFollowOnProtocol("DEP", "DEABC", "EDZZ", "Demo-Flugplatz", "EDDM", "München", Date.UtcNow, Date.UtcNow.Date, "AA10000001", "1")))
        WaitFor(Function() CStr(Cell(xMain, "1001", "Status").Value) = "Startmeldung gesendet")
        Assert.Equal(Color.LightGray, OnUI(xMain, Function() Row(xMain, "1001").DefaultCellStyle.BackColor))
        ' Row 1002 still shows its slot status, which shows the follow-on reached no other row.
        Assert.Equal("Abflugslot vergeben", Cell(xMain, "1002", "Status").Value)
        Assert.False(bOtherThread)
    End Sub

    <Fact>
    Public Sub CancelledFlightLeavesBoardWithItsDetailsWindow()
        Dim xMain As frmMain = StartDemo()
        OpenDetails(xMain, "1004", "FPLInfo")
        Dim xFlight As QueryResultFM_Flight = CType(GetMember(xMain, "xFlightList"), Dictionary(Of String, QueryResultFM_Flight))("1004")
        xFlight.Status = "CNL"
        ' Feeds the poll handler a hand-made reply instead of waiting for the server to send one.
        ' The reply holds the window's own flight object, now with status CNL.
        CallPrivate(xMain, "FlightRetrieval_Final", New QueryResultFM With {.ReturnCode = "OK", .Flights = {xFlight},
            .NewLastUpdate = Date.UtcNow.AddHours(1).ToString("yyyy-MM-ddTHH:mm:ss")})
        Assert.DoesNotContain("1004", Entries(xMain))
        ' The details window closes on its own after its row leaves the board, so the test waits
        ' for that.
        WaitFor(Function() Find(Of frmFPLInfo)() Is Nothing)
    End Sub

    <Fact>
    Public Sub DisplayFiltersChangeTheBoard()
        Dim xMain As frmMain = StartDemo()
        ' Choose waits on the row count alone. Every step below changes the count, so a finished
        ' wait means that filter took effect.
        Dim Choose = Sub(xItem As ToolStripMenuItem, nRows As Integer)
                         OnUI(xMain, Sub() xItem.PerformClick())
                         WaitFor(Function() Entries(xMain).Length = nRows)
                     End Sub
        ' Trace of the counts: all flights of the day give 13 and the active flights 11. The
        ' country filters then cut that to 4, then 2, then 1, which leaves only 1003.
        Choose(xMain.AlleFPLDesTagesToolStripMenuItem, 13)
        Assert.False(xMain.NurAktiveFPLToolStripMenuItem.Checked)
        Choose(xMain.NurAktiveFPLToolStripMenuItem, 11)
        Choose(xMain.IntCountryToolStripMenuItem, 4)
        Choose(xMain.NonEUToolStripMenuItem, 2)
        Choose(xMain.NonSchToolStripMenuItem, 1)
        Assert.Equal({"1003"}, Entries(xMain))
        ' NoCountry brings back the 11 active flights, and NoALTN then hides only 1008.
        Choose(xMain.NoCountryToolStripMenuItem, 11)
        Choose(xMain.NoALTNMenuItem, 10)
        Assert.DoesNotContain("1008", Entries(xMain))
        Choose(xMain.ALTNMenuItem, 11)
        Assert.True(xMain.ALTNMenuItem.Checked AndAlso Not xMain.NoALTNMenuItem.Checked)

        ' Standard sorting has to undo a user's sort, returning the grid to SortCol in ascending
        ' order.
        OnUI(xMain, Sub() xMain.FlightPlans.Sort(xMain.FlightPlans.Columns("Callsign"), ComponentModel.ListSortDirection.Descending))
        OnUI(xMain, Sub() xMain.StandardSortierungToolStripMenuItem.PerformClick())
        Assert.Equal("SortCol", OnUI(xMain, Function() xMain.FlightPlans.SortedColumn.Name))
        Assert.Equal(SortOrder.Ascending, OnUI(xMain, Function() xMain.FlightPlans.SortOrder))
    End Sub

    <Fact>
    Public Sub TimeDisplayFollowsLocalTimeAndUtc()
        ' Pins the local zone and drops the cached zone data so that conversions to local time use
        ' Europe/Berlin. The Finally block restores both for later tests.
        Environment.SetEnvironmentVariable("TZ", "Europe/Berlin")
        TimeZoneInfo.ClearCachedData()
        Try
            Dim xMain As frmMain = StartDemo()
            Dim dDay As Date = Now.Date
            ' Expected builds the label from UTC rise and set times: they are shown as they are in
            ' UTC mode and converted to local time otherwise. The coordinates are those the stub
            ' server hands out for EDZZ.
            Dim Expected = Function(cFormat As String, dRise As Date, dSet As Date, bUtc As Boolean) String.Format(cFormat,
                If(bUtc, dRise, DateTime.SpecifyKind(dRise, DateTimeKind.Utc).ToLocalTime).ToString("HH:mm"),
                If(bUtc, dSet, DateTime.SpecifyKind(dSet, DateTimeKind.Utc).ToLocalTime).ToString("HH:mm"))
            OnUI(xMain, Sub() xMain.AnzeigeInLokalzeitToolStripMenuItem.PerformClick())
            ' lblTime changes on the clock tick, so its suffix is awaited before the sun label is
            ' read.
            WaitFor(Function() OnUI(xMain, Function() xMain.lblTime.Text).EndsWith(" LCL"))
            Assert.Equal(Expected("SR {0} / SS {1}", SunRise(dDay, 50.0333, 8.5706), SunSet(dDay, 50.0333, 8.5706), False), OnUI(xMain, Function() xMain.lblSR_SS.Text))

            OnUI(xMain, Sub() xMain.AnzeigeBMCTECETToolStripMenuItem.PerformClick())
            Assert.Equal(Expected("BCMT {0} / ECET {1}", SunRise(dDay, 50.0333, 8.5706, True), SunSet(dDay, 50.0333, 8.5706, True), False), OnUI(xMain, Function() xMain.lblSR_SS.Text))

            OnUI(xMain, Sub() xMain.AnzeigeInUTCToolStripMenuItem.PerformClick())
            WaitFor(Function() OnUI(xMain, Function() xMain.lblTime.Text).EndsWith(" UTC"))
            Assert.Equal(Expected("BCMT {0} / ECET {1}", SunRise(dDay, 50.0333, 8.5706, True), SunSet(dDay, 50.0333, 8.5706, True), True), OnUI(xMain, Function() xMain.lblSR_SS.Text))
            ' Waits for all 11 rows before reading a cell. In UTC mode the EOBT cell must then
            ' hold the flight's EOBT value exactly as it is.
            WaitFor(Function() Entries(xMain).Length = 11)
            Dim xFlight As QueryResultFM_Flight = CType(GetMember(xMain, "xFlightList"), Dictionary(Of String, QueryResultFM_Flight))("1004")
            Assert.Equal(xFlight.EOBT, Cell(xMain, "1004", "EOBT").Value)
        Finally
            Environment.SetEnvironmentVariable("TZ", Nothing)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub DetailsWindowShowsFlightAndRefreshes()
        Dim xMain As frmMain = StartDemo()
        Dim xInfo As frmFPLInfo = OpenDetails(xMain, "1002", "FPLInfo")
        OnUI(xInfo, Sub()
                        Assert.Equal("Flug-Details: CLH123  (EDZZ - LFPG)", xInfo.Text)
                        Assert.Equal("Paris Charles de Gaulle", xInfo.lblADES_Name.Text)
                        Assert.Equal("Lufthansa CityLine", xInfo.lblAirline_Name.Text)
                        Assert.Equal("Scheduled", xInfo.lblFlightType_Name.Text)
                        Assert.Equal("IFR", xInfo.lblFlightRules_Info.Text)
                        Assert.Equal("LFPGA02", xInfo.lblReg.Text)
                        Assert.Equal("78", xInfo.lblPOB.Text)
                        Assert.Equal("am Boden", xInfo.lblATOT.Text)
                        ' The label is cleared here; its text coming back shows that the open
                        ' window rewrites it without being reopened.
                        xInfo.lblCTOT2_Info.Text = ""
                    End Sub)
        WaitFor(Function() OnUI(xInfo, Function() xInfo.lblCTOT2_Info.Text) = "Abflug jetzt!")
    End Sub

    <Fact>
    Public Sub ProtocolIsReloadedAndExported()
        Dim xMain As frmMain = StartDemo()
        Assert.True(OnUI(xMain, Function() xMain.WriteFollowOnProtocol("ARR", "DEFGH", "EDDF", "Frankfurt/Main", "EDZZ", "Demo-Flugplatz", Date.UtcNow, Date.UtcNow.Date, "AA10000006", "1")))
        ' Clearing the grid first means the row counted after the reload can only come from the
        ' reload, not from the earlier write.
        OnUI(xMain, Sub() xMain.FollowOnProt.Rows.Clear())
        OnUI(xMain, Sub() xMain.AktualisiereProtokollToolStripMenuItem.PerformClick())
        WaitFor(Function() OnUI(xMain, Function() xMain.FollowOnProt.Rows.Count) = 1)
        ' The protocol shows the ARR message type as "gelandet um ...".
        Assert.StartsWith("gelandet um ", CStr(OnUI(xMain, Function() xMain.FollowOnProt.Rows(0).Cells("MsgType").Value)))

        SaveAs = Path.Combine(Outbox, "protokoll.csv")
        ' BeginInvoke posts the click and returns at once, so the test thread goes on to wait for
        ' the file. The file appearing is the only sign that the export ran.
        xMain.BeginInvoke(Sub() xMain.ExportToolStripMenuItem.PerformClick())
        WaitFor(Function() File.Exists(SaveAs))
        Dim cLines() As String = File.ReadAllLines(SaveAs)
        ' The first line is the quoted, semicolon-separated header. In the data line the sent time
        ' comes first, then the callsign and then the message text.
        Assert.Equal("""Gesendet um"";""Rufzeichen"";""Meldungsinhalt"";""Start"";""Start Bezeichnung"";""Ziel"";""Ziel Bezeichnung""", cLines(0))
        Assert.Contains(";""DEFGH"";""gelandet um ", cLines(1))
    End Sub
End Class
