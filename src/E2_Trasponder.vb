''' <summary>
''' Holds one transponder as a mutable record with plain get/set properties. Unlike the ALi3612
''' classes, every field has an initializer, so a new instance starts in a known state: Integer
''' fields at -1, String fields at String.Empty and id at 0. This lets readers tell Integer fields
''' that were never assigned from ones set to 0. The setters store any value unchanged, including -1
''' and Nothing.
''' </summary>
Public Class E2_Trasponder
    ''' <summary>
    ''' id is UInteger and starts at 0, so an id of 0 cannot be told apart from an id that was never
    ''' assigned.
    ''' </summary>
    Private _id As UInteger = 0
    ''' <summary>
    ''' An unassigned NameSpaces or StandardDVB reads as String.Empty rather than Nothing. The
    ''' setter still accepts Nothing, after which the getter returns Nothing.
    ''' </summary>
    Private _NameSpaces As String = String.Empty
    ''' <summary>
    ''' Because every Integer field starts at -1, explicitly assigning -1 looks the same as never
    ''' assigning. Code that needs -1 as a real value must track that elsewhere.
    ''' </summary>
    Private _TID As Integer = -1
    Private _NID As Integer = -1
    Private _StandardDVB As String = String.Empty
    ''' <summary>
    ''' These fields are signed Integer, where the ALi3612 transponder record uses unsigned types.
    ''' Converting the initial -1 to UInteger or UShort raises OverflowException in a checked
    ''' conversion, so a caller copying across must handle -1 first.
    ''' </summary>
    Private _frequency As Integer = -1
    Private _SymRate As Integer = -1
    Private _Polarization As Integer = -1
    Private _FEC As Integer = -1
    Private _satPos As Integer = -1
    Private _Inversion As Integer = -1
    Private _StandardTrasm As Integer = -1
    Private _TrasponderFlag As Integer = -1
    Private _Modulation As Integer = -1
    Private _RollOff As Integer = -1
    Private _pilot As Integer = -1

    Public Property id() As UInteger
        Get
            Return _id
        End Get
        Set(ByVal value As UInteger)
            _id = value
        End Set
    End Property

    Public Property NameSpaces() As String
        Get
            Return _NameSpaces
        End Get
        Set(ByVal value As String)
            _NameSpaces = value
        End Set
    End Property

    Public Property TID() As Integer
        Get
            Return _TID
        End Get
        Set(ByVal value As Integer)
            _TID = value
        End Set
    End Property

    Public Property NID() As Integer
        Get
            Return _NID
        End Get
        Set(ByVal value As Integer)
            _NID = value
        End Set
    End Property

    Public Property StandardDVB() As String
        Get
            Return _StandardDVB
        End Get
        Set(ByVal value As String)
            _StandardDVB = value
        End Set
    End Property

    Public Property frequency() As Integer
        Get
            Return _frequency
        End Get
        Set(ByVal value As Integer)
            _frequency = value
        End Set
    End Property

    Public Property SymRate() As Integer
        Get
            Return _SymRate
        End Get
        Set(ByVal value As Integer)
            _SymRate = value
        End Set
    End Property

    Public Property Polarization() As Integer
        Get
            Return _Polarization
        End Get
        Set(ByVal value As Integer)
            _Polarization = value
        End Set
    End Property

    Public Property FEC() As Integer
        Get
            Return _FEC
        End Get
        Set(ByVal value As Integer)
            _FEC = value
        End Set
    End Property

    Public Property satPos() As Integer
        Get
            Return _satPos
        End Get
        Set(ByVal value As Integer)
            _satPos = value
        End Set
    End Property

    Public Property Inversion() As Integer
        Get
            Return _Inversion
        End Get
        Set(ByVal value As Integer)
            _Inversion = value
        End Set
    End Property

    Public Property StandardTrasm() As Integer
        Get
            Return _StandardTrasm
        End Get
        Set(ByVal value As Integer)
            _StandardTrasm = value
        End Set
    End Property

    Public Property TrasponderFlag() As Integer
        Get
            Return _TrasponderFlag
        End Get
        Set(ByVal value As Integer)
            _TrasponderFlag = value
        End Set
    End Property

    Public Property Modulation() As Integer
        Get
            Return _Modulation
        End Get
        Set(ByVal value As Integer)
            _Modulation = value
        End Set
    End Property

    Public Property RollOff() As Integer
        Get
            Return _RollOff
        End Get
        Set(ByVal value As Integer)
            _RollOff = value
        End Set
    End Property

    Public Property pilot() As Integer
        Get
            Return _pilot
        End Get
        Set(ByVal value As Integer)
            _pilot = value
        End Set
    End Property

End Class
