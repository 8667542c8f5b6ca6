Option Explicit On
Option Strict On

Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Sends one mail per SendMail call over a connection opened by Connect. Errors are returned
''' through ErrorCode and ErrorData, never thrown: 10101 Connect, 10102 SendMail, 10103
''' Disconnect, 10104 not connected.
''' </summary>
Friend Class clsSMTPClient
#Region "Definitions"
    Public Enum SendMode
        MODE_Std = 0
        MODE_DFS = 1
    End Enum

    ''' <summary>
    ''' The values are sent as the X-Priority header value.
    ''' </summary>
    Public Enum SendPriority
        PRIO_Std = 3
        PRIO_Low = 5
        PRIO_High = 1
    End Enum

    Private Const BASE64CHR As String = "ABCDEFGHIJKLMNOP" & _
                                        "QRSTUVWXYZabcdef" & _
                                        "ghijklmnopqrstuv" & _
                                        "wxyz0123456789+/=" '64 characters plus => 0-63
    Private Const CHAR_SET As String = "iso-8859-1"
    Private Const B_CODE_HDR As String = "=?ISO-8859-1?B?"
    Private Const CODE_END As String = "?="
    Private Const MAX_TEXTLINE_LEN As Integer = 1000

#End Region

#Region "Variable declarations"
    ' -----------------------------------------------------------------
    ' Connection stuff
    ' -----------------------------------------------------------------
    Private xSSLNetCom As clsNetCom                 ' NetCom object

    ' -----------------------------------------------------------------
    ' Error handling
    ' -----------------------------------------------------------------
    Private nErrorCode As Integer               ' Error code
    Private cDetailedErrorMsg As String         ' Detailed error message

    ' -----------------------------------------------------------------
    ' Session variables
    ' -----------------------------------------------------------------
    Private cSMTPHost As String         ' SMTP-Host
    Private nSMTPPort As Integer        ' SMTP-Port
    Private cUsername As String         ' Username
    Private cPassword As String         ' Password
    Private nUseAuth As clsNetCom.AuthMethod ' SASL AUTH
    Private cAuthSequence As String     ' Gewünschte Authentifizierungsmethode
    Private nSendMode As SendMode       ' StandardMode or DFS Mode
    Private cSenderAddress As String    ' From-Address
    Private cSenderName As String       ' From-Name
    Private cRcpAddress As String       ' To-Address
    Private cRcpName As String          ' To-Name
    Private cReplyTo As String          ' Reply-to
    Private cSubject As String          ' Betreff
    Private nPriority As SendPriority  ' E-Mail-Priorität
    Private cMessage As String          ' Nachrichteninhalt (Plain-Text)
    Private lAttachments As List(Of String) ' Filenames of attachments
    Private cMessageID As String        ' Message-ID

#End Region

