''' <summary>
''' Plain record for a favourite entry, carrying Spark_Ch's service_key and service_type fields.
''' </summary>
Public Class Spark_Fav
    Public Property name As String = ""
    Public Property block As Byte = 0
    Public Property service_key As Integer = 0
    Public Property service_type As Integer = 0
End Class
