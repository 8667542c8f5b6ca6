Module modExtensions
    <Runtime.CompilerServices.Extension()>
    Public Function RealContains(cString As String, cContain As String) As Boolean
        If cContain Is Nothing Then Return False
        If cString Is Nothing Then Return False
        If cContain.Length = 0 Then Return False

        Return cString.Contains(cContain)
    End Function

    ''' <summary>
    ''' Opens an address with the system's handler. Where the runtime's shell execute fails to
    ''' start it (Mono on Linux throws although xdg-open is there), xdg-open gets the address.
    ''' </summary>
    Public Sub OpenAddress(ByVal startInfo As ProcessStartInfo)
        Try
            Process.Start(startInfo)
        Catch ex As System.ComponentModel.Win32Exception
            Process.Start("xdg-open", startInfo.FileName)
        End Try
    End Sub
End Module
