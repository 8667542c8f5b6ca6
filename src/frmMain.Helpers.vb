' Form helpers that convert flight times for display, log follow-on messages, marshal UI updates
' onto the form's thread, and talk to the FPLM SOAP service. Every service call goes through
' GetFPLM_Client, which builds a fresh client over HTTPS and sends cLicense and cLocalMAC as
' identification. Displayed times pass through ConvertTime, so the bDispUTC flag decides whether
' the grid, labels and follow-on texts show UTC or local time. SetLockAFTN and ReleaseLockAFTN
' form a test-and-set pair that callers must use in that order around AFTN work.
Imports System.ServiceModel
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security


Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Position for the sunrise and sunset label; Set_SRSS treats 0/0 as no position and clears the
    ''' label.
    ''' </summary>
    Private nLatitude As Double
    Private nLongitude As Double
    ''' <summary>
    ''' Busy flag read and written only inside SyncLock AftnLOCK, so AftnLOCK must refer to an
    ''' object before either lock method runs, because SyncLock on Nothing throws.
    ''' </summary>
    Private bAFTNinUse As Boolean
    Private AftnLOCK As Object

    ''' <summary>
    ''' The FLASHWINFO structure is passed ByRef, so the native call receives a pointer to it.
    ''' </summary>
    Private Declare Function FlashWindowEx Lib "User32" (ByRef fwInfo As FLASHWINFO) As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Times equal to TimeSerial(0, 0, 0) mean "not set". A flight counts as a departure when it
    ''' leaves here for elsewhere, or when it is a local round flight that has not taken off yet;
    ''' its time is the first set value of ATOT, CTOT, ETOT. All other flights use the landing time.
    ''' </summary>
    Private Function CalculateTimeAtAirport(ByVal xFlight As FPLM.QueryResultFM_Flight) As Date

        If (xFlight.Departure = cLocalICAO AndAlso xFlight.Destination <> cLocalICAO) OrElse _
           (xFlight.Departure = cLocalICAO AndAlso xFlight.Destination = cLocalICAO AndAlso xFlight.ATOT = TimeSerial(0, 0, 0)) Then
            'Abflug ab Airport
            If xFlight.ATOT <> TimeSerial(0, 0, 0) Then
                Return ConvertTime(xFlight.ATOT)
            ElseIf xFlight.CTOT <> TimeSerial(0, 0, 0) Then
                Return ConvertTime(xFlight.CTOT)
            Else
                Return ConvertTime(xFlight.ETOT)
            End If
        Else
            'Landung am Airport
            Return CalculateLandingTime(xFlight)
        End If

    End Function

    ''' <summary>
    ''' ATA wins when set. Otherwise, if the flight is not cancelled and its take-off time (CTOT, or
    ''' ETOT when CTA is unset) is already past, the planned flight duration is added to the current
    ''' time. Example: CTOT 10:00, CTA 11:30, current time 10:20 gives 11:50.
    ''' </summary>
    Private Function CalculateLandingTime(ByVal xFlight As FPLM.QueryResultFM_Flight) As Date

        'Landung am Airport
        If xFlight.ATA <> TimeSerial(0, 0, 0) Then
            Return ConvertTime(xFlight.ATA)
        ElseIf xFlight.CTA <> TimeSerial(0, 0, 0) Then
            If xFlight.Status <> "CNL" AndAlso ConvertTime(xFlight.CTOT) < dSystemDateTime Then
                ' Both times go through ConvertTime, so the minute difference does not depend on
                ' the display mode.
                Return dSystemDateTime.AddMinutes(DateDiff(DateInterval.Minute, ConvertTime(xFlight.CTOT), ConvertTime(xFlight.CTA)))
            Else
                Return ConvertTime(xFlight.CTA)
            End If
        Else
            If xFlight.Status <> "CNL" AndAlso ConvertTime(xFlight.ETOT) < dSystemDateTime Then
                Return dSystemDateTime.AddMinutes(DateDiff(DateInterval.Minute, ConvertTime(xFlight.ETOT), ConvertTime(xFlight.ETA)))
            Else
                Return ConvertTime(xFlight.ETA)
            End If
        End If

    End Function

    ''' <summary>
    ''' Appends one row to the follow-on grid; the message text suffix UTC or LCL matches the mode
    ''' ConvertTime used.
    ''' </summary>
    Private Sub AddFollowOnRow(ByVal dSendDate As Date, ByVal cMsgType As String, ByVal cCallsign As String, ByVal cDeparture As String, ByVal cDeparture_Name As String, ByVal cDestination As String, ByVal cDestination_Name As String, ByVal dFPLTime As Date)

        Dim xRow As DataGridViewRow

        xRow = FollowOnProt.Rows(FollowOnProt.Rows.Add())

        xRow.Cells.Item("SendTime").Value = ConvertTime(dSendDate)
        xRow.Cells.Item("Callsign").Value = cCallsign
        xRow.Cells.Item("Departure").Value = cDeparture
        xRow.Cells.Item("Departure_Name").Value = cDeparture_Name
        xRow.Cells.Item("Destination").Value = cDestination
        xRow.Cells.Item("Destination_Name").Value = cDestination_Name

        ' An unrecognised message type leaves the MsgType cell empty.
        Select Case cMsgType
            Case "DEP"
                xRow.Cells.Item("MsgType").Value = "gestartet um " & ConvertTime(dFPLTime).ToString("HH:mm") & IIf(bDispUTC, " UTC", " LCL")
            Case "ARR"
                xRow.Cells.Item("MsgType").Value = "gelandet um " & ConvertTime(dFPLTime).ToString("HH:mm") & IIf(bDispUTC, " UTC", " LCL")
            Case "DIVARR"
                xRow.Cells.Item("MsgType").Value = "Ausweichlandung in " & cLocalICAO & " um " & ConvertTime(dFPLTime).ToString("HH:mm") & IIf(bDispUTC, " UTC", " LCL")
            Case "DLA"
                xRow.Cells.Item("MsgType").Value = "verspätet auf " & ConvertTime(dFPLTime).ToString("HH:mm") & IIf(bDispUTC, " UTC", " LCL")
            Case "CNL"
                xRow.Cells.Item("MsgType").Value = "gestrichen"
        End Select

    End Sub

    ''' <summary>
    ''' Returns True only to the caller that switched the flag from False to True; that caller must
    ''' later call ReleaseLockAFTN, while a False result means another caller holds it.
    ''' </summary>
    Friend Function SetLockAFTN() As Boolean

        Dim bLocked As Boolean = False

        SyncLock AftnLOCK
            If Not bAFTNinUse Then
                bAFTNinUse = True
                bLocked = True
            End If
        End SyncLock

        Return bLocked

    End Function

    ''' <summary>
    ''' Clears the flag unconditionally, so it must only be called by the holder of the lock.
    ''' </summary>
    Friend Sub ReleaseLockAFTN()

        SyncLock AftnLOCK
            bAFTNinUse = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' When local display is chosen, the value is taken as UTC whatever its Kind; on a machine two
    ''' hours ahead of UTC, 12:00 becomes 14:00.
    ''' </summary>
    Public Function ConvertTime(ByVal dTime As Date) As Date

        If bDispUTC Then
            Return dTime
        Else
            Return DateTime.SpecifyKind(dTime, DateTimeKind.Utc).ToLocalTime
        End If

    End Function

    ''' <summary>
    ''' Uses today's local date; with bDispECET the BCMT/ECET labels are shown and True is passed as
    ''' the fourth argument to SunRise and SunSet.
    ''' </summary>
    Private Sub Set_SRSS()

        If nLatitude = 0 And nLongitude = 0 Then
            lblSR_SS.Text = ""
        Else
            If bDispECET Then
                lblSR_SS.Text = "BCMT " & ConvertTime(SunRise(Now.Date(), nLatitude, nLongitude, True)).ToString("HH:mm") & " / ECET " & ConvertTime(SunSet(Now.Date(), nLatitude, nLongitude, True)).ToString("HH:mm")
            Else
                lblSR_SS.Text = "SR " & ConvertTime(SunRise(Now.Date(), nLatitude, nLongitude)).ToString("HH:mm") & " / SS " & ConvertTime(SunSet(Now.Date(), nLatitude, nLongitude)).ToString("HH:mm")
            End If
        End If

    End Sub

    ''' <summary>
    ''' ShowDialog blocks the form's thread until the splash closes; when called from another
    ''' thread, Invoke re-enters this method on the form's thread and blocks the caller too. All
    ''' exceptions are swallowed.
    ''' </summary>
    Private Sub ShowSplash(Optional ByVal cInitCommand As String = "")

        xSplash = New frmSplash

        Try
            If Me.InvokeRequired Then
                Me.Invoke(New ShowSplash_Invoker(AddressOf ShowSplash), cInitCommand)
            Else
                xSplash.SetParentForm = Me
                If cInitCommand.Length > 0 Then xSplash.DoCommand(cInitCommand, "")
                xSplash.ShowDialog(Me)
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Depends on xSplash having been set by ShowSplash; failures, including a disposed splash, are
    ''' ignored.
    ''' </summary>
    Private Sub SplashFunction(ByVal cCommand As String, ByVal cParam As String)

        Try
            If Me.InvokeRequired Then
                Me.Invoke(New SplashFunction_Invoker(AddressOf SplashFunction), cCommand, cParam)
            Else
                xSplash.DoCommand(cCommand, cParam)
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Marshals the change onto the form's thread when needed; errors are ignored.
    ''' </summary>
    Private Sub MenuItemEnabled(ByRef xItem As ToolStripMenuItem, ByVal bEnabled As Boolean)

        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MenuItemEnabled_Invoker(AddressOf MenuItemEnabled), xItem, bEnabled)
            Else
                xItem.Enabled = bEnabled
            End If
        Catch ex As ObjectDisposedException
        Catch ex As Exception
        End Try

    End Sub

    '----------------------------------------------------------------------------

    Private Function FlashWindow(ByRef handle As System.IntPtr, ByVal FlashTitleBar As Boolean, ByVal FlashTray As Boolean, ByVal FlashCount As Integer) As Boolean

        If handle = System.IntPtr.Zero Then Return False

        Dim winfo As FLASHWINFO

        Try

            winfo = New FLASHWINFO
            winfo.hwnd = handle

            If FlashTitleBar Then
                winfo.dwFlags = winfo.dwFlags Or FlashWindowFlags.FLASHW_CAPTION
            End If

            If (FlashTray) Then
                winfo.dwFlags = winfo.dwFlags Or FlashWindowFlags.FLASHW_TRAY
            End If

            winfo.uCount = FlashCount

            ' A count of zero adds FLASHW_TIMERNOFG, so flashing continues until the window comes
            ' to the foreground.
            If (FlashCount = 0) Then
                winfo.dwFlags = winfo.dwFlags Or FlashWindowFlags.FLASHW_TIMERNOFG
            End If

            ' A timeout of zero makes Windows use the default cursor blink rate.
            winfo.dwTimeout = 0&
            ' The API requires cbSize to hold the structure's size, so it is set after all fields.
            winfo.cbSize = Runtime.InteropServices.Marshal.SizeOf(winfo)

            Return FlashWindowEx(winfo)

        Catch
            Return False
        End Try

    End Function


