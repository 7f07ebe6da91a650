Imports System.Net

Public Class PingTest
    Public Function IsAddressValid(ByVal addrString As String) As Boolean
        ' Non posso pingare 0.0.0.0
        If addrString = "0.0.0.0" Then Return False
        Dim address As IPAddress = Nothing
        ' Any other string TryParse accepts counts as valid, IPv6 included, and no ping is sent.
        Return IPAddress.TryParse(addrString, address)
    End Function
End Class
