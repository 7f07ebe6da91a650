''' <summary>
''' Stores one channel record made of four unsigned 32-bit identifiers (sat_id, tp_id, prog_id and
''' id_gruppo) and a description string. Because they are UInt32, the identifiers cannot hold
''' negative values, and converting a number outside 0 to 4,294,967,295 into one raises an
''' OverflowException under Visual Basic's default checked conversions. Setters keep values as
''' given, and unset identifiers read as zero.
''' </summary>
Public Class ALi3612_PREF_channel
    Private _sat_id As UInt32
    Private _tp_id As UInt32
    Private _prog_id As UInt32
    Private _id_gruppo As UInt32
    Private _Descr_channel As String

    Public Property sat_id() As UInt32
        Get
            Return _sat_id
        End Get
        Set(ByVal value As UInt32)
            _sat_id = value
        End Set
    End Property
    Public Property tp_id() As UInt32
        Get
            Return _tp_id
        End Get
        Set(ByVal value As UInt32)
            _tp_id = value
        End Set
    End Property
    Public Property prog_id() As UInt32
        Get
            Return _prog_id
        End Get
        Set(ByVal value As UInt32)
            _prog_id = value
        End Set
    End Property
    Public Property id_gruppo() As UInt32
        Get
            Return _id_gruppo
        End Get
        Set(ByVal value As UInt32)
            _id_gruppo = value
        End Set
    End Property
    Public Property Descr_channel() As String
        Get
            Return _Descr_channel
        End Get
        Set(ByVal value As String)
            _Descr_channel = value
        End Set
    End Property
End Class
