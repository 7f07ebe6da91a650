''' <summary>
''' One sat element of satellites.xml with its tuning fields. A new instance starts with every field
''' at zero or empty, except flags, which starts at 9 like the sample element above.
''' </summary>
Public Class NeutrinoHD_Satellites
    'file satellites.xml
    '<?xml version="1.0" encoding="UTF-8"?>

    Public Property Name As String = String.Empty
    '	<sat name="Hotbird 6,28E" flags="9" position="284">
    Public Property flags As Byte = 9
    Public Property position As Integer = 0 ' 0=default satellite
    'NEUTRINO
    Public Property frequency As UInt32 = 0 '=10721000
    ''' <summary>
    ''' The trailing values are samples from a file, not defaults. Every field here starts at 0,
    ''' including modulation, whose sample shows 1.
    ''' </summary>
    Public Property symbol_rate As Integer = 0 '=27500000
    Public Property polarization As Byte = 0 '=0
    Public Property fec_inner As Byte = 0 '=0
    Public Property system As Byte = 0 '=0
    Public Property modulation As Byte = 0 '=1
    Public Property bandwidth As Byte = 0 '=0
    Public Property constellation As Byte = 0 '=0
    Public Property transmission_mode As Byte = 0 '=0
    Public Property code_rate_HP As Byte = 0 '=0
    Public Property code_rate_LP As Byte = 0 '=0
    Public Property guard_interval As Byte = 0 '=0
    Public Property hierarchy As Byte = 0 '=0

    '	</sat>
End Class

''' <summary>
''' One flat record that keeps the bouquet fields (name, hidden, locked) next to the fields of a
''' single service from bouquets.xml.
''' </summary>
Public Class NeutrinoHD_Bouquets
    'file bouquets.xml
    '<?xml version="1.0" encoding="UTF-8"?>

    '<Bouquets>

    '	<!-- BOUQUET Sat -->
    Public Property name As String = String.Empty
    Public Property hidden As Byte = 0
    Public Property locked As Byte = 0
    '	<Services>
    '<S i="7443" s="3" ci="0" l="1" f="0" c="1" />
    Public Property SID As UInt16 = 0
    '<S n="Bloomberg TV" />
    Public Property NomeCanale As String = String.Empty
    '<S t="00c8" u="1460" o="13e" f="fa0" h="0" 
    Public Property TID As UInt16 = 0 '=200
    ''' <summary>
    ''' The t, u and o attributes are hex text, so they must be parsed as base 16. For example,
    ''' "00c8" gives TID 200 and "1460" gives NID 5216.
    ''' </summary>
    Public Property NID As UInt16 = 0 '=5216
    ''' <summary>
    ''' This is Int16, unlike TID and NID. The sample "13e" is 318, but a value above 32767 does not
    ''' fit.
    ''' </summary>
    Public Property position As Int16 = 0 '=318
    Public Property frequency As UInt32 = 0 '=4080
    Public Property lock As Byte = 0 '=0

    '	</Services>

    '	<!-- END BOUQUET Sat -->

    '</Bouquets>
End Class