#Region "Helper Functions"

    ''' <summary>
    ''' Prefers the first running wired Ethernet adapter, then the first running wireless one, and
    ''' returns an empty string when neither exists. The address is the hex form of
    ''' PhysicalAddress.ToString without separators.
    ''' </summary>
    Private Function GetMacAddress() As String

        Dim cPhysAddr As String = ""
        Dim cPhysAddr_First As String = ""

        For Each oNetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            Select Case oNetworkInterface.NetworkInterfaceType
                Case NetworkInterfaceType.Ethernet, _
                     NetworkInterfaceType.Ethernet3Megabit, _
                     NetworkInterfaceType.FastEthernetT, _
                     NetworkInterfaceType.FastEthernetFx, _
                     NetworkInterfaceType.GigabitEthernet
                    ' Skips adapters with an empty address, the one listed address value, a state
                    ' other than Up, or any adapter once one has been found.
                    If oNetworkInterface.GetPhysicalAddress.ToString = String.Empty OrElse oNetworkInterface.GetPhysicalAddress.ToString = "00000000000000E0" OrElse oNetworkInterface.OperationalStatus <> Net.NetworkInformation.OperationalStatus.Up OrElse cPhysAddr_First.Length <> 0 Then
                    Else
                        cPhysAddr_First = oNetworkInterface.GetPhysicalAddress.ToString
                    End If
                Case NetworkInterfaceType.Wireless80211
                    If oNetworkInterface.GetPhysicalAddress.ToString <> String.Empty AndAlso oNetworkInterface.GetPhysicalAddress.ToString <> "00000000000000E0" AndAlso oNetworkInterface.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso cPhysAddr.Length = 0 Then
                        cPhysAddr = oNetworkInterface.GetPhysicalAddress.ToString
                    End If
            End Select
        Next

        Dim cResult = ""

        If cPhysAddr_First.Length <> 0 Then
            cResult = cPhysAddr_First
        ElseIf cPhysAddr.Length <> 0 Then
            cResult = cPhysAddr
        End If

        Return cResult

    End Function

    ''' <summary>
    ''' Accepts the server certificate only when there are no policy errors and a certificate was
    ''' supplied.
    ''' </summary>
    Public Shared Function ZALSANIX_ValidateServerCertificate( _
        ByVal sender As Object, _
        ByVal certificate As X509Certificate, _
        ByVal chain As X509Chain, _
        ByVal sslPolicyErrors As SslPolicyErrors) As Boolean

        If sslPolicyErrors = SslPolicyErrors.None AndAlso Not certificate Is Nothing Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Function GetFPLM_Client() As FPLM.fplm_v10SoapClient

        ' Replaces the process-wide callback each time a client is built.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf ZALSANIX_ValidateServerCertificate

        ' Timeouts are one minute each, and replies may reach up to 6,000,000 bytes.
        Dim xBinding As New BasicHttpBinding
        Dim xAddress As EndpointAddress

        xBinding.Name = "FPLMSoap"
        xBinding.CloseTimeout = New TimeSpan(0, 1, 0)
        xBinding.OpenTimeout = New TimeSpan(0, 1, 0)
        xBinding.ReceiveTimeout = New TimeSpan(0, 1, 0)
        xBinding.SendTimeout = New TimeSpan(0, 1, 0)
        xBinding.HostNameComparisonMode = ServiceModel.HostNameComparisonMode.StrongWildcard
        xBinding.MaxBufferPoolSize = 1572864
        xBinding.MaxReceivedMessageSize = 6000000

        ' Transport security requires an https endpoint, including any address given by
        ' FPLM_SERVER.
        xBinding.Security.Mode = BasicHttpSecurityMode.Transport
        xAddress = New EndpointAddress("https://fplm.example/interface/fplm_v20.asmx")
        ' The setting FPLM_SERVER points the client at another server.
        Dim cServer As String = Environment.GetEnvironmentVariable("FPLM_SERVER")
        If cServer IsNot Nothing Then xAddress = New EndpointAddress(cServer)

        Return New FPLM.fplm_v10SoapClient(xBinding, xAddress)

    End Function
    ''' <summary>
    ''' Sends message and stack trace to the service, then shows a modal error and ends the
    ''' application; any exception in this path is swallowed.
    ''' </summary>
    Public Sub DocumentError(ByVal ex As Exception)

        Dim cStackTrace As String

        Try
            If ex.StackTrace Is Nothing Then
                cStackTrace = ex.Message
            Else
                cStackTrace = ex.Message & vbCrLf & ex.StackTrace
            End If

            DocumentError(cStackTrace)

            MsgBox("Ein Programmfehler ist aufgetreten. Bitte starten Sie den Flugplan-Manager neu!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "Flugplan-Manager")
            System.Windows.Forms.Application.Exit()
        Catch ex1 As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Service errors are ignored, but creating the client is outside the Try.
    ''' </summary>
    Public Sub DocumentError(ByVal cMessage As String)

        Dim webService As FPLM.fplm_v10SoapClient = Me.GetFPLM_Client

        Try
            webService.ErrorProtocol(cLicense, cLocalMAC, cMessage)
        Catch
        End Try

    End Sub

    Public Function WriteFollowOnProtocol(ByVal cMsgType As String, ByVal cCallsign As String, ByVal cDeparture As String, ByVal cDeparture_Name As String, _
                                  ByVal cDestination As String, ByVal cDestination_Name As String, ByVal dFPLTime As Date, ByVal dDOF As Date, ByVal cIFPLId As String, ByVal cConfirmationCode As String) As Boolean

        Dim webService As FPLM.fplm_v10SoapClient = Me.GetFPLM_Client
        Dim bGood As Boolean = False

        'MsgType				As String   'Meldungstyp
        'Callsign				As String 	'Kennung
        'Departure 				As String 	'Startflughafen (ICAO)
        'Departure_Name 		As String
        'Destination 			As String 	'Zielflughafen (ICAO)
        'Destination_Name 		As String
        'dFPLTime				As Date		'Zeit des Flugplans, je nach Meldung Abflug-, Ankunfts- oder FPL-Zeit
        'dDOF					As Date		'Datum des Fluges
        'cIFPLId				As String   'Interner Flugzeugidentifikator
        'cConfirmationCode		As String 	'FOK-Nummer (wird in der Rückantwort auf den Nachfolgfehler übergeben)

        Try
            ' A row is added only when the service confirms; its send time is the current UTC
            ' time, which AddFollowOnRow converts for display, and the grid is then sorted newest
            ' first.
            bGood = webService.FollowOnMessage(cLicense, cLocalMAC, cMsgType, cCallsign, cDeparture, cDeparture_Name, cDestination, cDestination_Name, dFPLTime, dDOF, cIFPLId, cConfirmationCode)

            If bGood Then
                AddFollowOnRow(DateTime.SpecifyKind(Now, DateTimeKind.Local).ToUniversalTime, cMsgType, cCallsign, cDeparture, cDeparture_Name, cDestination, cDestination_Name, dFPLTime)

                FollowOnProt.Sort(FollowOnProt.Columns("SendTime"), System.ComponentModel.ListSortDirection.Descending)
            End If

        Catch ex As Exception
        End Try

        ' Whether or not the send worked, dNextPoll is moved to the current time under TimerLOCK.
        SyncLock TimerLOCK
            dNextPoll = Now.AddSeconds(0)
        End SyncLock

        Return bGood

    End Function

    ''' <summary>
    ''' A False result and an exception both lead to the same message.
    ''' </summary>
    Private Sub SetParameter(ByVal cParameter As String, ByVal cValue As String)

        Dim webservice As FPLM.fplm_v10SoapClient = Me.GetFPLM_Client

        Try
            If Not webservice.SetUserParameter(cLicense, cLocalMAC, cParameter, cValue) Then
                MsgBox("Parameter konnte nicht gesetzt werden!")
            End If
        Catch ex As Exception
            MsgBox("Parameter konnte nicht gesetzt werden!")
        End Try

    End Sub

#End Region

End Class
