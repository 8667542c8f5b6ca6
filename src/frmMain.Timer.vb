' A timer tick keeps the main flight-plan window current. Once per UTC day, or on the first tick,
' it clears the flight list and grid and re-initialises against the server through InitForm on a
' background thread while a splash runs. On other ticks it updates the clock label, re-enables
' menus when the settings thread has finished, and refreshes open frmFPLInfo windows. It starts
' FlightRetrieval on xThread when dNextPoll has passed, and redraws the grid only after that
' thread has stopped. xThread, dNextPoll under TimerLOCK and xFlightList under FlightLOCK are
' shared with those threads.
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' SOAP client that InitForm uses to send the initialize request with the licence, the local
	''' MAC and the program version.
	''' </summary>
	Private FPLQuery As FPLM.fplm_v10SoapClient

	''' <summary>
	''' The daily re-initialisation starts only while this is Nothing.
	''' </summary>
	Private xSplash As frmSplash
	''' <summary>
	''' Sent to the server in InitializeRequest.
	''' </summary>
	Private cLocalMAC As String
	''' <summary>
	''' Compared with each flight's departure, destination, alternates and diversion aerodrome to
	''' decide which messages and slot colours apply here.
	''' </summary>
	Private cLocalICAO As String
	''' <summary>
	''' Display clock for this tick, in UTC or local time as bDispUTC selects. The grid rules
	''' compare flight times against it.
	''' </summary>
	Private dSystemDateTime As Date
	''' <summary>
	''' UTC date of the last successful initialisation. A Date starts at 01/01/0001, so the first
	''' tick always re-initialises, and after that it happens again only once the UTC date moves on.
	''' </summary>
	Private dLastInit As Date

	Private Sub aTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles aTimer.Elapsed
		Dim bIsModified As Boolean

		' The timer is stopped for the whole handler so that a slow grid pass cannot overlap the
		' next Elapsed event.
		aTimer.Stop()
		Try
			If dLastInit < Now.ToUniversalTime().Date AndAlso xSplash Is Nothing Then
				SyncLock FlightLOCK
					If bShowAllFPL = True Then
						dLastUpdate = DateSerial(1999, 12, 30)
					Else
						dLastUpdate = DateSerial(1899, 12, 30)
					End If
					' List and grid are emptied under the same lock the grid pass holds, so a row
					' is never looked up after its flight has been removed.
					xFlightList.Clear()
					GridDelete(FlightPlans)
				End SyncLock
				SyncLock TimerLOCK
					' Polling is held off for 30 seconds while initialisation runs.
					dNextPoll = Now.AddSeconds(30)
				End SyncLock
				' Clearing this closes the retrieval and grid branch below until it is set again.
				bPasswordOK = False
				bRequestFollowOn = True
				xSplashThread = New Threading.Thread(Sub() ShowSplash(""))
				xSplashThread.Start()

				' InitForm runs on xThread, so the retrieval branch, which waits for xThread to
				' stop, cannot start during initialisation.
				xThread = New Threading.Thread(AddressOf InitForm)
				xThread.Start()
				' This path returns before aTimer.Start at the end of the handler, so the timer is
				' left stopped here.
				Exit Sub
			Else
				'Date/Time
				If bDispUTC = True Then
					dSystemDateTime = Now.ToUniversalTime()
				Else
					dSystemDateTime = Now()
				End If
				If cLicense Like "DEMO-*" Then
					' Demo licences show a fixed date and keep only the time of day, e.g. 14:05:30
					' on any day becomes 1 Jan 2010 14:05:30.
					dSystemDateTime = DateSerial(2010, 1, 1).AddHours(dSystemDateTime.Hour).AddMinutes(dSystemDateTime.Minute).AddSeconds(dSystemDateTime.Second)
				End If
				SetLabel(lblTime, dSystemDateTime.ToString("dd. MMM   HH:mm:ss") & IIf(bDispUTC = True, " UTC", " LCL"))

				'Update Settings
				If xOtherThread IsNot Nothing AndAlso xOtherThread.ThreadState = Threading.ThreadState.Stopped Then
					' Once the settings thread has stopped, its menus are re-enabled. A pending
					' password change re-enables only the settings menu and clears the password.
					' Otherwise the display options come back and the next poll is brought forward
					' to now.
					xOtherThread = Nothing
					If cNewPasswort.Length > 0 Then
						cNewPasswort = ""
						MenuItemEnabled(EinstellungenToolStripMenuItem, True)
					Else
						MenuItemEnabled(NoCountryToolStripMenuItem, True)
						MenuItemEnabled(IntCountryToolStripMenuItem, True)
						MenuItemEnabled(NonEUToolStripMenuItem, True)
						MenuItemEnabled(NonSchToolStripMenuItem, True)
						MenuItemEnabled(AnzeigeInLokalzeitToolStripMenuItem, True)
						MenuItemEnabled(AnzeigeInUTCToolStripMenuItem, True)
						MenuItemEnabled(AnzeigeSRSSToolStripMenuItem, True)
						MenuItemEnabled(AnzeigeBMCTECETToolStripMenuItem, True)
						MenuItemEnabled(AktuelleSpaltenformatierungSpeichernToolStripMenuItem, True)
						MenuItemEnabled(StandardWiederherstellenToolStripMenuItem, True)
						SyncLock TimerLOCK
							dNextPoll = Now
						End SyncLock
					End If
				End If

				Try
					' The loop is wrapped twice: a failure in one info window does not stop the
					' others, and a failure while enumerating OpenForms does not stop the tick.
					For Each frmRunning As Form In My.Application.OpenForms
						If TypeOf frmRunning Is frmFPLInfo Then
							Try
								CType(frmRunning, frmFPLInfo).DisplayTimeRefresh()
							Catch ex As Exception
							End Try
						End If
					Next
				Catch ex As Exception
				End Try

				If bPasswordOK = True Then
					'Flight Retrieval
					If xThread Is Nothing OrElse xThread.ThreadState = Threading.ThreadState.Stopped Then
						SyncLock TimerLOCK
							If dNextPoll < Now() Then
								' The far-future poll time keeps later ticks from starting a
								' second retrieval until dNextPoll is set back to a nearer time.
								dNextPoll = DateSerial(9999, 12, 31)
								xThread = New Threading.Thread(AddressOf FlightRetrieval)
								xThread.Start()
							End If
						End SyncLock
					End If

					'Grid Display
					If xThread IsNot Nothing AndAlso xThread.ThreadState = Threading.ThreadState.Stopped Then
						' The grid is redrawn only when no thread is running on xThread. The lock
						' is taken per row, so other threads can take FlightLOCK between rows.
						For iScan As Integer = 0 To FlightPlans.Rows.Count - 1
							SyncLock FlightLOCK
								' Each row's Tag is the key of its flight in xFlightList.
								Dim xFlight As FPLM.QueryResultFM_Flight = xFlightList.Item(FlightPlans.Rows(iScan).Tag)


								If FlightPlans.Columns.Contains("SendDEPARR") Then
									' The departure message is offered from 45 minutes before the
									' converted EOBT while no ATOT is recorded, e.g. EOBT 10:00
									' means from 09:15. Destination is checked before alternate,
									' and any flight matching neither gets an empty cell.
									If xFlight.FollowOnMsg <> "DEP" AndAlso Not modExtensions.RealContains("CNL/ARR", xFlight.Status) AndAlso xFlight.Departure = cLocalICAO AndAlso xFlight.ATOT = TimeSerial(0, 0, 0) AndAlso ConvertTime(xFlight.EOBT).AddMinutes(-45) <= dSystemDateTime Then
										'Abflugmeldung
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Tag = "DEP"
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Value = " "
										FlightPlans.Rows(iScan).Cells("SendDEPARR").ToolTipText = "Startmeldung senden"
									ElseIf Not modExtensions.RealContains("ARR/DIVARR", xFlight.FollowOnMsg) AndAlso Not modExtensions.RealContains("CNL/ARR", xFlight.Status) AndAlso xFlight.Destination = cLocalICAO AndAlso (xFlight.DiversionAerodrome.Length = 0 OrElse xFlight.DiversionAerodrome = cLocalICAO) AndAlso xFlight.ATOT <> TimeSerial(0, 0, 0) AndAlso ConvertTime(xFlight.ATA).AddMinutes(30) > dSystemDateTime Then
										'Landemeldung
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Tag = "ARR"
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Value = " "
										FlightPlans.Rows(iScan).Cells("SendDEPARR").ToolTipText = "Landemeldung senden"
									ElseIf Not modExtensions.RealContains("ARR/DIVARR", xFlight.FollowOnMsg) AndAlso Not modExtensions.RealContains("CNL/ARR", xFlight.Status) AndAlso (xFlight.Alternate1 = cLocalICAO OrElse xFlight.Alternate2 = cLocalICAO) AndAlso (xFlight.DiversionAerodrome.Length = 0 OrElse xFlight.DiversionAerodrome = cLocalICAO) AndAlso xFlight.ATOT <> TimeSerial(0, 0, 0) AndAlso ConvertTime(xFlight.ATA).AddMinutes(120) > dSystemDateTime Then
										'Ausweichlandemeldung
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Tag = "ARR"
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Value = " "
										FlightPlans.Rows(iScan).Cells("SendDEPARR").ToolTipText = "Ausweich-Landemeldung senden"
									Else
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Tag = ""
										FlightPlans.Rows(iScan).Cells("SendDEPARR").Value = ""
										FlightPlans.Rows(iScan).Cells("SendDEPARR").ToolTipText = "Aktuell kann keine Start-/Landemeldung gesendet werden!"
									End If
								End If

								' The "yyyy-MM-dd HH:mm" key sorts in time order as text. Any
								' change marks the grid for a re-sort after the loop.
								If FlightPlans.Rows(iScan).Cells("SortCol").Value <> CalculateTimeAtAirport(xFlight).ToString("yyyy-MM-dd HH:mm") Then
									FlightPlans.Rows(iScan).Cells("SortCol").Value = CalculateTimeAtAirport(xFlight).ToString("yyyy-MM-dd HH:mm")
									bIsModified = True
								End If

								If FlightPlans.Columns.Contains("ETA") Then
									' ETA is written only when it differs, so unchanged cells are
									' not rewritten on every tick.
									If Not FlightPlans.Rows(iScan).Cells("ETA").Value = CalculateLandingTime(xFlight) Then
										FlightPlans.Rows(iScan).Cells("ETA").Value = CalculateLandingTime(xFlight)
									End If
								End If

								If FlightPlans.Columns.Contains("CTOT") Then
									If xFlight.Status = "CNL" Then
										FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Empty
										FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Empty
										FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Empty
										FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Empty
										FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = ""
									Else
										If xFlight.CTOT <> TimeSerial(0, 0, 0) AndAlso xFlight.Departure = cLocalICAO Then
											If xFlight.ATOT = TimeSerial(0, 0, 0) Then
												' The windows are relative to CTOT. With CTOT 10:00:
												' after 10:10 is red (slot expired), 09:55 to 10:10
												' is green, 09:45 to before 09:55 is yellow, and
												' before 09:45 is red.
												If SystemDateTime > ConvertTime(xFlight.CTOT).AddMinutes(10) Then
													'Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Black
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Black
													FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = "Slot verfallen!"
												ElseIf SystemDateTime >= ConvertTime(xFlight.CTOT).AddMinutes(-5) AndAlso SystemDateTime <= ConvertTime(xFlight.CTOT).AddMinutes(10) Then
													'Green
													FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Green
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Green
													FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.White
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.White
													FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = "Abflug jetzt!"
												ElseIf SystemDateTime >= ConvertTime(xFlight.CTOT).AddMinutes(-15) AndAlso SystemDateTime < ConvertTime(xFlight.CTOT).AddMinutes(-5) Then
													'Yellow
													FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Yellow
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Yellow
													FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Black
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Black
													' The countdown runs to CTOT minus 5 plus one, e.g.
													' at 09:50:00 with CTOT 10:00 it reads 6 minutes.
													FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = "Frühester Abflug in " & DateDiff(DateInterval.Minute, SystemDateTime, ConvertTime(xFlight.CTOT).AddMinutes(-5)) + 1 & " Minuten"
												ElseIf SystemDateTime < ConvertTime(xFlight.CTOT).AddMinutes(-15) Then
													'Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Red
													FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Black
													FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Black
													FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = "Frühester Abflug in " & DateDiff(DateInterval.Minute, SystemDateTime, ConvertTime(xFlight.CTOT).AddMinutes(-5)) + 1 & " Minuten"
												End If
											Else
												' Once an ATOT is recorded the slot no longer
												' matters, so the highlight is removed.
												FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Empty
												FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Empty
												FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Empty
												FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Empty
												FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = ""
											End If
										Else
											FlightPlans.Rows(iScan).Cells("CTOT").Style.BackColor = Color.Empty
											FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionBackColor = Color.Empty
											FlightPlans.Rows(iScan).Cells("CTOT").Style.ForeColor = Color.Empty
											FlightPlans.Rows(iScan).Cells("CTOT").Style.SelectionForeColor = Color.Empty
											FlightPlans.Rows(iScan).Cells("CTOT").ToolTipText = ""
										End If
									End If
								End If

								If FlightPlans.Columns.Contains("Status") Then
									Dim cStatus As String = ""

									' DEP, ARR and CNL are checked before the follow-on messages,
									' so they take priority over FLS, DLA and the slot states. An
									' unlisted status leaves cStatus empty and clears the cell.
									If xFlight.Status = "ARR" Then
										'Flug abgeschlossen
										If xFlight.DiversionAerodrome.Length > 0 AndAlso xFlight.DiversionAerodrome <> cLocalICAO Then
											cStatus = "Abgeschlossen, Ausweichlandung: " & xFlight.DiversionAerodrome
										Else
											cStatus = "Abgeschlossen"
										End If
									ElseIf xFlight.Status = "CNL" Then
										'Flug gestrichen
										cStatus = "Gestrichen"
									ElseIf xFlight.Status = "DEP" Then
										'Flug aktiv
										If xFlight.DiversionAerodrome.Length > 0 AndAlso xFlight.DiversionAerodrome <> cLocalICAO Then
											cStatus = "Aktiv, Ausweichlandung: " & xFlight.DiversionAerodrome
										ElseIf xFlight.FollowOnMsg = "ARR" Then
											cStatus = "Landemeldung gesendet"
										ElseIf xFlight.FollowOnMsg = "DIVARR" Then
											cStatus = "Ausweichlandemeldung gesendet"
										Else
											' An active flight whose converted ATA is already
											' before the display clock is shown as having reached
											' its calculated landing time.
											If ConvertTime(xFlight.ATA) < dSystemDateTime Then
												cStatus = "Berechnete Landezeit erreicht"
											Else
												cStatus = "Aktiv"
											End If
										End If
									ElseIf xFlight.FollowOnMsg = "DEP" Then
										'Startmeldung gesendet
										cStatus = "Startmeldung gesendet"
									ElseIf xFlight.FollowOnMsg = "DLA" Then
										'Verspätungsmeldung angefordert
										cStatus = "Verspätung angefordert"
									ElseIf xFlight.FollowOnMsg = "CNL" Then
										'Streichungsmeldung angefordert
										cStatus = "Streichung angefordert"
									ElseIf xFlight.Status = "FLS" Then
										'Flugplan unterdrückt
										cStatus = "Inaktiv: " & xFlight.SuspensionStatus
									ElseIf xFlight.Status = "DLA" Then
										'Flug verspätet
										cStatus = "Flugplan verspätet"
									ElseIf xFlight.Status = "SAM" Then
										'Abflugslot vergeben
										cStatus = "Abflugslot vergeben"
									ElseIf xFlight.Status = "SRM" Then
										'Abflugslot verschoben
										cStatus = "Abflugslot verschoben"
									ElseIf xFlight.Status = "SLC" Then
										'Abflugslot aufgehoben
										cStatus = "Abflugslot aufgehoben"
									ElseIf xFlight.Status = "FPL" Then
										'Flugplan empfangen
										cStatus = "Flugplan empfangen"
									End If

									' The status cell is written only when the text changes.
									If cStatus <> FlightPlans.Rows(iScan).Cells("Status").Value Then
										FlightPlans.Rows(iScan).Cells("Status").Value = cStatus
									End If

								End If

							End SyncLock
						Next

						'Grid Sort
						If bIsModified = True Then
							' The grid is re-sorted by whichever column it is currently sorted on.
							GridSort(FlightPlans.SortedColumn.Name)
						End If
					End If
				End If
			End If
		Catch ex As Exception
			' Errors are passed to DocumentError, and the timer is then restarted below.
			DocumentError(ex)
		End Try

		aTimer.Start()
	End Sub

	''' <summary>
	''' Runs on a background thread started by the daily re-initialisation. On success it records
	''' the UTC date and hands the reply to InitForm_Final. If every attempt fails, the application
	''' exits.
	''' </summary>
	Private Sub InitForm()
		Dim xReply As FPLM.InitializeReply
		Dim xFile As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)

		Try
			Dim iScan As Integer = 0
			' Up to five attempts, sleeping 10 seconds after each failure, so about 50 seconds
			' pass before giving up.
			While iScan < 5
				Try
					xReply = FPLQuery.InitializeRequest(cLicense, cLocalMAC, xFile.FileMajorPart & "." & xFile.FileMinorPart & "." & xFile.FilePrivatePart)
					Exit While
				Catch ex As Exception
					iScan += 1
					Threading.Thread.Sleep(10000)
				End Try
			End While
			' xReply stays Nothing only when all five attempts threw. The splash is then closed
			' before the message box is shown.
			If xReply Is Nothing Then
				SplashFunction("CLOSE", "")
				MsgBox("Keine Verbindung zum Aerolinq Server!", MsgBoxStyle.Critical, "Flugplan-Manager")
				Application.Exit()
				Exit Sub
			End If
		Catch ex As Exception
			' Any other failure ends the application without a message.
			Application.Exit()
			Exit Sub
		End Try

		bRequestFollowOn = True
		' Stamping today's UTC date stops the timer handler from starting another initialisation
		' before the next UTC day.
		dLastInit = Now.ToUniversalTime().Date
		InitForm_Final(xReply)
	End Sub

End Class
