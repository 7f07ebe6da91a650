''' <summary>
''' Una voce di una lista IPTV (.m3u) importata: nome del canale e indirizzo del flusso.
''' </summary>
Public Class canaleIPTV
    Public Property nomeCanaleIPTV As String = ""
    Public Property URLCanaleIPTV As String = ""
End Class
