''' <summary>
''' Carries header values as independent read/write properties with no validation, conversion or
''' links between them, and each setter stores the given value unchanged. ID and LENGTH are 64-bit
''' Long, OFFSET is a 32-bit Integer, and CRC, Nome and versione are kept as strings rather than
''' parsed numbers. Until assigned, the numeric properties read as zero and the string properties
''' read as Nothing.
''' </summary>
Public Class ALi3612_Header

    Private _ID As Long
    Private _LENGTH As Long
    Private _OFFSET As Integer
    Private _CRC As String
    Private _Nome As String
    Private _versione As String

    Public Property ID() As Long
        Get
            Return _ID
        End Get
        Set(ByVal value As Long)
            _ID = value
        End Set
    End Property
    Public Property LENGTH() As Long
        Get
            Return _LENGTH
        End Get
        Set(ByVal value As Long)
            _LENGTH = value
        End Set
    End Property
    Public Property OFFSET() As Integer
        Get
            Return _OFFSET
        End Get
        Set(ByVal value As Integer)
            _OFFSET = value
        End Set
    End Property
    Public Property CRC() As String
        Get
            Return _CRC
        End Get
        Set(ByVal value As String)
            _CRC = value
        End Set
    End Property
    Public Property Nome() As String
        Get
            Return _Nome
        End Get
        Set(ByVal value As String)
            _Nome = value
        End Set
    End Property
    Public Property versione() As String
        Get
            Return _versione
        End Get
        Set(ByVal value As String)
            _versione = value
        End Set
    End Property
End Class
