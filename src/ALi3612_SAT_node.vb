''' <summary>
''' Holds one satellite entry as a mutable record of private fields, each exposed through a plain
''' get/set property that stores and returns the value unchanged. After the identifying fields come
''' two settings groups with identical type layouts: the unsuffixed fields and the fields ending in
''' _2, the second mirroring the first field for field. Nothing links the two groups, so changing
''' one leaves the other as it was. No member validates or range-checks. Numeric fields start at 0
''' and sat_name starts at Nothing.
''' </summary>
Public Class ALi3612_SAT_node
    ''' <summary>
    ''' sat_id is UInteger like sat_id in the program and transponder records, while the other
    ''' identifying fields here are UShort.
    ''' </summary>
    Private _sat_id As UInteger
    Private _sat_orbit As UShort
    Private _selected_flag As UShort
    ''' <summary>
    ''' Unlike ALi3612_PROG_node, tuner1_valid and tuner2_valid are UShort here. Program-record
    ''' values above 65535 do not fit, and a checked conversion throws OverflowException.
    ''' </summary>
    Private _tuner1_valid As UShort
    Private _tuner2_valid As UShort
    Private _reserve_1 As UShort
    ''' <summary>
    ''' Byte fields hold 0 to 255. Assigning a wider value of 256 or more raises OverflowException
    ''' in a checked conversion, so callers filling these from Integer data must range-check first.
    ''' </summary>
    Private _lnb_power As Byte
    Private _lnb_type As Byte
    Private _pol As Byte
    Private _k22 As Byte
    Private _v12 As Byte
    Private _toneburst As Byte
    ''' <summary>
    ''' The padding names do not line up between the groups. reserve_2 corresponds to reserve_1_2 in
    ''' the second group and reserve_3 corresponds to reserve_2_2, while reserve_1 belongs to the
    ''' identifying fields and has no counterpart.
    ''' </summary>
    Private _reserve_2 As Byte
    ''' <summary>
    ''' lnb_low and lnb_high are UShort, so each is limited to 65535. The class does not require
    ''' lnb_low to be less than or equal to lnb_high.
    ''' </summary>
    Private _lnb_low As UShort
    Private _lnb_high As UShort
    Private _DiSEqC_type As Byte
    Private _DiSEqC_port As Byte
    Private _DiSEqC11_type As Byte
    Private _DiSEqC11_port As Byte
    Private _positioner_type As UShort
    Private _position As UShort
    Private _reserve_3 As UShort
    ''' <summary>
    ''' The second group starts here and repeats the first in the same order and types: seven Byte
    ''' fields, two UShort fields, four Byte fields, then three UShort fields. Code copying one
    ''' group to the other can pair fields by position.
    ''' </summary>
    Private _lnb_power_2 As Byte
    Private _lnb_type_2 As Byte
    Private _pol_2 As Byte
    Private _k22_2 As Byte
    Private _v12_2 As Byte
    Private _toneburst_2 As Byte
    Private _reserve_1_2 As Byte
    Private _lnb_low_2 As UShort
    Private _lnb_high_2 As UShort
    Private _DiSEqC_type_2 As Byte
    Private _DiSEqC_port_2 As Byte
    Private _DiSEqC11_type_2 As Byte
    Private _DiSEqC11_port_2 As Byte
    Private _positioner_type_2 As UShort
    Private _position_2 As UShort
    Private _reserve_2_2 As UShort
    ''' <summary>
    ''' name_len is a separate UShort and is not updated when sat_name changes. For example, setting
    ''' sat_name to a 10-character string keeps whatever name_len held before.
    ''' </summary>
    Private _name_len As UShort
    Private _sat_name As String

    Public Property sat_id() As UInteger
        Get
            Return _sat_id
        End Get
        Set(ByVal Value As UInteger)
            _sat_id = Value
        End Set
    End Property

    Public Property sat_orbit() As UShort
        Get
            Return _sat_orbit
        End Get
        Set(ByVal Value As UShort)
            _sat_orbit = Value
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

    Public Property tuner1_valid() As UShort
        Get
            Return _tuner1_valid
        End Get
        Set(ByVal Value As UShort)
            _tuner1_valid = Value
        End Set
    End Property

    Public Property tuner2_valid() As UShort
        Get
            Return _tuner2_valid
        End Get
        Set(ByVal Value As UShort)
            _tuner2_valid = Value
        End Set
    End Property

    Public Property reserve_1() As UShort
        Get
            Return _reserve_1
        End Get
        Set(ByVal Value As UShort)
            _reserve_1 = Value
        End Set
    End Property

    Public Property lnb_power() As Byte
        Get
            Return _lnb_power
        End Get
        Set(ByVal Value As Byte)
            _lnb_power = Value
        End Set
    End Property

    Public Property lnb_type() As Byte
        Get
            Return _lnb_type
        End Get
        Set(ByVal Value As Byte)
            _lnb_type = Value
        End Set
    End Property

    Public Property pol() As Byte
        Get
            Return _pol
        End Get
        Set(ByVal Value As Byte)
            _pol = Value
        End Set
    End Property

    Public Property k22() As Byte
        Get
            Return _k22
        End Get
        Set(ByVal Value As Byte)
            _k22 = Value
        End Set
    End Property

    Public Property v12() As Byte
        Get
            Return _v12
        End Get
        Set(ByVal Value As Byte)
            _v12 = Value
        End Set
    End Property

    Public Property toneburst() As Byte
        Get
            Return _toneburst
        End Get
        Set(ByVal Value As Byte)
            _toneburst = Value
        End Set
    End Property

    Public Property reserve_2() As Byte
        Get
            Return _reserve_2
        End Get
        Set(ByVal Value As Byte)
            _reserve_2 = Value
        End Set
    End Property

    Public Property lnb_low() As UShort
        Get
            Return _lnb_low
        End Get
        Set(ByVal Value As UShort)
            _lnb_low = Value
        End Set
    End Property

    Public Property lnb_high() As UShort
        Get
            Return _lnb_high
        End Get
        Set(ByVal Value As UShort)
            _lnb_high = Value
        End Set
    End Property

    Public Property DiSEqC_type() As Byte
        Get
            Return _DiSEqC_type
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC_type = Value
        End Set
    End Property

    Public Property DiSEqC_port() As Byte
        Get
            Return _DiSEqC_port
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC_port = Value
        End Set
    End Property

    Public Property DiSEqC11_type() As Byte
        Get
            Return _DiSEqC11_type
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC11_type = Value
        End Set
    End Property

    Public Property DiSEqC11_port() As Byte
        Get
            Return _DiSEqC11_port
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC11_port = Value
        End Set
    End Property

    Public Property positioner_type() As UShort
        Get
            Return _positioner_type
        End Get
        Set(ByVal Value As UShort)
            _positioner_type = Value
        End Set
    End Property

    Public Property position() As UShort
        Get
            Return _position
        End Get
        Set(ByVal Value As UShort)
            _position = Value
        End Set
    End Property

    Public Property reserve_3() As UShort
        Get
            Return _reserve_3
        End Get
        Set(ByVal Value As UShort)
            _reserve_3 = Value
        End Set
    End Property

    Public Property lnb_power_2() As Byte
        Get
            Return _lnb_power_2
        End Get
        Set(ByVal Value As Byte)
            _lnb_power_2 = Value
        End Set
    End Property

    Public Property lnb_type_2() As Byte
        Get
            Return _lnb_type_2
        End Get
        Set(ByVal Value As Byte)
            _lnb_type_2 = Value
        End Set
    End Property

    Public Property pol_2() As Byte
        Get
            Return _pol_2
        End Get
        Set(ByVal Value As Byte)
            _pol_2 = Value
        End Set
    End Property

    Public Property k22_2() As Byte
        Get
            Return _k22_2
        End Get
        Set(ByVal Value As Byte)
            _k22_2 = Value
        End Set
    End Property

    Public Property v12_2() As Byte
        Get
            Return _v12_2
        End Get
        Set(ByVal Value As Byte)
            _v12_2 = Value
        End Set
    End Property

    Public Property toneburst_2() As Byte
        Get
            Return _toneburst_2
        End Get
        Set(ByVal Value As Byte)
            _toneburst_2 = Value
        End Set
    End Property

    Public Property reserve_1_2() As Byte
        Get
            Return _reserve_1_2
        End Get
        Set(ByVal Value As Byte)
            _reserve_1_2 = Value
        End Set
    End Property

    Public Property lnb_low_2() As UShort
        Get
            Return _lnb_low_2
        End Get
        Set(ByVal Value As UShort)
            _lnb_low_2 = Value
        End Set
    End Property

    Public Property lnb_high_2() As UShort
        Get
            Return _lnb_high_2
        End Get
        Set(ByVal Value As UShort)
            _lnb_high_2 = Value
        End Set
    End Property

    Public Property DiSEqC_type_2() As Byte
        Get
            Return _DiSEqC_type_2
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC_type_2 = Value
        End Set
    End Property

    Public Property DiSEqC_port_2() As Byte
        Get
            Return _DiSEqC_port_2
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC_port_2 = Value
        End Set
    End Property

    Public Property DiSEqC11_type_2() As Byte
        Get
            Return _DiSEqC11_type_2
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC11_type_2 = Value
        End Set
    End Property

    Public Property DiSEqC11_port_2() As Byte
        Get
            Return _DiSEqC11_port_2
        End Get
        Set(ByVal Value As Byte)
            _DiSEqC11_port_2 = Value
        End Set
    End Property

    Public Property positioner_type_2() As UShort
        Get
            Return _positioner_type_2
        End Get
        Set(ByVal Value As UShort)
            _positioner_type_2 = Value
        End Set
    End Property

    Public Property position_2() As UShort
        Get
            Return _position_2
        End Get
        Set(ByVal Value As UShort)
            _position_2 = Value
        End Set
    End Property

    Public Property reserve_2_2() As UShort
        Get
            Return _reserve_2_2
        End Get
        Set(ByVal Value As UShort)
            _reserve_2_2 = Value
        End Set
    End Property

    Public Property name_len() As UShort
        Get
            Return _name_len
        End Get
        Set(ByVal Value As UShort)
            _name_len = Value
        End Set
    End Property

    Public Property sat_name() As String
        Get
            Return _sat_name
        End Get
        Set(ByVal Value As String)
            _sat_name = Value
        End Set
    End Property
End Class