#Region "Properties"
    Public Property SMTPHost() As String
        Set(ByVal Value As String)
            cSMTPHost = Value
        End Set
        Get
            Return cSMTPHost
        End Get
    End Property

    Public Property SMTPPort() As Integer
        Set(ByVal Value As Integer)
            nSMTPPort = Value
        End Set
        Get
            Return nSMTPPort
        End Get
    End Property

    Public Property SMTPUser() As String
        Set(ByVal Value As String)
            cUsername = Value
        End Set
        Get
            Return cUsername
        End Get
    End Property

    Public Property SMTPPassword() As String
        Set(ByVal Value As String)
            cPassword = Value
        End Set
        Get
            Return cPassword
        End Get
    End Property

    Public Property SMTPUseAuth() As clsNetCom.AuthMethod
        Set(ByVal Value As clsNetCom.AuthMethod)
            nUseAuth = Value
        End Set
        Get
            Return nUseAuth
        End Get
    End Property

    Public Property SMTPAuthSequence() As String
        Set(ByVal Value As String)
            ' "NIL" in any case disables authentication, and Connect then sends HELO instead
            ' of EHLO.
            If Value.ToUpper = "NIL" Then
                cAuthSequence = ""
            Else
                cAuthSequence = Value
            End If
        End Set
        Get
            Return cAuthSequence
        End Get
    End Property

    Public Property SMTPMode() As SendMode
        Set(ByVal Value As SendMode)
            nSendMode = Value
        End Set
        Get
            Return nSendMode
        End Get
    End Property

    Public Property SenderName() As String
        Set(ByVal Value As String)
            cSenderName = Value
        End Set
        Get
            Return cSenderName
        End Get
    End Property

    Public Property SenderAddress() As String
        Set(ByVal Value As String)
            cSenderAddress = Value
        End Set
        Get
            Return cSenderAddress
        End Get
    End Property

    Public Property RcpName() As String
        Set(ByVal Value As String)
            cRcpName = Value
        End Set
        Get
            Return cRcpName
        End Get
    End Property

    Public Property RcpAddress() As String
        Set(ByVal Value As String)
            cRcpAddress = Value
        End Set
        Get
            Return cRcpAddress
        End Get
    End Property

    Public Property ReplyTo() As String
        Set(ByVal Value As String)
            cReplyTo = Value
        End Set
        Get
            Return cReplyTo
        End Get
    End Property

    Public Property Subject() As String
        Set(ByVal Value As String)
            cSubject = Value
        End Set
        Get
            Return cSubject
        End Get
    End Property

    Public Property Priority() As SendPriority
        Set(ByVal Value As SendPriority)
            nPriority = Value
        End Set
        Get
            Return nPriority
        End Get
    End Property

    Public WriteOnly Property AddAttachement() As String
        Set(ByVal Value As String)
            ' Dateiname um Liste erweitern
            lAttachments.Add(Value)
        End Set
    End Property

    Public Property Message() As String
        Set(ByVal Value As String)
            Dim cTemp As String
            Dim aTempList As String()
            Dim nLineCount As Integer
            Dim cWorkline As String
            Dim cOut As String
            Dim nPos As Integer
            Dim cLF As String

            ' An empty value leaves the previously stored message unchanged.
            If Value.Length <> 0 Then
                ' Zeilenumbrüche vereinheitlichen
                If InStr(Value, vbCrLf) <> 0 Then
                    cLF = vbCrLf
                Else
                    If InStr(Value, vbCr) <> 0 Then
                        cLF = vbCr
                    ElseIf InStr(Value, vbLf) <> 0 Then
                        cLF = vbLf
                    Else    ' I expect that no Linefeed is present
                        cLF = Nothing
                    End If
                End If

                ' Message in Zeilen zerlegen und danach wieder zusammensetzen
                cTemp = Value
                ' With cLF = Nothing, Split returns the whole text as one element, so a text
                ' without line breaks is handled as a single line.
                aTempList = Split(cTemp, cLF)
                For nLineCount = 0 To UBound(aTempList)
                    ' A line holding only "." ends the DATA phase, so every line starting with
                    ' a dot gets a second one, which the server strips again on receipt. The
                    ' header lines sent in SendMail never pass through this setter.
                    If Left(aTempList(nLineCount), 1) = "." Then ' "." in Zeile verdoppeln
                        aTempList(nLineCount) = "." & aTempList(nLineCount)
                    End If
                    ' Ist die Zeilenlänge > als 998 Zeichen (RFC 2822, pag. 8) muß umgebrochen werden
                    If Len(aTempList(nLineCount)) > 998 Then
                        cWorkline = aTempList(nLineCount)
                        cOut = Nothing
                        ' Linefeed festlegen, falls nicht schon vorhanden. Preference: CRLF
                        If cLF = Nothing Then cLF = vbCrLf
                        Do While Len(cWorkline) > 998
                            nPos = InStrRev(cWorkline, " ", 998)
                            If nPos = 0 Then nPos = 998 ' hard hyphenation
                            cOut &= Mid(cWorkline, 1, nPos) & cLF
                            cWorkline = Mid(cWorkline, nPos + 1)
                        Loop
                        aTempList(nLineCount) = cOut & cWorkline
                    End If
                Next
                cMessage = Join(aTempList, cLF)
            End If
        End Set

        Get
            Return cMessage
        End Get
    End Property

    Public ReadOnly Property MessageIdent() As String
        Get
            Return cMessageID
        End Get
    End Property

    ' -----------------------------------------------------------------
    ' Fehlerverarbeitung
    ' -----------------------------------------------------------------
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return nErrorCode
        End Get
    End Property

    Public ReadOnly Property ErrorData() As String
        Get
            Return cDetailedErrorMsg
        End Get
    End Property

#End Region

#Region "Class initializer"
    Public Sub New()
        MyBase.New()

        ' Puffer init
        cSenderAddress = ""
        cSenderName = ""
        cRcpAddress = ""
        cRcpName = ""
        cReplyTo = ""
        cSubject = ""
        cMessage = ""
        cMessageID = ""

        ' Default-Werte für Objekt-Eigenschaften
        nSMTPPort = 25
        nUseAuth = clsNetCom.AuthMethod.AUTH_None
        ' Authentication is attempted by default with CRAM-MD5, unless SMTPAuthSequence is set
        ' to "NIL".
        cAuthSequence = "CRAM-MD5" ' zu benutzende AUTH-Methode
        nSendMode = SendMode.MODE_Std
        nPriority = SendPriority.PRIO_Std
        cMessageID = "" 'Message-ID der gesendeten E-Mail

        lAttachments = New List(Of String)()
    End Sub
#End Region

