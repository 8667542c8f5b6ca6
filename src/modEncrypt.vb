Imports System.Security.Cryptography

Module modEncrypt
    ''' <summary>
    ''' SHA-1 hash of the text (UTF-8) as a hex string, upper case when bUpperCase is set. The
    ''' server stores the password in this form.
    ''' </summary>
    Public Function crypt_sha_1(ByVal cText As String, ByVal bUpperCase As Boolean) As String
        Dim cHash As String = ""
        Using oSHA1 As SHA1 = SHA1.Create()
            For Each nByte As Byte In oSHA1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(cText))
                cHash &= nByte.ToString(IIf(bUpperCase, "X2", "x2"))
            Next
        End Using
        Return cHash
    End Function
End Module
