' Stand-in for the DFS AFTN mail gateway, which cannot be had here: an SMTP server on
' 127.0.0.1:25 with STARTTLS and AUTH PLAIN (the user and password that the FPLM stand-in hands
' out in ANSP_Zugang). Each accepted telegram is stored as it was received, as a file in Outbox.
Imports System.IO
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Class AFTNGateway
    Private ReadOnly xCertificate As X509Certificate2
    Private nMessages As Integer
    Public ReadOnly Outbox As String

    Public Sub New(ByVal nPort As Integer, ByVal cOutbox As String, ByVal xCert As X509Certificate2)
        xCertificate = xCert
        Outbox = cOutbox
        Directory.CreateDirectory(Outbox)
        Listen(nPort, AddressOf HandleSession)
        Console.WriteLine("AFTN: Telegramme werden abgelegt in " & Outbox)
    End Sub

    Private Sub HandleSession(ByVal xClient As TcpClient)
        Dim xStream As Stream = xClient.GetStream()
        Dim bTls, bAuth As Boolean
        Try
            Reply(xStream, "220 localhost AFTN-Gateway ESMTP")
            Do
                Dim cLine As String = ReadLine(xStream)
                If cLine Is Nothing Then Exit Do
                Dim cVerb As String = cLine.Split(" "c)(0).ToUpper
                Select Case cVerb
                    Case "EHLO", "HELO"
                        ' One write for the whole reply: the client reads it in one piece.
                        Reply(xStream, "250-localhost" & vbCrLf & If(bTls, "250-AUTH PLAIN", "250-STARTTLS") & vbCrLf & "250 8BITMIME")
                    Case "STARTTLS"
                        Reply(xStream, "220 Bereit fuer TLS")
                        Dim xSsl As New SslStream(xStream, False)
                        xSsl.AuthenticateAsServer(xCertificate, False, SslProtocols.Tls12, False)
                        xStream = xSsl : bTls = True
                    Case "AUTH"
                        ' AUTH must come as "AUTH PLAIN <base64>" on one line, and the mechanism
                        ' word is not checked. A bare "AUTH PLAIN" that waits for a 334 challenge
                        ' throws here and ends the session, whereas SMTP AUTH PLAIN allows the
                        ' credentials to follow on a later line.
                        Dim cPart() As String = Encoding.UTF8.GetString(Convert.FromBase64String(cLine.Split(" "c)(2))).Split(ChrW(0))
                        bAuth = bTls AndAlso cPart(1) = FPLMServer.AFTN_USER AndAlso cPart(2) = FPLMServer.AFTN_PASSWORD
                        Reply(xStream, If(bAuth, "235 Authentifizierung erfolgreich", "535 Benutzer oder Passwort falsch"))
                    ' MAIL and RCPT are answered without their addresses being read or kept, so a
                    ' stored telegram holds only the message text and no envelope.
                    Case "MAIL", "RCPT"
                        Reply(xStream, If(bAuth, "250 OK", "530 Authentifizierung erforderlich"))
                    Case "DATA"
                        If Not bAuth Then Reply(xStream, "530 Authentifizierung erforderlich") : Continue Do
                        Reply(xStream, "354 Ende mit <CRLF>.<CRLF>")
                        Dim xMessage As New StringBuilder
                        Do
                            Dim cData As String = ReadLine(xStream)
                            ' A session that ends before "." leaves no telegram.
                            If cData Is Nothing Then Return
                            If cData = "." Then Exit Do
                            If cData.StartsWith(".") Then cData = cData.Substring(1)
                            xMessage.Append(cData & vbCrLf)
                        Loop
                        Dim nId As Integer = Threading.Interlocked.Increment(nMessages)
                        Dim cFile As String = Path.Combine(Outbox, Now.ToString("yyyyMMdd-HHmmss") & "-" & nId & ".txt")
                        File.WriteAllText(cFile, xMessage.ToString)
                        Console.WriteLine("AFTN: Telegramm gespeichert: " & cFile)
                        Reply(xStream, "250 OK id=" & nId)
                    Case "QUIT"
                        Reply(xStream, "221 Auf Wiedersehen")
                        Exit Do
                    Case "RSET", "NOOP"
                        Reply(xStream, "250 OK")
                    Case Else
                        Reply(xStream, "502 Befehl nicht unterstuetzt")
                End Select
            Loop
        Catch ex As Exception
            Console.WriteLine("AFTN: Verbindungsfehler: " & ex.Message)
        Finally
            xStream.Close()
            xClient.Close()
        End Try
    End Sub

    Private Shared Function ReadLine(ByVal xStream As Stream) As String
        Dim xLine As New List(Of Byte)
        Do
            Dim n As Integer = xStream.ReadByte()
            If n < 0 Then Return Nothing
            If n = 10 Then Exit Do
            If n <> 13 Then xLine.Add(CByte(n))
        Loop
        Return Encoding.UTF8.GetString(xLine.ToArray)
    End Function

    Private Shared Sub Reply(ByVal xStream As Stream, ByVal cText As String)
        Dim nBytes() As Byte = Encoding.ASCII.GetBytes(cText & vbCrLf)
        xStream.Write(nBytes, 0, nBytes.Length)
        xStream.Flush()
    End Sub
End Class