#Region "public SMTP-calls"
    Public Function Connect() As Boolean
        Dim cServerCode As String
        Dim cResponse As String = ""
        Dim bReturn As Boolean

        ' Fehlerstatus zurücksetzen
        nErrorCode = 0
        cDetailedErrorMsg = ""

        ' Connection aufbauen
        cServerCode = ""
        bReturn = False

        ' An open connection is reused without a new greeting or login, even if host, user or
        ' method changed in the meantime.
        If Not xSSLNetCom Is Nothing AndAlso xSSLNetCom.IsConnected Then
            ' Already connected to server
            bReturn = True
        Else
            ' New connection
            xSSLNetCom = New clsNetCom()
            xSSLNetCom.SMTP_SenderAddress = cSenderAddress
            Try     ' Verbindungsaufbau
                If xSSLNetCom.Connect(cSMTPHost, nSMTPPort, nUseAuth) Then      ' Connection zu SMTP-Server aufbauen
                    ' Single pass. Every Exit Do jumps to the cleanup below with bReturn still
                    ' False.
                    Do  ' Einmaliger Durchlauf, Abbruch per Exit Do
                        ' For port 25 with AUTH_SSL the greeting is not read here. Every other
                        ' combination must see a 2xx greeting first.
                        If Not (nSMTPPort = 25 And nUseAuth = clsNetCom.AuthMethod.AUTH_SSL) Then
                            If Not xSSLNetCom.ReadMessage_SMTP("2*", "") Then Exit Do ' Begrüßungsmeldung lesen
                        End If

                        ' NVT-Login :)))
                        If cAuthSequence.Length > 0 Then
                            xSSLNetCom.SendData("EHLO " & xSSLNetCom.IDN_Conversion(cSenderAddress.Substring(InStr(cSenderAddress, "@"))))
                        Else
                            xSSLNetCom.SendData("HELO " & cSenderAddress.Substring(InStr(cSenderAddress, "@")))
                        End If
                        If xSSLNetCom.ReadMessage_SMTP("2*", cResponse) Then
                            'Authentication
                            If cAuthSequence.Length > 0 Then
                                ' The EHLO reply can span several lines. If the first read
                                ' lacks "AUTH", one more 2xx line is read.
                                If Not cResponse.Contains("AUTH") Then
                                    If Not xSSLNetCom.ReadMessage_SMTP("2*", cResponse) Then Exit Do
                                End If
                                ' The configured method must both be offered by the server and
                                ' be one of the three handled here. Any other value throws,
                                ' and the catch reports it as 10101.
                                If cResponse.Contains(cAuthSequence) And cAuthSequence = "PLAIN" Then
                                    ' SMTP-AUTH=PLAIN: Techniquer-Schnickschnack :(()
                                    xSSLNetCom.SendData("AUTH PLAIN " & System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(vbNullChar & cUsername & vbNullChar & cPassword)))
                                    If Not xSSLNetCom.ReadMessage_SMTP("2*", "") Then Exit Do

                                ElseIf cResponse.Contains(cAuthSequence) And cAuthSequence = "LOGIN" Then
                                    ' SMTP-AUTH=LOGIN
                                    xSSLNetCom.SendData("AUTH LOGIN")
                                    If Not xSSLNetCom.ReadMessage_SMTP("3*", "") Then Exit Do
                                    xSSLNetCom.SendData(System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(cUsername)))
                                    If Not xSSLNetCom.ReadMessage_SMTP("3*", "") Then Exit Do
                                    xSSLNetCom.SendData(System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(cPassword)))
                                    If Not xSSLNetCom.ReadMessage_SMTP("2*", "") Then Exit Do

                                ElseIf cResponse.Contains(cAuthSequence) And cAuthSequence = "CRAM-MD5" Then
                                    ' SMTP-AUTH=CRAM-MD5
                                    xSSLNetCom.SendData("AUTH CRAM-MD5")
                                    If Not xSSLNetCom.ReadMessage_SMTP("3*", cServerCode) Then Exit Do
                                    ' The 334 challenge arrives Base64 encoded. Line breaks
                                    ' are removed before decoding and blanks are trimmed after
                                    ' it.
                                    cServerCode = cServerCode.Replace(vbCrLf, Nothing)
                                    cServerCode = Trim(System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(cServerCode)))
                                    ' The CRAM-MD5 answer is the user name, a space and the
                                    ' lowercase hex digest, Base64 encoded as a whole.
                                    xSSLNetCom.SendData(System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(cUsername & " " & Generate_CRAM_MD5(cPassword, cServerCode))))
                                    If Not xSSLNetCom.ReadMessage_SMTP("2*", "") Then Exit Do

                                Else
                                    Throw New Exception("AUTH-Methode nicht unterstützt: " & cResponse)
                                End If
                            End If 'Authentication

                            'Eingeloggt, also wieder zurück
                            bReturn = True
                        End If
                    Loop While False

                    ' Bei Fehlschlag Verbindung wieder schließen
                    If Not bReturn Then
                        xSSLNetCom.Disconnect()
                    End If
                End If

                If Not bReturn Then
                    ' Vorbereiten der Fehlerdaten, falls Connect EXIT-Bedingung erreicht hat
                    nErrorCode = xSSLNetCom.ErrorCode
                    cDetailedErrorMsg = xSSLNetCom.ErrorData
                End If

            Catch ex As Exception
                nErrorCode = 10101 'UnhandledError
                cDetailedErrorMsg = ex.Message
                Proto(ex.Message & vbCrLf & ex.StackTrace)
                ' Closed here too, so the next Connect does not reuse a session that never logged in.
                xSSLNetCom.Disconnect()
            End Try
        End If
        Return bReturn
    End Function

    ' ------------------------------------------------------------------------------------------------
    ' Method    : SendMail
    ' Abstract  : sends an E-Mail via SMTP
    '             prerequisite is a successful tcp/tls connection
    '
    ' Created   : 22.12.2003
    ' Changed   : 22.12.2003
    ' Returns   : True, if the message was accepted by the server
    ' Remarks   : On failure ErrorCode/ErrorData are set
    ' ------------------------------------------------------------------------------------------------
    Public Function SendMail() As Boolean
        Dim cBoundary As String
        Dim cAttachment As String
        Dim cFilename As String
        Dim aBinData As Byte()
        Dim bReturn As Boolean

        ' -----------------------------------------------------------------
        ' Fehlerstatus zurücksetzen
        ' -----------------------------------------------------------------
        nErrorCode = 0
        cDetailedErrorMsg = ""
        bReturn = False     ' pessimistische Annahme

        Try
            If Not xSSLNetCom.IsConnected Then
                ' Exit Try skips the copy from clsNetCom below, so ErrorCode stays 10104 here.
                ' A Nothing connection object raises an exception instead and ends as 10102.
                nErrorCode = 10104          ' Keine Verbindung
                Exit Try
            End If

            Do  ' Einmaliger Durchlauf, Abbruch per Exit Do
                ' Absender-Adresse angeben
                If xSSLNetCom.SendData("MAIL FROM: <" & xSSLNetCom.IDN_Conversion(cSenderAddress) & ">") Then
                    If xSSLNetCom.ReadMessage_SMTP("2*", "") Then

                        ' Empfänger-Adresse angeben
                        If xSSLNetCom.SendData("RCPT TO: <" & xSSLNetCom.IDN_Conversion(cRcpAddress) & ">") Then
                            If xSSLNetCom.ReadMessage_SMTP("2*", "") Then

                                ' Datenübertragung anmelden
                                If xSSLNetCom.SendData("DATA") Then
                                    If xSSLNetCom.ReadMessage_SMTP("3*", "") Then
                                        ' The ID is stored before the header is sent, so
                                        ' MessageIdent holds it even when sending fails later.
                                        cMessageID = MessageID()

                                        ' Send MessageID
                                        If xSSLNetCom.SendData("Message-ID: <" & cMessageID & ">") Then

                                            ' Bei normal operation mode: Absendername und Empfänger berücksichtigen
                                            If (nSendMode = SendMode.MODE_DFS) Then
                                                ' Send From-Entry (ohne Absendername i.V.m. DFS-Betrieb)
                                                If Not xSSLNetCom.SendData("From: " & cSenderAddress) Then Exit Do
                                            Else
                                                ' Send From-Entry (mit Absendername)
                                                If Not xSSLNetCom.SendData("From: " & EncodeTextB64(cSenderName, True) & " <" & xSSLNetCom.IDN_Conversion(cSenderAddress) & ">") Then Exit Do
                                            End If
                                            If (nSendMode = SendMode.MODE_DFS) Then
                                                ' Send To-Entry (ohne Empfängernamen i.V.m. DFS-Betrieb)
                                                If Not xSSLNetCom.SendData("To: " & cRcpAddress) Then Exit Do
                                            Else
                                                ' Send To-Entry (mit Empfängernamen)
                                                If Not xSSLNetCom.SendData("To: " & EncodeTextB64(cRcpName, True) & " <" & xSSLNetCom.IDN_Conversion(cRcpAddress) & ">") Then Exit Do
                                            End If
                                            ' Send Subject, Date, Mailer, Priority and Note
                                            If (nSendMode = SendMode.MODE_DFS) Then
                                                If Not xSSLNetCom.SendData("Subject: AFTN-TXT") Then Exit Do
                                                ' In DFS mode the date, day name included, is UTC
                                                ' with a literal "GMT".
                                                If Not xSSLNetCom.SendData("Date: " & System.TimeZoneInfo.ConvertTimeToUtc(Now).ToString("ddd, dd MMM yyyy HH:mm:ss \G\M\T", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))) Then Exit Do
                                                If Not xSSLNetCom.SendData("X-Mailer: Sampleworks AFTN Gateway") Then Exit Do
                                                If Not xSSLNetCom.SendData("X-Priority: 3") Then Exit Do
                                                If Not xSSLNetCom.SendData("X-Note: AFTN-TXT") Then Exit Do
                                            Else
                                                If Not xSSLNetCom.SendData("Subject: " & EncodeTextB64(cSubject)) Then Exit Do
                                                If cReplyTo.Length > 0 Then
                                                    If Not xSSLNetCom.SendData("Reply-to: <" & xSSLNetCom.IDN_Conversion(cReplyTo) & ">") Then Exit Do
                                                End If
                                                ' The local offset "+01:00" becomes "+0100" for the
                                                ' Date header.
                                                If Not xSSLNetCom.SendData("Date: " & GetUSDay() & ", " & Now.ToString("dd MMM yyyy HH:mm:ss", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & " " & Format(Now, "zzz").Replace(":", "")) Then Exit Do
                                                If Not xSSLNetCom.SendData("X-Mailer: Sampleworks e-mail client") Then Exit Do
                                                ' 3 is the normal value, so X-Priority is sent only
                                                ' for 1 (high) or 5 (low).
                                                If nPriority <> SendPriority.PRIO_Std Then
                                                    If Not xSSLNetCom.SendData("X-Priority: " & nPriority) Then Exit Do
                                                End If
                                            End If

                                            ' Trennzeile finden
                                            cBoundary = "=_NextPart_000_" & Format(Now, "ddMMyy") & "." & Right("00000000" & Hex((Now.Hour + Now.Minute + Now.Second + Now.Millisecond)), 8)

                                            ' Header-Informationen senden
                                            If nSendMode = SendMode.MODE_DFS Then
                                                ' Don't write next interface info on AFTN-side!
                                            Else
                                                If Not xSSLNetCom.SendData("MIME-Version: 1.0") Then Exit Do

                                                ' Trennzeile senden, falls Attachements vorhanden
                                                ' ------------------------------------------------
                                                If lAttachments.Count > 0 Then
                                                    If Not xSSLNetCom.SendData("Content-Type: multipart/mixed;") Then Exit Do
                                                    If Not xSSLNetCom.SendData(vbTab & "boundary=" & Chr(34) & "----_" & cBoundary & Chr(34)) Then Exit Do
                                                    ' The empty line ends the mail's header block; the preamble follows it.
                                                    If Not xSSLNetCom.SendData("") Then Exit Do
                                                    If Not xSSLNetCom.SendData("This is a multi-part message in MIME format.") Then Exit Do
                                                    If Not xSSLNetCom.SendData("------_" & cBoundary) Then Exit Do
                                                End If

                                                ' Send Plaintext as 8 Bit character encoding
                                                ' -----------------------------------------------------------------
                                                If Not xSSLNetCom.SendData("Content-Type: text/plain;") Then Exit Do
                                                If Not xSSLNetCom.SendData(vbTab & "charset=" & Chr(34) & CHAR_SET & Chr(34)) Then Exit Do
                                                If Not xSSLNetCom.SendData("Content-Transfer-Encoding: 8bit") Then Exit Do
                                            End If

                                            ' The empty line ends the header block (with
                                            ' attachments, that of the text part). Everything
                                            ' after it is body.
                                            If Not xSSLNetCom.SendData("") Then Exit Do
                                            If Not xSSLNetCom.SendData(cMessage) Then Exit Do

                                            ' Send Attachements (if necessary)
                                            ' -------------------------------
                                            If lAttachments.Count > 0 And nSendMode <> SendMode.MODE_DFS Then   ' Keine Files im DFS-Mode
                                                ' Each part starts with the delimiter, its own
                                                ' headers and an empty line. The last part is
                                                ' followed by the closing delimiter with "--".
                                                If Not xSSLNetCom.SendData("") Then Exit Do
                                                For Each cAttachment In lAttachments
                                                    ' extract filename
                                                    cFilename = Chr(34) & cAttachment.Substring(InStrRev(cAttachment, "\")) & Chr(34)     ' Anhangname extrahieren mit Quotes

                                                    ' Send NextPart-Boundary
                                                    If Not xSSLNetCom.SendData("------_" & cBoundary) Then Exit Do
                                                    ' Send Mime Content Type and Encoding
                                                    If Not xSSLNetCom.SendData("Content-Type: " & ContentType(cAttachment) & ";") Then Exit Do
                                                    If Not xSSLNetCom.SendData(vbTab & "name=" & cFilename) Then Exit Do
                                                    If Not xSSLNetCom.SendData("Content-Transfer-Encoding: base64") Then Exit Do
                                                    If Not xSSLNetCom.SendData("Content-Disposition: attachment;") Then Exit Do
                                                    If Not xSSLNetCom.SendData(vbTab & "filename=" & cFilename) Then Exit Do
                                                    If Not xSSLNetCom.SendData("") Then Exit Do

                                                    ' Attachement einlesen
                                                    aBinData = File.ReadAllBytes(cAttachment)

                                                    ' Binary-File in Base64-Format konvertieren und senden
                                                    If Not xSSLNetCom.SendData_ByteArray(System.Text.Encoding.Default.GetBytes(System.Convert.ToBase64String(aBinData, System.Base64FormattingOptions.InsertLineBreaks))) Then Exit Do
                                                    If Not xSSLNetCom.SendData("") Then Exit Do

                                                Next ' next Attachement
                                                If Not xSSLNetCom.SendData("------_" & cBoundary & "--") Then Exit Do
                                            End If

                                            ' Sendevorgang abschließen, indem EOT gesendet und Response verarbeitet wird
                                            ' -------------------------------------------------------
                                            If xSSLNetCom.SendData(".") Then
                                                ' Only a reply starting with "250" counts as
                                                ' accepted, not every 2xx code.
                                                If xSSLNetCom.ReadMessage_SMTP("250*", "") Then

                                                    'Erfolgreich abgesendet
                                                    ' ----------------------
                                                    ' Empfänger-, Subject- und Textarea löschen, da erfolgreich Daten weg
                                                    ' (wegen möglicher Connection-Close-Wartezeiten)
                                                    cRcpAddress = ""
                                                    cRcpName = ""
                                                    cSubject = ""
                                                    cMessage = ""
                                                    lAttachments.Clear()
                                                    bReturn = True ' Messagetransfer ohne Fehler abgeschlossen
                                                End If  ' SMTP-Response EOT 250
                                            End If  ' SMTP-Data (Transmission abgeschlossen)
                                        End If  ' Message-ID
                                    End If  ' Messageanfang
                                End If  ' DATA-Command
                            End If  ' RCPT TO
                        End If  ' RCPT TO gesendet
                    End If  ' MAIL FROM
                End If  ' MAIL FROM gesendet
            Loop While False

            ' Bei Fehler Fehlercode/meldung setzen
            If Not bReturn Then
                ' Any Exit Do, or a reply not matching the expected code, ends up here and
                ' takes over the code and text clsNetCom recorded.
                nErrorCode = xSSLNetCom.ErrorCode
                cDetailedErrorMsg = xSSLNetCom.ErrorData
            End If
        Catch ex As Exception
            nErrorCode = 10102 ' Unhandled error
            cDetailedErrorMsg = ex.Message
            Proto(ex.Message & vbCrLf & ex.StackTrace)
            ' A session left inside DATA (e.g. an unreadable attachment) is closed, so the half
            ' mail is dropped and the next Connect starts afresh.
            If xSSLNetCom IsNot Nothing Then xSSLNetCom.Disconnect()
        End Try
        Return bReturn
    End Function

    ' ------------------------------------------------------------------------------------------------
    ' Method    : Disconnect
    ' Abstract  : closes the connection to the SMTP server sending a QUIT verb (if still connected)
    '
    ' Created   : 21.12.2003
    ' Changed   : 18.02.2013
    ' Parameter : IN  :
    '             OUT :
    ' Returns   :
    ' Remarks   :
    ' ------------------------------------------------------------------------------------------------
    Public Sub Disconnect()
        ' Fehlerstatus zurücksetzen
        nErrorCode = 0
        cDetailedErrorMsg = ""

        Try
            ' A Nothing connection object throws here and is reported as 10103.
            If xSSLNetCom.IsConnected Then          ' is server connection open?
                xSSLNetCom.SendData("QUIT")
                ' The QUIT reply is read but not checked, and the socket is closed in any
                ' case.
                xSSLNetCom.ReadMessage_SMTP("2*", "")   ' Non-Fatal handling
                xSSLNetCom.Disconnect()
            End If
        Catch ex As Exception
            ' Vorbereiten der Fehlerdaten
            nErrorCode = 10103
            cDetailedErrorMsg = ex.Message  ' Detaillierten Fehlercode schreiben
        End Try
    End Sub

    ' ------------------------------------------------------------------------------------------------
    ' Method    : ClearAttachments
    ' Abstract  : Löscht die Liste der Attachements
    ' Created   : 21.12.2003
    ' Changed   : 21.12.2003, 30.08.2004
    ' Parameter : IN  :
    ' Returns   :
    ' Remarks   :
    ' ------------------------------------------------------------------------------------------------
    Public Sub ClearAttachments()
        lAttachments = New List(Of String)()
    End Sub

#End Region

#Region "internal methods"
    ' ------------------------------------------------------------------------------------------------
    ' Method    : Generate_CRAM_MD5
    ' Abstract  : Cram-MD5 generieren gem. RFC
    '
    ' Created   : 25.11.2002
    ' Changed   : 29.06.2003
    ' Parameter : IN  : cPass         Das Passwort
    '                   cServerCode   Der Challenge-Code des Servers
    '             OUT :
    ' Returns   : CRAM-MD5 Code
    ' Remarks   :
    ' ------------------------------------------------------------------------------------------------
    Private Function Generate_CRAM_MD5(ByVal cPass As String, ByVal cServerCode As String) As String
        Dim nTemp As Integer
        Dim cXorI As String           ' Passwort Xor &H36
        Dim cXorO As String           ' Passwort Xor &H5C
        Dim cTemp As String           ' Temp-Puffer für Zwischencodes
        Dim cCRAM_Code As String

        ' Init of function
        cXorI = ""
        cXorO = ""
        cCRAM_Code = ""

        ' String auffüllen mit \0 auf 64 Byte
        cPass = cPass & StrDup(64 - cPass.Length, Chr(0))

        ' Passwort mit den Pads verknüpfen
        For nTemp = 1 To 64
            cXorI = cXorI & Chr(CByte(Asc(Mid(cPass, nTemp, 1))) Xor &H36)
            cXorO = cXorO & Chr(CByte(Asc(Mid(cPass, nTemp, 1))) Xor &H5C)
        Next

        ' Inner digest over the padded key followed by the challenge.
        cTemp = CalculateMD5(cXorI & cServerCode)

        ' MD5-Digest konvertieren in String (in einzelnen Zeichen abspeichern):
        For nTemp = 1 To 32 Step 2
            cCRAM_Code = cCRAM_Code & Chr(CInt("&H" & Mid(cTemp, nTemp, 2)))
        Next

        Return CalculateMD5(cXorO & cCRAM_Code).ToLower

    End Function    ' CRAM-MD5

    ' ------------------------------------------------------------------------------------------------
    ' Method    : CalculateMD5
    ' Abstract  : Calculates MD5-Hash
    ' Created   : 25.11.2002
    ' Changed   : 29.06.2003
    ' Parameter : IN  : cData         Der zu hashende Text
    '             OUT :
    ' Returns   : MD5-Hashcode (Hex)
    ' Remarks   :
    ' ------------------------------------------------------------------------------------------------
    Private Function CalculateMD5(ByVal cData As String) As String
        Dim oMD5Class As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim aByte As Byte()
        Dim aOutbuffer As Byte()
        Dim n As Integer
        Dim cOutput As String
        Dim cHexByte As String

        ' Initialize vars
        cOutput = ""
        cHexByte = ""

        ' Als Byte-Array speichern
        aByte = System.Text.Encoding.Default().GetBytes(cData)

        ' Hashcode berechnen
        aOutbuffer = oMD5Class.ComputeHash(aByte)

        ' Byte-Array in String konvertieren (nur Zeichen Hex)
        For n = 0 To aOutbuffer.Length - 1
            cHexByte = Hex(aOutbuffer(n))
            If cHexByte.Length = 1 Then cHexByte = "0" & cHexByte
            cOutput = cOutput & cHexByte
        Next

        Return cOutput
    End Function

    ' ------------------------------------------------------------------------------------------------
    ' Method    : MessageID
    ' Abstract  : Generiert eine möglichst einzigartige Message-ID
    '             Zusammensetzung :
    '                               <ZEITSTEMPEL ID = yyyyMMddHHmmssfff>
    '                               <Zufallswert>
    '                               <@host>
    ' Created   : 13.01.2004
    ' Changed   : 13.01.2004
    ' Parameter :
    ' Returns   : <ZEITSTEMPEL ID = yyyyMMddHHmmssfff>.<RND[20]>@<cSMTPHost>
    ' Remarks   : nur für internen Gebrauch
    ' ------------------------------------------------------------------------------------------------
    Private Function MessageID() As String
        Dim cWorkZID As String
        Dim cZufall As String
        Dim aServer() As String
        Dim nZaehler As Integer

        cZufall = ""
        ' Only the first entry of a "|"-separated host list forms the domain part of the ID.
        aServer = cSMTPHost.Split("|"c) ' evtl. sind cSMTPHost-Parameter Ketten separiert mit Trennzeichen ("|")

        ' Als Key einen Zufallswert an Stamp anhängen
        Randomize()
        For nZaehler = 1 To 20
            ' Twenty random characters follow the 17-digit timestamp of yyyyMMddHHmmssfff.
            cZufall = cZufall & Mid(BASE64CHR, CInt(Int((Rnd() * 61) + 1)), 1)
        Next

        ' Zeitstempel, damit Duplicates infinitesimal gering
        cWorkZID = Format(Now, "yyyyMMddHHmmssfff")     ' Jahr, Monat, Tag, Stunde (24h), Minute, Sekunde, Millisekunde
        cWorkZID = cWorkZID & "." & cZufall
        cWorkZID = cWorkZID & "@" & xSSLNetCom.IDN_Conversion(aServer(0))

        Return cWorkZID
    End Function

    ' ------------------------------------------------------------------------------------------------
    ' Method    : ContentType
    ' Abstract  : Create the Contenttype from the file extension (.doc => application/msword)
    '             from the registry
    ' Created   : 23.01.2002
    ' Changed   : 14.09.2003
    ' Parameter : IN  : cFile      Der Dateiname
    ' Returns   : Den Contenttype (application/octet-stream wenn ein Fehler aufgetreten ist)
    ' Remarks   : siehe RFC 1521 S. 15 Multipurpose Internet Mail Extensions (MIME) Part One
    ' ------------------------------------------------------------------------------------------------
    Private Function ContentType(ByVal cFile As String) As String
        Dim cExtension As String
        Dim cContentType As String

        ' set default type
        cContentType = "application/octet-stream"

        ' get the extension
        Try
            ' Without a dot InStrRev returns 0 and the whole file name is taken as the
            ' extension.
            cExtension = cFile.Substring(InStrRev(cFile, "."))
            ' An unknown extension makes OpenSubKey return Nothing, GetValue then throws, and
            ' the catch keeps application/octet-stream.
            cContentType = CStr(Registry.ClassesRoot.OpenSubKey("." & cExtension).GetValue("Content Type", "application/octet-stream"))
        Catch ex As Exception
            ' Default-Contenttype beibehalten
        End Try

        Return cContentType
    End Function

    ' ------------------------------------------------------------------------------------------------
    ' Method    : GetUSDay
    ' Abstract  : Creates the simple US Day string (for TIMEDATE fields)
    ' Created   : 22.12.2003
    ' Changed   : 22.12.2003
    ' ------------------------------------------------------------------------------------------------
    Private Function GetUSDay() As String
        Dim cUSDay As String

        Select Case Now.DayOfWeek
            Case DayOfWeek.Monday
                cUSDay = "Mon"
            Case DayOfWeek.Tuesday
                cUSDay = "Tue"
            Case DayOfWeek.Wednesday
                cUSDay = "Wed"
            Case DayOfWeek.Thursday
                cUSDay = "Thu"
            Case DayOfWeek.Friday
                cUSDay = "Fri"
            Case DayOfWeek.Saturday
                cUSDay = "Sat"
            Case DayOfWeek.Sunday
                cUSDay = "Sun"
            Case Else 'Unknown?!?
                cUSDay = ""
        End Select

        Return cUSDay
    End Function 'GetUSDay

    ' ------------------------------------------------------------------------------------------------
    ' Method    : EncodeTextB64
    ' Abstract  : Codierung eines Textlaufs (genau eine Zeile) nach B-Spec (Base64-Verfahren)
    ' Created   : 21.12.2003
    ' Changed   : 21.12.2003, 28.08.2004
    ' Parameter : IN  : Puffer zu codieren (8-Bit) als String, ohne crlf
    ' Returns   : String, in 7 Bit codiert
    ' Remarks   : Enthält der Text keine Zeichen > 126, wird er unverändert (ggf. in Quotes) zurückgegeben.
    ' ------------------------------------------------------------------------------------------------
    Private Function EncodeTextB64(ByVal sIn As String, Optional ByVal bWithQuotes As Boolean = False) As String
        Dim bEncode As Boolean
        Dim cResult As String
        Dim nMaxLen As Integer

        ' Prüfen, ob die Zeile Zeichen >7 Bit enthält (LF, CR dürfen hier noch nicht enthalten sein)
        For i As Integer = 0 To sIn.Length - 1
            ' The check is per character code, so 127 is not encoded, and CR or LF in the
            ' input would pass through unencoded.
            If Asc(sIn.Substring(i, 1)) > 126 Then
                bEncode = True
                Exit For
            End If
        Next

        If Not bEncode Then
            ' Only text without characters above 126 is ever quoted. Encoded words come back
            ' without quotes. Empty input returns "" or a pair of quotes.
            Return CStr(IIf(bWithQuotes, """", "")) & sIn & CStr(IIf(bWithQuotes, """", ""))
        End If

        ' A 42-character chunk gives 56 Base64 characters. With the 15-character header and
        ' the 2-character end that is 73 characters per encoded word. Raising nMaxLen makes
        ' the words longer.
        nMaxLen = 42 ' max. Quellzeichen pro codiertem Wort
        cResult = ""

        Do While sIn.Length > 0  ' vorhandenen Buffer abarbeiten
            ' Codeheader schicken
            cResult = cResult & B_CODE_HDR
            cResult = cResult & Convert.ToBase64String(System.Text.Encoding.GetEncoding(CHAR_SET).GetBytes(sIn.Substring(0, Math.Min(nMaxLen, sIn.Length))))
            cResult = cResult & CODE_END
            ' Each further encoded word is folded onto a new header line starting with a tab,
            ' so the header stays one logical line.
            If sIn.Length > nMaxLen Then
                ' Wird mehr als eine Zeile verwendet, folgt nach CODE_END ein Umbruch mit WhiteSpace
                sIn = sIn.Substring(nMaxLen)
                cResult = cResult & vbCrLf & vbTab
            Else
                sIn = ""
            End If
        Loop
        Return cResult
    End Function ' EncodeTextB64

#End Region

#Region "Helper-stuff"
    Private Sub Proto(ByVal cData As String)
    End Sub
#End Region

End Class
