' Starts the stand-ins for the servers the client talks to: the FPLM SOAP server (HTTPS) and the
' AFTN mail gateway (SMTP on 127.0.0.1:25). Needs the certificate that setup-tls.sh makes.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Public Module StubMain
    Public Const CERTIFICATE As String = "/var/lib/fplm-stubs/localhost.pfx"

    ''' <summary>
    ''' Starts both stand-ins; the FPLM server on nPort (0: any free port).
    ''' </summary>
    Public Function StartStubs(ByVal nPort As Integer, ByVal cOutbox As String) As FPLMServer
        Dim xCert As New X509Certificate2(CERTIFICATE, "")
        Dim xGateway As New AFTNGateway(25, cOutbox, xCert)
        Return New FPLMServer(nPort, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "flights.txt"), xCert)
    End Function

    ''' <summary>
    ''' Listens on 127.0.0.1:nPort (0: any free port); each connection is handled on its own thread.
    ''' </summary>
    Public Function Listen(ByVal nPort As Integer, ByVal xHandler As Action(Of TcpClient)) As TcpListener
        Dim xListener As New TcpListener(IPAddress.Loopback, nPort)
        xListener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        xListener.Start()
        Dim xThread As New Threading.Thread(Sub()
                                                Do
                                                    Dim xClient As TcpClient = xListener.AcceptTcpClient()
                                                    Dim xWorker As New Threading.Thread(Sub() xHandler(xClient)) With {.IsBackground = True}
                                                    xWorker.Start()
                                                Loop
                                            End Sub) With {.IsBackground = True}
        xThread.Start()
        Return xListener
    End Function

    Sub Main(ByVal args() As String)
        Dim xServer As FPLMServer = StartStubs(If(args.Length > 0, CInt(args(0)), 8443), Path.Combine(Path.GetTempPath(), "aftn-gateway"))
        Console.WriteLine("FPLM: https://localhost:" & xServer.Port & "/interface/fplm_v20.asmx")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
