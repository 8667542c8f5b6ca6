''' <summary>
''' Dialog for sending a VFR departure, arrival or diversion-arrival message over the parent form's
''' AFTN client. The caller first assigns SetParentForm and then Meldungsart. The Meldungsart setter
''' fills in the current time and selects the matching combo entry, which fires
''' cmbMeldung_SelectedIndexChanged to arrange the fields and fix the own airfield from
''' xParent.LocalICAO. The KeyPress handlers limit what can be typed, and the TextChanged handlers
''' show a plain-language name field when "ZZZZ" is entered. cmdSend_Click validates the input,
''' turns the entered time into a full date (converted to UTC if needed), fills the shared client
''' under the parent's AFTN lock, sends, and logs the result.
''' </summary>
Public Class frmVFRPlan

    ''' <summary>
    ''' Supplies the system time, the time display mode, the local airfield code, the AFTN client
    ''' and its lock; it must be set before any other member reads it.
    ''' </summary>
    Private xParent As frmMain
    ''' <summary>
    ''' Holds "DEP", "ARR" or "DIVARR"; cmdSend_Click chooses the message type from it.
    ''' </summary>
    Private cMeldungsart As String

    Friend WriteOnly Property SetParentForm() As frmMain
        Set(ByVal value As frmMain)
            xParent = value
        End Set
    End Property

    ''' <summary>
    ''' Reads xParent, so SetParentForm has to be assigned first; any other code throws after the
    ''' time fields have already been filled.
    ''' </summary>
    Friend WriteOnly Property Meldungsart() As String
        Set(ByVal value As String)
            cMeldungsart = value
            txtZeit_HH.Text = xParent.SystemDateTime.ToString("HH")
            txtZeit_MM.Text = xParent.SystemDateTime.ToString("mm")

            If xParent.DispUTC = True Then
                lblTimeZone.Text = "UTC"
            Else
                lblTimeZone.Text = "Lokalzeit"
            End If

            If cMeldungsart = "DEP" Then
                ' Setting SelectedItem raises SelectedIndexChanged, which lays out the form and
                ' assigns cMeldungsart again.
                cmbMeldung.SelectedItem = "Startmeldung"
            ElseIf cMeldungsart = "ARR" Then
                cmbMeldung.SelectedItem = "Landemeldung"
            ElseIf cMeldungsart = "DIVARR" Then
                cmbMeldung.SelectedItem = "Ausweich-Landemeldung"
            Else
                Throw New Exception("Unbekannte Meldungsart: " & cMeldungsart)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The item strings compared here must match those added in New exactly. The own airfield is
    ''' put in the field that it fixes and that field is disabled; for a diversion it goes into
    ''' txtAusweich and both airports stay editable.
    ''' </summary>
    Private Sub cmbMeldung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMeldung.SelectedIndexChanged
        If cmbMeldung.SelectedItem = "Startmeldung" Then
            Me.Text = "Startmeldung senden"
            lblZeit.Text = "Startzeit"
            txtDeparture.Text = xParent.LocalICAO
            txtDeparture.Enabled = False
            txtDeparture_Lang.Text = ""
            txtDeparture_Lang.Visible = False
            txtDestination.Text = ""
            txtDestination.Enabled = True
            txtDestination_Lang.Text = ""
            lblAusweich.Visible = False
            txtDestination_Lang.Visible = False
            txtAusweich.Visible = False
            cMeldungsart = "DEP"
        ElseIf cmbMeldung.SelectedItem = "Landemeldung" Then
            Me.Text = "Landemeldung senden"
            lblZeit.Text = "Landezeit"
            txtDeparture.Text = ""
            txtDeparture.Enabled = True
            txtDeparture_Lang.Text = ""
            txtDeparture_Lang.Visible = False
            txtDestination.Text = xParent.LocalICAO
            txtDestination.Enabled = False
            txtDestination_Lang.Text = ""
            lblAusweich.Visible = False
            txtDestination_Lang.Visible = False
            txtAusweich.Visible = False
            cMeldungsart = "ARR"
        ElseIf cmbMeldung.SelectedItem = "Ausweich-Landemeldung" Then
            Me.Text = "Ausweich-Landemeldung senden"
            lblZeit.Text = "Landezeit"
            txtDeparture.Text = ""
            txtDeparture.Enabled = True
            txtDeparture_Lang.Text = ""
            txtDeparture_Lang.Visible = False
            txtDestination.Text = ""
            txtDestination.Enabled = True
            txtDestination_Lang.Text = ""
            txtDestination_Lang.Visible = False
            lblAusweich.Visible = True
            txtAusweich.Text = xParent.LocalICAO
            txtAusweich.Visible = True
            cMeldungsart = "DIVARR"
        End If
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        cmbMeldung.Items.Add("Startmeldung")
        cmbMeldung.Items.Add("Landemeldung")
        cmbMeldung.Items.Add("Ausweich-Landemeldung")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Dim dNewDate As DateTime
        lblInfo.Text = ""
        ' Validierungen
        If txtCallsign.Text.Length = 0 OrElse
           txtZeit_HH.Text.Length = 0 OrElse
           txtZeit_MM.Text.Length = 0 OrElse
           txtDeparture.Text.Length = 0 OrElse
           txtDestination.Text.Length = 0 OrElse
           ((txtDeparture_Lang.Visible AndAlso txtDeparture_Lang.Text.Length = 0) OrElse (txtDestination_Lang.Visible AndAlso txtDestination_Lang.Text.Length = 0)) Then
            lblInfo.Text = "Bitte füllen Sie alle Felder aus!"
            Exit Sub
        End If
        ' The KeyPress filters allow only digits, and empty fields were rejected above, so only
        ' the upper bounds need checking.
        If CInt(txtZeit_HH.Text) > 23 OrElse CInt(txtZeit_MM.Text) > 59 Then
            lblInfo.Text = "Die eingegebene Uhrzeit ist ungültig!"
            Exit Sub
        End If
        If txtCallsign.Text.Length < 2 Then
            lblInfo.Text = "Das eingegebene Rufzeichen ist ungültig!"
            Exit Sub
        End If
        If txtDeparture.Text.Length <> 4 Then
            lblInfo.Text = "ICAO-Code des Start-Flugplatzes muss aus 4 Zeichen bestehen!"
            Exit Sub
        End If
        If txtDestination.Text.Length <> 4 Then
            lblInfo.Text = "ICAO-Code des Ziel-Flugplatzes muss aus 4 Zeichen bestehen!"
            Exit Sub
        Else
            ' Today's midnight plus the entered hours and minutes, e.g. 14 and 05 give today
            ' 14:05.
            dNewDate = xParent.SystemDateTime.Date.AddHours(CDbl(txtZeit_HH.Text)).AddMinutes(CDbl(txtZeit_MM.Text))
            ' A time later than now is taken as yesterday, so a time just before midnight still
            ' counts after midnight. At 00:20, an entry of 23:50 becomes yesterday 23:50, which is
            ' 30 minutes ago. An entry of 00:30 becomes yesterday 00:30, 1430 minutes ago, and the
            ' next check rejects it.
            If dNewDate > xParent.SystemDateTime Then dNewDate = dNewDate.AddDays(-1)
            ' After the rollback dNewDate is never later than now, so this check only enforces the
            ' 60-minute limit into the past.
            If Math.Abs(DateDiff(DateInterval.Minute, dNewDate, xParent.SystemDateTime)) > 60 Then
                lblInfo.Text = "Die Zeit darf nicht in der Zukunft und nicht mehr als 60 Minuten in der Vergangenheit liegen!"
                Exit Sub
            End If
            ' Zeit ist gültig und wird auf korrekten UTC-Wert umgerechnet
            ' und wird als Date-Wert gespeichert (Tag + Zeit)
            If xParent.DispUTC = False Then
                ' When local time is displayed, the entry is marked as local and converted. In a
                ' UTC+1 zone, 00:30 local becomes 23:30 UTC of the previous day.
                dNewDate = DateTime.SpecifyKind(dNewDate, DateTimeKind.Local).ToUniversalTime
            End If
        End If
        ' Only one sender may use the shared AFTN client at a time. If the lock can't be taken,
        ' nothing is sent and the form stays open.
        If xParent.SetLockAFTN Then
            Try
                cmdSend.Enabled = False
                ' Lets the form process pending messages, so the disabled button is repainted
                ' before the send blocks the UI thread.
                Application.DoEvents()
                xParent.AFTNClient.Clear_Data()
                If cMeldungsart = "DEP" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_DEP
                    xParent.AFTNClient.ATOT = dNewDate
                ElseIf cMeldungsart = "ARR" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_ARR
                    xParent.AFTNClient.ATA = dNewDate
                ElseIf cMeldungsart = "DIVARR" Then
                    xParent.AFTNClient.MessageType = clsAFTNMsg.MessageCode.MSG_DIVARR
                    xParent.AFTNClient.ATA = dNewDate
                Else
                    Me.Close()
                End If
                ' The callsign, airports and ZZZZ plain-language names are set after the message
                ' type and time.
                xParent.AFTNClient.Callsign = txtCallsign.Text
                xParent.AFTNClient.Departure = txtDeparture.Text
                If txtDeparture.Text = "ZZZZ" Then xParent.AFTNClient.DepartureNonICAO = txtDeparture_Lang.Text
                xParent.AFTNClient.Destination = txtDestination.Text
                If txtDestination.Text = "ZZZZ" Then xParent.AFTNClient.DestinationNonICAO = txtDestination_Lang.Text
                ' Taken from the date after any UTC conversion, so it can be the day before the
                ' local date shown.
                xParent.AFTNClient.DateOfFlight = dNewDate.Date
                ' The follow-on protocol is written only after a successful send. It reads the
                ' values back from the client, including the MessageID it holds after sending.
                If xParent.AFTNClient.SendMessage Then
                    If xParent.WriteFollowOnProtocol(cMeldungsart, xParent.AFTNClient.Callsign, xParent.AFTNClient.Departure, "N/A", xParent.AFTNClient.Destination, "N/A", dNewDate, dNewDate.Date, "N/A", xParent.AFTNClient.MessageID) = False Then
                        MsgBox("Protokoll nicht an Server gemeldet.", MsgBoxStyle.Critical, "Flugplan-Manager")
                    End If
                Else
                    MsgBox("Meldung konnte nicht gesendet werden!" & vbCrLf & vbCrLf & xParent.AFTNClient.ErrorCode & vbCrLf & xParent.AFTNClient.ErrorData, MsgBoxStyle.Critical, "Flugplan-Manager")
                End If
                ' Reached after both success and a failed send. Only an exception keeps the dialog
                ' open and re-enables the button for a retry.
                Me.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Senden der Meldung!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Flugplan-Manager")
                cmdSend.Enabled = True
            Finally
                ' Runs on every path through the Try, including after Me.Close, so the lock is
                ' always given back once it was taken.
                xParent.ReleaseLockAFTN()
            End Try
        Else
            MsgBox("Meldungsversand gerade in Benutzung. Bitte Ende des anderen Vorgangs abwarten!")
        End If
    End Sub

    Private Sub txtDeparture_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeparture.KeyPress
        ' Chr(8) is Backspace and stays allowed. Any other key outside letters and digits is
        ' swallowed by setting Handled.
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDeparture_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDeparture.TextChanged
        ' "ZZZZ" is the ICAO indicator for a place without its own code, so the name has to be
        ' entered in plain language.
        If txtDeparture.Text = "ZZZZ" Then
            txtDeparture_Lang.Visible = True
        Else
            txtDeparture_Lang.Visible = False
            ' Hiding the field also clears it, so the visibility-based check in cmdSend_Click
            ' never demands or sends a stale name.
            txtDeparture_Lang.Text = ""
        End If
    End Sub

    Private Sub txtDestination_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDestination.KeyPress
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDestination_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDestination.TextChanged
        If txtDestination.Text = "ZZZZ" Then
            txtDestination_Lang.Visible = True
        Else
            txtDestination_Lang.Visible = False
            txtDestination_Lang.Text = ""
        End If
    End Sub

    Private Sub txtZeit_HH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZeit_HH.KeyPress
        ' Only digits and Backspace are allowed, which keeps CInt and CDbl in cmdSend_Click from
        ' seeing letters typed in.
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtZeit_MM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZeit_MM.KeyPress
        If InStr("0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCallsign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCallsign.KeyPress
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDeparture_Lang_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeparture_Lang.KeyPress
        ' Like the airport code filter, but spaces are allowed too, because plain-language place
        ' names may contain them.
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & " " & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDestination_Lang_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDestination_Lang.KeyPress
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & " " & Chr(8), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
