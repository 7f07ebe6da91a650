''' <summary>
''' Holds one group entry as a Byte identifier, limited to 0 through 255, and a description string,
''' each read and written freely without checks.
''' </summary>
Public Class ALi3612_GRUPPO_node
    Private _gruppo_id As Byte
    Private _Descr_gruppo As String

    Public Property gruppo_id() As Byte
        Get
            Return _gruppo_id
        End Get
        Set(ByVal value As Byte)
            _gruppo_id = value
        End Set
    End Property
    Public Property Descr_gruppo() As String
        Get
            Return _Descr_gruppo
        End Get
        Set(ByVal value As String)
            _Descr_gruppo = value
        End Set
    End Property

End Class
