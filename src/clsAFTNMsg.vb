' Builds an AFTN teletype message (flight messages such as DEP, ARR, DIVARR, CHG, CNL and DLA, a
' NOTAM new, replacement or cancellation, or free text), checks it, and hands it to an SMTP client
' for delivery. A caller constructs the object with station, addressing and mail settings, sets
' the flight or NOTAM properties and MessageType, then calls SendMessage. Property setters
' normalise input by uppercasing it, filtering characters and storing times as digit strings, so
' SendMessage only has to check lengths and character sets. Checks throw AFTNErrorException
' internally; SendMessage catches it and reports through ErrorCode, ErrorData, MessageID and
' MessageContent.
Imports System.Net.Sockets

Class clsAFTNMsg
    ''' <summary>
    ''' Characters allowed anywhere in the outgoing text, checked case-sensitively, so lowercase
    ''' always fails. CR and LF are included so the whole multi-line message can be checked in one
    ''' pass. "@" and "+" are absent, which is why the NOTAM bodies rewrite contact details.
    ''' </summary>
    Private Const IA2_Chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ 0123456789 -?:$!&#().,';/""" & Chr(13) & Chr(10)
    ''' <summary>
    ''' Used for callsigns, four-letter location codes and the digit-only date and time strings.
    ''' </summary>
    Private Const AZ09_Chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ" & "0123456789"
    Private Enum AFTN_eMail_Proc
        EMAIL_HEAD
        AFTN_HEAD
        AFTN_RECEIPIENT
        AFTN_SENDER
        AFTN_MSG
    End Enum

    ''' <summary>
    ''' Reset at the start of every SendMessage. ErrorCode holds either an ErrorCodes value or
    ''' whatever code the SMTP client reports.
    ''' </summary>
    Private nErrorCode As Integer
    Private cDetailedErrorMsg As String

    Private nMessageType As MessageCode
    Private cMessageID As String = ""
    Private cMessageContent As String = ""

    ''' <summary>
    ''' Flight fields are kept in their message form: cDOF as six digits yyMMdd, and cATA, cATOT and
    ''' cEOBT as four digits HHmm. An empty string means "not set", and SendMessage detects that
    ''' through its length checks.
    ''' </summary>
    Private cDOF As String = ""
    Private cDeparture As String = ""
    Private cDepartureNonICAO As String = ""
    Private cDestination As String = ""
    Private cDestinationNonICAO As String = ""
    Private cAlternate As String = ""
    Private cAlternateNonICAO As String = ""
    Private cATA As String = ""
    Private cATOT As String = ""
    Private cEOBT As String = ""
    Private cCallsign As String = ""

    ''' <summary>
    ''' NOTAM validity is stored as ten digits yyMMddHHmm and is copied unchanged into the B) and C)
    ''' lines.
    ''' </summary>
    Private cNOTAMStart As String = ""
    Private cNOTAMEnd As String = ""
    Private cNOTAMText As String = ""
    Private cNOTAMReference As String = ""

    ''' <summary>
    ''' Addressing and server settings are fixed by the constructor. Clear_Data leaves them alone.
    ''' </summary>
    Private cOriginator As String = ""
    Private cReceipient As String = ""
    Private cReceipient_ARR As String = ""
    Private cReceipient_NOTAM As String = ""
    Private cNOTAM_ContactTel As String = ""
    Private cNOTAM_ContactMail As String = ""
    Private cSenderMail As String = ""
    Private cRecpMail As String = ""

    Private cServerSMTP As String = ""
    Private cServerPOP As String = ""
    Private cUser As String = ""
    Private cPassword As String = ""
    Private cHomeAirport As String = ""
    Private cLocalFIR As String = ""
    Private cTempMsg As String = ""

    ''' <summary>
    ''' Every value that ends up in the message text (addressees, originator, location codes) is
    ''' uppercased so it can pass Check_IA2. Mail addresses, servers and credentials are stored
    ''' exactly as given. A Nothing argument for an uppercased parameter throws at ToUpper.
    ''' </summary>
    Sub New(ByVal HomeAirport As String, ByVal LocalFIR As String, ByVal Originator As String, ByVal SenderMail As String, ByVal Receipient As String, ByVal Receipient_ARR As String, ByVal Receipient_NOTAM As String, ByVal NOTAM_ContactTel As String, ByVal NOTAM_ContactMail As String, ByVal RecpMail As String, ByVal Server_SMTP As String, ByVal Server_POP As String, ByVal User As String, ByVal Password As String)
        cHomeAirport = HomeAirport.ToUpper
        cLocalFIR = LocalFIR.ToUpper
        cOriginator = Originator.ToUpper
        cSenderMail = SenderMail
        cReceipient = Receipient.ToUpper
        cReceipient_ARR = Receipient_ARR.ToUpper
        cReceipient_NOTAM = Receipient_NOTAM.ToUpper
        cNOTAM_ContactTel = NOTAM_ContactTel
        cNOTAM_ContactMail = NOTAM_ContactMail
        cRecpMail = RecpMail
        cServerSMTP = Server_SMTP
        cServerPOP = Server_POP
        cUser = User
        cPassword = Password
    End Sub
    Property MessageType() As MessageCode
        Get
            Return nMessageType
        End Get
        Set(ByVal value As MessageCode)
            nMessageType = value
        End Set
    End Property

    Property DateOfFlight() As Date
        Set(ByVal Value As Date)
            ' Only the date part is kept, so any time component of Value is lost.
            cDOF = Format(Value, "yyMMdd")
        End Set
        Get
            ' Assumes the year lies in 20xx. The getter throws if the property was never set,
            ' because Substring on the empty cDOF fails.
            Return DateSerial(CInt("20" & cDOF.Substring(0, 2)), CInt(cDOF.Substring(2, 2)), CInt(cDOF.Substring(4, 2)))
        End Get
    End Property

    Property NOTAMStart() As Date
        Set(ByVal Value As Date)
            ' Minutes precision, for example 14:05 gives the last four digits "1405". Seconds are
            ' dropped.
            cNOTAMStart = Format(Value, "yyMMddHHmm")
        End Set
        Get
            ' Rebuilds the value from the ten stored digits and needs the setter to have run
            ' first.
            Return DateSerial(CInt("20" & cNOTAMStart.Substring(0, 2)), CInt(cNOTAMStart.Substring(2, 2)), CInt(cNOTAMStart.Substring(4, 2))) & " " & TimeSerial(CInt(cNOTAMStart.Substring(6, 2)), CInt(cNOTAMStart.Substring(8, 2)), 0)
        End Get
    End Property

    Property NOTAMEnd() As Date
        Set(ByVal Value As Date)
            cNOTAMEnd = Format(Value, "yyMMddHHmm")
        End Set
        Get
            Return DateSerial(CInt("20" & cNOTAMEnd.Substring(0, 2)), CInt(cNOTAMEnd.Substring(2, 2)), CInt(cNOTAMEnd.Substring(4, 2))) & " " & TimeSerial(CInt(cNOTAMEnd.Substring(6, 2)), CInt(cNOTAMEnd.Substring(8, 2)), 0)
        End Get
    End Property

    Property Departure() As String
        Get
            Return cDeparture
        End Get
        Set(ByVal Value As String)
            ' Any code other than ZZZZ discards the plain-language name. The name only survives
            ' together with ZZZZ, so set Departure before DepartureNonICAO, not after.
            cDeparture = Value.ToUpper
            If cDeparture <> "ZZZZ" Then
                cDepartureNonICAO = ""
            End If
        End Set
    End Property

    Property DepartureNonICAO() As String
        Get
            Return cDepartureNonICAO
        End Get
        Set(ByVal Value As String)
            ' Forces the code to ZZZZ and keeps only characters that are valid IA2 after
            ' uppercasing. For example "Süd-Feld" becomes "SD-FELD", because Ü is not in
            ' IA2_Chars.
            cDeparture = "ZZZZ"
            cDepartureNonICAO = ""
            For i = 1 To Value.Length
                If Check_IA2(Mid(Value.ToUpper, i, 1)) Then
                    cDepartureNonICAO &= Mid(Value.ToUpper, i, 1)
                End If
            Next
        End Set
    End Property

    Property Destination() As String
        Get
            Return cDestination
        End Get
        Set(ByVal Value As String)
            ' Same pairing rule as Departure: a non-ZZZZ code clears the plain-language
            ' destination name.
            cDestination = Value.ToUpper
            If cDestination <> "ZZZZ" Then
                cDestinationNonICAO = ""
            End If
        End Set
    End Property

    Property DestinationNonICAO() As String
        Get
            Return cDestinationNonICAO
        End Get
        Set(ByVal Value As String)
            ' Forces ZZZZ and filters the name to IA2 characters, as DepartureNonICAO does.
            cDestination = "ZZZZ"
            cDestinationNonICAO = ""
            For i = 1 To Value.Length
                If Check_IA2(Mid(Value.ToUpper, i, 1)) Then
                    cDestinationNonICAO &= Mid(Value.ToUpper, i, 1)
                End If
            Next
        End Set
    End Property

    Property Alternate() As String
        Get
            Return cAlternate
        End Get
        Set(ByVal Value As String)
            ' Alternate follows the same ZZZZ rule, but SendMessage never puts it into a message
            ' body.
            cAlternate = Value.ToUpper
            If cAlternate <> "ZZZZ" Then
                cAlternateNonICAO = ""
            End If
        End Set
    End Property

    Property AlternateNonICAO() As String
        Get
            Return cAlternateNonICAO
        End Get
        Set(ByVal Value As String)
            ' Forces ZZZZ and filters to IA2 characters, like the other NonICAO setters.
            cAlternate = "ZZZZ"
            cAlternateNonICAO = ""
            For i = 1 To Value.Length
                If Check_IA2(Mid(Value.ToUpper, i, 1)) Then
                    cAlternateNonICAO &= Mid(Value.ToUpper, i, 1)
                End If
            Next
        End Set
    End Property

    Property Callsign() As String
        Get
            Return cCallsign
        End Get
        Set(ByVal Value As String)
            ' Hyphens are stripped, so "D-EABC" becomes "DEABC". The value is not uppercased, so
            ' lowercase input later fails the A-Z0-9 check with ERR_CALLSIGN.
            cCallsign = Value.Replace("-", "")
        End Set
    End Property

    Property ATA() As Date
        Get
            ' Returns a time-only Date built from the four stored digits. It throws if ATA was
            ' never set.
            Return TimeSerial(CInt(cATA.Substring(0, 2)), CInt(cATA.Substring(2, 2)), 0)
        End Get
        Set(ByVal Value As Date)
            ' Stores a 24-hour time, for example 09:05 as "0905". That is the four-character form
            ' the ARR and DIVARR checks expect.
            cATA = Format(Value, "HHmm")
        End Set
    End Property

    Property ATOT() As Date
        Get
            ' Time-only Date from the four stored digits. It throws if unset.
            Return TimeSerial(CInt(cATOT.Substring(0, 2)), CInt(cATOT.Substring(2, 2)), 0)
        End Get
        Set(ByVal Value As Date)
            ' Stored as HHmm. This is the time written after the home airport in a DEP message.
            cATOT = Format(Value, "HHmm")
        End Set
    End Property

    Property EOBT() As Date
        Get
            ' Time-only Date from the four stored digits. It throws if unset.
            Return TimeSerial(CInt(cEOBT.Substring(0, 2)), CInt(cEOBT.Substring(2, 2)), 0)
        End Get
        Set(ByVal Value As Date)
            ' Stored as HHmm. CHG, CNL and DLA require it, and ARR appends it after the departure
            ' code under a condition.
            cEOBT = Format(Value, "HHmm")
        End Set
    End Property

    Property NOTAMText() As String
        Get
            Return cNOTAMText
        End Get
        Set(ByVal Value As String)
            ' Uppercased but not filtered, so any non-IA2 character here makes the final check in
            ' SendMessage fail with ERR_IA2.
            cNOTAMText = Value.ToUpper
        End Set
    End Property

    Property NOTAMReference() As String
        Get
            Return cNOTAMReference
        End Get
        Set(ByVal Value As String)
            ' The referenced NOTAM identifier. NOTAMR and NOTAMC must have it.
            cNOTAMReference = Value.ToUpper
        End Set
    End Property

    Property TempMsg() As String
        Get
            Return cTempMsg
        End Get
        Set(ByVal Value As String)
            ' Free-text body used unchanged for MSG_MSG, apart from line wrapping.
            cTempMsg = Value.ToUpper
        End Set
    End Property

    ReadOnly Property HomeAirport() As String
        Get
            Return cHomeAirport
        End Get
    End Property

    ReadOnly Property Originator() As String
        Get
            Return cOriginator
        End Get
    End Property

    ReadOnly Property MessageID() As String
        Get
            ' Set only after a successful send. Otherwise it stays empty, because SendMessage
            ' clears it first.
            Return cMessageID
        End Get
    End Property

    ReadOnly Property MessageContent() As String
        Get
            ' The sent body with all CR LF pairs removed, including those added by line wrapping.
            ' The header and the trailer are not part of it.
            Return cMessageContent
        End Get
    End Property

    ReadOnly Property ErrorCode() As Integer
        Get
            Return nErrorCode
        End Get
    End Property

    ReadOnly Property ErrorData() As String
        Get
            Return cDetailedErrorMsg
        End Get
    End Property

    ''' <summary>
    ''' Resets only the flight fields. NOTAM fields, TempMsg, MessageType and all constructor
    ''' settings keep their values between messages.
    ''' </summary>
    Sub Clear_Data()
        cDOF = ""
        cDeparture = ""
        cDepartureNonICAO = ""
        cDestination = ""
        cDestinationNonICAO = ""
        cAlternate = ""
        cAlternateNonICAO = ""
        cATA = ""
        cATOT = ""
        cEOBT = ""
        cCallsign = ""
    End Sub

    ''' <summary>
    ''' Returns True only when both Connect and SendMail succeed; otherwise the implicit return
    ''' value stays False. Check failures and socket errors are reported through ErrorCode and
    ''' ErrorData. Any other exception is rethrown to the caller.
    ''' </summary>
    Function SendMessage() As Boolean
        Dim cFullMessage = ""
        Dim cTempContent = ""
        Dim cChangeMsg = ""
        Dim objSMTPClient = New clsSMTPClient
        Dim WantedReceipient As String = ""
        ' Clearing the outputs first keeps a failed call from reporting the ID or content of an
        ' earlier successful send.
        nErrorCode = ErrorCodes.NO_ERROR
        cDetailedErrorMsg = ""
        cMessageID = ""
        cMessageContent = ""
        ' Settings are checked first. Check_IA2 returns True for an empty string, so each text
        ' check is paired with a length check, and VB "Or" evaluates both operands.
        Try
            ' check parameters
            ' originator
            If cOriginator.Length = 0 Or Not Check_IA2(cOriginator) Then
                Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
            End If

            ' sendermail
            If cSenderMail.Length = 0 Then
                Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
            End If

            ' recipientmail
            If cRecpMail.Length = 0 Then
                Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
            End If

            ' server_smtp
            If cServerSMTP.Length = 0 Then
                Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)

            End If

            ' Every type except the three NOTAM codes takes this branch, MSG_MSG included, so even
            ' a free-text message needs a valid callsign of one to seven characters from A-Z0-9.
            If nMessageType <> MessageCode.MSG_NOTAMC And nMessageType <> MessageCode.MSG_NOTAMN And nMessageType <> MessageCode.MSG_NOTAMR Then
                ' check callsign input
                If cCallsign.Length = 0 Or cCallsign.Length > 7 Or Not Check_AZ09(cCallsign) Then
                    Throw New AFTNErrorException(ErrorCodes.ERR_CALLSIGN)
                End If

                ' receipient
                If nMessageType = MessageCode.MSG_ARR OrElse nMessageType = MessageCode.MSG_DIVARR Then
                    If cReceipient_ARR.Length = 0 Or Not Check_IA2(cReceipient_ARR) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                    Else
                        WantedReceipient = cReceipient_ARR
                    End If
                Else
                    If cReceipient.Length = 0 Or Not Check_IA2(cReceipient) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                    Else
                        WantedReceipient = cReceipient
                    End If
                End If

                ' generate AFTN-Message-Head
                cFullMessage = "ZCZC" & Chr(13) & Chr(10)
                ' "FF" is the priority indicator, followed by the addressee line.
                cFullMessage = cFullMessage & "FF " & WantedReceipient & Chr(13) & Chr(10)
                ' The filing time is the current UTC day, hour and minute. For example day 7 at
                ' 14:05 UTC gives "071405", followed by the originator.
                cFullMessage = cFullMessage & Format(TimeZoneInfo.ConvertTimeToUtc(Now), "ddHHmm") & " " & cOriginator & Chr(13) & Chr(10)
            Else
                ' notams have GG as receipient line

                ' check NOTAMText
                If cNOTAMText.Length = 0 Then
                    Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                End If

                ' check Receipient
                If cReceipient_NOTAM.Length = 0 Then
                    Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                End If

                ' NOTAMN and NOTAMR need both validity times. NOTAMC has no C) line and uses the
                ' current time for B).
                If nMessageType = MessageCode.MSG_NOTAMN Or nMessageType = MessageCode.MSG_NOTAMR Then
                    If cNOTAMStart.Length = 0 Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                    End If

                    If cNOTAMEnd.Length = 0 Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                    End If
                End If
                ' Replacement and cancellation both have to name the NOTAM they act on.
                If nMessageType = MessageCode.MSG_NOTAMC Or nMessageType = MessageCode.MSG_NOTAMR Then
                    If cNOTAMReference.Length = 0 Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_PARAMETER)
                    End If
                End If

                cFullMessage = "ZCZC" & Chr(13) & Chr(10)
                ' NOTAMs use the "GG" priority and their own addressee. That addressee is only
                ' checked for IA2 characters in the final whole-message check.
                cFullMessage = cFullMessage & "GG " & cReceipient_NOTAM & Chr(13) & Chr(10)
                cFullMessage = cFullMessage & Format(TimeZoneInfo.ConvertTimeToUtc(Now), "ddHHmm") & " " & cOriginator & Chr(13) & Chr(10)
            End If

            ' message body
            Select Case nMessageType
                Case MessageCode.MSG_NOTAMC
                    ' Series "Z/" is followed by the two-digit UTC year. B) is the current UTC
                    ' time as yyMMddHHmm. The contact mail and phone are rewritten because "@" and
                    ' "+" are not in IA2_Chars: "+1" becomes "001".
                    cTempContent = "(Z/" & TimeZoneInfo.ConvertTimeToUtc(Now).ToString("yy") & " NOTAMC " & cNOTAMReference & Chr(13) & Chr(10) & _
                    "Q)" & cLocalFIR & "/" & Chr(13) & Chr(10) & "A)" & cHomeAirport & Chr(13) & Chr(10) & "B)" & Now.ToUniversalTime.ToString("yyMMddHHmm") & Chr(13) & Chr(10) & "E)" & cNOTAMText & _
                    Chr(13) & Chr(10) & "RUECKLAUF BITTE AN " & cNOTAM_ContactMail.Replace("@", "-AT-") & _
                    Chr(13) & Chr(10) & "RUECKFRAGEN TEL " & cNOTAM_ContactTel.Replace("+", "00") & ")"
                Case MessageCode.MSG_NOTAMN
                    ' B) and C) are the ten-digit strings stored by the NOTAMStart and NOTAMEnd
                    ' setters. The series year still comes from the current UTC time.
                    cTempContent = "(Z/" & TimeZoneInfo.ConvertTimeToUtc(Now).ToString("yy") & " NOTAMN" & Chr(13) & Chr(10) & _
                    "Q)" & cLocalFIR & "/" & Chr(13) & Chr(10) & "A)" & cHomeAirport & Chr(13) & Chr(10) & "B)" & cNOTAMStart & Chr(13) & Chr(10) & "C)" & cNOTAMEnd & Chr(13) & Chr(10) & "E)" & cNOTAMText & _
                    Chr(13) & Chr(10) & "RUECKLAUF BITTE AN " & cNOTAM_ContactMail.Replace("@", "-AT-") & _
                    Chr(13) & Chr(10) & "RUECKFRAGEN TEL " & cNOTAM_ContactTel.Replace("+", "00") & ")"
                Case MessageCode.MSG_NOTAMR
                    ' Same layout as NOTAMN, with the replaced NOTAM's reference added after
                    ' "NOTAMR".
                    cTempContent = "(Z/" & TimeZoneInfo.ConvertTimeToUtc(Now).ToString("yy") & " NOTAMR " & cNOTAMReference & Chr(13) & Chr(10) & _
                    "Q)" & cLocalFIR & "/" & Chr(13) & Chr(10) & "A)" & cHomeAirport & Chr(13) & Chr(10) & "B)" & cNOTAMStart & Chr(13) & Chr(10) & "C)" & cNOTAMEnd & Chr(13) & Chr(10) & "E)" & cNOTAMText & _
                    Chr(13) & Chr(10) & "RUECKLAUF BITTE AN " & cNOTAM_ContactMail.Replace("@", "-AT-") & _
                    Chr(13) & Chr(10) & "RUECKFRAGEN TEL " & cNOTAM_ContactTel.Replace("+", "00") & ")"
                Case MessageCode.MSG_ARR
                    ' Location codes must be exactly four characters from A-Z0-9. The same rule is
                    ' repeated in the other cases.
                    If cHomeAirport.Length <> 4 Or Not Check_AZ09(cHomeAirport) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_HOMEAIRPORT)
                    End If

                    If cATA.Length <> 4 Or Not Check_AZ09(cATA) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_ATA)
                    End If

                    If cDeparture.Length <> 4 Or Not Check_AZ09(cDeparture) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTURE)
                    End If

                    ' ZZZZ is only accepted together with a non-empty IA2 plain-language name,
                    ' which is then appended inside the closing bracket.
                    If cDeparture = "ZZZZ" And (cDepartureNonICAO.Length = 0 Or Not Check_IA2(cDepartureNonICAO)) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTUREnonICAO)
                    End If

                    ' Callsign DEABC from ABCD, landed at home EFGH at 1405, gives
                    ' "(ARR-DEABC-ABCD-EFGH1405)". cEOBT is inserted after ABCD when it has four
                    ' characters and cDOF passes Check_AZ09, and an empty cDOF passes that check.
                    cTempContent = "(ARR-" & cCallsign & "-" & cDeparture & IIf(cEOBT.Length = 4 And Check_AZ09(cDOF), cEOBT, "") & "-" & cHomeAirport & cATA & IIf(cDepartureNonICAO.Length > 0, " " & cDepartureNonICAO, "") & ")"
                Case MessageCode.MSG_DEP
                    If cHomeAirport.Length <> 4 Or Not Check_AZ09(cHomeAirport) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_HOMEAIRPORT)
                    End If
                    If cATOT.Length <> 4 Or Not Check_AZ09(cATOT) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_ATOT)
                    End If
                    If cDestination.Length <> 4 Or Not Check_AZ09(cDestination) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATION)
                    End If
                    If cDestination = "ZZZZ" And (cDestinationNonICAO.Length = 0 Or Not Check_IA2(cDestinationNonICAO)) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATIONnonICAO)
                    End If
                    ' The date of flight must be the six digits stored by the DateOfFlight setter.
                    If cDOF.Length <> 6 Or Not Check_AZ09(cDOF) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DOF)
                    End If
                    ' Callsign DEABC off home EFGH at 0930 to ABCD gives
                    ' "(DEP-DEABC-EFGH0930-ABCD-DOF/" plus the six DOF digits plus ")", with the
                    ' destination name inserted before ")" when ZZZZ is used.
                    cTempContent = "(DEP-" & cCallsign & "-" & cHomeAirport & cATOT & "-" & cDestination & "-DOF/" & cDOF & IIf(cDestinationNonICAO.Length > 0, " " & cDestinationNonICAO, "") & ")"
                Case MessageCode.MSG_DIVARR
                    If cHomeAirport.Length <> 4 Or Not Check_AZ09(cHomeAirport) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_HOMEAIRPORT)
                    End If
                    If cATA.Length <> 4 Or Not Check_AZ09(cATA) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_ATA)
                    End If
                    If cDestination.Length <> 4 Or Not Check_AZ09(cDestination) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATION)
                    End If
                    If cDeparture.Length <> 4 Or Not Check_AZ09(cDeparture) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTURE)
                    End If
                    If cDeparture = "ZZZZ" And (cDepartureNonICAO.Length = 0 Or Not Check_IA2(cDepartureNonICAO)) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTUREnonICAO)
                    End If
                    ' Carries departure and planned destination, then the actual landing at the
                    ' home airport with ATA. DIVARR's destination is not checked for ZZZZ or a
                    ' name.
                    cTempContent = "(ARR-" & cCallsign & "-" & cDeparture & "-" & cDestination & "-" & cHomeAirport & cATA & IIf(cDepartureNonICAO.Length > 0, " " & cDepartureNonICAO, "") & ")"
                Case MessageCode.MSG_CHG
                    cChangeMsg = ""
                    ' CHG, CNL and DLA check EOBT, both location codes and DOF, but not the home
                    ' airport or the ZZZZ names.
                    If cEOBT.Length <> 4 Or Not Check_AZ09(cEOBT) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_EOBT)
                    End If
                    If cDestination.Length <> 4 Or Not Check_AZ09(cDestination) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATION)
                    End If
                    If cDeparture.Length <> 4 Or Not Check_AZ09(cDeparture) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTURE)
                    End If
                    If cDOF.Length <> 6 Or Not Check_AZ09(cDOF) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DOF)
                    End If
                    If Not Check_IA2(cChangeMsg) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_CHANGEMSG)
                    End If

                    ' Departure and EOBT are joined without a separator, for example "ABCD0930".
                    cTempContent = "(CHG-" & cCallsign & "-" & cDeparture & cEOBT & "-" & cDestination & "-DOF/" & cDOF & "-" & cChangeMsg & ")"
                Case MessageCode.MSG_CNL
                    If cEOBT.Length <> 4 Or Not Check_AZ09(cEOBT) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_EOBT)
                    End If
                    If cDestination.Length <> 4 Or Not Check_AZ09(cDestination) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATION)
                    End If
                    If cDeparture.Length <> 4 Or Not Check_AZ09(cDeparture) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTURE)
                    End If
                    If cDOF.Length <> 6 Or Not Check_AZ09(cDOF) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DOF)
                    End If
                    ' Same field layout as DLA, "(CNL-callsign-depEOBT-dest-DOF/yyMMdd)".
                    cTempContent = "(CNL-" & cCallsign & "-" & cDeparture & cEOBT & "-" & cDestination & "-DOF/" & cDOF & ")"
                Case MessageCode.MSG_DLA
                    If cEOBT.Length <> 4 Or Not Check_AZ09(cEOBT) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_EOBT)
                    End If
                    If cDestination.Length <> 4 Or Not Check_AZ09(cDestination) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DESTINATION)
                    End If
                    If cDeparture.Length <> 4 Or Not Check_AZ09(cDeparture) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DEPARTURE)
                    End If
                    If cDOF.Length <> 6 Or Not Check_AZ09(cDOF) Then
                        Throw New AFTNErrorException(ErrorCodes.ERR_DOF)
                    End If
                    cTempContent = "(DLA-" & cCallsign & "-" & cDeparture & cEOBT & "-" & cDestination & "-DOF/" & cDOF & ")"
                ' Free text is used as set. MessageCode values without a Case here leave the body
                ' empty, so only the header and trailer are sent.
                Case MessageCode.MSG_MSG
                    cTempContent = cTempMsg
            End Select

            ' Wraps the body only. The header lines are already short.
            cTempContent = LimitLineLength(cTempContent, 69)

            ' Eight CR LF pairs follow the body before the "NNNN" end marker. "ZCZC" opens the
            ' message.
            cFullMessage &= cTempContent & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "NNNN"

            ' ------------------- check for not allowed chars ----------------------------
            If Not Check_IA2(cFullMessage) Then
                Throw New AFTNErrorException(ErrorCodes.ERR_IA2)
            End If

            ' Port, authentication method and sequence, and send mode are fixed here. Only host,
            ' credentials and addresses come from the constructor.
            With objSMTPClient
                .SMTPHost = cServerSMTP
                .SMTPUseAuth = clsNetCom.AuthMethod.AUTH_SSL
                .SMTPPort = 25
                .SMTPAuthSequence = "PLAIN"
                .SMTPUser = cUser
                .SMTPPassword = cPassword
                .SenderAddress = cSenderMail
                .RcpAddress = cRecpMail
                .SMTPMode = clsSMTPClient.SendMode.MODE_DFS
                .Message = cFullMessage

                ' Disconnect runs after SendMail whether or not it succeeded. A failed Connect
                ' skips it and copies the client's error instead.
                If .Connect Then
                    If .SendMail Then
                        cMessageID = .MessageIdent
                        cMessageContent = cTempContent.Replace(Chr(13) & Chr(10), "")
                        SendMessage = True
                    Else
                        nErrorCode = .ErrorCode
                        cDetailedErrorMsg = .ErrorData
                    End If
                    .Disconnect()
                Else
                    nErrorCode = .ErrorCode
                    cDetailedErrorMsg = .ErrorData
                End If
            End With
        Catch AFTNEx As AFTNErrorException
            ' Check failures leave ErrorData empty. FehlerMeldung can turn the code into text.
            nErrorCode = AFTNEx.AFTNErrorCode
            Exit Function
        Catch SEx As SocketException
            ' Socket failures are flattened into ERR_WITH_INFO, and the three socket error codes
            ' are packed into ErrorData.
            nErrorCode = ErrorCodes.ERR_WITH_INFO
            cDetailedErrorMsg = "e2: " & SEx.Message & " (Code: " & SEx.ErrorCode & ", SocketCode: " & SEx.SocketErrorCode & ", NatCode: " & SEx.NativeErrorCode & ")"
            Exit Function
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace.
            Throw
        Finally
            If Not objSMTPClient Is Nothing Then
                objSMTPClient = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Breaks lines before the last "-" or space once a line reaches nLineLength - 2 characters,
    ''' which is 67 by default. Inputs of at most that length come back unchanged. A line without
    ''' any space or hyphen is never broken and can exceed the limit.
    ''' </summary>
    Public Function LimitLineLength(ByVal cInput As String, Optional ByVal nLineLength As Integer = 69) As String
        Dim nLen = 0
        Dim I As Integer
        Dim nBreakpos As Integer
        Dim nCRLFs As Integer = 0
        LimitLineLength = cInput
        ' BufferMessage in zeilen einteilen
        If cInput.Length > (nLineLength - 2) Then
            For I = 1 To cInput.Length
                nLen = nLen + 1
                ' A CR LF already in the input restarts the count and drops the earlier line's
                ' break position.
                If Mid(cInput, I, 2) = Chr(13) & Chr(10) Then
                    ' A CR LF already in the input restarts the count, so existing lines are
                    ' measured separately.
                    nLen = 0
                    nBreakpos = 0
                End If
                If Mid(cInput, I, 1) = "-" Or Mid(cInput, I, 1) = " " Then
                    nBreakpos = I
                End If
                If nLen >= (nLineLength - 2) And nBreakpos > 0 Then
                    LimitLineLength = LimitLineLength.Insert(nBreakpos - 1 + (nCRLFs * 2), Chr(13) & Chr(10))
                    nCRLFs = nCRLFs + 1
                    ' Whatever follows the break point counts toward the new line.
                    nLen = I - nBreakpos
                    nBreakpos = 0
                End If
            Next
        Else
            LimitLineLength = cInput
        End If
    End Function

    ''' <summary>
    ''' Empty input returns True, so callers check length separately. Otherwise every character must
    ''' be in IA2_Chars, and the first miss returns False.
    ''' </summary>
    Public Function Check_IA2(ByVal cInput As String) As Boolean
        Check_IA2 = True
        If cInput.Length = 0 Then
            Exit Function
        End If
        For I = 1 To cInput.Length
            If Not IA2_Chars.Contains(Mid(cInput, I, 1)) Then
                Return False
            End If
        Next
    End Function

    ''' <summary>
    ''' Same logic as Check_IA2 against uppercase letters and digits: an empty string passes, and
    ''' any lowercase letter or punctuation fails.
    ''' </summary>
    Public Function Check_AZ09(ByVal cInput As String) As Boolean
        Check_AZ09 = True
        If cInput.Length = 0 Then
            Exit Function
        End If
        For I = 1 To cInput.Length
            If Not AZ09_Chars.Contains(Mid(cInput, I, 1)) Then
                Return False
            End If
        Next
    End Function
    ''' <summary>
    ''' Gives German display text for each ErrorCodes value. ERR_WITH_INFO and codes reported by the
    ''' SMTP client fall to Case Else, so check ErrorData for those.
    ''' </summary>
    Public Function FehlerMeldung(ByVal nCode As ErrorCodes) As String
        Select Case nCode
            Case ErrorCodes.NO_ERROR : FehlerMeldung = "Kein Fehler"
            Case ErrorCodes.ERR_CALLSIGN : FehlerMeldung = "Callsign ungültig!"
            Case ErrorCodes.ERR_HOMEAIRPORT : FehlerMeldung = "Home Airport ungültig!"
            Case ErrorCodes.ERR_DEPARTURE : FehlerMeldung = "Start-Flugplatz ungültig!"
            Case ErrorCodes.ERR_DESTINATION : FehlerMeldung = "Ziel-Flugplatz ungültig!"
            Case ErrorCodes.ERR_DESTINATIONnonICAO : FehlerMeldung = "Ziel-Flugplatz (langschrift) ungültig!"
            Case ErrorCodes.ERR_DEPARTUREnonICAO : FehlerMeldung = "Start-Flugplatz (langschrift) ungültig!"
            Case ErrorCodes.ERR_ATOT : FehlerMeldung = "Actual Takeoff Time ungültig!"
            Case ErrorCodes.ERR_ATA : FehlerMeldung = "Actual Time of Arrival ungültig!"
            Case ErrorCodes.ERR_EOBT : FehlerMeldung = "Estimated Off Block Time ungültig!"
            Case ErrorCodes.ERR_DOF : FehlerMeldung = "Date of Flight ungültig!"
            Case ErrorCodes.ERR_CHANGEMSG : FehlerMeldung = "Change Msg ungültig!"
            Case ErrorCodes.ERR_PARAMETER : FehlerMeldung = "Versandparameter ungültig!"
            Case ErrorCodes.ERR_IA2 : FehlerMeldung = "Ungültige Zeichen in der AFTN-Nachricht!"
            Case ErrorCodes.ERR_CONFIG : FehlerMeldung = "Konfigurationsdatei ungültig!"
            Case ErrorCodes.OTHER_ERROR : FehlerMeldung = "Anderer Fehler!"
            Case Else : FehlerMeldung = "Undefinierter Fehler!"
        End Select
    End Function

    ''' <summary>
    ''' Flight messages are numbered from 0. SendMessage treats exactly the three NOTAM values (100
    ''' to 102) differently, with the GG header and no callsign check.
    ''' </summary>
    Public Enum MessageCode
        MSG_DLA = 0
        MSG_CHG
        MSG_CNL
        MSG_DEP
        MSG_ARR
        MSG_DIVARR
        MSG_MSG
        MSG_SAM
        MSG_SRM
        MSG_SLC
        MSG_FPL
        MSG_FLS
        MSG_DES
        MSG_NOTAMN = 100
        MSG_NOTAMR
        MSG_NOTAMC
        MSG_UNK = 9999
    End Enum

    ''' <summary>
    ''' Values 1 to 11 name a field that failed its check, and the 9000 range covers settings,
    ''' character set and other failures. ERR_WITH_INFO means ErrorData holds details.
    ''' </summary>
    Enum ErrorCodes
        NO_ERROR = 0
        ERR_CALLSIGN
        ERR_HOMEAIRPORT
        ERR_DEPARTURE
        ERR_DESTINATION
        ERR_DESTINATIONnonICAO
        ERR_DEPARTUREnonICAO
        ERR_ATOT
        ERR_ATA
        ERR_EOBT
        ERR_DOF
        ERR_CHANGEMSG
        ERR_PARAMETER = 9000
        ERR_IA2
        ERR_CONFIG
        ERR_WITH_INFO = 9998
        OTHER_ERROR = 9999
    End Enum

End Class

''' <summary>
''' Thrown by clsAFTNMsg.SendMessage when a check fails; SendMessage turns it into ErrorCode.
''' </summary>
Class AFTNErrorException
    Inherits Exception

    ''' <summary>
    ''' Kept as the enum so SendMessage can copy it straight into ErrorCode.
    ''' </summary>
    Private nAFTNErrorCode As clsAFTNMsg.ErrorCodes

    ''' <summary>
    ''' The base message carries the numeric code, so ERR_DOF gives "AFTN-Fehler 10".
    ''' </summary>
    Sub New(ByVal nCode As clsAFTNMsg.ErrorCodes)
        MyBase.New("AFTN-Fehler " & CInt(nCode))
        nAFTNErrorCode = nCode
    End Sub

    ReadOnly Property AFTNErrorCode() As clsAFTNMsg.ErrorCodes
        Get
            Return nAFTNErrorCode
        End Get
    End Property
End Class
