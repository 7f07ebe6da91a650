''' <summary>
''' Holds one program entry as a flat, mutable record. Each private field is paired with a public
''' property of the same name and type: the getter returns the field and the setter stores the value
''' unchanged. No member validates, converts, raises events or touches another field, so properties
''' can be assigned in any order and a partly filled instance is never rejected. Numeric fields
''' start at 0 and String fields start as Nothing until assigned. The code that fills and reads the
''' object must keep any relation between fields, such as a count and the string it describes.
''' </summary>
Public Class ALi3612_PROG_node
    ''' <summary>
    ''' sat_id and tp_id are UInteger, the same type as sat_id and tp_id in ALi3612_TP_node and
    ''' sat_id in ALi3612_SAT_node, so values copy between the records without conversion. Nothing
    ''' here checks that a matching satellite or transponder record exists.
    ''' </summary>
    Private _sat_id As UInteger
    Private _tp_id As UInteger
    Private _prog_id As UInteger
    Private _level As UInteger
    ''' <summary>
    ''' Flag-like fields such as this one are full UInteger values, not Boolean. Any number from 0
    ''' to 4294967295 is stored as given, so code that treats them as on/off has to decide how to
    ''' read values other than 0 and 1.
    ''' </summary>
    Private _preset_flag As UInteger
    Private _av_flag As UInteger
    Private _ca_mode As UInteger
    Private _video_pid As UInteger
    Private _pcr_pid As UInteger
    Private _prog_number As UInteger
    Private _pmt_pid As UInteger
    ''' <summary>
    ''' tuner1_valid and tuner2_valid are UInteger here but UShort in ALi3612_SAT_node. Copying a
    ''' value above 65535 from this class into that one raises OverflowException in a checked
    ''' conversion.
    ''' </summary>
    Private _tuner1_valid As UInteger
    Private _tuner2_valid As UInteger
    Private _h264_flag As UInteger
    Private _fav_grp As UInteger
    Private _pmt_version As UInteger
    Private _service_type As UInteger
    Private _audio_channel As UInteger
    Private _audio_select As UInteger
    Private _user_modified_flag As UInteger
    Private _lock_flag As UInteger
    Private _skip_flag As UInteger
    Private _audio_volume As UInteger
    Private _mpeg4_flag As UInteger
    Private _nvod_srch_flag As UInteger
    Private _signal_type As UInteger
    Private _hd_flag As UInteger
    Private _mheg5_exist As UInteger
    Private _LCN_true As UInteger
    ''' <summary>
    ''' From here to _country the fields narrow to UShort, range 0 to 65535. Assigning a larger
    ''' Integer or UInteger raises OverflowException unless integer overflow checks are turned off,
    ''' so code that fills these from wider values must range-check first.
    ''' </summary>
    Private _LCN As UShort
    Private _fscan_flg As UShort
    Private _reserved As UShort
    Private _country As UShort
    Private _provider_lock As UInteger
    Private _subtitle_pid As UInteger
    Private _teletext_pid As UInteger
    Private _cur_audio As UInteger
    ''' <summary>
    ''' Each String field below sits next to a UShort count or length, and the class never keeps a
    ''' pair in step. A count may disagree with the string it accompanies, and no member reports the
    ''' mismatch.
    ''' </summary>
    Private _cas_count As UShort
    Private _cas_sysid As String
    Private _sconosciuto_count As UShort
    Private _sconosciuto As String
    Private _audio_count As UShort
    ''' <summary>
    ''' audio_pid, audio_lang and audio_type each hold all audio entries in one string, next to a
    ''' single audio_count. The code that sets them decides how several entries share one string,
    ''' and nothing checks that the three strings describe the same number of entries.
    ''' </summary>
    Private _audio_pid As String
    Private _audio_lang As String
    Private _audio_type As String
    Private _name_len As UShort
    Private _service_name As String
    Private _provider_name_len As UShort
    Private _service_provider_name As String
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

    Public Property prog_id() As UInteger
        Get
            Return _prog_id
        End Get
        Set(ByVal Value As UInteger)
            _prog_id = Value
        End Set
    End Property

    Public Property level() As UInteger
        Get
            Return _level
        End Get
        Set(ByVal Value As UInteger)
            _level = Value
        End Set
    End Property

    Public Property preset_flag() As UInteger
        Get
            Return _preset_flag
        End Get
        Set(ByVal Value As UInteger)
            _preset_flag = Value
        End Set
    End Property

    Public Property av_flag() As UInteger
        Get
            Return _av_flag
        End Get
        Set(ByVal Value As UInteger)
            _av_flag = Value
        End Set
    End Property

    Public Property ca_mode() As UInteger
        Get
            Return _ca_mode
        End Get
        Set(ByVal Value As UInteger)
            _ca_mode = Value
        End Set
    End Property

    Public Property video_pid() As UInteger
        Get
            Return _video_pid
        End Get
        Set(ByVal Value As UInteger)
            _video_pid = Value
        End Set
    End Property

    Public Property pcr_pid() As UInteger
        Get
            Return _pcr_pid
        End Get
        Set(ByVal Value As UInteger)
            _pcr_pid = Value
        End Set
    End Property

    Public Property prog_number() As UInteger
        Get
            Return _prog_number
        End Get
        Set(ByVal Value As UInteger)
            _prog_number = Value
        End Set
    End Property

    Public Property pmt_pid() As UInteger
        Get
            Return _pmt_pid
        End Get
        Set(ByVal Value As UInteger)
            _pmt_pid = Value
        End Set
    End Property

    Public Property tuner1_valid() As UInteger
        Get
            Return _tuner1_valid
        End Get
        Set(ByVal Value As UInteger)
            _tuner1_valid = Value
        End Set
    End Property

    Public Property tuner2_valid() As UInteger
        Get
            Return _tuner2_valid
        End Get
        Set(ByVal Value As UInteger)
            _tuner2_valid = Value
        End Set
    End Property

    Public Property h264_flag() As UInteger
        Get
            Return _h264_flag
        End Get
        Set(ByVal Value As UInteger)
            _h264_flag = Value
        End Set
    End Property

    Public Property fav_grp() As UInteger
        Get
            Return _fav_grp
        End Get
        Set(ByVal Value As UInteger)
            _fav_grp = Value
        End Set
    End Property

    Public Property pmt_version() As UInteger
        Get
            Return _pmt_version
        End Get
        Set(ByVal Value As UInteger)
            _pmt_version = Value
        End Set
    End Property

    Public Property service_type() As UInteger
        Get
            Return _service_type
        End Get
        Set(ByVal Value As UInteger)
            _service_type = Value
        End Set
    End Property

    Public Property audio_channel() As UInteger
        Get
            Return _audio_channel
        End Get
        Set(ByVal Value As UInteger)
            _audio_channel = Value
        End Set
    End Property

    Public Property audio_select() As UInteger
        Get
            Return _audio_select
        End Get
        Set(ByVal Value As UInteger)
            _audio_select = Value
        End Set
    End Property

    Public Property user_modified_flag() As UInteger
        Get
            Return _user_modified_flag
        End Get
        Set(ByVal Value As UInteger)
            _user_modified_flag = Value
        End Set
    End Property

    Public Property lock_flag() As UInteger
        Get
            Return _lock_flag
        End Get
        Set(ByVal Value As UInteger)
            _lock_flag = Value
        End Set
    End Property

    Public Property skip_flag() As UInteger
        Get
            Return _skip_flag
        End Get
        Set(ByVal Value As UInteger)
            _skip_flag = Value
        End Set
    End Property

    Public Property audio_volume() As UInteger
        Get
            Return _audio_volume
        End Get
        Set(ByVal Value As UInteger)
            _audio_volume = Value
        End Set
    End Property

    Public Property mpeg4_flag() As UInteger
        Get
            Return _mpeg4_flag
        End Get
        Set(ByVal Value As UInteger)
            _mpeg4_flag = Value
        End Set
    End Property

    Public Property nvod_srch_flag() As UInteger
        Get
            Return _nvod_srch_flag
        End Get
        Set(ByVal Value As UInteger)
            _nvod_srch_flag = Value
        End Set
    End Property

    Public Property signal_type() As UInteger
        Get
            Return _signal_type
        End Get
        Set(ByVal Value As UInteger)
            _signal_type = Value
        End Set
    End Property

    Public Property hd_flag() As UInteger
        Get
            Return _hd_flag
        End Get
        Set(ByVal Value As UInteger)
            _hd_flag = Value
        End Set
    End Property

    Public Property mheg5_exist() As UInteger
        Get
            Return _mheg5_exist
        End Get
        Set(ByVal Value As UInteger)
            _mheg5_exist = Value
        End Set
    End Property

    Public Property LCN_true() As UInteger
        Get
            Return _LCN_true
        End Get
        Set(ByVal Value As UInteger)
            _LCN_true = Value
        End Set
    End Property

    Public Property LCN() As UShort
        Get
            Return _LCN
        End Get
        Set(ByVal Value As UShort)
            _LCN = Value
        End Set
    End Property

    Public Property fscan_flg() As UShort
        Get
            Return _fscan_flg
        End Get
        Set(ByVal Value As UShort)
            _fscan_flg = Value
        End Set
    End Property

    ''' <summary>
    ''' reserved is stored and returned like any other field, and the class gives it no meaning of
    ''' its own.
    ''' </summary>
    Public Property reserved() As UShort
        Get
            Return _reserved
        End Get
        Set(ByVal Value As UShort)
            _reserved = Value
        End Set
    End Property

    Public Property country() As UShort
        Get
            Return _country
        End Get
        Set(ByVal Value As UShort)
            _country = Value
        End Set
    End Property

    Public Property provider_lock() As UInteger
        Get
            Return _provider_lock
        End Get
        Set(ByVal Value As UInteger)
            _provider_lock = Value
        End Set
    End Property

    Public Property subtitle_pid() As UInteger
        Get
            Return _subtitle_pid
        End Get
        Set(ByVal Value As UInteger)
            _subtitle_pid = Value
        End Set
    End Property

    Public Property teletext_pid() As UInteger
        Get
            Return _teletext_pid
        End Get
        Set(ByVal Value As UInteger)
            _teletext_pid = Value
        End Set
    End Property

    ''' <summary>
    ''' cur_audio is a UInteger with no link in code to audio_count, so nothing stops it from being
    ''' equal to or larger than the stored count.
    ''' </summary>
    Public Property cur_audio() As UInteger
        Get
            Return _cur_audio
        End Get
        Set(ByVal Value As UInteger)
            _cur_audio = Value
        End Set
    End Property

    Public Property cas_count() As UShort
        Get
            Return _cas_count
        End Get
        Set(ByVal Value As UShort)
            _cas_count = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting cas_sysid leaves cas_count unchanged. A caller replacing this value must set both
    ''' properties, in either order, before anything relies on them agreeing.
    ''' </summary>
    Public Property cas_sysid() As String
        Get
            Return _cas_sysid
        End Get
        Set(ByVal Value As String)
            _cas_sysid = Value
        End Set
    End Property

    Public Property sconosciuto_count() As UShort
        Get
            Return _sconosciuto_count
        End Get
        Set(ByVal Value As UShort)
            _sconosciuto_count = Value
        End Set
    End Property

    Public Property sconosciuto() As String
        Get
            Return _sconosciuto
        End Get
        Set(ByVal Value As String)
            _sconosciuto = Value
        End Set
    End Property

    ''' <summary>
    ''' audio_count is not derived from the audio strings. For example, assigning 3 here while
    ''' audio_pid holds two entries leaves both values exactly as stored.
    ''' </summary>
    Public Property audio_count() As UShort
        Get
            Return _audio_count
        End Get
        Set(ByVal Value As UShort)
            _audio_count = Value
        End Set
    End Property

    Public Property audio_pid() As String
        Get
            Return _audio_pid
        End Get
        Set(ByVal Value As String)
            _audio_pid = Value
        End Set
    End Property

    Public Property audio_lang() As String
        Get
            Return _audio_lang
        End Get
        Set(ByVal Value As String)
            _audio_lang = Value
        End Set
    End Property

    Public Property audio_type() As String
        Get
            Return _audio_type
        End Get
        Set(ByVal Value As String)
            _audio_type = Value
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

    ''' <summary>
    ''' Assigning service_name does not recompute name_len. If a 7-character name is stored while
    ''' name_len still holds 4, both values stay as they are, and code that trusts name_len will see
    ''' 4.
    ''' </summary>
    Public Property service_name() As String
        Get
            Return _service_name
        End Get
        Set(ByVal Value As String)
            _service_name = Value
        End Set
    End Property

    Public Property provider_name_len() As UShort
        Get
            Return _provider_name_len
        End Get
        Set(ByVal Value As UShort)
            _provider_name_len = Value
        End Set
    End Property

    ''' <summary>
    ''' provider_name_len is likewise independent of this string. An empty string or Nothing is
    ''' accepted here and leaves the length field untouched.
    ''' </summary>
    Public Property service_provider_name() As String
        Get
            Return _service_provider_name
        End Get
        Set(ByVal Value As String)
            _service_provider_name = Value
        End Set
    End Property
End Class
