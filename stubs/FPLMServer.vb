' Stand-in for the vendor's FPLM server (SOAP 1.1 over HTTPS, the five operations of
' fplm_v10Soap), which cannot be had here. Serves the demo station EDZZ on 127.0.0.1 with the
' flights of flights.txt; only the product's own demo keys ("DEMO-") are served, every other key
' is refused and the refusal is logged with its operation and arguments.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports FPLM_Client.FPLM

Public Class FPLMServer
    Public Const NS As String = "https://flightplans.example/"
    Private Const SOAP_NS As String = "http://schemas.xmlsoap.org/soap/envelope/"
    ' The AFTN gateway stand-in checks these; InitializeRequest hands them out in ANSP_Zugang.
    Public Const AFTN_USER As String = "edzz"
    Public Const AFTN_PASSWORD As String = "aftn-demo"
    Public Const DEFAULT_COLUMNS As String = "Callsign/Rufzeichen/90|FlightNumber/Flugnummer/90|Registration/Kennzeichen/90|Rules/Regeln/50|Type/Muster/110|ADEP/Start/60|ADES/Ziel/60|Customs/Zoll/90|EOBT/EOBT/60|ATOT/ATOT/60|CTOT/CTOT/60|ETA/ETA/60|Status/Status/260"

    Private ReadOnly xListener As TcpListener
    Private ReadOnly xCertificate As X509Certificate2
    Private ReadOnly xLock As New Object
    Private ReadOnly xFlights As New List(Of QueryResultFM_Flight)
    Private ReadOnly xChanged As New Dictionary(Of String, Date)
    Private ReadOnly xFollowOns As New List(Of FollowOnMsg)
    Private ReadOnly xParameters As New Dictionary(Of String, Dictionary(Of String, String))
    Private dLastChange As Date
    Public ReadOnly Log As New List(Of String)

    Public Sub New(ByVal nPort As Integer, ByVal cFlightFile As String, ByVal xCert As X509Certificate2)
        xCertificate = xCert
        LoadFlights(cFlightFile)
        xListener = Listen(nPort, AddressOf HandleConnection)
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return CType(xListener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub WriteLog(ByVal cText As String)
        SyncLock Log
            Log.Add(cText)
        End SyncLock
        Console.WriteLine("FPLM: " & cText)
    End Sub

    ''' <summary>
    ''' Blocks of "Property=Value" lines, one block per flight. Times are minutes relative to now
    ''' (UTC), put on 01.01.2010, the date the client shows in demo mode.
    ''' </summary>
    Private Sub LoadFlights(ByVal cFile As String)
        Dim dNow As Date = Date.UtcNow
        Dim dBase As Date = DateSerial(2010, 1, 1).AddHours(dNow.Hour).AddMinutes(dNow.Minute)
        Dim xFlight As QueryResultFM_Flight = Nothing
        For Each cLine As String In File.ReadAllLines(cFile).Concat({""})
            If cLine.Trim.Length = 0 OrElse cLine.StartsWith("#") Then
                If xFlight IsNot Nothing Then xFlights.Add(xFlight) : xChanged(xFlight.Eintrag) = NextChange()
                xFlight = Nothing
                Continue For
            End If
            If xFlight Is Nothing Then
                xFlight = New QueryResultFM_Flight
                For Each xProp In GetType(QueryResultFM_Flight).GetProperties()
                    If xProp.PropertyType Is GetType(String) Then xProp.SetValue(xFlight, "")
                Next
            End If
            Dim cName As String = cLine.Substring(0, cLine.IndexOf("="))
            Dim cValue As String = cLine.Substring(cLine.IndexOf("=") + 1)
            If GetType(QueryResultFM_Flight).GetProperty(cName).PropertyType Is GetType(Date) Then
                CallByName(xFlight, cName, CallType.Let, dBase.AddMinutes(CInt(cValue)))
            Else
                CallByName(xFlight, cName, CallType.Let, cValue)
            End If
        Next
    End Sub

    ' Change times are whole seconds and strictly increasing, so "changed after dLastUpdate" never
    ' misses a change that came within the same second.
    Private Function NextChange() As Date
        Dim dNow As Date = Date.UtcNow
        dNow = dNow.AddTicks(-(dNow.Ticks Mod TimeSpan.TicksPerSecond))
        dLastChange = If(dNow > dLastChange, dNow, dLastChange.AddSeconds(1))
        Return dLastChange
    End Function

    ''' <summary>
    ''' Serves exactly one request per connection and answers 200 whatever the method or path. Any
    ''' exception, including one from a malformed request, closes the connection with no HTTP reply,
    ''' whereas a SOAP 1.1 server answers a fault with status 500.
    ''' </summary>
    Private Sub HandleConnection(ByVal xClient As TcpClient)
        Try
            Using xSsl As New SslStream(xClient.GetStream(), False)
                xSsl.AuthenticateAsServer(xCertificate, False, SslProtocols.Tls12, False)
                Dim cHeader As String = ReadHeader(xSsl)
                Dim nLength As Integer = 0
                For Each cLine As String In cHeader.Split({vbCrLf}, StringSplitOptions.None)
                    ' Only Content-Length sizes the body. A chunked request body, which an
                    ' HTTP/1.1 server must accept, is read here as empty.
                    If cLine.ToLower.StartsWith("content-length:") Then nLength = CInt(cLine.Substring(15).Trim)
                    If cLine.ToLower.StartsWith("expect:") AndAlso cLine.ToLower.Contains("100-continue") Then
                        Write(xSsl, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                    End If
                Next
                Dim nBody(nLength - 1) As Byte
                Dim nRead As Integer = 0
                While nRead < nLength
                    Dim n As Integer = xSsl.Read(nBody, nRead, nLength - nRead)
                    If n = 0 Then Exit While
                    nRead += n
                End While
                Dim cReply As String = HandleRequest(Encoding.UTF8.GetString(nBody, 0, nRead))
                Dim nReply() As Byte = Encoding.UTF8.GetBytes(cReply)
                Write(xSsl, "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/xml; charset=utf-8" & vbCrLf &
                      "Content-Length: " & nReply.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                xSsl.Write(nReply, 0, nReply.Length)
                xSsl.Flush()
            End Using
        Catch ex As Exception
            WriteLog("Verbindungsfehler: " & ex.Message)
        Finally
            xClient.Close()
        End Try
    End Sub

    Private Shared Function ReadHeader(ByVal xStream As Stream) As String
        Dim xHeader As New StringBuilder
        Do
            Dim n As Integer = xStream.ReadByte()
            If n < 0 Then Exit Do
            xHeader.Append(ChrW(n))
        Loop Until xHeader.Length >= 4 AndAlso xHeader.ToString(xHeader.Length - 4, 4) = vbCrLf & vbCrLf
        Return xHeader.ToString
    End Function

    Private Shared Sub Write(ByVal xStream As Stream, ByVal cText As String)
        Dim nBytes() As Byte = Encoding.ASCII.GetBytes(cText)
        xStream.Write(nBytes, 0, nBytes.Length)
        xStream.Flush()
    End Sub

    ''' <summary>
    ''' Takes the SOAP request, returns the SOAP reply of its operation.
    ''' </summary>
    Public Function HandleRequest(ByVal cRequest As String) As String
        Dim xDoc As New XmlDocument
        xDoc.LoadXml(cRequest)
        Dim xOp As XmlElement = CType(xDoc.GetElementsByTagName("Body", SOAP_NS)(0).SelectSingleNode("*"), XmlElement)
        Dim xArgs As New Dictionary(Of String, String)
        For Each xArg As XmlNode In xOp.ChildNodes
            If TypeOf xArg Is XmlElement Then xArgs(xArg.LocalName) = xArg.InnerText
        Next
        Dim cKey As String = If(xArgs.ContainsKey("cLicenseKey"), xArgs("cLicenseKey"), "")
        Dim bServed As Boolean = cKey.StartsWith("DEMO-")
        If Not bServed Then
            WriteLog("abgelehnt: " & xOp.LocalName & "(" & String.Join(", ", xArgs.Select(Function(x) x.Key & "=" & x.Value)) & ")")
        End If
        Dim oResult As Object = Nothing
        SyncLock xLock
            Select Case xOp.LocalName
                Case "InitializeRequest"
                    oResult = InitializeRequest(cKey, bServed)
                Case "QueryFM_List"
                    oResult = QueryFM_List(bServed, XmlConvert.ToDateTime(xArgs("dLastUpdate"), XmlDateTimeSerializationMode.Unspecified), XmlConvert.ToBoolean(xArgs("bRequestFollowOn")))
                Case "FollowOnMessage"
                    oResult = bServed AndAlso FollowOnMessage(xArgs)
                Case "SetUserParameter"
                    If bServed Then
                        If Not xParameters.ContainsKey(cKey) Then xParameters(cKey) = New Dictionary(Of String, String)
                        xParameters(cKey)(xArgs("cParameter")) = xArgs("cValue")
                    End If
                    oResult = bServed
                Case "ErrorProtocol"
                    WriteLog("ErrorProtocol " & xArgs("cWorkstationKey") & ": " & xArgs("cMessage"))
            End Select
        End SyncLock
        Return SoapReply(xOp.LocalName, oResult)
    End Function

    Private Function InitializeRequest(ByVal cKey As String, ByVal bServed As Boolean) As InitializeReply
        Dim xReply As New InitializeReply With {.ServerTime = Date.UtcNow, .InitStatus = "OK", .ANSP_Zugang = "",
            .ICAO = "", .Name = "", .Password = "", .WindowPos = "", .FPLColumns = {}}
        If Not bServed Then
            xReply.InitStatus = "ERROR"
            xReply.InitMessage = "Der Lizenzschlüssel ist ungültig oder abgelaufen."
            Return xReply
        End If
        Dim xStored As New Dictionary(Of String, String)
        If xParameters.ContainsKey(cKey) Then xStored = xParameters(cKey)
        xReply.ICAO = "EDZZ" : xReply.Name = "Demo-Flugplatz"
        xReply.Latitude = 50.0333 : xReply.Longitude = 8.5706
        xReply.DispUTC = xStored.ContainsKey("DISPUTC") AndAlso CBool(xStored("DISPUTC"))
        xReply.DispECET = xStored.ContainsKey("DISPECET") AndAlso CBool(xStored("DISPECET"))
        If xStored.ContainsKey("PASSWORD") Then xReply.Password = xStored("PASSWORD")
        xReply.ANSP_Zugang = "DFS/EDZZ/EDGG/EDZZZPZX/edzz@localhost/localhost/" & AFTN_USER & "/" & AFTN_PASSWORD & "/aftn@localhost/EDDZYFYX/EDZZZTZX"
        xReply.FPLColumns = Columns(If(xStored.ContainsKey("COLUMNS"), xStored("COLUMNS"), "STANDARD"))
        Return xReply
    End Function

    ''' <summary>
    ''' "STANDARD" gives the default columns; a saved layout "Name/Width/DisplayIndex|..." gives
    ''' those columns in display order with their widths.
    ''' </summary>
    Private Shared Function Columns(ByVal cLayout As String) As FPLColumn()
        Dim xColumns As New List(Of FPLColumn)
        For Each cCol As String In DEFAULT_COLUMNS.Split("|"c)
            Dim cPart() As String = cCol.Split("/"c)
            xColumns.Add(New FPLColumn With {.ColumnName = cPart(0), .ColumnTitle = cPart(1), .ColumnToolTip = cPart(1),
                .ColumnWidth = CInt(cPart(2)), .ColumnType = If("EOBT/ATOT/CTOT/ETA".Contains(cPart(0)), "TIME", "TEXT")})
        Next
        If cLayout = "STANDARD" Then Return xColumns.ToArray
        Dim xSaved As New List(Of FPLColumn)
        For Each cCol As String In cLayout.Split("|"c).OrderBy(Function(c) CInt(c.Split("/"c)(2)))
            Dim xCol As FPLColumn = xColumns.Find(Function(c) c.ColumnName = cCol.Split("/"c)(0))
            If xCol IsNot Nothing Then xCol.ColumnWidth = CInt(cCol.Split("/"c)(1)) : xSaved.Add(xCol)
        Next
        Return xSaved.ToArray
    End Function

    Private Function QueryFM_List(ByVal bServed As Boolean, ByVal dLastUpdate As Date, ByVal bRequestFollowOn As Boolean) As QueryResultFM
        If Not bServed Then
            Return New QueryResultFM With {.ReturnCode = "ERROR", .ErrorMessage = "Der Lizenzschlüssel ist ungültig oder abgelaufen.", .NewLastUpdate = ""}
        End If
        Dim xResult As New QueryResultFM With {.ErrorMessage = "", .NewLastUpdate = dLastChange.ToString("yyyy-MM-ddTHH:mm:ss")}
        xResult.Flights = xFlights.Where(Function(f) xChanged(f.Eintrag) > dLastUpdate).ToArray
        xResult.ReturnCode = If(xResult.Flights.Length > 0, "OK", "NOROW")
        If bRequestFollowOn Then xResult.FollowOnMessages = xFollowOns.ToArray
        Return xResult
    End Function

    ''' <summary>
    ''' Records the message and marks the flight it belongs to, so the next poll shows it.
    ''' </summary>
    Private Function FollowOnMessage(ByVal xArgs As Dictionary(Of String, String)) As Boolean
        xFollowOns.Add(New FollowOnMsg With {.MsgType = xArgs("cMsgType"), .Callsign = xArgs("cCallsign"),
            .ADEP = xArgs("cDeparture"), .ADEP_Name = xArgs("cDeparture_Name"), .ADES = xArgs("cDestination"),
            .ADES_Name = xArgs("cDestination_Name"), .FPLTime = XmlConvert.ToDateTime(xArgs("dFPLTime"), XmlDateTimeSerializationMode.Unspecified),
            .SendDate = Date.UtcNow})
        WriteLog("FollowOnMessage " & xArgs("cMsgType") & " " & xArgs("cCallsign") & " " & xArgs("cDeparture") & "-" & xArgs("cDestination"))
        For Each xFlight In xFlights
            If xFlight.AircraftID.Replace("-", "") = xArgs("cCallsign") AndAlso xFlight.Departure = xArgs("cDeparture") AndAlso xFlight.Destination = xArgs("cDestination") Then
                xFlight.FollowOnMsg = xArgs("cMsgType")
                xChanged(xFlight.Eintrag) = NextChange()
            End If
        Next
        Return True
    End Function

    Private Shared ReadOnly xSerializers As New Dictionary(Of String, XmlSerializer)

    Private Shared Function SoapReply(ByVal cOperation As String, ByVal oResult As Object) As String
        Dim xOut As New MemoryStream
        Using xWriter As XmlWriter = XmlWriter.Create(xOut, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            xWriter.WriteStartElement("soap", "Envelope", SOAP_NS)
            xWriter.WriteStartElement("soap", "Body", SOAP_NS)
            xWriter.WriteStartElement(cOperation & "Response", NS)
            If oResult IsNot Nothing Then
                Dim xSerializer As XmlSerializer
                SyncLock xSerializers
                    If Not xSerializers.ContainsKey(cOperation) Then
                        xSerializers(cOperation) = New XmlSerializer(oResult.GetType(), New XmlRootAttribute(cOperation & "Result") With {.Namespace = NS})
                    End If
                    xSerializer = xSerializers(cOperation)
                End SyncLock
                xSerializer.Serialize(xWriter, oResult)
            End If
            xWriter.WriteEndElement()
            xWriter.WriteEndElement()
            xWriter.WriteEndElement()
        End Using
        Return Encoding.UTF8.GetString(xOut.ToArray)
    End Function
End Class
