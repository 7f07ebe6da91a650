''' <summary>
''' LNB setup for one satellite entry of Satellites.xml. Each LNB setting appears twice: the plain
''' names follow the _hor tags and the names ending in _2 follow the _ver tags. Keep the two sets in
''' step when adding a field.
''' </summary>
Public Class spark_Sat
    'file Satellites.xml


    '<?xml version="1.0" encoding="utf-8"?><Satellite>
    Public Property sat_key As Int32 = 0
    Public Property name As String = ""  '<sat_name>
    Public Property longitude As Int32 = 0 '<sat_orbit>
    Public Property sat_type As String = "" '<sat_mode> TERRA

    '	<tsid_onid_reference_mode>OFF</tsid_onid_reference_mode>
    '	<tuner_restrict>OFF</tuner_restrict>
    Public Property tuner_type_idex As Int32 = 0 'NOT USED

    '	<lnb_poer>OFF</lnb_poer>
    Public Property lnb As String = "" '<lnb_power> 13V,ON,18V

    '	<tp_mode_hor>SINGLE</tp_mode_hor>
    '	<ocm_en>ON</ocm_en>
    '	<unicable_unit_hor>-1</unicable_unit_hor>
    '	<unicable_configured_pos_hor>-1</unicable_configured_pos_hor>
    '	<unicable_configured_mode_hor>-1</unicable_configured_mode_hor>
    '	<unicable_configured_used_hor>-1</unicable_configured_used_hor>
    Public Property k22 As String = "AUTO" '<k22_mode_hor>AUTO</k22_mode_hor>
    ''' <summary>
    ''' Mode strings start at the AUTO or OFF values seen in the sample tags, not as empty strings.
    ''' </summary>
    Public Property v12 As String = "OFF" '<v12_mode_hor>OFF</v12_mode_hor>
    '	<fec1_0_mode_hor>1/2</fec1_0_mode_hor>
    Public Property diseqc1_0 As String = "OFF" '<diseqc1_0_mode_hor>OFF</diseqc1_0_mode_hor>
    Public Property diseqc1_1 As String = "OFF" '<diseqc1_1_mode_hor>OFF</diseqc1_1_mode_hor>
    '	<fec1_1_mode_hor>1/2</fec1_1_mode_hor>
    '	<diseqc1_2_mode_hor>OFF</diseqc1_2_mode_hor>
    '	<diseqc1_3_mode_hor>OFF</diseqc1_3_mode_hor>
    '	<ranswep_mode_hor>OFF</ranswep_mode_hor>
    '	<input_port_hor>A</input_port_hor>
    Public Property power As String = "" '<lnb_power_hor>LNB_POWER_13V</lnb_power_hor>
    '   <input_port_hor> LNB_NONE , A , B , C ,D   lnb=true</input_port_hor>
    '	<lnb_power_hor>LNB_POWER_13V</lnb_power_hor>
    Public Property motor As String = "OFF" '<motor_mode_hor>OFF</motor_mode_hor>
    '<LOFL_hor>9750000</LOFL_hor>
    '<LOFH_hor>10600000</LOFH_hor>
    '<threshold_hor>11700000</threshold_hor>
    Public Property UserFreq As Int32 = 0 '<userbandfreq_hor>0</userbandfreq_hor>
    ''' <summary>
    ''' The unicable fields start at 0, although the matching sample tags hold -1.
    ''' </summary>
    Public Property unicable_channel As Int32 = 0 '<unicable_unit_hor>-1</unicable_unit_hor>
    Public Property unicable_freq As Int32 = 0 '<unicable_configured_pos_hor>-1</unicable_configured_pos_hor>
    Public Property unicable_sat As Int32 = 0 '<unicable_configured_mode_hor>-1</unicable_configured_mode_hor>
    '	<unicable_configured_used_hor>1</unicable_configured_used_hor>

    '	<tp_mode_ver>SINGLE</tp_mode_ver>
    '	<ocm_en_ver>ON</ocm_en_ver>
    '	<unicable_unit_ver>-1</unicable_unit_ver>
    '	<unicable_configured_pos_ver>-1</unicable_configured_pos_ver>
    '	<unicable_configured_mode_ver>-1</unicable_configured_mode_ver>
    '	<unicable_configured_used_ver>-1</unicable_configured_used_ver>
    Public Property lnb_2 As String = "" '<lnb_power_ver>OFF</lnb_power_ver>
    ''' <summary>
    ''' Vertical counterparts of k22 and v12, with the same start values.
    ''' </summary>
    Public Property k22_2 As String = "AUTO" '<k22_mode_ver>AUTO</k22_mode_ver>
    Public Property v12_2 As String = "OFF" ' <v12_mode_ver>OFF</v12_mode_ver>
    '	<fec1_0_mode_ver>1/2</fec1_0_mode_ver>
    Public Property diseqc1_0_2 As String = "OFF" '<diseqc1_0_mode_ver>OFF</diseqc1_0_mode_ver>
    Public Property diseqc1_1_2 As String = "OFF" '<diseqc1_1_mode_ver>OFF</diseqc1_1_mode_ver>
    '	<fec1_1_mode_ver>1/2</fec1_1_mode_ver>
    '	<diseqc1_2_mode_ver>OFF</diseqc1_2_mode_ver>
    '	<diseqc1_3_mode_ver>OFF</diseqc1_3_mode_ver>
    '	<ranswep_mode_ver>OFF</ranswep_mode_ver>
    '	<input_port_ver>A</input_port_ver>
    Public Property power_2 As String = "" '<lnb_power_ver>LNB_POWER_OFF</lnb_power_ver>
    Public Property motor_2 As String = "OFF" '<motor_mode_ver>OFF</motor_mode_ver>
    '	<LOFL_ver>9750000</LOFL_ver>
    '	<LOFH_ver>10600000</LOFH_ver>
    '	<threshold_ver>11700000</threshold_ver>
    Public Property UserFreq_2 As Int32 = 0 '<userbandfreq_ver>0</userbandfreq_ver>
    ''' <summary>
    ''' These start at 0, like the horizontal unicable fields, although most matching sample tags
    ''' hold -1.
    ''' </summary>
    Public Property unicable_channel_2 As Int32 = 0 '<unicable_unit_ver>-1</unicable_unit_ver>
    Public Property unicable_freq_2 As Int32 = 0 '<unicable_configured_pos_ver>1</unicable_configured_pos_ver>
    Public Property unicable_sat_2 As Int32 = 0 '<unicable_configured_mode_ver>1</unicable_configured_mode_ver>

    '<unicable_configured_used_ver>-1</unicable_configured_used_ver>
    '</Satellite>

End Class
