' Applies the server's startup reply to the main form, then keeps the flight plan grid in step
' with repeated flight-list queries. InitForm_Final runs once. It sets window bounds, the airport
' data, the UTC and ECET display modes and the login splash mode. It creates the AFTN client when
' one is configured, builds the grid columns and then starts aTimer. FlightRetrieval queries the
' server and hands each good reply to FlightRetrieval_Final, which switches to the UI thread,
' merges flights into xFlightList and the FlightPlans rows by Eintrag, and sets dNextPoll under
' TimerLOCK. The helpers below move grid and label work onto the UI thread and find rows or open
' detail windows by Eintrag.
Imports System.Net.Mail
Imports System.Threading
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports FPLM_Client.FPLM

Partial Friend Class frmMain
    Inherits Form

    '****************************************************************
    '* FIRST INITIALIZATION
    '****************************************************************
    Private Sub InitForm_Final(xInitReply As InitializeReply)

        'Executed in UI thread, updates form information
        If Me.InvokeRequired Then
            ' Invoke blocks the caller until the UI thread has run this same method with the
            ' reply, and the Return stops the body from also running on the calling thread.
            Me.Invoke(New InitForm_FinalInvoker(AddressOf InitForm_Final), xInitReply)
            Return
        End If

        'Saves & terminates splash screen
        Try

            'Exit in case of serious error
            If xInitReply.InitStatus = "ERROR" Then
                ' On an ERROR status the splash is closed before the message box appears, and the
                ' application exits before any other state is set.
                SplashFunction("CLOSE", "")
                MsgBox("Beim Programmstart ist ein Fehler aufgetreten!" & vbNewLine & vbNewLine & xInitReply.InitMessage, vbCritical, "Flugplan-Manager")
                Application.Exit() : Exit Sub
            End If

            'Gets windows positon
            cStartupWindowPos = xInitReply.WindowPos.ToString
            ' WindowPos is read as "top/left/height/width" to match SetBounds(x, y, width,
            ' height); for example "100/50/600/800" gives x=50, y=100, width=800, height=600. A
            ' parse or index failure is swallowed, but WindowState and StartPosition have already
            ' been changed by then.
            If xInitReply.WindowPos.Length > 0 Then
                Try
                    WindowState = FormWindowState.Normal : StartPosition = FormStartPosition.Manual
                    Dim cPos() As String = xInitReply.WindowPos.Split("/")
                    SetBounds(CInt(cPos(1)), CInt(cPos(0)), CInt(cPos(3)), CInt(cPos(2)))
                Catch ex As Exception
                    'no action - set default
                End Try
            End If

            'Gets message of the day
            If xInitReply.InitMessage IsNot Nothing Then
                ' The information box appears whenever InitMessage is not Nothing, and startup
                ' continues after it is closed.
                MsgBox("Bitte beachten Sie folgende Informationen:" & vbNewLine & vbNewLine & xInitReply.InitMessage, vbInformation, "Flugplan-Manager")
            End If

            'Handles FPLM stand-alone license
            lblAirport.Text = IIf(xInitReply.ICAO = "ZZZZ", xInitReply.Name, xInitReply.ICAO & "   " & xInitReply.Name)
            ' cLocalICAO later decides which new flights get rows and which time cells are
            ' coloured green; cLoginPW is handed to the splash when a password is needed.
            cLocalICAO = xInitReply.ICAO
            cLoginPW = xInitReply.Password
            nLatitude = xInitReply.Latitude : nLongitude = xInitReply.Longitude

            'Handles UTC / LOC checkmarks
            If TimeZoneInfo.Local.Id = "UTC" Then
                ' When the local time zone id is "UTC", both display menu items are disabled and
                ' the branch below forces UTC display whatever DispUTC says.
                AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
                AnzeigeInUTCToolStripMenuItem.Enabled = False
            End If
            ' bDispUTC later decides whether the last-update times in the tooltip are shown as
            ' stored or converted from UTC to local time.
            If TimeZoneInfo.Local.Id = "UTC" OrElse xInitReply.DispUTC Then
                AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Unchecked
                AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Checked
                bDispUTC = True
            Else
                AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Checked
                AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Unchecked
                bDispUTC = False
            End If

            'Handles BRMC/ETE checkmarks
            If xInitReply.DispECET Then
                ' The two items are kept mutually exclusive, and bDispECET is assigned before
                ' Set_SRSS runs.
                AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Unchecked
                AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Checked
                bDispECET = True
            Else
                AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Checked
                AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Unchecked
                bDispECET = False
            End If
            Set_SRSS()

            'Validates if the system date differs more than 10 minutes
            If Math.Abs(DateDiff(DateInterval.Minute, Now, DateTime.SpecifyKind(xInitReply.ServerTime, DateTimeKind.Utc).ToLocalTime)) > 10 Then
                ' ServerTime is taken as UTC and converted to local time before it is compared
                ' with Now. For example, a server time of 10:00 UTC in a UTC+1 zone with Now at
                ' 11:12 gives 12 minutes, so the notice appears. It is only a warning, and startup
                ' goes on.
                MsgBox("Ihre Systemuhrzeit weicht mehr als 10 Minuten von der Serverzeit ab." & vbNewLine & "Bitte prüfen Sie Ihre Systemuhrzeit!", vbInformation, "Flugplan-Manager")
            End If

            'Handles login
            If cLicense Like "DEMO-*" Then
                'Demo-mode
                SplashFunction("DEMO", "")
            Else
                ' Non-demo licenses with an empty password are marked as logged in at once;
                ' otherwise the splash switches to password mode with the stored password.
                If xInitReply.Password.Length = 0 Then
                    'no password required
                    bPasswordOK = True
                    SplashFunction("INFO", "Lade Flüge...")
                Else
                    'password required
                    SplashFunction("PW", cLoginPW)
                End If
            End If

            'Activates AFTN message class
            xAFTNClient = Nothing
            ' ANSP_Zugang is split on "/"; field 0 holds the DFS prefix and fields 1 to 10 are
            ' passed to clsAFTNMsg in the order shown. A string with fewer than eleven fields
            ' throws here, and the outer Catch then logs the error and exits.
            If xInitReply.ANSP_Zugang.Length > 0 AndAlso xInitReply.ANSP_Zugang.StartsWith("DFS") Then
                Dim cDFS() As String = xInitReply.ANSP_Zugang.Split("/")
                xAFTNClient = New clsAFTNMsg(cDFS(1), cDFS(2), cDFS(3), cDFS(4), cDFS(9), cDFS(10), "", "", "", cDFS(8), cDFS(5), "", cDFS(6), cDFS(7))
            End If
            ' VFR flight plan entry is only offered when an AFTN client exists.
            If xAFTNClient Is Nothing Then
                VFRFlugpläneToolStripMenuItem.Enabled = False
            Else
                VFRFlugpläneToolStripMenuItem.Enabled = True
            End If

            'Creates grid columns
            FlightPlans.RowTemplate.MinimumHeight = 40 : cStartupColInfo = ""
            ' The columns are rebuilt in a fixed order: hidden SortCol, the FPLInfo button,
            ' SendDEPARR only with an AFTN client, then the server-defined columns.
            FlightPlans.Columns.Clear()

            Dim xColumn As DataGridViewTextBoxColumn
            xColumn = New DataGridViewTextBoxColumn
            ' SortCol holds a "yyyy-MM-dd HH:mm" string, so an ascending text sort is also a
            ' chronological sort.
            xColumn.HeaderText = "" : xColumn.Name = "SortCol" : xColumn.Width = 40 : xColumn.Visible = False
            FlightPlans.Columns.Add(xColumn)

            Dim xButtonColumn As DataGridViewButtonColumn
            xButtonColumn = New DataGridViewButtonColumn
            xButtonColumn.HeaderText = "" : xButtonColumn.Name = "FPLInfo" : xButtonColumn.Width = 40 : xButtonColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            FlightPlans.Columns.Add(xButtonColumn)
            If xAFTNClient IsNot Nothing Then
                xButtonColumn = New DataGridViewButtonColumn
                xButtonColumn.HeaderText = "" : xButtonColumn.Name = "SendDEPARR" : xButtonColumn.Width = 40 : xButtonColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                FlightPlans.Columns.Add(xButtonColumn)
            End If

            ' Server column names must match the names FlightRetrieval_Final tests with
            ' Columns.Contains, such as "Callsign", "EOBT" or "CTOT"; a column with another name
            ' is created but never filled. TIME columns are right-aligned and formatted "HH:mm".
            For Each xCol In xInitReply.FPLColumns
                xColumn = New DataGridViewTextBoxColumn
                xColumn.Name = xCol.ColumnName : xColumn.ToolTipText = xCol.ColumnToolTip : xColumn.HeaderText = xCol.ColumnTitle : xColumn.Width = xCol.ColumnWidth
                If xCol.ColumnType = "TIME" Then
                    xColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    xColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    xColumn.DefaultCellStyle.Format = "HH:mm"
                End If
                FlightPlans.Columns.Add(xColumn)
                ' Each column adds "name/width/displayindex" to a "|"-joined list. With SortCol at
                ' 0 and FPLInfo at 1, and no AFTN column, the first two server columns give for
                ' example "Callsign/80/2|EOBT/60/3".
                cStartupColInfo &= IIf(cStartupColInfo.Length > 0, "|", "") & xColumn.Name & "/" & xColumn.Width & "/" & xColumn.DisplayIndex
            Next

            'Default grid sorting by scheduled time of departure / arrival
            GridSort("*STD")

            'Makes sure, column headers look ok 
            FlightPlans.EnableHeadersVisualStyles = False
            ' With header visual styles switched off, the selection back colour set here is
            ' actually used when a header is selected.
            For Each xCol As DataGridViewColumn In FlightPlans.Columns
                xCol.HeaderCell.Style.SelectionBackColor = Color.FromArgb(240, 240, 240)
            Next

        Catch ex As Exception
            ' Any startup exception is logged through DocumentError and ends the application, so
            ' aTimer is never started.
            DocumentError(ex)
            Application.Exit() : Exit Sub
        End Try

        'Starts/initiates flight plan download
        aTimer.Start()

    End Sub

    '****************************************************************
    '* FLIGHPLAN DOWNLOAD
    '****************************************************************
    Private Sub FlightRetrieval()
        Dim xQuery As QueryResultFM
        Try
            ' dLastUpdate is sent as the point the server compares against, and bRequestFollowOn
            ' asks for the follow-on message list as well.
            xQuery = FPLQuery.QueryFM_List(cLicense, cLocalMAC, dLastUpdate, bRequestFollowOn)
        Catch ex As Exception
            ' Each failed query raises nErrorCounter. Failures 1 through 20 only push dNextPoll 30
            ' seconds ahead, while the 21st reports no connection and exits.
            nErrorCounter += 1
            If nErrorCounter > 20 Then
                MsgBox("Keine Verbindung zum Skyfield Server!", vbCritical, "Flugplan-Manager")
                Application.Exit() : Exit Sub
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(30)
                End SyncLock
                Exit Sub
            End If
        End Try
        ' The counter and the follow-on request flag are reset only after a successful query, so
        ' the follow-on list is requested again until one query succeeds.
        bRequestFollowOn = False : nErrorCounter = 0
        FlightRetrieval_Final(xQuery)
    End Sub
    ''' <summary>
    ''' Merges one query reply into the grid, the flight dictionary and any open detail windows,
    ''' then sets the next poll time.
    ''' </summary>
    Private Sub FlightRetrieval_Final(xFlightReply As QueryResultFM)

        'Executed in UI thread, updates data grid
        Dim bFlashWindow As Boolean
        If Me.InvokeRequired Then
            Me.Invoke(New FlightRetrieval_FinalInvoker(AddressOf FlightRetrieval_Final), xFlightReply)
            Return
        End If

        Try
            'Checks if server reports errors
            If xFlightReply.ReturnCode = "ERROR" Then
                MsgBox(xFlightReply.ErrorMessage, vbCritical, "Flugplan-Manager")
                Application.Exit() : Exit Sub
            End If

            'Updates grid data with follow messages
            If xFlightReply.FollowOnMessages IsNot Nothing Then
                ' When the reply carries follow-on messages, the protocol grid is replaced
                ' completely and then sorted newest first by SendTime.
                FollowOnProt.Rows.Clear()
                For Each xMsg As FollowOnMsg In xFlightReply.FollowOnMessages
                    AddFollowOnRow(xMsg.SendDate, xMsg.MsgType, xMsg.Callsign, xMsg.ADEP, xMsg.ADEP_Name, xMsg.ADES, xMsg.ADES_Name, xMsg.FPLTime)
                Next
                FollowOnProt.Sort(FollowOnProt.Columns("SendTime"), System.ComponentModel.ListSortDirection.Descending)
            End If

            'Determines last change date-time
            Dim cLastChange As String = ""
            ' The tooltip prefers the reply's NewLastUpdate and falls back to dLastUpdate unless
            ' it still holds its DateSerial start value. Times are shown raw in UTC mode and
            ' otherwise treated as UTC and converted to local time.
            If xFlightReply.NewLastUpdate IsNot Nothing Then
                cLastChange = vbNewLine & "Letztes FPL Update: " & CDate(IIf(bDispUTC, xFlightReply.NewLastUpdate, DateTime.SpecifyKind(xFlightReply.NewLastUpdate, DateTimeKind.Utc).ToLocalTime)).ToString("HH:mm:ss")
            ElseIf dLastUpdate <> DateSerial(1899, 12, 30) Then
                cLastChange = vbNewLine & "Letztes FPL Update: " & CDate(IIf(bDispUTC, dLastUpdate, DateTime.SpecifyKind(dLastUpdate, DateTimeKind.Utc).ToLocalTime)).ToString("HH:mm:ss")
            End If
            ' The tooltip on lblTime shows dSystemDateTime without any time zone conversion.
            toolLastUpdate.SetToolTip(lblTime, "Letzter Kontakt zum Server: " & dSystemDateTime.ToString("HH:mm:ss") & cLastChange)

            'Updates grid data with flight information
            If xFlightReply.ReturnCode <> "NOROW" Then

                'Based on last update timestamp, new flight data is added/updated
                dLastUpdate = xFlightReply.NewLastUpdate

                'Inserts/updates a row
                For Each xFlight As QueryResultFM_Flight In xFlightReply.Flights
                    ' For a reply other than NOROW, dLastUpdate has just been moved to
                    ' NewLastUpdate; after a NOROW reply it stays unchanged and no rows are
                    ' touched.
                    Dim xRow As System.Windows.Forms.DataGridViewRow

                    'Marks the grid row information that can be used to identify the correct row
                    SyncLock FlightLOCK
                        ' The dictionary entry for an Eintrag is always dropped and then re-added
                        ' unless "CNL/ARR".RealContains(Status) holds while bShowAllFPL is off.
                        If xFlightList.ContainsKey(xFlight.Eintrag) Then xFlightList.Remove(xFlight.Eintrag)
                        If bShowAllFPL OrElse Not "CNL/ARR".RealContains(xFlight.Status) Then
                            xFlightList.Add(xFlight.Eintrag, xFlight)
                        End If

                        'Searches for existing row
                        xRow = FindRow(xFlight.Eintrag)
                        If xRow Is Nothing Then

                            'In case there is no row, but a matching airport or 24-hours filter reduces the number of rows, then no action needed
                            If bShowAllFPL OrElse Not "CNL/ARR".RealContains(xFlight.Status) Then
                                ' A missing row is only created when the flight passes the
                                ' filters. bALTNFilter admits every airport; without it, departure
                                ' or destination must equal cLocalICAO.
                                If bALTNFilter OrElse (Not bALTNFilter AndAlso (xFlight.Departure = cLocalICAO OrElse xFlight.Destination = cLocalICAO)) Then
                                    ' Country filter 0 admits all flights, 1 admits flights where
                                    ' either end's country is not "Deutschland", 2 admits Customs
                                    ' flights and 3 admits BPOL flights. The filters are only
                                    ' checked when a row is created; an existing row keeps being
                                    ' updated.
                                    If nCountryFilter = 0 OrElse (nCountryFilter = 1 AndAlso (xFlight.Departure_Country <> "Deutschland" OrElse xFlight.Destination_Country <> "Deutschland")) OrElse (nCountryFilter = 2 AndAlso xFlight.Customs = True) OrElse (nCountryFilter = 3 AndAlso xFlight.BPOL = True) Then

                                        'In all other cases a new row is added
                                        xRow = FlightPlans.Rows(FlightPlans.Rows.Add())
                                        ' The Tag holds the Eintrag so that FindRow can find this
                                        ' row again on later replies.
                                        xRow.Tag = xFlight.Eintrag : xRow.Cells("FPLInfo").ToolTipText = "Flugdetails anzeigen"
                                        bFlashWindow = True
                                    End If
                                End If
                            End If
                        End If
                        ' A flight that failed the filters has no row, so its cell updates are
                        ' skipped.
                        If xRow Is Nothing Then Continue For

                        'CNL/ARR flights that must be closed are deleted from the flight plan grid
                        If Not bShowAllFPL AndAlso "CNL/ARR".RealContains(xFlight.Status) Then
                            ' Outside show-all mode a CNL or ARR flight loses its row and any open
                            ' detail window for it; only CNL makes the window flash.
                            If xFlight.Status = "CNL" Then bFlashWindow = True
                            FlightPlans.Rows.Remove(xRow) : Dim xOpenInfo = FindFlightForm(xFlight.Eintrag) : If xOpenInfo IsNot Nothing Then xOpenInfo.Close()
                            Continue For
                        End If
                    End SyncLock

                    'Updates the flight plan data
                    If FlightPlans.Columns.Contains("Callsign") Then xRow.Cells("Callsign").Value = xFlight.Callsign
                    ' Each cell is written only when the server defined that column, so absent
                    ' columns are skipped silently.
                    If FlightPlans.Columns.Contains("FlightNumber") Then xRow.Cells("FlightNumber").Value = xFlight.FlightNumber
                    If FlightPlans.Columns.Contains("Registration") Then xRow.Cells("Registration").Value = xFlight.Registration
                    If FlightPlans.Columns.Contains("Rules") Then xRow.Cells("Rules").Value = xFlight.FlightRules
                    If FlightPlans.Columns.Contains("Type") Then xRow.Cells("Type").Value = xFlight.AircraftType & " / " & xFlight.WTC : xRow.Cells("Type").ToolTipText = xFlight.AircraftType_Name
                    If FlightPlans.Columns.Contains("ADEP") Then xRow.Cells("ADEP").Value = xFlight.Departure : xRow.Cells("ADEP").ToolTipText = xFlight.Departure_Name
                    If FlightPlans.Columns.Contains("ADES") Then xRow.Cells("ADES").Value = xFlight.Destination : xRow.Cells("ADES").ToolTipText = xFlight.Destination_Name
                    If FlightPlans.Columns.Contains("Customs") Then
                        ' The four BPOL/Customs combinations cover every case, so the cell is
                        ' always overwritten.
                        If xFlight.BPOL AndAlso xFlight.Customs Then xRow.Cells("Customs").Value = "BPol + Zoll"
                        If xFlight.BPOL AndAlso Not xFlight.Customs Then xRow.Cells("Customs").Value = "BPol"
                        If Not xFlight.BPOL AndAlso xFlight.Customs Then xRow.Cells("Customs").Value = "Zoll"
                        If Not xFlight.BPOL AndAlso Not xFlight.Customs Then xRow.Cells("Customs").Value = ""
                    End If
                    If FlightPlans.Columns.Contains("EOBT") Then
                        ' A changed EOBT makes the window flash; a newly added row has an empty
                        ' cell, so it differs too.
                        If Not xRow.Cells("EOBT").Value = ConvertTime(xFlight.EOBT) Then bFlashWindow = True
                        xRow.Cells("EOBT").Value = ConvertTime(xFlight.EOBT)
                    End If
                    ' A zero ATOT leaves the cell as it was instead of clearing it.
                    If FlightPlans.Columns.Contains("ATOT") AndAlso xFlight.ATOT <> TimeSerial(0, 0, 0) Then
                        If Not xRow.Cells("ATOT").Value = ConvertTime(xFlight.ATOT) Then bFlashWindow = True
                        xRow.Cells("ATOT").Value = ConvertTime(xFlight.ATOT)
                    End If
                    If FlightPlans.Columns.Contains("CTOT") Then
                        ' A zero CTOT clears the cell and flashes only if it held a date before; a
                        ' non-zero CTOT flashes when the cell held no date or a different time.
                        If xFlight.CTOT = TimeSerial(0, 0, 0) Then
                            If IsDate(xRow.Cells("CTOT").Value) Then bFlashWindow = True
                            xRow.Cells("CTOT").Value = ""
                        Else
                            If Not IsDate(xRow.Cells("CTOT").Value) OrElse Not xRow.Cells("CTOT").Value = ConvertTime(xFlight.CTOT) Then bFlashWindow = True
                            xRow.Cells("CTOT").Value = ConvertTime(xFlight.CTOT)
                        End If
                    End If
                    ' The sort key comes from CalculateTimeAtAirport and feeds the "*STD" sort.
                    xRow.Cells("SortCol").Value = CalculateTimeAtAirport(xFlight).ToString("yyyy-MM-dd HH:mm")

                    'Formats arrival and departure background of flights based on ATA / ATD
                    If xFlight.Status = "CNL" OrElse xFlight.Status = "ARR" OrElse xFlight.FollowOnMsg = "DEP" OrElse xFlight.FollowOnMsg = "ARR" OrElse xFlight.FollowOnMsg = "DIVARR" OrElse (xFlight.Departure = cLocalICAO AndAlso xFlight.Destination <> cLocalICAO AndAlso xFlight.ATOT <> TimeSerial(0, 0, 0)) Then
                        ' Rows are greyed for CNL, ARR, DEP/ARR/DIVARR follow-on messages, or a
                        ' local departure to another airport with an ATOT. EOBT and ETA styles are
                        ' then reset to Empty so the grey row style shows through; otherwise EOBT
                        ' turns green for local departures and ETA for local arrivals.
                        xRow.DefaultCellStyle.BackColor = Color.LightGray
                        If FlightPlans.Columns.Contains("EOBT") Then xRow.Cells("EOBT").Style.BackColor = Color.Empty : xRow.Cells("EOBT").Style.SelectionBackColor = Color.Empty : xRow.Cells("EOBT").Style.ForeColor = Color.Empty : xRow.Cells("EOBT").Style.SelectionForeColor = Color.Empty
                        If FlightPlans.Columns.Contains("ETA") Then xRow.Cells("ETA").Style.BackColor = Color.Empty : xRow.Cells("ETA").Style.SelectionBackColor = Color.Empty : xRow.Cells("ETA").Style.ForeColor = Color.Empty : xRow.Cells("ETA").Style.SelectionForeColor = Color.Empty
                    Else
                        If xFlight.Departure = cLocalICAO AndAlso FlightPlans.Columns.Contains("EOBT") Then xRow.Cells("EOBT").Style.BackColor = Color.LightGreen : xRow.Cells("EOBT").Style.SelectionBackColor = Color.LightGreen : xRow.Cells("EOBT").Style.ForeColor = Color.Black : xRow.Cells("EOBT").Style.SelectionForeColor = Color.Black
                        If xFlight.Destination = cLocalICAO AndAlso FlightPlans.Columns.Contains("ETA") Then xRow.Cells("ETA").Style.BackColor = Color.LightGreen : xRow.Cells("ETA").Style.SelectionBackColor = Color.LightGreen : xRow.Cells("ETA").Style.ForeColor = Color.Black : xRow.Cells("ETA").Style.SelectionForeColor = Color.Black
                    End If

                    'Notifies open flight information windows to refresh their data
                    Dim xFLInfo As frmFPLInfo = FindFlightForm(xFlight.Eintrag)
                    ' An open detail window receives the new flight object and redraws it; any
                    ' error there is ignored so the grid update can go on.
                    If xFLInfo IsNot Nothing Then
                        Try : xFLInfo.Flight = xFlight : xFLInfo.DisplayFlightData()
                        Catch ex As Exception
                            'do nothing...
                        End Try
                    End If

                Next

                'Sorts data grid based on current sort order
                GridSort(FlightPlans.SortedColumn.Name)

            End If

            'Closes splash screen, makes window flash if required
            If xSplash IsNot Nothing Then xSplash.DoCommand("CLOSE", "") : xSplash = Nothing : bFlashWindow = False
            ' The first reply that closes the splash also clears bFlashWindow, so the initial load
            ' never flashes the window.
            If bFlashWindow Then FlashWindow(Me.Handle, True, True, 0)

            'Triggers next retrieval after a regular interval
            SyncLock TimerLOCK
                ' The next poll is set 30 seconds after processing; if an exception occurs before
                ' this point, dNextPoll is left unchanged.
                dNextPoll = Now.AddSeconds(30)
            End SyncLock

        Catch ex As Exception
            ' Errors here are only logged, and the application keeps running.
            DocumentError(ex)

        End Try
    End Sub

    '****************************************************************
    '* GRID SUBROUTINES
    '****************************************************************
    Private Sub SetLabel(xLabel As Label, cText As String)
        ' Sets label text on the UI thread; exceptions, including one from a disposed form, are
        ' swallowed.
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New SetLabel_Invoker(AddressOf SetLabel), xLabel, cText)
            Else
                xLabel.Text = cText
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' "*STD" sorts ascending by the hidden SortCol. Any other name re-sorts that column, ascending
    ''' only when the grid is currently ascending and descending otherwise, including when it has no
    ''' sort order. Exceptions are swallowed.
    ''' </summary>
    Private Sub GridSort(cColumn As String)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New GridSort_Invoker(AddressOf GridSort), cColumn)
            Else
                If cColumn = "*STD" Then
                    FlightPlans.Sort(FlightPlans.Columns("SortCol"), System.ComponentModel.ListSortDirection.Ascending)
                Else
                    FlightPlans.Sort(FlightPlans.Columns(cColumn), CInt(IIf(FlightPlans.SortOrder = SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending)))
                End If
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears all rows of the given grid on the UI thread, swallowing any exception.
    ''' </summary>
    Private Sub GridDelete(ByRef xGrid As DataGridView)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New GridDelete_Invoker(AddressOf GridDelete), xGrid)
            Else
                xGrid.Rows.Clear()
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Scans the rows linearly and returns the first row whose Tag equals the Eintrag, or Nothing
    ''' when none matches.
    ''' </summary>
    Private Function FindRow(cEintrag As String) As DataGridViewRow
        Dim xRow As DataGridViewRow = Nothing
        For i As Integer = 0 To FlightPlans.Rows.Count - 1
            If FlightPlans.Rows(i).Tag = cEintrag Then
                xRow = FlightPlans.Rows(i) : Exit For
            End If
        Next
        Return xRow
    End Function
    ''' <summary>
    ''' Returns the first open frmFPLInfo whose Flight.Eintrag matches, or Nothing; other form types
    ''' are skipped.
    ''' </summary>
    Private Function FindFlightForm(cEintrag As String) As frmFPLInfo
        Dim Frm As frmFPLInfo = Nothing
        For Each xForm As Form In My.Application.OpenForms
            If TypeOf xForm Is frmFPLInfo Then
                Dim xFPLForm As frmFPLInfo = xForm
                If xFPLForm.Flight.Eintrag = cEintrag Then
                    Frm = xFPLForm : Exit For
                End If
            End If
        Next
        Return Frm
    End Function

End Class
