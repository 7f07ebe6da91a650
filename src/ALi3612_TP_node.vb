''' <summary>
''' Holds one transponder entry as a mutable record. Each private field has a public property that
''' returns it and stores new values unchanged, with no validation, events or links between fields.
''' Numeric fields start at 0 until assigned. sat_id and tp_id share the UInteger type of the
''' matching fields in the program and satellite records, so callers can match them without
''' conversion.
''' </summary>
Public Class ALi3612_TP_node
    Private _sat_id As UInteger
    Private _tp_id As UInteger
    ''' <summary>
    ''' frq is UInteger while sym is UShort, so sym cannot hold a value above 65535, and a checked
    ''' assignment from a wider type throws OverflowException.
    ''' </summary>
    Private _frq As UInteger
    Private _sym As UShort
    ''' <summary>
    ''' pol is UShort here but Byte in ALi3612_SAT_node. Values from 256 to 65535 fit here but
    ''' overflow in a checked conversion to that field.
    ''' </summary>
    Private _pol As UShort
    Private _FEC_inner As UShort
    Private _universal_22k_option As UShort
    Private _Big5_indicator As UShort
    Private _inverse As UShort
    Private _band_type As UShort
    Private _ft_type As UShort
    Private _tp_t2_s2 As UShort
    Private _selected_flag As UShort
    Private _reserved1 As UShort
    ''' <summary>
    ''' These four fields are UInteger, wider than the UShort settings around them. Values above
    ''' 65535 are kept here, and converting them to UShort elsewhere would overflow.
    ''' </summary>
    Private _guard_interval As UInteger
    Private _FFT As UInteger
    Private _modulation As UInteger
    Private _bandwidth As UInteger
    ''' <summary>
    ''' sdt_ver, pat_ver and nit_ver are independent UShort values, and the class neither compares
    ''' nor orders them.
    ''' </summary>
    Private _sdt_ver As UShort
    Private _pat_ver As UShort
    Private _nit_ver As UShort
    Private _reserved3 As UShort
    Private _preset_flag As UShort
    Private _usage_status As UShort
    ''' <summary>
    ''' nit_pid accepts the whole UShort range, 0 to 65535, with no narrower bound enforced.
    ''' </summary>
    Private _nit_pid As UShort
    ''' <summary>
    ''' t_s_id and network_id are UInteger, unlike nit_pid above, and accept any value from 0 to
    ''' 4294967295.
    ''' </summary>
    Private _t_s_id As UInteger
    Private _network_id As UInteger

    Public Property sat_id() As UInteger
        Get
            Return _sat_id
        End Get
        Set(ByVal Value As UInteger)
            _sat_id = Value
        End Set
    End Property

    Public Property tp_id() As UInteger
        Get
            Return _tp_id
        End Get
        Set(ByVal Value As UInteger)
            _tp_id = Value
        End Set
    End Property

    Public Property frq() As UInteger
        Get
            Return _frq
        End Get
        Set(ByVal Value As UInteger)
            _frq = Value
        End Set
    End Property

    Public Property sym() As UShort
        Get
            Return _sym
        End Get
        Set(ByVal Value As UShort)
            _sym = Value
        End Set
    End Property

    Public Property pol() As UShort
        Get
            Return _pol
        End Get
        Set(ByVal Value As UShort)
            _pol = Value
        End Set
    End Property

    Public Property FEC_inner() As UShort
        Get
            Return _FEC_inner
        End Get
        Set(ByVal Value As UShort)
            _FEC_inner = Value
        End Set
    End Property

    Public Property universal_22k_option() As UShort
        Get
            Return _universal_22k_option
        End Get
        Set(ByVal Value As UShort)
            _universal_22k_option = Value
        End Set
    End Property

    Public Property Big5_indicator() As UShort
        Get
            Return _Big5_indicator
        End Get
        Set(ByVal Value As UShort)
            _Big5_indicator = Value
        End Set
    End Property

    Public Property inverse() As UShort
        Get
            Return _inverse
        End Get
        Set(ByVal Value As UShort)
            _inverse = Value
        End Set
    End Property

    Public Property band_type() As UShort
        Get
            Return _band_type
        End Get
        Set(ByVal Value As UShort)
            _band_type = Value
        End Set
    End Property

    Public Property ft_type() As UShort
        Get
            Return _ft_type
        End Get
        Set(ByVal Value As UShort)
            _ft_type = Value
        End Set
    End Property

    Public Property tp_t2_s2() As UShort
        Get
            Return _tp_t2_s2
        End Get
        Set(ByVal Value As UShort)
            _tp_t2_s2 = Value
        End Set
    End Property

    Public Property selected_flag() As UShort
        Get
            Return _selected_flag
        End Get
        Set(ByVal Value As UShort)
            _selected_flag = Value
        End Set
    End Property

    Public Property reserved1() As UShort
        Get
            Return _reserved1
        End Get
        Set(ByVal Value As UShort)
            _reserved1 = Value
        End Set
    End Property

    Public Property guard_interval() As UInteger
        Get
            Return _guard_interval
        End Get
        Set(ByVal Value As UInteger)
            _guard_interval = Value
        End Set
    End Property

    Public Property FFT() As UInteger
        Get
            Return _FFT
        End Get
        Set(ByVal Value As UInteger)
            _FFT = Value
        End Set
    End Property

    Public Property modulation() As UInteger
        Get
            Return _modulation
        End Get
        Set(ByVal Value As UInteger)
            _modulation = Value
        End Set
    End Property

    Public Property bandwidth() As UInteger
        Get
            Return _bandwidth
        End Get
        Set(ByVal Value As UInteger)
            _bandwidth = Value
        End Set
    End Property

    Public Property sdt_ver() As UShort
        Get
            Return _sdt_ver
        End Get
        Set(ByVal Value As UShort)
            _sdt_ver = Value
        End Set
    End Property

    Public Property pat_ver() As UShort
        Get
            Return _pat_ver
        End Get
        Set(ByVal Value As UShort)
            _pat_ver = Value
        End Set
    End Property

    Public Property nit_ver() As UShort
        Get
            Return _nit_ver
        End Get
        Set(ByVal Value As UShort)
            _nit_ver = Value
        End Set
    End Property

    Public Property reserved3() As UShort
        Get
            Return _reserved3
        End Get
        Set(ByVal Value As UShort)
            _reserved3 = Value
        End Set
    End Property

    Public Property preset_flag() As UShort
        Get
            Return _preset_flag
        End Get
        Set(ByVal Value As UShort)
            _preset_flag = Value
        End Set
    End Property

    Public Property usage_status() As UShort
        Get
            Return _usage_status
        End Get
        Set(ByVal Value As UShort)
            _usage_status = Value
        End Set
    End Property

    Public Property nit_pid() As UShort
        Get
            Return _nit_pid
        End Get
        Set(ByVal Value As UShort)
            _nit_pid = Value
        End Set
    End Property

    Public Property t_s_id() As UInteger
        Get
            Return _t_s_id
        End Get
        Set(ByVal Value As UInteger)
            _t_s_id = Value
        End Set
    End Property

    Public Property network_id() As UInteger
        Get
            Return _network_id
        End Get
        Set(ByVal Value As UInteger)
            _network_id = Value
        End Set
    End Property

End Class
