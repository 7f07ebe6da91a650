''' <summary>
''' Groups PidAudio, TypeAudio and LangAudio as strings; PidAudio starts at "0".
''' </summary>
Public Class structurePidAudio
    Public Property PidAudio As String = "0"
    Public Property TypeAudio As String = ""
    Public Property LangAudio As String = ""
End Class
