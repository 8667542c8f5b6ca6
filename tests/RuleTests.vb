' Checks calculations without starting the program. It calls the private time methods of a frmMain
' that is never shown, with a fixed clock at 10:00. It compares SunRise and SunSet with published
' times, and checks clsAFTNMsg's input checks, error codes and line breaking. The class is not a
' ProgramTest, so there is no program to end.
Imports FPLM_Client.FPLM

Public Class RuleTests

    ''' <summary>
    ''' A fixed reference time makes every expected value independent of when the tests run.
    ''' </summary>
    Private Shared ReadOnly dNow As Date = #1/1/2010 10:00:00 AM#

    ''' <summary>
    ''' A board at EDZZ showing UTC at 10:00, as frmMain computes the time at the aerodrome.
    ''' </summary>
    Private Shared Function TimeAtAirport(ByVal xFlight As QueryResultFM_Flight, Optional ByVal cMethod As String = "CalculateTimeAtAirport") As String
        ' A new frmMain is only constructed, never shown. The private fields stand for a board at
        ' EDZZ with its clock fixed at dNow.
        Dim xMain As New frmMain
        SetMember(xMain, "cLocalICAO", "EDZZ")
        SetMember(xMain, "bDispUTC", True)
        SetMember(xMain, "dSystemDateTime", dNow)
        ' The method's result is converted with CDate and compared as hours and minutes only.
        Return CDate(CallPrivate(xMain, cMethod, xFlight)).ToString("HH:mm")
    End Function

    Private Shared Function Flight(ByVal cFrom As String, ByVal cTo As String, ParamArray cTimes() As String) As QueryResultFM_Flight
        Dim xFlight As New QueryResultFM_Flight With {.Departure = cFrom, .Destination = cTo, .Status = "FPL"}
        For Each cTime As String In cTimes
            ' Each "NAME=hh:mm" sets the property NAME through CallByName to the fixed day plus
            ' that time. For example, "ETOT=09:50" gives ETOT at 09:50 of that day.
            CallByName(xFlight, cTime.Split("="c)(0), CallType.Let, DateSerial(2010, 1, 1) + TimeSpan.Parse(cTime.Split("="c)(1)))
        Next
        Return xFlight
    End Function

    <Fact>
    Public Sub TimeAtAirportTakesBestDepartureOrLandingTime()
        ' The departure time is picked as ATOT, else CTOT, else ETOT: 10:05, then 09:55, then
        ' 09:50.
        Assert.Equal("10:05", TimeAtAirport(Flight("EDZZ", "EDDM", "ETOT=09:50", "CTOT=09:55", "ATOT=10:05")))
        Assert.Equal("09:55", TimeAtAirport(Flight("EDZZ", "EDDM", "ETOT=09:50", "CTOT=09:55")))
        Assert.Equal("09:50", TimeAtAirport(Flight("EDZZ", "EDDM", "ETOT=09:50")))
        ' A local round trip counts as a landing once airborne.
        Assert.Equal("10:40", TimeAtAirport(Flight("EDZZ", "EDZZ", "ETOT=09:30", "ATOT=09:40", "ETA=10:40", "ATA=10:40")))
        ' Without ATOT the round trip is not airborne yet, so ETOT 09:00 counts and ETA 10:40 does
        ' not.
        Assert.Equal("09:00", TimeAtAirport(Flight("EDZZ", "EDZZ", "ETOT=09:00", "ETA=10:40")))
    End Sub

    <Fact>
    Public Sub LandingTimeIsProjectedOnceTakeOffHasPassed()
        ' An actual landing time is used as is, whatever the planned times.
        Assert.Equal("10:20", TimeAtAirport(Flight("EDDF", "EDZZ", "ETOT=09:00", "ETA=10:00", "ATA=10:20"), "CalculateLandingTime"))
        ' CTOT 09:30 passed, CTA 10:15: now plus 45 minutes.
        Assert.Equal("10:45", TimeAtAirport(Flight("EDDF", "EDZZ", "ETOT=09:00", "CTOT=09:30", "CTA=10:15", "ETA=10:00"), "CalculateLandingTime"))
        ' CTOT 10:30 lies after 10:00, so CTA 10:50 is used as is.
        Assert.Equal("10:50", TimeAtAirport(Flight("EDDF", "EDZZ", "ETOT=10:20", "CTOT=10:30", "CTA=10:50"), "CalculateLandingTime"))
        ' ETOT 09:20 has passed without ATOT, so the flight time ETA minus ETOT, 40 minutes, is
        ' added to now: 10:00 plus 40 gives 10:40.
        Assert.Equal("10:40", TimeAtAirport(Flight("EDDF", "EDZZ", "ETOT=09:20", "ETA=10:00"), "CalculateLandingTime"))
        Dim xCancelled As QueryResultFM_Flight = Flight("EDDF", "EDZZ", "ETOT=09:20", "ETA=10:00")
        xCancelled.Status = "CNL"
        ' A cancelled flight keeps its ETA of 10:00 and is not projected.
        Assert.Equal("10:00", TimeAtAirport(xCancelled, "CalculateLandingTime"))
    End Sub

    <Fact>
    Public Sub SunRiseAndSunSetMatchPublishedTimes()
        ' Frankfurt am Main, 21 June 2024: sunrise 05:14, sunset 21:39 CEST (03:14 and 19:39 UTC).
        Dim dDay As Date = #6/21/2024#
        ' Each result may be off by up to 3 minutes either way from the published time.
        Assert.InRange((SunRise(dDay, 50.1109, 8.6821) - dDay.AddHours(3).AddMinutes(14)).TotalMinutes, -3, 3)
        Assert.InRange((SunSet(dDay, 50.1109, 8.6821) - dDay.AddHours(19).AddMinutes(39)).TotalMinutes, -3, 3)
        ' Civil twilight begins before sunrise and ends after sunset.
        Assert.True(SunRise(dDay, 50.1109, 8.6821, True) < SunRise(dDay, 50.1109, 8.6821))
        Assert.True(SunSet(dDay, 50.1109, 8.6821, True) > SunSet(dDay, 50.1109, 8.6821))
        ' Polar night in Tromsø: no sunrise, the function gives noon.
        Assert.Equal(#12/21/2024 12:00:00 PM#, SunRise(#12/21/2024#, 69.6492, 18.9553))
    End Sub

    ''' <summary>
    ''' A departure telegram that passes every check. Each Refusal case changes exactly one thing
    ''' from it.
    ''' </summary>
    Private Shared Function Telegram() As clsAFTNMsg
        Dim xAFTN As New clsAFTNMsg("EDZZ", "EDGG", "EDZZZPZX", "edzz@localhost", "EDDZYFYX", "EDZZZTZX", "", "", "", "aftn@localhost", "localhost", "", "edzz", "x")
        xAFTN.MessageType = clsAFTNMsg.MessageCode.MSG_DEP
        xAFTN.Callsign = "DEABC" : xAFTN.Departure = "EDZZ" : xAFTN.Destination = "EDDM"
        xAFTN.ATOT = #10:05:00 AM# : xAFTN.DateOfFlight = #1/1/2010#
        Return xAFTN
    End Function

    Private Shared Function Refusal(ByVal xChange As Action(Of clsAFTNMsg)) As clsAFTNMsg.ErrorCodes
        Dim xAFTN As clsAFTNMsg = Telegram()
        xChange(xAFTN)
        ' The check refuses before any mail is sent, so ErrorData stays empty and only ErrorCode
        ' tells the cause.
        Assert.False(xAFTN.SendMessage())
        Assert.Equal("", xAFTN.ErrorData)
        Return CType(xAFTN.ErrorCode, clsAFTNMsg.ErrorCodes)
    End Function

    <Fact>
    Public Sub TelegramChecksGiveTheirErrorCodes()
        ' Ten characters are too long for a callsign; lower case is refused as well at 619.
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_CALLSIGN, Refusal(Sub(x) x.Callsign = "D-EABCDEFG"))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_CALLSIGN, Refusal(Sub(x) x.Callsign = "deabc"))
        ' ZZZZ without a long name is refused for the destination.
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_DESTINATIONnonICAO, Refusal(Sub(x) x.Destination = "ZZZZ"))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_DOF, Refusal(Sub(x)
                                                                  ' Clear_Data also drops the date of flight, so after
                                                                  ' restoring only callsign, destination and ATOT the
                                                                  ' missing date is reported.
                                                                  x.Clear_Data()
                                                                  x.Callsign = "DEABC" : x.Destination = "EDDM" : x.ATOT = #10:05:00 AM#
                                                              End Sub))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_ATOT, Refusal(Sub(x)
                                                                   x.Clear_Data()
                                                                   x.Callsign = "DEABC" : x.Destination = "EDDM" : x.DateOfFlight = #1/1/2010#
                                                               End Sub))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_DEPARTURE, Refusal(Sub(x)
                                                                          ' An arrival with the three-letter departure "EDD"
                                                                          ' is refused as a departure.
                                                                          x.MessageType = clsAFTNMsg.MessageCode.MSG_ARR
                                                                          x.ATA = #10:30:00 AM# : x.Departure = "EDD"
                                                                      End Sub))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_DEPARTUREnonICAO, Refusal(Sub(x)
                                                                                 ' A diverted arrival from ZZZZ without a long
                                                                                 ' departure name gives the non-ICAO departure code.
                                                                                 x.MessageType = clsAFTNMsg.MessageCode.MSG_DIVARR
                                                                                 x.ATA = #10:30:00 AM# : x.Departure = "ZZZZ"
                                                                             End Sub))
        ' A cancellation needs an EOBT, which the departure telegram never set.
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_EOBT, Refusal(Sub(x) x.MessageType = clsAFTNMsg.MessageCode.MSG_CNL))
        Assert.Equal(clsAFTNMsg.ErrorCodes.ERR_IA2, Refusal(Sub(x)
                                                                    x.MessageType = clsAFTNMsg.MessageCode.MSG_MSG
                                                                    ' "@" is not an IA2 character, so free text
                                                                    ' containing it is refused.
                                                                    x.TempMsg = "RUECKFRAGEN AN TURM@EDZZ"
                                                                End Sub))
        ' Long names keep only IA2 characters, upper case.
        Dim xAFTN As clsAFTNMsg = Telegram()
        ' Setting the long name also sets Destination to ZZZZ. "Wiese @ Nord" loses the "@" and
        ' keeps the spaces on both sides, giving "WIESE  NORD" with two spaces.
        xAFTN.DestinationNonICAO = "Wiese @ Nord"
        Assert.Equal("ZZZZ", xAFTN.Destination)
        Assert.Equal("WIESE  NORD", xAFTN.DestinationNonICAO)
    End Sub

    <Fact>
    Public Sub LongTelegramLinesBreakBeforeHyphenOrSpace()
        Dim xAFTN As clsAFTNMsg = Telegram()
        ' A telegram within the line limit comes back unchanged.
        Assert.Equal("(DEP-DEABC-EDZZ1005-EDDM-DOF/100101)", xAFTN.LimitLineLength("(DEP-DEABC-EDZZ1005-EDDM-DOF/100101)"))
        Dim cLong As String = "(CHG-DEABC-EDZZ1005-EDDM-DOF/100101-15/N0110F070 DCT TAU DCT ROKIL DCT KPT DCT OBAXA DCT AKANU DCT)"
        Dim cBroken As String = xAFTN.LimitLineLength(cLong)
        Dim cLines() As String = cBroken.Split({vbCrLf}, StringSplitOptions.None)
        ' Breaking only inserts CR LF, so removing them gives back the input exactly.
        Assert.Equal(cLong, cBroken.Replace(vbCrLf, ""))
        Assert.True(cLines.Length > 1)
        ' Every line has 1 to 67 characters, and each continuation line starts with the hyphen or
        ' space where the break was made.
        Assert.All(cLines, Sub(l) Assert.InRange(l.Length, 1, 67))
        Assert.All(cLines.Skip(1), Sub(l) Assert.True(l.StartsWith("-") OrElse l.StartsWith(" ")))
        ' A stretch without hyphen or space is not split.
        Assert.Equal(New String("A"c, 80), xAFTN.LimitLineLength(New String("A"c, 80)))
    End Sub
End Class
