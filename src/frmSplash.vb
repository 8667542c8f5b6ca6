' Shows a startup window whose status text and panels are driven from outside through DoCommand,
' which the parent form, set via SetParentForm, calls with a command word and a parameter. A timer
' slides a wait picture back and forth while the caller works. The PW command stores an expected
' hash, and the password button compares it with a hash of the parent's LocalICAO joined to the
' typed text; a match sets the parent's PasswortOK flag, as the demo button does without any
' check. SetParentForm has to be set before a password check, demo click or INFO2 command, because
' those use xParent.
Partial Friend Class frmSplash

    Private xParent As frmMain                                                          ' Eigenes Formular

    Friend WriteOnly Property SetParentForm() As frmMain                                ' Eigenes Formular setzen

        Set(value As frmMain)

            xParent = value

        End Set

    End Property

    ''' <summary>
    ''' Expected hash received with the PW command; it stays Nothing until that command arrives.
    ''' </summary>
    Private cPassword As String

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Static keeps the direction across ticks; R moves right and any other value moves left.
        Static cDirection As String = "R"

        If cDirection = "R" Then

            picWait.Left += 3

        Else

            picWait.Left -= 3

        End If

        ' Turns around within 15 pixels of either group edge; at 3 pixels every 25 ms the picture
        ' moves about 120 pixels per second.
        If picWait.Left + picWait.Width + 15 > grpWait.Width Then

            cDirection = "L"

        ElseIf picWait.Left - 15 < 0 Then

            cDirection = "R"

        End If

    End Sub

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblDemo.Text = "Vielen Dank für Ihr Interesse am Flugplan-Manager. Die vorliegende Demo-Version simuliert alle wesentlichen Funktionen der Software." & vbNewLine & vbNewLine & "Bitte besuchen Sie auch unsere Webseite."

        ' Skips the connecting text when the info panel is already visible.
        If Not pnlInfo.Visible Then

            lblInfo.Text = "Verbinde zum Server..."

        End If

        Timer1.Interval = 25
        Timer1.Start()

    End Sub

    Public Sub DoCommand(cCommand As String, cParam As String)

        ' Commands match case-insensitively through ToUpper, and unknown commands do nothing.
        Select Case cCommand.ToUpper

            Case "CLOSE"

                Close()
                Return

            Case "INFO"

                lblInfo.Text = cParam

            Case "PW"

                lblInfo.Text = "Bitte geben Sie Ihr Passwort ein."
                cPassword = cParam

                grpPassword.Enabled = True
                txtPasword.Focus()

            Case "DEMO"

                lblInfo.Text = "Demo-Version"

                pnlDemo.Visible = True
                pnlPassword.Visible = False
                pnlProgress.Visible = False

            Case "INFO2"

                lblInfo.Text = "Programm-Information"

                Dim xVer As FileVersionInfo

                xVer = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
                lblInfoVersion.Text = "Flugplan-Manager Version: " & xVer.FileMajorPart & "." & xVer.FileMinorPart & "." & xVer.FilePrivatePart & vbNewLine &
                                      "Lizenziert für: " & IIf(xParent.LocalICAO = "EDZZ", "DEMO", xParent.LocalICAO) & vbNewLine & vbNewLine &
                                      "Copyright " & Now.Year.ToString & " by skyline-systems Ltd." & vbNewLine &
                                      "Alle Rechte vorbehalten."

                pnlInfo.Visible = True
                pnlPassword.Visible = False
                pnlProgress.Visible = False

        End Select

    End Sub

    Private Sub cmdPassword_Click(sender As Object, e As EventArgs) Handles cmdPassword.Click

        ' Hashes LocalICAO followed by the typed text with crypt_sha_1, passing False, and
        ' compares the result with the hash stored by PW.
        If cPassword = crypt_sha_1(xParent.LocalICAO & txtPasword.Text, False) Then

            ' Both buttons are disabled so the check cannot run again and the window cannot exit
            ' while the parent continues after PasswortOK.
            cmdPassword.Enabled = False
            cmdCancel.Enabled = False

            Me.lblInfo.Text = "Passwort OK, lade Flüge..."

            xParent.PasswortOK = True

        Else

            lblInfo.Text = "Passwort falsch!"
            txtPasword.Text = ""

        End If

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        ' Cancel ends the whole application, not only this form.
        Application.Exit()

    End Sub

    Private Sub cmdDemo_Click(sender As Object, e As EventArgs) Handles cmdDemo.Click

        cmdPassword.Enabled = False
        cmdCancel.Enabled = False

        Me.lblInfo.Text = "Lade Flüge..."

        ' Signals the parent the same way as a correct password, without any hash check.
        xParent.PasswortOK = True

    End Sub

    Private Sub lblDemoLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblDemoLink.LinkClicked

        OpenAddress(New ProcessStartInfo("http://www.fplm-product.example"))

    End Sub

    Private Sub cmdInfo_Click(sender As Object, e As EventArgs) Handles cmdInfo.Click

        ' Closes the form from the info panel that INFO2 shows.
        Me.Close()

    End Sub

    Private Sub lblInfoLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblInfoLink.LinkClicked

        OpenAddress(New ProcessStartInfo("https://www.skyline-systems.example/flugplan-manager/"))

    End Sub

End Class
