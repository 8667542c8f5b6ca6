Module modExtensions
    <Runtime.CompilerServices.Extension()>
    Public Function RealContains(cString As String, cContain As String) As Boolean
        If cContain Is Nothing Then Return False
        If cString Is Nothing Then Return False
        If cContain.Length = 0 Then Return False

        Return cString.Contains(cContain)
    End Function
End Module
