' Drives the follow-on messages end to end. Each test starts the program in demo mode through
' Harness, then opens a flight's details or the form for flights without a plan. It fills fields
' and clicks send on the UI thread, then waits until a text file containing the expected telegram
' appears in Outbox. Finally it checks the board, the protocol grid and the message boxes that
' WatchDialogs recorded. SendDEPARR and SendVFR read the program's own clock and return the time
' they entered, so each test can build the exact telegram text to look for. One test drives the
' SMTP and POP classes directly against the gateway that StartStubs opened.
Imports System.IO
Imports System.Threading
Imports FPLM_Client.FPLM

Public Class FollowOnTests
    Inherits ProgramTest

    ''' <summary>
    ''' Waits for the telegram the gateway stand-in stored that contains cText.
    ''' </summary>
    Private Shared Function Telegram(ByVal cText As String) As String
        ' WaitFor polls about every 50 ms for up to 20 s. Each poll rereads every .txt file in
        ' Outbox and keeps the first whose text contains cText. On timeout it throws
        ' TimeoutException listing the recorded messages. Outbox is one folder for the whole run,
        ' so cText has to be specific enough, for example by including the sent time, to single
        ' out this test's telegram.
        Dim cFound As String = Nothing
        WaitFor(Function()
                    cFound = Directory.GetFiles(Outbox, "*.txt").Select(Function(f) File.ReadAllText(f)).FirstOrDefault(Function(t) t.Contains(cText))
                    Return cFound IsNot Nothing
                End Function)
        Return cFound
    End Function

    ''' <summary>
    ''' Reads frmMain's private xFlightList by reflection and indexes it with the board entry key.
    ''' An entry the demo data lacks throws KeyNotFoundException rather than returning Nothing.
    ''' </summary>
    Private Shared Function Flight(ByVal xMain As frmMain, ByVal cEintrag As String) As QueryResultFM_Flight
        Return CType(GetMember(xMain, "xFlightList"), Dictionary(Of String, QueryResultFM_Flight))(cEintrag)
    End Function

    ''' <summary>
    ''' Puts the current time into the DEP/ARR fields and presses "Senden!"; returns the time sent.
    ''' </summary>
    Private Shared Function SendDEPARR(ByVal xInfo As frmFPLInfo, ByVal xMain As frmMain) As String
        Dim cTime As String = Nothing
        ' BeginInvoke queues the whole step on the UI thread and returns at once. The WaitFor
        ' below only proves the time was read, not that the click finished. Callers therefore wait
        ' for the telegram or for the form to close instead.
        xInfo.BeginInvoke(Sub()
                              ' Formats the program's clock, not the test machine's, as four
                              ' digits. For example, 14:07 gives "1407", which is split into "14"
                              ' and "07".
                              cTime = xMain.SystemDateTime.ToString("HHmm")
                              xInfo.txtDEPARR_HH.Text = cTime.Substring(0, 2) : xInfo.txtDEPARR_MM.Text = cTime.Substring(2)
                              xInfo.cmdDEPARR_Send.PerformClick()
                          End Sub)
        WaitFor(Function() cTime IsNot Nothing)
        Return cTime
    End Function

    <Fact>
    Public Sub DepartureFromTheBoardReachesGatewayBoardAndProtocol()
        Dim xMain As frmMain = StartDemo()
        Dim xInfo As frmFPLInfo = BoardTests.OpenDetails(xMain, "1001", "SendDEPARR")
        ' Opening through the "SendDEPARR" action already selects the follow-on tab with the start
        ' message type. The "FPLInfo" action at 65 does not, so that test selects the tab itself.
        Assert.Equal("tabFollowOn", OnUI(xInfo, Function() xInfo.TabControl1.SelectedTab.Name))
        Assert.Equal("Startmeldung", OnUI(xInfo, Function() xInfo.lblDEPARR_Typ.Text))
        Dim cTime As String = SendDEPARR(xInfo, xMain)
        ' The CR LF on both sides require the telegram text to stand on a line of its own. For a
        ' time of 1407 the line starts "(DEP-DEABC-EDZZ1407-EDDM-".
        Assert.Contains(vbCrLf & "(DEP-DEABC-EDZZ" & cTime & "-EDDM-DOF/100101)" & vbCrLf, Telegram("(DEP-DEABC-"))
        ' A successful send closes the details form. After a refused send at 99 the form stays
        ' open.
        WaitFor(Function() Find(Of frmFPLInfo)() Is Nothing)
        ' The board row is found by its Tag, the entry key, and its Status cell is compared.
        WaitFor(Function() OnUI(xMain, Function() CStr(xMain.FlightPlans.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Tag) = "1001").Cells("Status").Value)) = "Startmeldung gesendet")
        ' The protocol shows the same time with a colon, for example "1407" becomes "14:07".
        Assert.Equal("gestartet um " & cTime.Insert(2, ":") & " LCL", OnUI(xMain, Function() xMain.FollowOnProt.Rows(0).Cells("MsgType").Value))
    End Sub

    <Fact>
    Public Sub ArrivalDiversionDelayAndCancellationAreSent()
        Dim xMain As frmMain = StartDemo()

        Dim cTime As String = SendDEPARR(BoardTests.OpenDetails(xMain, "1006", "SendDEPARR"), xMain)
        ' An arrival telegram names the departure aerodrome with the flight's EOBT from
        ' xFlightList, then EDZZ with the landing time just entered.
        Telegram("(ARR-DEFGH-EDDF" & Flight(xMain, "1006").EOBT.ToString("HHmm") & "-EDZZ" & cTime & ")")
        WaitFor(Function() Find(Of frmFPLInfo)() Is Nothing)

        cTime = SendDEPARR(BoardTests.OpenDetails(xMain, "1008", "SendDEPARR"), xMain)
        ' For entry 1008 the telegram lists EDDS, then EDDN, then EDZZ with the time. The
        ' confirmation box is answered Yes by WatchDialogs because no answer was queued.
        Telegram("(ARR-DIABC-EDDS-EDDN-EDZZ" & cTime & ")")
        ' Assert.Contains on the message array needs one element equal to the whole text, not a
        ' substring.
        Assert.Contains("ACHTUNG: Ausweich-Landemeldung senden?", MessageList())
        WaitFor(Function() Find(Of frmFPLInfo)() Is Nothing)

        Dim xInfo As frmFPLInfo = BoardTests.OpenDetails(xMain, "1004", "FPLInfo")
        OnUI(xInfo, Sub() xInfo.TabControl1.SelectedTab = xInfo.TabControl1.TabPages("tabFollowOn"))
        Dim dEOBT As Date = Flight(xMain, "1004").EOBT
        ' Enters the new off-block time as EOBT plus nMinutes, split into hour and minute fields.
        ' Because AddMinutes carries over, EOBT 12:58 plus 3 gives "13" and "01".
        Dim Delay = Sub(nMinutes As Integer)
                        OnUI(xInfo, Sub()
                                        xInfo.txtDelayMsg_HH.Text = dEOBT.AddMinutes(nMinutes).ToString("HH")
                                        xInfo.txtDelayMsg_MM.Text = dEOBT.AddMinutes(nMinutes).ToString("mm")
                                        xInfo.cmdDelayMsg_Send.PerformClick()
                                    End Sub)
                    End Sub
        ' A shift of 3 minutes is under the 5-minute lower bound, so only the message box appears
        ' and nothing is sent.
        Delay(3)
        Assert.Contains("Die Verspätung muss zwischen 5 und 600 Minuten betragen!", MessageList())
        Delay(30)
        ' The delay telegram carries EOBT plus 30 minutes, for example EOBT 12:00 gives "1230".
        Telegram("(DLA-DIFLY-EDZZ" & dEOBT.AddMinutes(30).ToString("HHmm") & "-EDDH-DOF/100101)")
        Assert.Equal("DLA angefordert", OnUI(xInfo, Function() xInfo.lblStatus.Text))
        OnUI(xInfo, Sub() xInfo.Close())

        xInfo = BoardTests.OpenDetails(xMain, "1012", "FPLInfo")
        OnUI(xInfo, Sub()
                        xInfo.TabControl1.SelectedTab = xInfo.TabControl1.TabPages("tabFollowOn")
                        ' The cancellation asks for confirmation first. WatchDialogs answers Yes,
                        ' so the CNL telegram goes out.
                        xInfo.cmdCancelMsg_Send.PerformClick()
                    End Sub)
        Telegram("(CNL-DGHIJ-EDZZ" & Flight(xMain, "1012").EOBT.ToString("HHmm") & "-EDDL-DOF/100101)")
        ' This overload takes a predicate, because the confirmation text goes on beyond the fixed
        ' start.
        Assert.Contains(MessageList(), Function(m) m.StartsWith("Soll der Flugplan für DGHIJ von EDZZ nach EDDL wirklich gestrichen werden?"))
        ' Four rows for the four telegrams sent: arrival, diverted arrival, delay and
        ' cancellation. The refused 3-minute delay adds none.
        Assert.Equal(4, OnUI(xMain, Function() xMain.FollowOnProt.Rows.Count))
    End Sub

    <Fact>
    Public Sub GatewayRefusingThePasswordIsReported()
        Dim xMain As frmMain = StartDemo()
        ' Replaces the program's telegram sender before the send, so the gateway's login refuses
        ' it.
        SetMember(xMain, "xAFTNClient", New clsAFTNMsg("EDZZ", "EDGG", "EDZZZPZX", "edzz@localhost", "EDDZYFYX", "EDZZZTZX", "", "", "", "aftn@localhost", "localhost", "", "edzz", "falsch"))
        SendDEPARR(BoardTests.OpenDetails(xMain, "1001", "SendDEPARR"), xMain)
        WaitFor(Function() MessageList().Any(Function(m) m.StartsWith("Meldung konnte nicht gesendet werden!")))
        ' The last box shows error code 10013 and the server's SMTP 535 reply, each starting its
        ' own line.
        Assert.Contains(vbCrLf & "10013" & vbCrLf & "535 ", MessageList().Last())
        Assert.NotNull(Find(Of frmFPLInfo)())
    End Sub

    ''' <summary>
    ''' The mail classes under the telegrams, against the gateway stand-in: a refused login or a
    ''' missing attachment ends the session, a MIME preamble stands in the body, a POP read ends
    ''' when the server closes.
    ''' </summary>
    <Fact>
    Public Sub MailSessionsEndCleanlyAfterErrors()
        ' Needs only the servers, not the program, so no UI thread is involved.
        StartStubs()
        Dim xSMTP As New clsSMTPClient With {.SMTPHost = "localhost", .SMTPUseAuth = clsNetCom.AuthMethod.AUTH_SSL, .SenderAddress = "edzz@localhost",
            .RcpAddress = "aftn@localhost", .SMTPUser = FPLMServer.AFTN_USER, .SMTPPassword = FPLMServer.AFTN_PASSWORD, .Subject = "Test"}
        ' CRAM-MD5, the default, is not offered: a second try is refused as well, not let in.
        Assert.False(xSMTP.Connect())
        Assert.False(xSMTP.Connect())
        ' Both refusals leave this code, and it stays unchanged by the second attempt.
        Assert.Equal(10101, xSMTP.ErrorCode)
        xSMTP.SMTPAuthSequence = "PLAIN"
        ' With PLAIN as the sequence the same credentials are accepted.
        Assert.True(xSMTP.Connect())
        xSMTP.Message = "Anhang fehlt"
        xSMTP.AddAttachement = Path.Combine(Outbox, "fehlt.bin")
        ' A missing attachment file fails the send, and as the summary says, that ends the
        ' session.
        Assert.False(xSMTP.SendMail())
        ' Without clearing, the missing path would still be attached to the next send. The session
        ' also has to be reopened at 124.
        xSMTP.ClearAttachments()
        File.WriteAllText(Path.Combine(Outbox, "plan.bin"), "EDZZ")
        xSMTP.AddAttachement = Path.Combine(Outbox, "plan.bin")
        Assert.True(xSMTP.Connect())
        Assert.True(xSMTP.SendMail(), CStr(xSMTP.ErrorCode))
        xSMTP.Disconnect()
        ' Attachments travel Base64-encoded, so the encoding of the file's content finds this mail
        ' among all files in Outbox.
        Dim cMail As String = Telegram(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("EDZZ")))
        ' The headers end at the first empty line (CR LF CR LF), so the preamble must not appear
        ' before it. A mail without such a line would make IndexOf return -1, and Substring would
        ' throw.
        Assert.DoesNotContain("This is a multi-part message", cMail.Substring(0, cMail.IndexOf(vbCrLf & vbCrLf)))

        Dim xPOP As New clsNetCom
        ' Connects to the gateway's port 25 with no authentication; only the POP reading loop is
        ' exercised.
        Assert.True(xPOP.Connect("localhost", 25, clsNetCom.AuthMethod.AUTH_None))
        xPOP.SendData("QUIT")
        ' The read runs on a task so that a loop which never sees the server close fails after 10
        ' s instead of blocking the test. The False result reports the closed connection.
        Dim xRead As Tasks.Task(Of Boolean) = Tasks.Task.Run(Function() xPOP.ReadMessage_POP())
        Assert.True(xRead.Wait(10000))
        Assert.False(xRead.Result)
    End Sub

    Private Shared Function OpenVFR(ByVal xMain As frmMain, ByVal xItem As ToolStripMenuItem) As frmVFRPlan
        ' Invoke runs the click synchronously. The wait below still needs the form to exist and be
        ' visible, since it may appear only after the click returns.
        OnUI(xMain, Sub() xItem.PerformClick())
        WaitFor(Function() Find(Of frmVFRPlan)() IsNot Nothing AndAlso Find(Of frmVFRPlan)().Visible)
        Return Find(Of frmVFRPlan)()
    End Function

    ''' <summary>
    ''' Fills frmVFRPlan (the time is now) and presses "Senden"; returns the time sent.
    ''' </summary>
    Private Shared Function SendVFR(ByVal xVFR As frmVFRPlan, ByVal xMain As frmMain, ByVal xFill As Action) As String
        ' The time, the fill and the click run in one UI-thread step. xFill runs after the time
        ' fields are set, so it can overwrite them, and the click sees all of it.
        Return OnUI(xVFR, Function()
                              Dim cTime As String = xMain.SystemDateTime.ToString("HHmm")
                              xVFR.txtZeit_HH.Text = cTime.Substring(0, 2) : xVFR.txtZeit_MM.Text = cTime.Substring(2)
                              xFill()
                              xVFR.cmdSend.PerformClick()
                              Return cTime
                          End Function)
    End Function

    <Fact>
    Public Sub FollowOnsWithoutFlightPlanAreSent()
        Dim xMain As frmMain = StartDemo()
        Dim xVFR As frmVFRPlan = OpenVFR(xMain, xMain.VFRFlugplanÖffnenToolStripMenuItem)
        Dim cTime As String = SendVFR(xVFR, xMain, Sub()
                                                       xVFR.txtCallsign.Text = "DKXYZ"
                                                       xVFR.txtDestination.Text = "ZZZZ"
                                                       xVFR.txtDestination_Lang.Text = "Wiese Nord"
                                                   End Sub)
        ' The destination ZZZZ gets its long name appended after the flight date, upper-cased:
        ' "Wiese Nord" becomes "WIESE NORD".
        Telegram("(DEP-DKXYZ-EDZZ" & cTime & "-ZZZZ-DOF/100101 WIESE NORD)")

        ' The closing menu item sends an arrival, which needs only callsign, departure and the
        ' time.
        xVFR = OpenVFR(xMain, xMain.VFRFlugplanSchließenToolStripMenuItem)
        cTime = SendVFR(xVFR, xMain, Sub()
                                         xVFR.txtCallsign.Text = "DKXYZ"
                                         xVFR.txtDeparture.Text = "EDDF"
                                     End Sub)
        Telegram("(ARR-DKXYZ-EDDF-EDZZ" & cTime & ")")

        xVFR = OpenVFR(xMain, xMain.VFRFlugplanÖffnenToolStripMenuItem)
        cTime = SendVFR(xVFR, xMain, Sub()
                                         ' Choosing the diverted arrival on the opening form turns
                                         ' the send into an ARR. It lists departure ZZZZ, the new
                                         ' destination EDDN and EDZZ with the time, plus the
                                         ' upper-cased long departure name.
                                         xVFR.cmbMeldung.SelectedItem = "Ausweich-Landemeldung"
                                         xVFR.txtCallsign.Text = "DKXYZ"
                                         xVFR.txtDeparture.Text = "ZZZZ"
                                         xVFR.txtDeparture_Lang.Text = "Wiese Sued"
                                         xVFR.txtDestination.Text = "EDDN"
                                     End Sub)
        Telegram("(ARR-DKXYZ-ZZZZ-EDDN-EDZZ" & cTime & " WIESE SUED)")
        ' The protocol only counts telegrams actually sent, one per send above.
        WaitFor(Function() OnUI(xMain, Function() xMain.FollowOnProt.Rows.Count) = 3)
    End Sub

    <Fact>
    Public Sub FollowOnWithoutFlightPlanChecksItsInput()
        Dim xMain As frmMain = StartDemo()
        Dim xVFR As frmVFRPlan = OpenVFR(xMain, xMain.VFRFlugplanÖffnenToolStripMenuItem)
        ' Fills the same open form each time and returns the info label. A refused entry leaves
        ' the form open for the next try.
        Dim Check = Function(cCallsign As String, cHH As String, cMM As String) OnUI(xVFR, Function()
                                                                                              xVFR.txtCallsign.Text = cCallsign
                                                                                              xVFR.txtDestination.Text = "EDDM"
                                                                                              xVFR.txtZeit_HH.Text = cHH : xVFR.txtZeit_MM.Text = cMM
                                                                                              xVFR.cmdSend.PerformClick()
                                                                                              Return xVFR.lblInfo.Text
                                                                                          End Function)
        Dim dNow As Date = xMain.SystemDateTime
        ' The time is valid here, so only the empty callsign can cause the refusal.
        Assert.Equal("Bitte füllen Sie alle Felder aus!", Check("", dNow.ToString("HH"), dNow.ToString("mm")))
        Assert.Equal("Die eingegebene Uhrzeit ist ungültig!", Check("DQWER", "25", "00"))
        ' Ten minutes ahead of the program's clock breaks the "not in the future" rule. An older
        ' time counts only up to 60 minutes back.
        Assert.Equal("Die Zeit darf nicht in der Zukunft und nicht mehr als 60 Minuten in der Vergangenheit liegen!", Check("DQWER", dNow.AddMinutes(10).ToString("HH"), dNow.AddMinutes(10).ToString("mm")))
        Assert.Equal("Das eingegebene Rufzeichen ist ungültig!", Check("D", dNow.ToString("HH"), dNow.ToString("mm")))
        ' None of the refused entries may have reached the gateway as a telegram.
        Assert.Empty(Directory.GetFiles(Outbox, "*.txt").Where(Function(f) File.ReadAllText(f).Contains("-DQWER-")))
    End Sub
End Class
