' Wraps one TCP connection, optionally secured with TLS, for the line-based POP and SMTP mail
' protocols. Connect opens the socket and, in SSL mode, either starts TLS at once or, on port 25,
' first runs the plain-text SMTP greeting, EHLO and STARTTLS before upgrading. The send and read
' methods pick the raw network stream or the SslStream from nUseAuth, so that field must match the
' stream in use. Each public operation clears ErrorCode and ErrorData first and sets a numeric
' code and message on failure, so callers check the Boolean result and then read these. Every sent
' and received line is passed to Proto.
Imports System.Net.Security
Imports System.Text
Imports System.Security
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Globalization

Friend Class clsNetCom
    ''' <summary>
    ''' With AUTH_SSL all traffic after Connect goes through the SslStream; with AUTH_None it uses
    ''' the raw network stream.
    ''' </summary>
    Public Enum AuthMethod
        AUTH_None = 0
        AUTH_SSL = 1
    End Enum

    Private xTcpClient As TcpClient
    Private xSSL_Stream As SslStream
    ''' <summary>
    ''' Decides which stream every read and write uses. Connect sets it to AUTH_None during the
    ''' STARTTLS exchange, so that exchange goes over the raw socket.
    ''' </summary>
    Private nUseAuth As AuthMethod
    Private cSenderAddress As String
    ''' <summary>
    ''' 0 means success; each failing step sets its own code in the 10001 to 10015 range.
    ''' </summary>
    Private nErrorCode As Integer
    Private cDetailedErrorMsg As String

    ''' <summary>
    ''' In SSL mode the socket must be connected and the handshake finished. Before any connection
    ''' exists nothing is assigned, so the result is False.
    ''' </summary>
    ReadOnly Property IsConnected As Boolean
        Get
            If nUseAuth = AuthMethod.AUTH_SSL Then
                If xSSL_Stream IsNot Nothing Then IsConnected = xTcpClient.Connected And xSSL_Stream.IsAuthenticated
            Else
                If xTcpClient IsNot Nothing Then IsConnected = xTcpClient.Connected
            End If
        End Get
    End Property

    ReadOnly Property ErrorCode As Integer
        Get
            Return nErrorCode
        End Get
    End Property

    ReadOnly Property ErrorData As String
        Get
            Return cDetailedErrorMsg
        End Get
    End Property

    Property SMTP_SenderAddress As String
        Get
            Return cSenderAddress
        End Get
        Set(ByVal value As String)
            cSenderAddress = value
        End Set
    End Property


    ''' <summary>
    ''' Accepts the certificate only when no policy error was reported, such as a name mismatch or
    ''' an untrusted chain. Any such error makes AuthenticateAsClient throw, which Connect reports
    ''' as 10003.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return (sslPolicyErrors = System.Net.Security.SslPolicyErrors.None)
    End Function

    Public Function Connect(ByVal cHost As String, ByVal nPort As Integer, Optional nAuth As AuthMethod = AuthMethod.AUTH_SSL) As Boolean
        Dim i As Integer, cHostToCheck As String
        Dim cHostList() As String

        Connect = False
        nUseAuth = nAuth
        nErrorCode = 0
        cDetailedErrorMsg = ""

        cHostToCheck = cHost

        ' A host written as "dial|check" dials the first part and checks the server certificate
        ' against the second. Any further parts are ignored.
        If cHost.Contains("|") Then
            cHostList = cHost.Split("|"c)
            cHost = cHostList(0)
            cHostToCheck = cHostList(1)
        End If

        ' Up to five attempts, 500 ms apart. Errors from IDN_Conversion also land in the 10002
        ' catch. After five failures the last code and message remain and Connect returns False.
        For i = 1 To 5
            Try
                xTcpClient = New TcpClient(IDN_Conversion(cHost), nPort)
            Catch ex As SocketException
                nErrorCode = 10001
                cDetailedErrorMsg = ex.Message
                Threading.Thread.Sleep(500)
                Continue For
            Catch ex As Exception
                nErrorCode = 10002
                cDetailedErrorMsg = ex.Message
                Threading.Thread.Sleep(500)
                Continue For
            End Try
            Exit For
        Next

        If xTcpClient IsNot Nothing Then
            If xTcpClient.Connected Then
                ' Clears any error left by an earlier failed attempt.
                nErrorCode = 0
                cDetailedErrorMsg = ""

                ' A read that waits longer than 30 seconds raises IOException, which both read
                ' methods treat as the end of the reply.
                xTcpClient.SendTimeout = 30000
                xTcpClient.ReceiveTimeout = 30000

                If nUseAuth = AuthMethod.AUTH_SSL Then
                    Try
                        If nPort = 25 Then
                            ' Switched to plain mode so the SMTP reads and writes below use the
                            ' raw socket until TLS starts. Exiting early leaves it at AUTH_None.
                            nUseAuth = AuthMethod.AUTH_None
                            Dim cBuffer As String = ""
                            If Not ReadMessage_SMTP("2*", cBuffer) Then Exit Function
                            ' InStr is 1-based but Substring is 0-based, so the "@" is skipped: in
                            ' "user@host" InStr gives 5 and Substring(5) gives "host". Without "@"
                            ' InStr is 0 and the whole address is used. SMTP_SenderAddress must be
                            ' set before Connect.
                            If Not SendData("EHLO " & IDN_Conversion(cSenderAddress.Substring(InStr(cSenderAddress, "@")))) Then Exit Function
                            If Not ReadMessage_SMTP("2*", cBuffer) Then Exit Function

                            ' ReadMessage_SMTP reads only once, so the EHLO reply may arrive in
                            ' pieces. One more read is tried before concluding that STARTTLS is
                            ' not offered.
                            If Not cBuffer.Contains("STARTTLS") Then ReadMessage_SMTP("2*", cBuffer)
                            If Not cBuffer.Contains("STARTTLS") Then
                                nErrorCode = 10015
                                cDetailedErrorMsg = "Kein STARTTLS erlaubt!" & vbNewLine & cBuffer
                                Exit Function
                            End If
                            If Not SendData("STARTTLS") Then Exit Function
                            If Not ReadMessage_SMTP("2*", cBuffer) Then Exit Function

                            nUseAuth = AuthMethod.AUTH_SSL
                        End If

                        ' Passing False means closing the SslStream also closes the inner network
                        ' stream. The handshake checks the certificate against cHostToCheck, not
                        ' the dialled host.
                        xSSL_Stream = New SslStream(xTcpClient.GetStream(), False, AddressOf ValidateServerCertificate, Nothing)
                        xSSL_Stream.AuthenticateAsClient(cHostToCheck)
                        Connect = True
                    Catch ex As Security.Authentication.AuthenticationException
                        nErrorCode = 10003
                        If ex.InnerException IsNot Nothing Then
                            cDetailedErrorMsg = ex.InnerException.Message
                        Else
                            cDetailedErrorMsg = ex.Message
                        End If
                        ' The socket is closed after a failed handshake, so the caller must call
                        ' Connect again.
                        xTcpClient.Close()
                    Catch ex As IO.IOException
                        nErrorCode = 10004
                        If ex.InnerException IsNot Nothing Then
                            cDetailedErrorMsg = ex.InnerException.Message
                        Else
                            cDetailedErrorMsg = ex.Message
                        End If
                        xTcpClient.Close()
                    End Try
                Else
                    Connect = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Acts only while the socket is still connected. Closing the SslStream also closes the inner
    ''' network stream before the socket itself is closed.
    ''' </summary>
    Public Sub Disconnect()
        If xTcpClient Is Nothing And xSSL_Stream Is Nothing Then Exit Sub

        If xTcpClient.Connected Then
            If nUseAuth = AuthMethod.AUTH_SSL Then
                xSSL_Stream.Close()
            End If

            xSSL_Stream = Nothing
            xTcpClient.Close()
            xTcpClient = Nothing
            Call Proto("Disconnected")
        End If
    End Sub


    ''' <summary>
    ''' Appends CR LF and encodes with Encoding.Default, whose code page depends on the platform. On
    ''' any caught failure the socket is closed, so a new Connect is needed.
    ''' </summary>
    Public Function SendData(ByVal cMsg As String) As Boolean
        Dim nByteArray() As Byte

        nErrorCode = 0
        cDetailedErrorMsg = ""

        SendData = False
        Try
            nByteArray = System.Text.Encoding.Default.GetBytes(cMsg & vbNewLine)
            If nUseAuth = AuthMethod.AUTH_SSL Then
                xSSL_Stream.Write(nByteArray)
                xSSL_Stream.Flush()
            Else
                xTcpClient.GetStream().Write(nByteArray, 0, nByteArray.Length)
                xTcpClient.GetStream().Flush()
            End If

            SendData = True
            Call Proto("C: " & cMsg)

        Catch ex As IO.IOException
            nErrorCode = 10005
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        Catch ex As ObjectDisposedException
            nErrorCode = 10006
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        Catch ex As InvalidOperationException
            nErrorCode = 10007
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes the bytes unchanged, without adding a line ending. Only a placeholder is logged, not
    ''' the content.
    ''' </summary>
    Public Function SendData_ByteArray(ByVal nMsg() As Byte) As Boolean
        nErrorCode = 0
        cDetailedErrorMsg = ""

        SendData_ByteArray = False
        Try
            If nUseAuth = AuthMethod.AUTH_SSL Then
                xSSL_Stream.Write(nMsg)
                xSSL_Stream.Flush()
            Else
                xTcpClient.GetStream().Write(nMsg, 0, nMsg.Length)
                xTcpClient.GetStream().Flush()
            End If

            SendData_ByteArray = True
            Call Proto("C: <Attachment>")

        Catch ex As IO.IOException
            nErrorCode = 10008
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        Catch ex As ObjectDisposedException
            nErrorCode = 10009
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        Catch ex As InvalidOperationException
            nErrorCode = 10010
            If ex.InnerException IsNot Nothing Then
                cDetailedErrorMsg = ex.InnerException.Message
            Else
                cDetailedErrorMsg = ex.Message
            End If
            xTcpClient.Close()
        End Try
    End Function

    ''' <summary>
    ''' Keeps reading until the reply is complete or the connection ends. A single-line reply is
    ''' complete once "+OK" or "-ERR" appears anywhere. A multi-line reply is complete once it ends
    ''' with CRLF "." CRLF, or once its "-ERR" line is complete.
    ''' </summary>
    Public Function ReadMessage_POP(Optional ByVal bMultiLine As Boolean = False, Optional ByRef cReturnData As String = "") As Boolean
        Dim nBytes() As Byte
        Dim nChars() As Char
        Dim xStringBuilder As StringBuilder
        Dim xDecoder As Decoder
        Dim nRetCount As Integer

        ' Reads at most 2048 bytes at a time. Longer replies build up over several loop passes.
        ReDim nBytes(2047)
        xStringBuilder = New StringBuilder
        nErrorCode = 0
        cDetailedErrorMsg = ""
        ReadMessage_POP = False

        Do
            Try
                If nUseAuth = AuthMethod.AUTH_SSL Then
                    nRetCount = xSSL_Stream.Read(nBytes, 0, nBytes.Length)
                Else
                    nRetCount = xTcpClient.GetStream().Read(nBytes, 0, nBytes.Length)
                End If
            Catch ex As IO.IOException
                ' An IOException, including a receive timeout, ends the loop without a code here.
                ' The partial text is then judged below and usually gets 10014.
                Exit Do
            Catch ex As Exception
                nErrorCode = 10011
                cDetailedErrorMsg = ex.Message
                Exit Do
            End Try
            ' Zero bytes: the server has closed the connection.
            If nRetCount = 0 Then Exit Do

            ' ASCII decoding turns bytes above 127 into "?".
            xDecoder = System.Text.Encoding.ASCII.GetDecoder()
            ReDim nChars(xDecoder.GetCharCount(nBytes, 0, nRetCount) - 1)
            xDecoder.GetChars(nBytes, 0, nRetCount, nChars, 0)

            xStringBuilder.Append(nChars)

            If Not bMultiLine Then
                If xStringBuilder.ToString().Contains("+OK") Or xStringBuilder.ToString().Contains("-ERR") Then Exit Do
            Else
                If xStringBuilder.ToString().EndsWith(vbNewLine & "." & vbNewLine) Then Exit Do
                ' A refused multi-line command gets a single "-ERR" line only.
                If xStringBuilder.ToString().StartsWith("-ERR") AndAlso xStringBuilder.ToString().EndsWith(vbNewLine) Then Exit Do
            End If
        Loop

        cReturnData = xStringBuilder.ToString()

        ' Success depends only on the start of the reply. For example, "-ERR no such message"
        ' returns False with code 10014, and ErrorData holds the reply.
        If cReturnData.StartsWith("+OK") Then
            ReadMessage_POP = True
        Else
            nErrorCode = 10014
            cDetailedErrorMsg = cReturnData
        End If

        If bMultiLine Then
            ' Removes the terminating dot line and undoes dot-stuffing. For example, "+OK" CRLF
            ' "..x" CRLF "." CRLF becomes "+OK" CRLF ".x".
            cReturnData = cReturnData.Replace(vbNewLine & "." & vbNewLine, "")
            cReturnData = cReturnData.Replace(vbNewLine & "..", vbNewLine & ".")
        End If

        Call Proto("S: " & cReturnData)
    End Function


    ''' <summary>
    ''' Does a single Read, so a reply split across packets may be cut short. cExpCode is a VB Like
    ''' pattern: "2*" matches any reply that starts with 2.
    ''' </summary>
    Public Function ReadMessage_SMTP(ByVal cExpCode As String, Optional ByRef cReturnData As String = "") As Boolean
        Dim nBytes() As Byte
        Dim nChars() As Char
        Dim xStringBuilder As StringBuilder
        Dim xDecoder As Decoder
        Dim nRetCount As Integer

        ReDim nBytes(2047)
        xStringBuilder = New StringBuilder
        nErrorCode = 0
        cDetailedErrorMsg = ""
        ReadMessage_SMTP = False

        Try
            If nUseAuth = AuthMethod.AUTH_SSL Then
                nRetCount = xSSL_Stream.Read(nBytes, 0, nBytes.Length)
            Else
                nRetCount = xTcpClient.GetStream().Read(nBytes, 0, nBytes.Length)
            End If
        Catch ex As IO.IOException
            ' Jumps ahead with an empty buffer. An empty string matches no pattern such as "2*",
            ' so the result is False with code 10013.
            GoTo ende
        Catch ex As Exception
            nErrorCode = 10012
            cDetailedErrorMsg = ex.Message
        End Try

        xDecoder = System.Text.Encoding.ASCII.GetDecoder()
        ReDim nChars(xDecoder.GetCharCount(nBytes, 0, nRetCount) - 1)
        xDecoder.GetChars(nBytes, 0, nRetCount, nChars, 0)

        xStringBuilder.Append(nChars)
