''' <summary>
''' Plain property-bag classes, with no behavior beyond constructors that copy their arguments into
''' properties. Most signed integer properties start at -1 and strings start empty, so a fresh
''' instance can be told apart from one filled with a real zero or text. Buff keeps an untyped value
''' together with an integer type code and an untyped reference object. The caller must interpret
''' these using that code. tabellaDati and importDati carry the Serializable attribute, and
''' FileImport and importDati exist only when the UNIMOD compile constant is not defined.
''' </summary>
Public Class ListaPreferiti
    Public Property IDBouquet As Int32 = -1
    Public Property IDPreferiti As Int32 = -1
    Public Property idChannel As Int32 = -1
    Public Property satPos As Int32 = -1
    Public Property NomeSatellite As String = String.Empty
    Public Property BouquetName As String = String.Empty
    Public Property CanaleName As String = String.Empty
    Public Property TypeBouquet As Int32 = -1
    Public Property SID As Int32 = -1
    Public Property FavoriteType As Int32 = -1

End Class
Public Class ListaSatelliti
    ''' <summary>
    ''' id is unsigned, so it cannot take the -1 default of its signed neighbours and starts at 0
    ''' instead. A stored 0 is therefore ambiguous between unset and a real zero.
    ''' </summary>
    Public Property id As UInt32 = 0
    Public Property SatName As String = String.Empty
    Public Property flags As Int32 = -1
    Public Property position As Int32 = -1
    Public Property frequency As Int32 = -1
    ''' <summary>
    ''' symbol_rate is Int64 while the other numeric fields are Int32, so it accepts values above
    ''' Int32.MaxValue.
    ''' </summary>
    Public Property symbol_rate As Int64 = -1
    Public Property polarization As String = String.Empty
    Public Property fec_inner As String = String.Empty
    Public Property inversion As String = String.Empty
    Public Property modulation As String = String.Empty
    Public Property system As String = String.Empty
    Public Property pilot As String = String.Empty
    Public Property rolloff As String = String.Empty
    Public Property lnb_power As Byte = 0
    ''' <summary>
    ''' Unlike the sentinel defaults above, these start with concrete values. A new instance
    ''' therefore already holds a complete setting even if none of them is assigned.
    ''' </summary>
    Public Property lnb_type As String = "Universal"
    Public Property toneburst As Boolean = False
    Public Property k22 As Boolean = False
    Public Property v12 As Boolean = True
    Public Property lnb_low As UInt16 = 9750
    Public Property lnb_high As UInt16 = 10600
    Public Property TID As Int32 = -1
    Public Property NID As Int32 = -1
    Public Property BandWidth As String = String.Empty
    Public Property CodeRateHP As String = String.Empty
    Public Property CodeRateLP As String = String.Empty
    Public Property TrasmissionMode As String = String.Empty
    Public Property GuardInterval As String = String.Empty
    Public Property HierarchyInformation As String = String.Empty
    Public Property MODD As Int32 = -1
    Public Property TpFTAflag As String = String.Empty
End Class
''' <summary>
''' Serializable allows runtime serialization of instances. There is no parameterless constructor,
''' so code creating one must supply both values.
''' </summary>
<Serializable()> _
Public Class tabellaDati
  
    Public Property key As String = ""
    Public Property Descrizione As String = ""


    Public Sub New(ByVal wkey As String, ByVal wdescrizione As String)
        key = wkey
        Descrizione = wdescrizione
    End Sub
End Class


Public Class Buff
    Public Property Gruppo As String
    Public Property Descrizione As String = ""
    ''' <summary>
    ''' Valore and valoriRif are typed Object, so readers must cast them, presumably guided by tipo.
    ''' Any mismatch between the stored object and the expected type fails only at runtime.
    ''' </summary>
    Public Property Valore As Object = Nothing
    Public Property tipo As Integer = 0
    Public Property valoriRif As Object = Nothing
    Public Property Nota As String = ""
    Public Property Abilitato As Boolean = True
    Public Property ordGroup As Integer = 0
    ''' <summary>
    ''' This is the only constructor and it assigns every property. The initializers above are
    ''' therefore always overwritten, and Gruppo has none of its own.
    ''' </summary>
    Public Sub New(ByVal wGruppo As String, ByVal wDescrizione As String, ByVal wvalore As Object, ByVal wtipo As Integer, ByVal wlistavalori As Object, ByVal wnota As String, ByVal wabilitato As Boolean, ByVal wordGroup As Integer)
        Gruppo = wGruppo
        Descrizione = wDescrizione
        Valore = wvalore
        tipo = wtipo
        valoriRif = wlistavalori
        Nota = wnota
        Abilitato = wabilitato
        ordGroup = wordGroup
    End Sub

End Class


Public Class chiaveProfili
    Public Property Lingua As String = "Italiano"
    Public Property filepath As String = ""
    Public Property profDefault As String = ""
    Public Property Info As String = ""
    Public Property numerapreferiti As Boolean = False
    Public Property Proxy As Boolean = False
    Public Property urlProxy As String = ""
    Public Property portProxy As String = 0
    Public Property userProxy As String = ""
    Public Property passwordProxy As String = ""
End Class
Public Class SottochiaveProfili
    Public Property idProfilo As Int32 = 0
    Public Property Profilo As String = "Default"
    Public Property user As String = "root"
    Public Property password As String = "root"
    Public Property indirizzo As String = "0.0.0.0"
    ''' <summary>
    ''' UInt16 covers the full 0–65535 port range. The defaults are the standard Telnet (23) and FTP
    ''' (21) ports.
    ''' </summary>
    Public Property portaTelnet As UInt16 = 23
    Public Property portaFTP As UInt16 = 21
    Public Property ftpPassivo As Boolean = True
    Public Property dir1 As String = "/etc/tuxbox/"
    Public Property dir2 As String = "/etc/enigma2/"
    Public Property settings As Byte = 0
    Public Property codSetting As Byte = 0
    Public Property impostDecoder As String = ""
End Class

#If Not UNIMOD Then
''' <summary>
''' Compiled only when UNIMOD is not defined. Any code referring to this class must sit under the
''' same condition, or that build fails.
''' </summary>
Public Class FileImport

    Public Property Selezionato As Boolean
    Public Property NomeSat As String = ""
    Public Property id As String = ""
    Public Property PO As String = ""
    Public Property position As String = ""
    Public Property url As String = ""
    Public Property url2 As String = ""
    Public Property url3 As String = ""
    Public Property url4 As String = ""
    Public Property totTV As Integer = 0
    Public Property totRADIO As Integer = 0
    Public Property totDATI As Integer = 0

End Class
<Serializable()> _
Public Class importDati
    'Satellite
    Public Property possat As Int32 = 0
    Public Property freq As Int64 = 0
    Public Property pol As String = ""
    Public Property sr As Int64 = 0
    Public Property fec As String = ""
    Public Property modulation As String = ""
    Public Property formato As String = ""
    Public Property NID As Int32 = 0
    Public Property TID As Int32 = 0
    Public Property SID As Int32 = 0
    Public Property PCR As Int32 = 0
    Public Property PMT As Int32 = 0
    Public Property Codifica As String = ""
    Public Property channel As String = ""
    Public Property compress As String = ""
    Public Property V_PID As Int32 = 0
    ''' <summary>
    ''' Each default holds two semicolon-separated entries, so splitting on ';' gives equal counts:
    ''' two zeros for A_PID and A_type, and two empty items for A_Lang.
    ''' </summary>
    Public Property A_PID As String = "0;0"
    Public Property A_type As String = "0;0"
    Public Property A_Lang As String = ";"
End Class
#End If
