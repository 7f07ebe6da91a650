''' <summary>
''' Plain record for one transponder, identified by tp_key and linked by sat_key. Its fields default
''' to zero or an empty string, and nothing validates them.
''' </summary>
Public Class spark_Tp

    Public Property tp_key As Integer = 0
    Public Property sat_key As Integer = 0
    Public Property transport_stream_id As Integer = 0
    Public Property original_network_id As Integer = 0
    Public Property frequency As Integer = 0
    Public Property symbol_rate As Integer = 0
    Public Property fec As String = ""
    Public Property modulation_mode As String = ""
    Public Property polarization As String = ""
    Public Property band As String = ""
    Public Property channel_no As Integer = 0
End Class