ende:
        Call Proto("S: " & xStringBuilder.ToString)
        cReturnData = xStringBuilder.ToString()
        ' When the match fails, 10013 replaces any code set by the read above.
        If cReturnData Like cExpCode Then
            ReadMessage_SMTP = True
        Else
            nErrorCode = 10013
            cDetailedErrorMsg = cReturnData
        End If
        ' Drops the three-digit reply code. VB Trim removes only spaces, so "250 OK" CRLF becomes
        ' "OK" CRLF.
        If cReturnData.Length > 3 Then cReturnData = Trim(cReturnData.Substring(3))
    End Function

    ''' <summary>
    ''' Receives every sent line prefixed "C: ", every received reply prefixed "S: ", and
    ''' "Disconnected". Its body is empty, so these lines are not recorded anywhere.
    ''' </summary>
    Private Sub Proto(ByVal cData As String)
    End Sub


    ''' <summary>
    ''' Converts Unicode labels to ASCII Punycode with IdnMapping.GetAscii: for example, "bücher"
    ''' becomes "xn--bcher-kva". In an address each side of "@" is converted on its own. Empty or
    ''' invalid labels make GetAscii throw ArgumentException.
    ''' </summary>
    Public Function IDN_Conversion(ByVal cURL As String) As String
        Dim i As Integer
        Dim cDomainParts() As String
        Dim oIDN As IdnMapping = New IdnMapping()

        If cURL.Contains("@") Then
            cDomainParts = cURL.Split("@"c)
            For i = LBound(cDomainParts) To UBound(cDomainParts)
                cDomainParts(i) = oIDN.GetAscii(cDomainParts(i))
            Next
            IDN_Conversion = Join(cDomainParts, "@")
        Else
            IDN_Conversion = oIDN.GetAscii(cURL)
        End If
    End Function
End Class
