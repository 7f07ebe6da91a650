''' <summary>
''' Plain record for one channel entry, with auto-properties that default to zero or an empty string
''' and no validation. sat_key and tp_key share names with the keys in spark_Tp, and service_key and
''' service_type share names with Spark_Fav. The four PID fields are unsigned.
''' </summary>
Public Class Spark_Ch
    Public Property sat_key As Integer = 0
    Public Property tp_key As Integer = 0
    Public Property service_key As Integer = 0
    Public Property service_type As Integer = 0
    Public Property tuner_type_idex As Integer = 0
    Public Property sat_type As String = ""
    Public Property service_id As Integer = 0
    Public Property pmt_pid As UInteger = 0
    Public Property video_pid As UInteger = 0
    Public Property audio_pid As UInteger = 0
    Public Property pcr_pid As UInteger = 0
    Public Property block As Byte = 0
    Public Property bskip As Byte = 0
    Public Property audio_lang As String = ""
    Public Property audio_type As String = ""
    Public Property video_type As String = ""
    Public Property provider As String = ""
    Public Property encrypt As String = ""
    Public Property hd As Byte = 0
    Public Property name As String = ""


End Class
