''' <summary>
''' Shows one flight plan record across several tabs and lets the user send follow-on messages
''' (cancel, delay, departure, arrival, diversion arrival) through the parent form's AFTNClient. The
''' caller sets Flight and SetParentForm, then calls DisplayFlightData, which fills the labels,
''' stores a reference take-off/landing pair and its EET in fields, and decides which message groups
''' are visible. It ends by calling DisplayTimeRefresh, which may then be called again from any
''' thread to update countdowns and prefill the input boxes until one of those boxes gets focus.
''' Each send handler takes the parent's lock with SetLockAFTN, fills the shared client, sends,
''' writes a protocol entry and releases the lock in Finally.
''' </summary>
Friend Class frmFPLInfo

    '++ Vars ++
    Private xFlight As FPLM.QueryResultFM_Flight
    ''' <summary>
    ''' Owner form that supplies the clock (SystemDateTime), ConvertTime, LocalICAO, DispUTC, the
    ''' message client, the send lock and error reporting. It must be set before any display method
    ''' is called.
    ''' </summary>
    Private xParent As frmMain

    ''' <summary>
    ''' Departure reference chosen by DisplayFlightData from ATOT, CTOT or ETOT. DisplayTimeRefresh
    ''' compares it with the clock to decide whether the arrival should be projected from the
    ''' current time.
    ''' </summary>
    Private dReferenceATOT As Date
    ''' <summary>
    ''' Arrival reference paired with dReferenceATOT: ATA, CTA or ETA, taken from the same branch
    ''' that chose the departure reference.
    ''' </summary>
    Private dReferenceATA As Date
    ''' <summary>
    ''' Minutes between the two references. For example, CTOT 10:00 and CTA 11:25 give 85, which
    ''' DisplayTimeRefresh adds to the current time once the departure reference has passed.
    ''' </summary>
    Private nReferenceEET As Integer
    ''' <summary>
    ''' True only when DisplayFlightData took the ATA branch. DisplayTimeRefresh then shows the
    ''' recorded arrival unchanged instead of projecting one.
    ''' </summary>
    Private bActualTOT As Boolean

    ''' <summary>
    ''' Set to True when any delay or DEP/ARR time box gets focus. While it is True,
    ''' DisplayTimeRefresh no longer overwrites those boxes, so values the user has typed survive
    ''' later refreshes.
    ''' </summary>
    Private bStopRefreshInputTimes As Boolean

    ''' <summary>
    ''' Lets DisplayTimeRefresh re-invoke itself on the form's UI thread.
    ''' </summary>
    Private Delegate Sub DisplayTimeRefresh_FinalInvoker()

    '++ Props ++
    Friend Property Flight() As FPLM.QueryResultFM_Flight
        Get
            Return xFlight
        End Get
        Set(ByVal Value As FPLM.QueryResultFM_Flight)
            xFlight = Value
        End Set
    End Property

    ''' <summary>
    ''' Only way to supply xParent. It is write-only because the form just reads the field
    ''' internally.
    ''' </summary>
    Friend WriteOnly Property SetParentForm() As frmMain
        Set(ByVal Value As frmMain)
            xParent = Value
        End Set
    End Property

    '++ Methods ++
    Public Sub PrepFollowOn()
        ' Selects the follow-on tab and prefills the DEP/ARR boxes with the parent's current hour
        ' and minute ("HH" is 24-hour, e.g. 07). It must run after DisplayFlightData, because that
        ' method switches to the times tab whenever tabTimes, tabSlot or tabAircraft is not
        ' already selected.
        TabControl1.SelectedTab = TabControl1.TabPages("tabFollowOn")

        txtDEPARR_HH.Text = xParent.SystemDateTime.ToString("HH")
        txtDEPARR_MM.Text = xParent.SystemDateTime.ToString("mm")
    End Sub

    ''' <summary>
    ''' Fills every tab from xFlight in one pass. Any exception goes to the parent's DocumentError,
    ''' so a partly filled form stays open instead of failing.
    ''' </summary>
    Public Sub DisplayFlightData()
        Try
            ' Set title
            Me.Text = "Flug-Details: " & xFlight.FlightNumber & "  (" & xFlight.Departure & " - " & xFlight.Destination & ")"

            'Status
            If xFlight.Status = "CNL" Then
                ' Checks run in a fixed order and the first match wins. A cancelled status beats
                ' any pending message, and a pending FollowOnMsg beats the stored status; for
                ' example, Status DLA with FollowOnMsg ARR shows "ARR angefordert". A pending DEP
                ' appears only while Status is not yet DEP.
                lblStatus.Text = "Gestrichen"
            ElseIf xFlight.FollowOnMsg = "TRM" Then
                lblStatus.Text = "Abgeschlossen"
            ElseIf xFlight.FollowOnMsg = "DEP" AndAlso xFlight.Status <> "DEP" Then
                lblStatus.Text = "DEP angefordert"
            ElseIf xFlight.FollowOnMsg = "ARR" Then
                lblStatus.Text = "ARR angefordert"
            ElseIf xFlight.FollowOnMsg = "DLA" Then
                lblStatus.Text = "DLA angefordert"
            ElseIf xFlight.FollowOnMsg = "CNL" Then
                lblStatus.Text = "CNL angefordert"
            ElseIf xFlight.Status = "FLS" Then
                lblStatus.Text = "Flugplan inaktiv"
            ElseIf xFlight.Status = "SAM" OrElse xFlight.Status = "SRM" Then
                lblStatus.Text = "SLOT"
            ElseIf xFlight.Status = "DLA" Then
                lblStatus.Text = "Verspätet"
            Else
                lblStatus.Text = ""
            End If

            'Route
            lblADEP.Text = xFlight.Departure
            lblADEP_Name.Text = xFlight.Departure_Name
            lblADEP_Land.Text = xFlight.Departure_Country
            lblADES.Text = xFlight.Destination
            lblADES_Name.Text = xFlight.Destination_Name
            lblADES_Land.Text = xFlight.Destination_Country

            'Alternates
            If xFlight.Alternate1.Length = 0 Then
                ' An empty alternate shows N/A and clears the name label, so text from a
                ' previously displayed flight cannot remain.
                lblAlternate1.Text = "N/A"
                lblAlternate1_Name.Text = ""
            Else
                lblAlternate1.Text = xFlight.Alternate1
                lblAlternate1_Name.Text = xFlight.Alternate1_Name
            End If

            If xFlight.Alternate2.Length = 0 Then
                lblAlternate2.Text = "N/A"
                lblAlternate2_Name.Text = ""
            Else
                lblAlternate2.Text = xFlight.Alternate2
                lblAlternate2_Name.Text = xFlight.Alternate2_Name
            End If

            If xFlight.DiversionAerodrome.Length = 0 Then
                ' The three diversion labels are hidden when there is no diversion aerodrome and
                ' shown and filled otherwise.
                lblDivArr.Visible = False
                lblDivArr_Descr.Visible = False
                lblDivArr_Name.Visible = False
            Else
                lblDivArr.Visible = True
                lblDivArr_Descr.Visible = True
                lblDivArr_Name.Visible = True

                lblDivArr.Text = xFlight.DiversionAerodrome
                lblDivArr_Name.Text = xFlight.DiversionAerodrome_Name
            End If

            'Times
            lblEOBT.Text = xParent.ConvertTime(xFlight.EOBT).ToString("HH:mm")
            ' TimeSerial(0, 0, 0) serves as the "no time" marker throughout this form. An unset
            ' ETOT leaves the label empty.
            If xFlight.ETOT = TimeSerial(0, 0, 0) Then
                lblETOT.Text = ""
            Else
                lblETOT.Text = xParent.ConvertTime(xFlight.ETOT).ToString("HH:mm")
            End If

            If xFlight.CTOT = TimeSerial(0, 0, 0) Then
                ' An unset CTOT reads "Kein Slot" in the times tab; the slot tab gets its own
                ' placeholder further down.
                lblCTOT.Text = "Kein Slot"
            Else
                lblCTOT.Text = xParent.ConvertTime(xFlight.CTOT).ToString("HH:mm")
            End If

            If xFlight.ATOT = TimeSerial(0, 0, 0) Then
                ' Without ATOT the flight is reported as still on the ground.
                lblATOT.Text = "am Boden"
            Else
                lblATOT.Text = xParent.ConvertTime(xFlight.ATOT).ToString("HH:mm")
            End If

            If xFlight.ATA <> TimeSerial(0, 0, 0) Then
                ' Flight has landed
                nReferenceEET = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.ATOT), xParent.ConvertTime(xFlight.ATA))
                ' The reference pair is chosen by priority: actual (ATA with ATOT), then
                ' controlled (CTA with CTOT), then estimated. For example, ATOT 09:40 and ATA
                ' 10:55 give an EET of 75. The ATA branch reads ATOT without checking whether it
                ' is set.
                dReferenceATOT = xParent.ConvertTime(xFlight.ATOT)
                dReferenceATA = xParent.ConvertTime(xFlight.ATA)
                bActualTOT = True
            ElseIf xFlight.CTA <> TimeSerial(0, 0, 0) Then
                ' Flight has CTOT and CTA
                nReferenceEET = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.CTOT), xParent.ConvertTime(xFlight.CTA))
                ' The controlled pair is used only when a CTA exists, with CTOT as its departure
                ' side.
                dReferenceATOT = xParent.ConvertTime(xFlight.CTOT)
                dReferenceATA = xParent.ConvertTime(xFlight.CTA)
                bActualTOT = False
            Else
                ' Flight has ETOT and ETA
                nReferenceEET = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.ETOT), xParent.ConvertTime(xFlight.ETA))
                ' Fallback when neither ATA nor CTA is set. If ETOT and ETA are also unset, both
                ' references are the marker time and the EET is 0.
                dReferenceATOT = xParent.ConvertTime(xFlight.ETOT)
                dReferenceATA = xParent.ConvertTime(xFlight.ETA)
                bActualTOT = False
            End If
            ' The integer is converted to text implicitly when it is assigned to the label.
            lblEET.Text = nReferenceEET

            'Distance
            If xFlight.RouteLength = 0 Then
                ' A route length of zero is treated as unknown, and the NM unit label is hidden
                ' with it.
                lblDistance.Text = "N/A"
                lblDistance_NM.Visible = False
            Else
                lblDistance.Text = xFlight.RouteLength
                lblDistance_NM.Visible = True
            End If

            'Flight Rules
            lblFlightRules.Text = xFlight.FlightRules
            If xFlight.FlightRules = "I" Then
                ' Only the letters I, Y, Z and V get a description. Any other letter leaves the
                ' info label as it was.
                lblFlightRules_Info.Text = "IFR"
            ElseIf xFlight.FlightRules = "Y" Then
                lblFlightRules_Info.Text = "IFR-VFR"
            ElseIf xFlight.FlightRules = "Z" Then
                lblFlightRules_Info.Text = "VFR-IFR"
            ElseIf xFlight.FlightRules = "V" Then
                lblFlightRules_Info.Text = "VFR"
            End If

            'Routing
            lblRoute.Text = xFlight.ICAORoute

            'CTOT
            If xFlight.CTOT = TimeSerial(0, 0, 0) Then
                ' Slot tab without a CTOT: a placeholder time, zero delay, and no regulation or
                ' reason.
                lblCTOT2.Text = "--:--"
                lblDelay.Text = "0"
                lblReg.Text = ""
                lblRegReason.Text = ""
            Else
                lblCTOT2.Text = xParent.ConvertTime(xFlight.CTOT).ToString("HH:mm")
                ' Slot delay in minutes from ETOT to CTOT. For example, ETOT 10:00 and CTOT 10:35
                ' give 35; the value goes negative if the CTOT is earlier than the ETOT.
                lblDelay.Text = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.ETOT), xParent.ConvertTime(xFlight.CTOT))
                lblReg.Text = xFlight.SlotRegulation
                lblRegReason.Text = xFlight.SlotReason
            End If


            'Aircraft
            lblAircraft.Text = xFlight.AircraftType
            lblAircraft_Name.Text = xFlight.AircraftType_Name
            lblWTC.Text = xFlight.WTC
            lblATC.Text = xFlight.EquipmentCapabilityAndStatus
            lblSSR.Text = xFlight.SurveillanceEquipment

            lblFlightType.Text = xFlight.FlightType
            If xFlight.FlightType = "S" Then
                ' Only S, N, G, X and M are mapped; other letters leave the name label unchanged.
                lblFlightType_Name.Text = "Scheduled"
            ElseIf xFlight.FlightType = "N" Then
                lblFlightType_Name.Text = "Non-Scheduled"
            ElseIf xFlight.FlightType = "G" Then
                lblFlightType_Name.Text = "General Aviation"
            ElseIf xFlight.FlightType = "X" Then
                lblFlightType_Name.Text = "Training/Other"
            ElseIf xFlight.FlightType = "M" Then
                lblFlightType_Name.Text = "Military"
            End If

            If xFlight.ExemptFlight Then
                lblExempt.Text = "Ja"
            Else
                lblExempt.Text = "Nein"
            End If

            If xFlight.Endurance = 0 Then
                ' An endurance of zero means unknown, so the minutes unit label is hidden.
                lblEndurance.Text = "N/A"
                lblEndurance_Min.Visible = False
            Else
                lblEndurance.Text = xFlight.Endurance
                lblEndurance_Min.Visible = True
            End If

            If xFlight.POB = 0 Then
                lblPOB.Text = "N/A"
            Else
                lblPOB.Text = xFlight.POB
            End If

            If xFlight.PIC.Length = 0 Then
                lblPIC.Text = "N/A"
            Else
                lblPIC.Text = xFlight.PIC
            End If

            If xFlight.CrewContact.Length = 0 Then
                lblCrewContact.Text = "N/A"
            Else
                lblCrewContact.Text = xFlight.CrewContact
            End If

            If xFlight.OtherRMK.Length = 0 Then
                lblRMK.Text = "N/A"
            Else
                lblRMK.Text = xFlight.OtherRMK
            End If

            If xFlight.AircraftOperator.Length = 0 Then
                ' An empty operator shows a placeholder code and a fixed "no operator" name.
                lblAirline.Text = "ZZZ"
                lblAirline_Name.Text = "Kein Luftfahrtunternehmen"
                lblAirline_Country.Text = ""
            Else
                lblAirline.Text = xFlight.AircraftOperator
                ' Ampersands are doubled because a WinForms label, by default, treats a single &
                ' as a mnemonic prefix and would not display it.
                lblAirline_Name.Text = xFlight.AircraftOperator_Name.Replace("&", "&&")
                lblAirline_Country.Text = xFlight.AircraftOperator_Country
            End If

            'Enable Manual Followon controls
            If xParent.AFTNClient IsNot Nothing _
                AndAlso xFlight.Status <> "CNL" _
                AndAlso xFlight.ATOT = TimeSerial(0, 0, 0) AndAlso xFlight.Departure = xParent.LocalICAO Then
                ' The cancel/delay group is visible only when a message client exists, the flight
                ' is not cancelled, it has no ATOT yet, and it departs from LocalICAO.
                grpOtherFollowOn.Visible = True
            Else
                grpOtherFollowOn.Visible = False
            End If

            'Enable DEP/ARR
            If xParent.AFTNClient Is Nothing _
                OrElse xFlight.Status = "CNL" _
                OrElse xFlight.Status = "ARR" Then
                ' The DEP/ARR group is hidden when there is no message client or the status is CNL
                ' or ARR. Otherwise the branches below choose which message to offer, or hide the
                ' group again.
                grpDEPARR.Visible = False
            Else
                grpDEPARR.Visible = True

                If xFlight.FollowOnMsg.Length > 0 Then
                    ' While any follow-on message is pending, the cancel/delay group stays visible
                    ' but disabled.
                    grpOtherFollowOn.Enabled = False
                Else
                    grpOtherFollowOn.Enabled = True
                End If

                'Time stamp
                lblDEPARR_Uhr.Text = IIf(xParent.DispUTC, "UTC", "LCL")
                ' Both time-zone captions follow the parent's DispUTC. When DispUTC is off, the
                ' send handlers convert the typed local times to UTC.
                lblDelayMsg_Uhr.Text = IIf(xParent.DispUTC, "UTC", "LCL")

                'DEP?
                If xFlight.FollowOnMsg <> "DEP" AndAlso xFlight.Departure = xParent.LocalICAO AndAlso xFlight.ATOT = TimeSerial(0, 0, 0) Then
                    ' DEP is offered for a local departure without ATOT unless a DEP request is
                    ' already pending. The Tag carries the message kind to cmdDEPARR_Send_Click.
                    lblDEPARR_Typ.Text = "Startmeldung"
                    lblDEPARR_Ort.Text = "gestartet in " & xParent.LocalICAO & " um"
                    cmdDEPARR_Send.Tag = "DEP"
                    'ARR?
                ElseIf Not RealContains("ARR/DIVARR", xFlight.FollowOnMsg) AndAlso xFlight.Destination = xParent.LocalICAO AndAlso xFlight.ATA <> TimeSerial(0, 0, 0) _
                    AndAlso xParent.ConvertTime(xFlight.ATA).AddMinutes(30) > xParent.SystemDateTime Then
                    ' ARR is offered at the local destination once an ATA exists, until 30 minutes
                    ' after it (ATA 10:00 keeps the offer until 10:30), unless RealContains finds
                    ' FollowOnMsg in "ARR/DIVARR".
                    lblDEPARR_Typ.Text = "Landemeldung"
                    lblDEPARR_Ort.Text = "gelandet in " & xParent.LocalICAO & " um"
                    cmdDEPARR_Send.Tag = "ARR"
                    'DIVARR?
                ElseIf Not RealContains("ARR/DIVARR", xFlight.FollowOnMsg) AndAlso ((xFlight.Departure = xParent.LocalICAO AndAlso xFlight.Destination <> xParent.LocalICAO) OrElse xFlight.Alternate1 = xParent.LocalICAO OrElse xFlight.Alternate2 = xParent.LocalICAO) _
                    AndAlso xFlight.ATOT <> TimeSerial(0, 0, 0) Then
                    ' DIVARR is offered to an airborne flight when LocalICAO is one of its
                    ' alternates, or the flight left here for somewhere else. Because this branch
                    ' comes after ARR, a normal arrival at the local destination takes precedence.
                    lblDEPARR_Typ.Text = "Ausweichlandung"
                    lblDEPARR_Ort.Text = "gelandet in " & xParent.LocalICAO & " um"
                    cmdDEPARR_Send.Tag = "DIVARR"
                Else
                    'Nothing to report
                    grpDEPARR.Visible = False
                End If
            End If

            'Refresh time controls
            DisplayTimeRefresh()

            'Switch to "Route und Zeiten" in all cases - Except than called with FPL Slot or Basic Info Menus
            If Not TabControl1.SelectedTab.Name = "tabTimes" AndAlso Not TabControl1.SelectedTab.Name = "tabSlot" AndAlso Not TabControl1.SelectedTab.Name = "tabAircraft" Then
                ' Keeps the current tab if it is one of the three detail tabs; otherwise switches
                ' to the times tab.
                TabControl1.SelectedTab = TabControl1.TabPages("tabTimes")
            End If
        Catch ex As Exception
            ' Errors are handed to the parent for reporting rather than rethrown.
            xParent.DocumentError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Safe to call from a non-UI thread, because it marshals itself first. It reads the reference
    ''' fields, so DisplayFlightData must have run at least once before it.
    ''' </summary>
    Public Sub DisplayTimeRefresh()
        ' Left unset only in the cancelled branch. In that case the ATA info also takes its
        ' cancelled branch and never reads this value.
        Dim dATAExpected As Date

        If Me.InvokeRequired Then
            ' Invoke blocks until the re-entered call has run the whole body on the UI thread;
            ' this call then returns without doing the work a second time.
            Me.Invoke(New DisplayTimeRefresh_FinalInvoker(AddressOf DisplayTimeRefresh))
            Exit Sub
        End If
        Try
            'Update CTOT ATA/DLA needs that as input
            If xFlight.CTOT = TimeSerial(0, 0, 0) Then
                ' Slot states in order: no slot, departed, expired (more than 10 minutes after
                ' CTOT), window (5 minutes before to 10 minutes after), before window. With CTOT
                ' 10:00, the window runs 09:55–10:10 and 10:11 shows the slot as expired.
                lblCTOT2_Info.Text = "Kein Abflug-Slot in " & xFlight.Departure
            ElseIf xFlight.ATOT <> TimeSerial(0, 0, 0) Then
                lblCTOT2_Info.Text = "Abgeflogen"
            ElseIf xParent.SystemDateTime > xParent.ConvertTime(xFlight.CTOT).AddMinutes(10) Then
                lblCTOT2_Info.Text = "Slot verfallen!"
            ElseIf xParent.SystemDateTime >= xParent.ConvertTime(xFlight.CTOT).AddMinutes(-5) AndAlso xParent.SystemDateTime <= xParent.ConvertTime(xFlight.CTOT).AddMinutes(10) Then
                lblCTOT2_Info.Text = "Abflug jetzt!"
            ElseIf xParent.SystemDateTime < xParent.ConvertTime(xFlight.CTOT).AddMinutes(-5) Then
                ' Counts down to the start of the window plus one. With now 09:40 and CTOT 10:00,
                ' the window opens at 09:55, so the label shows 15 + 1 = 16 minutes.
                lblCTOT2_Info.Text = "Frühester Abflug in " & DateDiff(DateInterval.Minute, xParent.SystemDateTime, xParent.ConvertTime(xFlight.CTOT).AddMinutes(-5)) + 1 & " Minuten"
            End If

            'ATA
            If bActualTOT Then
                ' After a landing, the recorded ATA is shown as the arrival.
                lblATA.Text = dReferenceATA.ToString("HH:mm")
                dATAExpected = dReferenceATA
            ElseIf xFlight.Status = "CNL" OrElse xFlight.FollowOnMsg = "CNL" Then
                lblATA.Text = "N/A"
            ElseIf dReferenceATOT < xParent.SystemDateTime Then
                ' The reference departure has passed but there is no ATA, so the arrival is
                ' projected as now plus EET and moves with the clock. For example, EET 85 at 10:20
                ' gives 11:45.
                dATAExpected = xParent.SystemDateTime.AddMinutes(nReferenceEET)
                lblATA.Text = dATAExpected.ToString("HH:mm")
            Else
                ' The reference departure is still ahead, so the planned arrival reference is
                ' shown unchanged.
                lblATA.Text = dReferenceATA.ToString("HH:mm")
                dATAExpected = dReferenceATA
            End If

            'ATA Info
            If xFlight.Status = "CNL" OrElse xFlight.FollowOnMsg = "CNL" Then
                lblATA_Info.Text = "Gestrichen"
            ElseIf xFlight.ATA <> TimeSerial(0, 0, 0) AndAlso xParent.ConvertTime(xFlight.ATA) < xParent.SystemDateTime Then
                ' "Landed" requires an ATA that is already in the past according to the parent's
                ' clock.
                lblATA_Info.Text = "Gelandet"
            Else
                ' Otherwise a countdown to the expected arrival plus one minute. With expected
                ' 11:45 and now 10:20, it shows 86.
                lblATA_Info.Text = "in " & DateDiff(DateInterval.Minute, xParent.SystemDateTime, dATAExpected) + 1 & " Minuten"
            End If


            'Do only if not currently entering (avoid resetting the manual input)
            If Not bStopRefreshInputTimes Then

                ' A delay suggestion is made only while the flight has no ATOT.
                If xFlight.ATOT = TimeSerial(0, 0, 0) Then
                    'Delay Message
                    Dim i As Integer
                    ' Finds the first 30-minute step after EOBT that is still in the future. For
                    ' example, EOBT 10:00 at 10:47 yields 60, because 10:30 has passed and 11:00
                    ' has not. If even EOBT + 300 has passed, the loop ends with i at 330.
                    For i = 30 To 300 Step 30 ' 5 Hours max
                        If xParent.ConvertTime(xFlight.EOBT).AddMinutes(i) > xParent.SystemDateTime Then
                            Exit For
                        End If
                    Next
                    ' Fills the minutes box only when it does not hold a number, then derives the
                    ' HH/MM boxes from it through "TIME".
                    If Not IsNumeric(txtDelayMsg_Min.Text) Then
                        txtDelayMsg_Min.Text = i
                        ValidateDelayTime("TIME")
                    End If
                End If

                'DEP/ARR
                txtDEPARR_HH.Text = xParent.SystemDateTime.ToString("HH")
                ' The DEP/ARR boxes follow the clock on each refresh until a time box gets focus.
                txtDEPARR_MM.Text = xParent.SystemDateTime.ToString("mm")
            End If
        Catch ex As Exception
            xParent.DocumentError(ex)
        End Try
    End Sub

    Private Sub txtDEPARR_HH_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDEPARR_HH.GotFocus
        ' Any focus on a time box freezes the refresh of all time boxes, not just this one.
        bStopRefreshInputTimes = True
    End Sub

    Private Sub txtDEPARR_MM_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDEPARR_MM.GotFocus
        bStopRefreshInputTimes = True
    End Sub

    Private Sub txtDEPARR_HH_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDEPARR_HH.KeyPress
        'Allows only numbers
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            ' InStr returns 0 for a key outside the digits and backspace (Chr(8)), and such keys
            ' are swallowed.
            e.Handled = True
        End If
    End Sub

    Private Sub txtDEPARR_MM_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDEPARR_MM.KeyPress
        'Allows only numbers
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDelayMsg_Min_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDelayMsg_Min.GotFocus
        bStopRefreshInputTimes = True
    End Sub

    Private Sub txtDelayMsg_HH_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDelayMsg_HH.GotFocus
        bStopRefreshInputTimes = True
    End Sub

    Private Sub txtDelayMsg_MM_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDelayMsg_MM.GotFocus
        bStopRefreshInputTimes = True
    End Sub

    Private Sub txtDelayMsg_Min_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDelayMsg_Min.KeyPress
        'Allows only numbers
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDelayMsg_HH_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDelayMsg_HH.KeyPress
        'Allows only numbers
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDelayMsg_MM_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDelayMsg_MM.KeyPress
        'Allows only numbers
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Two-way sync: typing minutes recomputes the clock time ("TIME"), while typing HH or MM
    ''' recomputes the minutes ("MIN").
    ''' </summary>
    Private Sub txtDelayMsg_Min_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDelayMsg_Min.KeyUp
        'Totalminutes
        ValidateDelayTime("TIME")
    End Sub

    Private Sub txtDelayMsg_HH_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDelayMsg_HH.KeyUp
        'time
        ValidateDelayTime("MIN")
    End Sub


    Private Sub txtDelayMsg_MM_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDelayMsg_MM.KeyUp
        'Time
        ValidateDelayTime("MIN")
    End Sub

    ''' <summary>
    ''' Keeps the delay minutes box and the HH/MM boxes consistent, both measured from EOBT as
    ''' converted by the parent's ConvertTime. "MIN" derives minutes from HH:MM, and "TIME" derives
    ''' HH:MM from minutes. Any other argument does nothing.
    ''' </summary>
    Private Sub ValidateDelayTime(ByVal cToValidate As String)
        If cToValidate = "MIN" Then
            ' Acts only when both boxes are filled and within 0–23 and 0–59. The KeyPress filters
            ' keep them to digits, so CInt gets numeric text.
            If txtDelayMsg_HH.Text.Length > 0 AndAlso txtDelayMsg_MM.Text.Length > 0 AndAlso CInt(txtDelayMsg_HH.Text) >= 0 AndAlso CInt(txtDelayMsg_HH.Text) <= 23 AndAlso CInt(txtDelayMsg_MM.Text) >= 0 AndAlso CInt(txtDelayMsg_MM.Text) <= 59 Then
                ' The typed time is placed on EOBT's own calendar day, and only a positive
                ' difference is written. With EOBT 22:50, typing 23:30 gives 40; typing 00:20
                ' gives a negative value and leaves the minutes box untouched.
                If DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.EOBT), xParent.ConvertTime(xFlight.EOBT).Date.AddHours(Val(txtDelayMsg_HH.Text)).AddMinutes(Val(txtDelayMsg_MM.Text))) > 0 Then
                    txtDelayMsg_Min.Text = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.EOBT), xParent.ConvertTime(xFlight.EOBT).Date.AddHours(Val(txtDelayMsg_HH.Text)).AddMinutes(Val(txtDelayMsg_MM.Text)))
                Else
                    Exit Sub
                End If
            End If
            Exit Sub
        ElseIf cToValidate = "TIME" Then
            If txtDelayMsg_Min.Text.Length = 0 Then
                Exit Sub
            End If

            ' For example, EOBT 10:00 plus 90 minutes gives HH 11 and MM 30. Crossing midnight
            ' simply wraps the clock time.
            txtDelayMsg_HH.Text = xParent.ConvertTime(xFlight.EOBT).AddMinutes(Val(txtDelayMsg_Min.Text)).ToString("HH")
            txtDelayMsg_MM.Text = xParent.ConvertTime(xFlight.EOBT).AddMinutes(Val(txtDelayMsg_Min.Text)).ToString("mm")
        End If
    End Sub


    ''' <summary>
    ''' Asks for confirmation, then sends a cancel message with the callsign, route, original EOBT
    ''' and its date.
    ''' </summary>
    Private Sub cmdCancelMsg_Send_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelMsg_Send.Click
        If MsgBox("Soll der Flugplan für " & xFlight.FlightNumber & " von " & xFlight.Departure & " nach " & xFlight.Destination & " wirklich gestrichen werden?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' SetLockAFTN returns False while another send is in progress, and the Else branch
            ' tells the user. The Finally block releases the lock on success, failure or
            ' exception.
            If xParent.SetLockAFTN Then
                Try
                    grpDEPARR.Enabled = False
                    grpOtherFollowOn.Enabled = False

                    ' Lets the disabled state of both groups be drawn before SendMessage blocks
                    ' the UI thread.
                    Application.DoEvents()

                    ' The client is shared through the parent, so Clear_Data runs first to drop
                    ' fields left over from an earlier message.
                    xParent.AFTNClient.Clear_Data()
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_CNL
                    xParent.AFTNClient.Callsign = xFlight.AircraftID
                    xParent.AFTNClient.Departure = xFlight.Departure
                    xParent.AFTNClient.Destination = xFlight.Destination
                    xParent.AFTNClient.EOBT = xFlight.EOBT
                    ' The date of flight comes from the original EOBT.
                    xParent.AFTNClient.DateOfFlight = xFlight.EOBT.Date

                    If xParent.AFTNClient.SendMessage Then
                        lblStatus.Text = "CNL angefordert"

                        'Write on the message history
                        If Not xParent.WriteFollowOnProtocol("CNL", xParent.AFTNClient.Callsign, xParent.AFTNClient.Departure, xFlight.Departure_Name, xParent.AFTNClient.Destination, xFlight.Destination_Name, xFlight.EOBT, xFlight.EOBT.Date, IIf(xFlight.IFPLId.Length = 0, "VFR", xFlight.IFPLId), xParent.AFTNClient.MessageID) Then
                            ' A failed protocol write only shows a notice; the message itself was
                            ' already sent. An empty IFPLId is recorded as "VFR".
                            MsgBox("Protokoll nicht an Server gemeldet.")
                        End If

                        ' After success, only the DEP/ARR group is re-enabled; the cancel/delay
                        ' group stays disabled.
                        grpDEPARR.Enabled = True
                    Else
                        MsgBox("Meldung konnte nicht gesendet werden!" & vbCrLf & vbCrLf & xParent.AFTNClient.ErrorData)
                        grpDEPARR.Enabled = True
                        grpOtherFollowOn.Enabled = True
                    End If
                Catch ex As Exception
                    MsgBox("Fehler beim Senden der Meldung!" & vbCrLf & vbCrLf & ex.Message)
                    grpDEPARR.Enabled = True
                    grpOtherFollowOn.Enabled = True
                Finally
                    xParent.ReleaseLockAFTN()
                End Try

            Else
                MsgBox("Meldungsversand gerade in Benutzung. Bitte Ende des anderen Vorgangs abwarten!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the new off-block time, converts it to UTC if needed, asks for confirmation, then
    ''' sends a delay message under the same lock pattern as cancel.
    ''' </summary>
    Private Sub cmdDelayMsg_Send_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelayMsg_Send.Click
        Dim dNewEOBT As Date
        Dim nNewDelay As Integer

        ' The minutes box is refreshed from HH/MM first, so it matches what will be checked and
        ' sent.
        ValidateDelayTime("MIN")

        If txtDelayMsg_HH.Text.Length = 0 OrElse txtDelayMsg_MM.Text.Length = 0 Then
            MsgBox("Die eingegebene Uhrzeit ist ungültig!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        ElseIf CInt(txtDelayMsg_HH.Text) > 23 OrElse CInt(txtDelayMsg_MM.Text) > 59 Then
            MsgBox("Die eingegebene Uhrzeit ist ungültig!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        End If

        ' The new time is built on EOBT's date in display time; the string box values are
        ' converted implicitly by AddHours and AddMinutes.
        dNewEOBT = xParent.ConvertTime(xFlight.EOBT).Date.AddHours(txtDelayMsg_HH.Text).AddMinutes(txtDelayMsg_MM.Text) 'LCL
        If dNewEOBT < xParent.SystemDateTime Then
            ' A time earlier than now moves to the next day. For example, EOBT 23:40, now 23:50
            ' and a typed 00:30 become the next day's 00:30, a delay of 50.
            dNewEOBT = dNewEOBT.AddDays(1)
        End If

        'Validate Input
        'check for no delay
        nNewDelay = DateDiff(DateInterval.Minute, xParent.ConvertTime(xFlight.EOBT), dNewEOBT)

        ' Only delays from 5 to 600 minutes, inclusive, are accepted.
        If nNewDelay < 5 OrElse nNewDelay > 600 Then
            MsgBox("Die Verspätung muss zwischen 5 und 600 Minuten betragen!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        End If

        'switch to UTC
        If Not xParent.DispUTC Then
            ' Local display time is marked Local and converted with the machine's time zone. With
            ' DispUTC on, the value is already UTC and is sent as is.
            dNewEOBT = Date.SpecifyKind(dNewEOBT, DateTimeKind.Local)
            dNewEOBT = dNewEOBT.ToUniversalTime
        End If

        If MsgBox("Soll der Flugplan für " & xFlight.FlightNumber & " von " & xFlight.Departure & " nach " & xFlight.Destination & vbCrLf & "verspätet werden auf " & txtDelayMsg_HH.Text & ":" & txtDelayMsg_MM.Text & " " & lblDelayMsg_Uhr.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If xParent.SetLockAFTN Then
                Try
                    grpDEPARR.Enabled = False
                    grpOtherFollowOn.Enabled = False

                    Application.DoEvents()

                    xParent.AFTNClient.Clear_Data()
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_DLA
                    xParent.AFTNClient.Callsign = xFlight.AircraftID
                    xParent.AFTNClient.Departure = xFlight.Departure
                    xParent.AFTNClient.Destination = xFlight.Destination
                    ' The client gets the new EOBT, while DateOfFlight keeps the original EOBT's
                    ' date.
                    xParent.AFTNClient.EOBT = dNewEOBT
                    xParent.AFTNClient.DateOfFlight = xFlight.EOBT.Date

                    If xParent.AFTNClient.SendMessage Then
                        lblStatus.Text = "DLA angefordert"

                        'Write on the message history
                        If Not xParent.WriteFollowOnProtocol("DLA", xParent.AFTNClient.Callsign, xParent.AFTNClient.Departure, xFlight.Departure_Name, xParent.AFTNClient.Destination, xFlight.Destination_Name, dNewEOBT, xFlight.EOBT.Date, IIf(xFlight.IFPLId.Length = 0, "VFR", xFlight.IFPLId), xParent.AFTNClient.MessageID) Then
                            MsgBox("Protokoll nicht an Server gemeldet.")
                        End If


                        grpDEPARR.Enabled = True
                    Else
                        MsgBox("Meldung konnte nicht gesendet werden!" & vbCrLf & vbCrLf & xParent.AFTNClient.ErrorData)
                        grpDEPARR.Enabled = True
                        grpOtherFollowOn.Enabled = True
                    End If


                Catch ex As Exception
                    MsgBox("Fehler beim Senden der Meldung!" & vbCrLf & vbCrLf & ex.Message)
                    grpDEPARR.Enabled = True
                    grpOtherFollowOn.Enabled = True
                Finally
                    xParent.ReleaseLockAFTN()
                End Try

            Else
                MsgBox("Meldungsversand gerade in Benutzung. Bitte Ende des anderen Vorgangs abwarten!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the message kind stored in cmdDEPARR_Send.Tag, using the typed time as ATOT or ATA,
    ''' and closes the form on success.
    ''' </summary>
    Private Sub cmdDEPARR_Send_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDEPARR_Send.Click
        Dim dFollowOnMsgTime As Date
        Dim bIsEnabled As Boolean

        If txtDEPARR_HH.Text.Length = 0 OrElse txtDEPARR_MM.Text.Length = 0 Then
            MsgBox("Die eingegebene Uhrzeit ist ungültig!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        ElseIf CInt(txtDEPARR_HH.Text) > 23 OrElse CInt(txtDEPARR_MM.Text) > 59 Then
            MsgBox("Die eingegebene Uhrzeit ist ungültig!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        End If

        ' A diversion arrival needs an extra confirmation; answering No aborts.
        If cmdDEPARR_Send.Tag = "DIVARR" _
            AndAlso MsgBox("ACHTUNG: Ausweich-Landemeldung senden?", MsgBoxStyle.YesNo, "Flugplan-Manager") = MsgBoxResult.No Then
            Exit Sub
        End If

        'Actual Time
        dFollowOnMsgTime = xParent.SystemDateTime.Date.AddHours(txtDEPARR_HH.Text).AddMinutes(txtDEPARR_MM.Text) 'LCL
        ' The time is built on today's date; if it lies in the future, it is taken as yesterday.
        ' For example, at 00:10 a typed 23:55 means yesterday 23:55, 15 minutes ago.
        If dFollowOnMsgTime > xParent.SystemDateTime Then dFollowOnMsgTime = dFollowOnMsgTime.AddDays(-1)

        ' After that shift the time is never in the future, so this check limits its age to 60
        ' minutes. At 10:00, a typed 10:05 becomes yesterday's 10:05, about 1435 minutes ago, and
        ' is rejected.
        If Math.Abs(DateDiff(DateInterval.Minute, dFollowOnMsgTime, xParent.SystemDateTime)) > 60 Then
            MsgBox("Die Zeit darf nicht in der Zukunft und nicht mehr als 60 Minuten in der Vergangenheit liegen!", MsgBoxStyle.Critical, "Flugplan-Manager")
            Exit Sub
        End If

        'switch to UTC
        If Not xParent.DispUTC Then
            dFollowOnMsgTime = Date.SpecifyKind(dFollowOnMsgTime, DateTimeKind.Local)
            dFollowOnMsgTime = dFollowOnMsgTime.ToUniversalTime
        End If

        If xParent.SetLockAFTN Then
            Try
                ' Remembers whether the cancel/delay group was enabled, so a failure restores it
                ' only in that case.
                bIsEnabled = grpOtherFollowOn.Enabled
                grpDEPARR.Enabled = False
                grpOtherFollowOn.Enabled = False

                Application.DoEvents()

                xParent.AFTNClient.Clear_Data()

                ' The Tag chooses the message type and which time field carries the typed time;
                ' only ARR also sends EOBT.
                If cmdDEPARR_Send.Tag = "DEP" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_DEP
                    xParent.AFTNClient.ATOT = dFollowOnMsgTime
                ElseIf cmdDEPARR_Send.Tag = "ARR" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_ARR
                    xParent.AFTNClient.EOBT = xFlight.EOBT
                    xParent.AFTNClient.ATA = dFollowOnMsgTime
                ElseIf cmdDEPARR_Send.Tag = "DIVARR" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_DIVARR
                    xParent.AFTNClient.ATA = dFollowOnMsgTime
                Else
                    Debugger.Break()
                End If

                xParent.AFTNClient.Callsign = xFlight.AircraftID
                xParent.AFTNClient.DateOfFlight = xFlight.EOBT.Date
                xParent.AFTNClient.Departure = xFlight.Departure

                'Override for departure if ZZZZ
                If xFlight.Departure = "ZZZZ" Then
                    ' A ZZZZ departure additionally gets DepartureNonICAO set to "UNKNOWN"; the
                    ' same applies to the destination below.
                    xParent.AFTNClient.DepartureNonICAO = "UNKNOWN"
                End If

                xParent.AFTNClient.Destination = xFlight.Destination

                'Override for destination if ZZZZ
                If xFlight.Destination = "ZZZZ" Then
                    xParent.AFTNClient.DestinationNonICAO = "UNKNOWN"
                End If

                If xParent.AFTNClient.SendMessage Then
                    'Write on the message history
                    If Not xParent.WriteFollowOnProtocol(cmdDEPARR_Send.Tag, xParent.AFTNClient.Callsign, xParent.AFTNClient.Departure, xFlight.Departure_Name, xParent.AFTNClient.Destination, xFlight.Destination_Name, dFollowOnMsgTime, xFlight.EOBT.Date, IIf(xFlight.IFPLId.Length = 0, "VFR", xFlight.IFPLId), xParent.AFTNClient.MessageID) Then
                        MsgBox("Protokoll nicht an Server gemeldet.", MsgBoxStyle.Critical, "Flugplan-Manager")
                    End If

                    ' On success the form closes. A failed protocol write has already been
                    ' reported and does not stop the close.
                    Me.Close()
                Else
                    ' This failure message also shows ErrorCode, unlike the cancel and delay
                    ' handlers.
                    MsgBox("Meldung konnte nicht gesendet werden!" & vbCrLf & vbCrLf & xParent.AFTNClient.ErrorCode & vbCrLf & xParent.AFTNClient.ErrorData, MsgBoxStyle.Critical, "Flugplan-Manager")
                    grpDEPARR.Enabled = True
                    If bIsEnabled Then
                        grpOtherFollowOn.Enabled = True
                    End If
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Senden der Meldung!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Flugplan-Manager")
                grpDEPARR.Enabled = True
                If bIsEnabled Then
                    grpOtherFollowOn.Enabled = True
                End If
            Finally
                xParent.ReleaseLockAFTN()
            End Try

        Else
            MsgBox("Meldungsversand gerade in Benutzung. Bitte Ende des anderen Vorgangs abwarten!")
        End If
    End Sub

    'Open Help
    Private Sub OpenHelp(ByVal cLabelName As String)
        ' The help page anchor is the name passed in, which the click handlers below take from the
        ' clicked label.
        OpenAddress(New ProcessStartInfo("http://www.help.example/fm/help/fplfields_DE.htm#" & cLabelName))
    End Sub

    Private Sub lblAircraft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAircraft.Click
        ' Each handler passes its own control name through late-bound sender.name, so renaming a
        ' label also changes its help anchor.
        OpenHelp(sender.name)
    End Sub

    Private Sub lblADEP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblADEP.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblADEP_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblADEP_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblADES_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblADES.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblADES_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblADES_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblEOBT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblEOBT.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblETOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblETOT.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblCTOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCTOT.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblATOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblATOT.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAlternate1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAlternate1.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAlternate1_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAlternate1_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAlternate2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAlternate2.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAlternate2_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAlternate2_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblDivArr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblDivArr.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblDivArr_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblDivArr_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblATA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblATA.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblEET_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblEET.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblDistance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblDistance.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblFlightRules_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFlightRules.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblFlightRules_Info_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFlightRules_Info.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblRoute_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenHelp(sender.name)
    End Sub

    Private Sub lblCTOT2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCTOT2.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblDelay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblDelay.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblReg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblReg.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblRegReason_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblRegReason.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAircraft_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAircraft_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblWTC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblWTC.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblATC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblATC.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblSSR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSSR.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblFlightType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFlightType.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblFlightType_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblFlightType_Name.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblExempt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblExempt.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblEndurance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblEndurance.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblPOB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblPOB.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblPIC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblPIC.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblCrewContact_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCrewContact.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblRMK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblRMK.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAirline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAirline.Click
        OpenHelp(sender.name)
    End Sub

    Private Sub lblAirline_Name_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblAirline_Name.Click
        OpenHelp(sender.name)
    End Sub

    ''' <summary>
    ''' The status label, whose text is set by DisplayFlightData and by the send handlers, also
    ''' opens help at its own name.
    ''' </summary>
    Private Sub lblStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblStatus.Click
        OpenHelp(sender.name)
    End Sub
End Class
