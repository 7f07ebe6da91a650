''' <summary>
''' Holds one record of four values, each kept in a private field behind a read-write property that
''' stores and returns it unchanged, with no checks.
''' </summary>
Public Class Statistiche
    Private _gr_id As Integer
    Property gr_id() As Integer
        Get
            Return Me._gr_id
        End Get
        Set(ByVal value As Integer)
            Me._gr_id = value
        End Set
    End Property

    ''' <summary>
    ''' String fields stay Nothing until assigned, while the integer fields start at zero.
    ''' </summary>
    Private _gr_sat As String
    Property gr_sat() As String
        Get
            Return Me._gr_sat
        End Get
        Set(ByVal value As String)
            Me._gr_sat = value
        End Set
    End Property

    Private _gr_descrizione As String
    Property gr_descrizione() As String
        Get
            Return Me._gr_descrizione
        End Get
        Set(ByVal value As String)
            Me._gr_descrizione = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, including negative values, since no range is enforced.
    ''' </summary>
    Private _gr_valore As Integer
    Property gr_valore() As Integer
        Get
            Return Me._gr_valore
        End Get
        Set(ByVal value As Integer)
            Me._gr_valore = value
        End Set
    End Property
End Class
