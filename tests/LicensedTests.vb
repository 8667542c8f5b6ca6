' LicensedStart brings a demo start to the licensed state through reflection on frmMain's private
' fields. It enables the three menus and, when asked, opens the password splash on its own thread.
' It then passes a hand-built InitializeReply to the private InitForm_Final. Each test then clicks
' through the forms and waits with Refused for the server's log line for the expected call. Tests
' whose refused call makes the program end finish by waiting for Ended.
Imports System.Drawing
Imports System.Threading
Imports FPLM_Client.FPLM

''' <summary>
''' Jobs that run only after a licensed start. No key passes the licence check here, so each test
''' begins behind it: from a running program it builds the state a licensed start leaves (the key,
''' the menus such a start keeps enabled, the server's reply to a licensed client) and goes on
''' through the program's own forms. The stand-in refuses the licensed calls and logs them.
''' </summary>
Public Class LicensedTests
    Inherits ProgramTest

    ''' <summary>
    ''' Refusals are matched on text built from this key, such as "QueryFM_List(cLicenseKey="
    ''' followed by it.
    ''' </summary>
    Private Const KEY As String = "LIC-4711-TEST"

    Private Shared Function LicensedStart(ByVal bSplash As Boolean) As frmMain
        Dim xMain As frmMain = StartDemo()
        SetMember(xMain, "cLicense", KEY)
        ' With bPasswordOK False, the splash opened below asks for the password.
        SetMember(xMain, "bPasswordOK", False)
        SetMember(xMain, "dNextPoll", Now)
        OnUI(xMain, Sub()
                        xMain.EinstellungenToolStripMenuItem.Enabled = True
                        xMain.SpaltenToolStripMenuItem.Enabled = True
                        xMain.DemoModusToolStripMenuItem.Enabled = True
                    End Sub)
        If bSplash Then
            ' ShowSplash runs on this new thread rather than the UI thread. The test only waits
            ' until the splash is visible.
            Dim xThread As New Thread(Sub() CallPrivate(xMain, "ShowSplash", ""))
            xThread.Start()
            WaitFor(Function() Find(Of frmSplash)() IsNot Nothing AndAlso Find(Of frmSplash)().Visible)
        End If
        ' The reply's password is crypt_sha_1 of the ICAO code followed by the clear password. The
        ' password-change test derives the expected new value the same way at 483. Together with
        ' the three columns, the reply gives the board a known layout.
        CallPrivate(xMain, "InitForm_Final", New InitializeReply With {.ServerTime = Date.UtcNow, .InitStatus = "OK", .ICAO = "EDXX",
            .Name = "Musterflugplatz", .Latitude = 51.0, .Longitude = 7.0, .Password = crypt_sha_1("EDXX" & "geheim1", False), .WindowPos = "",
            .ANSP_Zugang = "", .FPLColumns = {New FPLColumn With {.ColumnName = "Callsign", .ColumnTitle = "Rufzeichen", .ColumnToolTip = "", .ColumnWidth = 90, .ColumnType = "TEXT"},
                                             New FPLColumn With {.ColumnName = "EOBT", .ColumnTitle = "EOBT", .ColumnToolTip = "", .ColumnWidth = 60, .ColumnType = "TIME"},
                                             New FPLColumn With {.ColumnName = "Status", .ColumnTitle = "Status", .ColumnToolTip = "", .ColumnWidth = 260, .ColumnType = "TEXT"}}})
        Return xMain
    End Function

    Private Shared Sub Refused(ByVal cCall As String)
        ' Polls the copy of the server log for up to 20 s until a line starts with "abgelehnt: "
        ' and contains cCall.
        WaitFor(Function() StubLog().Any(Function(l) l.StartsWith("abgelehnt: ") AndAlso l.Contains(cCall)))
    End Sub

    <Fact>
    Public Sub PasswordLoginOnTheSplash()
        Dim xMain As frmMain = LicensedStart(True)
        Dim xSplash As frmSplash = Find(Of frmSplash)()
        Dim Login = Function(cPassword As String) OnUI(xSplash, Function()
                                                                    xSplash.txtPasword.Text = cPassword
                                                                    xSplash.cmdPassword.PerformClick()
                                                                    Return xSplash.lblInfo.Text
                                                                End Function)
        Assert.Equal("Passwort falsch!", Login("falsch"))
        ' A wrong password also empties the field for the next attempt.
        Assert.Equal("", OnUI(xSplash, Function() xSplash.txtPasword.Text))
        Assert.Equal("Passwort OK, lade Flüge...", Login("geheim1"))
        ' Loading goes on: the poll reaches the server, which refuses the key, and the program ends.
        Refused("QueryFM_List(cLicenseKey=" & KEY)
        WaitFor(AddressOf Ended)
    End Sub

    <Fact>
    Public Sub CancelOnThePasswordSplashEndsProgram()
        LicensedStart(True)
        Dim xSplash As frmSplash = Find(Of frmSplash)()
        OnUI(xSplash, Sub() xSplash.cmdCancel.PerformClick())
        WaitFor(AddressOf Ended)
    End Sub

    <Fact>
    Public Sub PasswordChangeIsCheckedAndSent()
        Dim xMain As frmMain = LicensedStart(False)
        ' BeginInvoke returns at once; the wait below then picks the settings form up once it is
        ' visible.
        xMain.BeginInvoke(Sub() xMain.EinstellungenToolStripMenuItem.PerformClick())
        WaitFor(Function() Find(Of frmSettings)() IsNot Nothing AndAlso Find(Of frmSettings)().Visible)
        Dim xSettings As frmSettings = Find(Of frmSettings)()
        ' Fills the same form each time and returns its error label. Only the last call, which is
        ' valid, reads "OK" and sends the new password's hash.
        Dim Save = Function(cOld As String, cNew1 As String, cNew2 As String) OnUI(xSettings, Function()
                                                                                                   xSettings.txtOldPW.Text = cOld
                                                                                                   xSettings.txtNewPW1.Text = cNew1
                                                                                                   xSettings.txtNewPW2.Text = cNew2
                                                                                                   xSettings.cmdSave.PerformClick()
                                                                                                   Return xSettings.lblError.Text
                                                                                               End Function)
        Assert.Equal("Bisheriges Passwort falsch!", Save("falsch", "neuesPW1", "neuesPW1"))
        Assert.Equal("Neues Passwort nicht identisch!", Save("geheim1", "neuesPW1", "neuesPW2"))
        Assert.Equal("Mindestlänge Passwort: 5 Zeichen!", Save("geheim1", "neu", "neu"))
        Assert.Equal("Bisheriges/neues Passwort identisch!", Save("geheim1", "geheim1", "geheim1"))
        Assert.Equal("OK", Save("geheim1", "neuesPW1", "neuesPW1"))
        Refused("cParameter=PASSWORD, cValue=" & crypt_sha_1("EDXX" & "neuesPW1", False) & ")")
        ' The refused parameter call is reported to the user as a message box.
        WaitFor(Function() MessageList().Contains("Parameter konnte nicht gesetzt werden!"))
    End Sub

    <Fact>
    Public Sub ColumnLayoutIsSavedWithoutHiddenColumn()
        Dim xMain As frmMain = LicensedStart(False)
        ' The layout as started is not sent again.
        OnUI(xMain, Sub() xMain.AktuelleSpaltenformatierungSpeichernToolStripMenuItem.PerformClick())
        OnUI(xMain, Sub()
                        ' Row index -1 gives the header cell of the EOBT column. Its rectangle
                        ' places the right click 5 px inside that header.
                        Dim xHeader As Rectangle = xMain.FlightPlans.GetCellDisplayRectangle(xMain.FlightPlans.Columns("EOBT").Index, -1, True)
                        ' Calls the private handler directly with a right-button event, as the
                        ' grid would raise it.
                        CallPrivate(xMain, "FlightPlans_MouseDown", xMain.FlightPlans, New MouseEventArgs(MouseButtons.Right, 1, xHeader.X + 5, xHeader.Y + 5, 0))
                    End Sub)
        Assert.True(OnUI(xMain, Function() xMain.ColHeaderMenu.Visible))
        OnUI(xMain, Sub() xMain.HideColMenuItem.PerformClick())
        Assert.False(OnUI(xMain, Function() xMain.FlightPlans.Columns.Contains("EOBT")))
        OnUI(xMain, Sub() xMain.AktuelleSpaltenformatierungSpeichernToolStripMenuItem.PerformClick())
        ' The saved layout lists only the remaining columns, Callsign and Status, with the widths
        ' 90 and 260 from the reply.
        Refused("cParameter=COLUMNS, cValue=Callsign/90/2|Status/260/3)")
        ' Exactly one COLUMNS call: the save at 491 of the unchanged layout sent nothing.
        Assert.Single(StubLog().Where(Function(l) l.Contains("cParameter=COLUMNS")))
    End Sub

    <Fact>
    Public Sub StandardLayoutIsRequestedAndBoardRebuilt()
        Dim xMain As frmMain = LicensedStart(False)
        OnUI(xMain, Sub() xMain.StandardWiederherstellenToolStripMenuItem.PerformClick())
        Refused("cParameter=COLUMNS, cValue=STANDARD)")
        ' The rebuild starts over with InitializeRequest; the server refuses the key, the program ends.
        Refused("InitializeRequest(cLicenseKey=" & KEY)
        WaitFor(AddressOf Ended)
    End Sub

    <Fact>
    Public Sub DisplaySettingsAreStored()
        Dim xMain As frmMain = LicensedStart(False)
        OnUI(xMain, Sub() xMain.AnzeigeInUTCToolStripMenuItem.PerformClick())
        ' The ECET item is disabled right after the UTC click and enabled again once the refused
        ' DISPUTC call has come back.
        Assert.False(OnUI(xMain, Function() xMain.AnzeigeBMCTECETToolStripMenuItem.Enabled))
        Refused("cParameter=DISPUTC, cValue=True)")
        WaitFor(Function() OnUI(xMain, Function() xMain.AnzeigeBMCTECETToolStripMenuItem.Enabled))
        OnUI(xMain, Sub() xMain.AnzeigeBMCTECETToolStripMenuItem.PerformClick())
        Refused("cParameter=DISPECET, cValue=True)")
    End Sub

    <Fact>
    Public Sub DemoModeFromTheMenu()
        Dim xMain As frmMain = LicensedStart(False)
        OnUI(xMain, Sub() xMain.DemoModusToolStripMenuItem.PerformClick())
        WaitFor(Function() Find(Of frmSplash)() IsNot Nothing AndAlso Find(Of frmSplash)().pnlDemo.Visible)
        Dim xSplash As frmSplash = Find(Of frmSplash)()
        OnUI(xSplash, Sub() xSplash.cmdDemo.PerformClick())
        ' The demo data fills eleven rows, replacing the licensed board.
        WaitFor(Function() OnUI(xMain, Function() xMain.FlightPlans.Rows.Count) = 11)
        OnUI(xMain, Sub()
                        Assert.Equal("EDZZ   Demo-Flugplatz", xMain.lblAirport.Text)
                        ' Demo mode disables again the three menus that LicensedStart enabled.
                        Assert.False(xMain.DemoModusToolStripMenuItem.Enabled OrElse xMain.EinstellungenToolStripMenuItem.Enabled OrElse xMain.SpaltenToolStripMenuItem.Enabled)
                    End Sub)
    End Sub
End Class