''' <summary>
''' Same layout as NeutrinoHD_Bouquets plus url, for entries in ubouquets.xml.
''' </summary>
Public Class NeutrinoHD_uBouquets
    'file ubouquets.xml
    '<?xml version="1.0" encoding="UTF-8"?>

    '<Bouquets>

    '	<!-- BOUQUET Sat -->
    Public Property name As String = String.Empty
    Public Property hidden As Byte = 0
    Public Property locked As Byte = 0
    '	<Services>
    '<S i="7443" s="3" ci="0" l="1" f="0" c="1" />
    Public Property SID As UInt16 = 0
    '<S n="Bloomberg TV" />
    Public Property NomeCanale As String = String.Empty
    '<S t="00c8" u="1460" o="13e" f="fa0" h="0" 
    Public Property TID As UInt16 = 0 '=200
    Public Property NID As UInt16 = 0 '=5216
    Public Property position As Int16 = 0 '=318
    Public Property frequency As UInt32 = 0 '=4080
    Public Property url As String = String.Empty
    Public Property lock As Byte = 0 '=0

    '	</Services>

    '	<!-- END BOUQUET Sat -->

    '</Bouquets>
End Class

Public Class NeutrinoHD_Services
    'file services.xml
    '   <?xml version="1.0" encoding="UTF-8"?>

    '<Bouquets>

    '	<!-- BOUQUET Sat -->
    '   <transponder frequency="10721000" inv="2" symbolrate="27500000" polarity="0" fec="0" modsys="1" modtype="6" diseqc="" rolloff="0" pilot="0" tsidonid="7164784"
    Public Property nomeSatellite As String = String.Empty
    Public Property position As Integer = 0
    Public Property diseqc As Integer = 0
    ''' <summary>
    ''' Starts at -1, while diseqc starts at 0.
    ''' </summary>
    Public Property uncommited As Integer = -1
    Public Property TID As UInt16 = 0
    Public Property NID As UInt16 = 0
    ''' <summary>
    ''' UInt32 holds file values such as frequency 10721000 and symbolrate 27500000 as they appear.
    ''' </summary>
    Public Property frequency As UInt32 = 0
    ''' <summary>
    ''' The start values 2 for inv and 6 for modTrasm match inv and modtype in the transponder
    ''' sample above.
    ''' </summary>
    Public Property inv As Byte = 2 'Inversion Auto
    Public Property symbol_rate As UInt32 = 0
    Public Property fec_inner As Byte = 0 'FEC_NONE
    Public Property polarization As Byte = 0 'POLARISATION_VERTICAL
    Public Property modTrasm As Integer = 6 'MODULATION_QPSK
    Public Property system As Byte = 0 'DVB_S
    Public Property band As Byte = 0 'D53_HZ
    Public Property HP As Byte = 0 'FEC_NONE
    Public Property LP As Byte = 0 'FEC_NONE
    Public Property constellation As Byte = 0 'TRANSMISSION_MODE_AUTO
    Public Property transMode As Byte = 0 'TRANSMISSION_MODE_AUTO
    Public Property guard As Byte = 0 'GUARD_INTERVAL_AUTO
    Public Property hierarchy As Byte = 0 'FEC_NONE

    '	<S t="0191" u="0e6c" o="13e" f="2710" h="0" i="5224" s="4" c="1" l="0" ci="1" sm="6" tx="0">
    '    </transponder>
    Public Property SID As UInt16 = 0
    Public Property NomeCanale As String = String.Empty
    Public Property ch_key As Integer = 0
    Public Property VideoPid As UInt16 = 0
    Public Property AudioPid As UInt16 = 0
    Public Property PCRPid As UInt16 = 0
    Public Property PMTPid As UInt16 = 0
    Public Property TXTPid As UInt16 = 0
    Public Property serv_HD As UInt16 = 0
    ''' <summary>
    ''' Starts at 0, which is neither radio nor TV until it is set.
    ''' </summary>
    Public Property TipoServ As Byte = 0 '1=RADIO, 2=TV
    Public Property serv_criptato As Byte = 0
    ''' <summary>
    ''' Starts at 4, not 0 like the other service fields.
    ''' </summary>
    Public Property f As Byte = 4


    '	</Services>
    '	<!-- END BOUQUET Sat -->
    '</Bouquets>
End Class

Public Class NeutrinoHD_webtv
    'file webtv.xml
    '<?xml version="1.0" encoding="UTF-8"?>
    '<Category name="HD Trailer">
    Public Property title As String = String.Empty
    ''' <summary>
    ''' Byte, so only 0 to 255.
    ''' </summary>
    Public Property urlkey As Byte = 0
    Public Property url As String = String.Empty
    Public Property description As String = String.Empty
    '</Category>
End Class
