''' <summary>
''' Changes a password kept as a SHA-1 hash of the parent's LocalICAO joined with the password text;
''' Save checks the old entry, matching new entries, a minimum length and a changed value before
''' giving the parent the new hash.
''' </summary>
Public Class frmSettings

    Private xParent As frmMain
    Private cPassword As String

    Friend WriteOnly Property SetParentForm As frmMain
        Set(value As frmMain)
            xParent = value
        End Set
    End Property

    Friend WriteOnly Property OldPasswort As String
        Set(value As String)
            cPassword = value
        End Set
    End Property

    Private Sub cmdAbort_Click(sender As Object, e As EventArgs) Handles cmdAbort.Click
        Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Both properties must be set before Save is clicked, because xParent is dereferenced here
        ' and cPassword is the reference hash.
        If modEncrypt.crypt_sha_1(xParent.LocalICAO & txtOldPW.Text, False) <> cPassword Then
            lblError.Text = "Bisheriges Passwort falsch!"
            Exit Sub
        End If

        If txtNewPW1.Text <> txtNewPW2.Text Then
            lblError.Text = "Neues Passwort nicht identisch!"
            Exit Sub
        End If

        If txtNewPW1.Text.Length < 5 Then
            lblError.Text = "Mindestlänge Passwort: 5 Zeichen!"
            Exit Sub
        End If

        If modEncrypt.crypt_sha_1(xParent.LocalICAO & txtNewPW1.Text, False) = cPassword Then
            lblError.Text = "Bisheriges/neues Passwort identisch!"
            Exit Sub
        End If

        lblError.Text = "OK"
        xParent.NewPW = modEncrypt.crypt_sha_1(xParent.LocalICAO & txtNewPW1.Text, False)
        Close()
    End Sub

End Class
