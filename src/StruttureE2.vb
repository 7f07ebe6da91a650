''' <summary>
''' Plain data holders with auto-implemented properties and no behaviour: a service record with its
''' PIDs, a bouquet or favourites entry, a satellite transponder entry, and a wide channel-list row
''' that puts service, transponder, tuner and PID details together. The classes share no state and
''' need no call order. Nearly every property has an initializer, so a new instance starts with most
''' numbers at -1, strings empty and Booleans False.
''' </summary>
Public Class E2_Service
    ''' <summary>
    ''' Being UInt32, id cannot hold the -1 used by most other numbers here, so it starts at 0.
    ''' </summary>
    Property id As UInt32 = 0
    Property SID As Integer = -1
    Property NameSpaces As String = String.Empty
    Property TID As Integer = -1
    Property NID As Integer = -1
    Property Servicetype As Integer = -1
    Property ServiceNumber As Integer = -1
    Property NomeCanale As String = String.Empty
    Property Provider As String = String.Empty
    Property lock As Boolean = False
    ''' <summary>
    ''' Unlike the other Integer properties in this class, Flags starts at 0 rather than -1.
    ''' </summary>
    Property Flags As Integer = 0
    Property bNoSDT As Boolean = False
    Property bskip As Boolean = False
    Property bNoPMT As Boolean = False
    Property blocked As Boolean = False
    Property bNew As Boolean = False
    'PID
    Property VideoPID As Integer = -1
    Property AudioPID As Integer = -1
    Property TeletextPID As Integer = -1
    Property PCRPID As Integer = -1
    Property AC3PID As Integer = -1
    Property VideoType As Integer = -1
    Property AudioChannel As Integer = -1
    Property AC3Delay As Integer = -1
    Property PCMDelay As Integer = -1
    Property SubtitlePID As Integer = -1
End Class

''' <summary>
''' Has the same NameSpaces, TID, NID and SID properties, with the same names and types, as
''' E2_Service and ListaCanali.
''' </summary>
Public Class E2_Preferiti
    Property IDBouquet As Integer = -1
    Property IDPreferiti As Integer = -1
    Property BouquetName As String = String.Empty
    Property Description As String = String.Empty
    Property TypeBouquet As Integer = -1
    Property NameSpaces As String = String.Empty
    Property TID As Integer = -1
    Property NID As Integer = -1
    Property SID As Integer = -1
    Property IdentService As Integer = -1
    Property ServiceType As Integer = -1
    Property FavoriteType As Integer = -1
    Property url As String = String.Empty  'bouquet
End Class

Public Class E2_Satelliti
    Property id As UInt32 = 0
    Property SatName As String = String.Empty
    Property flags As Integer = -1
    Property position As Integer = -1
    Property frequency As Integer = -1
    ''' <summary>
    ''' The only Long in these classes. ListaCanali.SymRate is an Integer, so copying a value above
    ''' Integer.MaxValue into it with CInt throws OverflowException.
    ''' </summary>
    Property symbol_rate As Long = -1
    Property polarization As Integer = -1
    Property fec_inner As Integer = -1
    Property inversion As Integer = -1
    Property modulation As Integer = -1
    Property system As Integer = -1
    Property pilot As Integer = -1
    Property rolloff As Integer = -1
End Class

''' <summary>
''' Several settings that E2_Satelliti and E2_Service keep as Integers are Strings here, among them
''' Polarization, FEC, Inversion, Modulation, RollOff, pilot and VType. Copying between these
''' classes needs a conversion in each direction.
''' </summary>
Public Class ListaCanali
    Property id As Integer = 0 'Servicelist.idCanale 
    Property typeCanale As Integer = -1 ' Servicelist.type_canale
    Property NameSpaces As String = String.Empty
    Property NomeCanale As String = String.Empty
    Property Provider As String = String.Empty
    Property NomeSatellite As String = String.Empty
    Property TID As Integer = -1
    Property NID As Integer = -1
    Property SID As Integer = -1
    Property frequency As Integer = -1
    Property SymRate As Integer = -1
    Property Polarization As String = String.Empty
    Property FEC As String = String.Empty
    ''' <summary>
    ''' The position is held as an Integer in satPos, while the name is held separately as text in
    ''' NomeSatellite.
    ''' </summary>
    Property satPos As Integer = -1
    Property Inversion As String = String.Empty  ' DVB-S/DVB-S2 Inversion
    Property StandardTrasm As String = String.Empty ' DVB-T/DVB-T2/ ATSC / DVB-S/DVB-S2
    Property TrasponderFlag As Integer = -1 ' DVB-S/DVB-S2 Base Flag
    Property Modulation As String = String.Empty
    Property RollOff As String = String.Empty
    Property pilot As String = String.Empty
    Property BandWidth As String = String.Empty   ' Band WIDTH
    Property CodeRateHP As String = String.Empty '"FEC_AUTO, 1_2, 2_3, 3_4, 5_6, 7_8"
    Property CodeRateLP As String = String.Empty '"FEC_AUTO, 1_2, 2_3, 3_4, 5_6, 7_8"
    Property TrasmissionMode As String = String.Empty  'TM_2K, TM_8K, TM_AUTO
    Property GuardInterval As String = String.Empty  ' G_AUTO, G_1_32, G_1_4, G_1_8, G_1_16, G_1_128, G_19_128, G_19_256
    Property HierarchyInformation As String = String.Empty
    ' STANDARD_DVBC_ANNEX_A = 0,    STANDARD_DVBC_ANNEX_C = 1
    Property MODD As Integer = -1 ' Modulation Type
    Property TpFTAflag As String = String.Empty  'DVB_locked
    ' PID
    Property VPID As Integer = -1
    Property PCRPID As Integer = -1
    Property AC3PID As Integer = -1
    Property PMTPID As Integer = -1
    Property VType As String = String.Empty ' mpeg2 (2) , mpeg4-Part2 , H.264(5), HEVC - H.265(6)
    Property AudioChannel As Integer = -1
    Property AC3Delay As Integer = -1
    Property PCMDelay As Integer = -1
    Property SubtitlePID As Integer = -1
    Property TeletextPID As Integer = -1
    Property SFlags As Integer = -1
    Property ServiceNumber As Integer = -1
    Property Servicetype As Integer = -1
    Property Genere As String = String.Empty
    ''' <summary>
    ''' Audio_num is a count held as an Integer, while the audio PIDs, types and languages beside it
    ''' are each held as a single String.
    ''' </summary>
    Property Audio_num As Integer = -1
    Property Audio_pid As String = String.Empty
    Property Audio_type As String = String.Empty
    Property Audio_Lang As String = String.Empty

    Property HD As Boolean = False
    Property criptato As Boolean = False
    Property dati As Boolean = False
    ''' <summary>
    ''' With no initializer, blocked starts False by the language default, the same as the Booleans
    ''' that set False explicitly.
    ''' </summary>
    Property blocked As Boolean
    Property lock As Boolean = False
    Property newServ As Boolean = False
    Property radio As Boolean = False
    ''' <summary>
    ''' Like blocked, IPTV has no initializer and therefore starts False.
    ''' </summary>
    Property IPTV As Boolean
    Property skip As Boolean = False
    Property tunerA As Boolean = False
    Property tunerB As Boolean = False
    Property TV As Boolean = False
    ''' <summary>
    ''' These two flags have the same names as the ones in E2_Service, so they can be assigned
    ''' directly between the two classes.
    ''' </summary>
    Property bNoSDT As Boolean = False
    Property bNoPMT As Boolean = False

    Property url As String = String.Empty

End Class
