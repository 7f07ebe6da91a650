Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Stato comune del programma: lingua e messaggi, tabelle generiche (tb_ di servizio, w_tb_ di
''' appoggio), tabelle di decodifica wtb_ dei formati, registro e piccole funzioni di conversione.
''' </summary>
Public Module Modulo_Generico

    ' Tabelle generiche: tb_ = quelle mostrate, w_tb_ = quelle usate nelle conversioni
    Public tb_ListaCanaliGenerali As New List(Of ListaCanali)
    Public tb_ListaPreferiti As New List(Of ListaPreferiti)
    Public tb_ListaSatelliti As New List(Of ListaSatelliti)
    Public w_tb_ListaCanaliGenerali As New List(Of ListaCanali)
    Public w_tb_ListaPreferiti As New List(Of ListaPreferiti)
    Public w_tb_ListaSatelliti As New List(Of ListaSatelliti)

    ' Variabili globali
    Public s_Lingua As String = ""
    Public s_Setting_Corrente As Byte = 0
    Public nomefileAperto As String = ""
    Public myProxy As New System.Net.WebProxy
    Public wPath As String = ""
    Public wCampoSingle As Single = 0
    Public wTerrestre As String = "DVB-T"
    Public wIPTV As String = "IPTV"

    ' Messaggi tradotti (caricati da eSettings.ImpostaLingua)
    Public msg001 As String = ""
    Public msg002 As String = ""
    Public msg003 As String = ""
    Public msg004 As String = ""
    Public msg005 As String = ""
    Public msg006 As String = ""
    Public msg007 As String = ""
    Public msg008 As String = ""
    Public msg009 As String = ""
    Public msg010 As String = ""
    Public msg011 As String = ""
    Public msg012 As String = ""
    Public msg013 As String = ""
    Public msg014 As String = ""
    Public msg015 As String = ""
    Public msg016 As String = ""
    Public msg017 As String = ""
    Public msg018 As String = ""
    Public msg019 As String = ""
    Public msg020 As String = ""
    Public msg021 As String = ""
    Public msg022 As String = ""
    Public msg023 As String = ""
    Public msg024 As String = ""
    Public msg025 As String = ""
    Public msg026 As String = ""
    Public msg027 As String = ""
    Public msg028 As String = ""
    Public msg029 As String = ""
    Public msg030 As String = ""
    Public msg031 As String = ""
    Public msg032 As String = ""
    Public msg033 As String = ""
    Public msg034 As String = ""
    Public msg035 As String = ""
    Public msg036 As String = ""
    Public msg037 As String = ""
    Public msg038 As String = ""
    Public msg039 As String = ""
    Public msg040 As String = ""
    Public msg041 As String = ""
    Public msg042 As String = ""
    Public msg043 As String = ""
    Public msg044 As String = ""
    Public msg045 As String = ""
    Public msg046 As String = ""
    Public msg047 As String = ""
    Public msg048 As String = ""
    Public msg049 As String = ""
    Public msg050 As String = ""
    Public msg051 As String = ""
    Public msg052 As String = ""

    ' Tabelle di decodifica codice <-> descrizione (riempite da InizializzaDati)
    Public wtb_ALi3612_AudioLanguage As tabellaDati() = {}
    Public wtb_ALi3612_BandWidth As tabellaDati() = {}
    Public wtb_ALi3612_FEC As tabellaDati() = {}
    Public wtb_ALi3612_LNB As tabellaDati() = {}
    Public wtb_ALi3612_pol As tabellaDati() = {}
    Public wtb_ALi3612_TypeAudio As tabellaDati() = {}
    Public wtb_AudioLanguage As tabellaDati() = {}
    Public wtb_CodeRateHP As tabellaDati() = {}
    Public wtb_CodeRateLP As tabellaDati() = {}
    Public wtb_E2_RollOff As tabellaDati() = {}
    Public wtb_GuardInterval As tabellaDati() = {}
    Public wtb_HierarchyInfo As tabellaDati() = {}
    Public wtb_Inversion As tabellaDati() = {}
    Public wtb_Modulazione As tabellaDati() = {}
    Public wtb_NeutrinoHD_BandWidth As tabellaDati() = {}
    Public wtb_NeutrinoHD_CodeRateHP As tabellaDati() = {}
    Public wtb_NeutrinoHD_CodeRateLP As tabellaDati() = {}
    Public wtb_NeutrinoHD_FEC As tabellaDati() = {}
    Public wtb_NeutrinoHD_GuardInterval As tabellaDati() = {}
    Public wtb_NeutrinoHD_HierarchyInfo As tabellaDati() = {}
    Public wtb_NeutrinoHD_Inversion As tabellaDati() = {}
    Public wtb_NeutrinoHD_Modulazione As tabellaDati() = {}
    Public wtb_NeutrinoHD_pol As tabellaDati() = {}
    Public wtb_NeutrinoHD_StandardTrasm As tabellaDati() = {}
    Public wtb_NeutrinoHD_TrasmissionMode As tabellaDati() = {}
    Public wtb_Pilot As tabellaDati() = {}
    Public wtb_pol As tabellaDati() = {}
    Public wtb_Spark_BandWidth As tabellaDati() = {}
    Public wtb_Spark_FEC As tabellaDati() = {}
    Public wtb_Spark_Modulazione As tabellaDati() = {}
    Public wtb_Spark_TypeAudio As tabellaDati() = {}
    Public wtb_Spark_TypeVideo As tabellaDati() = {}
    Public wtb_StandardTrasm As tabellaDati() = {}
    Public wtb_TipoCanale As tabellaDati() = {}
    Public wtb_TipoSistema As tabellaDati() = {}
    Public wtb_TpFTAFlag As tabellaDati() = {}
    Public wtb_TrasmissionMode As tabellaDati() = {}
    Public wtb_TypeAudio As tabellaDati() = {}
    Public wtb_TypeVideo As tabellaDati() = {}

    ''' <summary>
    ''' Apre (o crea) HKCU\eSettings+ in scrittura. Se mancano, scrive i valori predefiniti di
    ''' chiaveProfili e un profilo con i valori di SottochiaveProfili, indicato dal valore Default.
    ''' </summary>
    Public Function InizializzaRegistro(ByRef regKey As RegistryKey) As Boolean
        Try
            ' CreateSubKey opens the key if it already exists and creates it otherwise, always
            ' with write access, so values saved on earlier runs survive and only the missing ones
            ' are filled in below.
            regKey = Registry.CurrentUser.CreateSubKey("eSettings+")
            If regKey Is Nothing Then Return False
            Dim chiave As New chiaveProfili
            Dim prof As New SottochiaveProfili
            ' Each value is written only when GetValue returns Nothing, so anything the user has
            ' already changed is never overwritten by the defaults from chiaveProfili.
            If regKey.GetValue("Lingua") Is Nothing Then regKey.SetValue("Lingua", chiave.Lingua)
            If regKey.GetValue("Filepath") Is Nothing Then regKey.SetValue("Filepath", chiave.filepath)
            If regKey.GetValue("Info") Is Nothing Then regKey.SetValue("Info", chiave.Info)
            If regKey.GetValue("numerapreferiti") Is Nothing Then regKey.SetValue("numerapreferiti", chiave.numerapreferiti.ToString)
            ' Only the presence of Proxy decides whether all five proxy values are written;
            ' urlProxy, portProxy, userProxy and passwordProxy are not checked one by one.
            If regKey.GetValue("Proxy") Is Nothing Then
                regKey.SetValue("Proxy", chiave.Proxy.ToString)
                regKey.SetValue("urlProxy", chiave.urlProxy)
                ' Passing an Integer makes SetValue store a REG_DWORD, while the values converted
                ' with ToString are stored as strings.
                regKey.SetValue("portProxy", CInt(chiave.portProxy))
                regKey.SetValue("userProxy", chiave.userProxy)
                regKey.SetValue("passwordProxy", chiave.passwordProxy)
            End If
            ' When Default is absent, CStr gives no text, and VB's string = treats that the same
            ' as "", so a missing and an empty Default both take the fallback below.
            Dim nomeProfilo As String = CStr(regKey.GetValue("Default"))
            If nomeProfilo = "" Then
                ' A non-empty profDefault from chiaveProfili wins; otherwise the profile name
                ' comes from SottochiaveProfili.
                nomeProfilo = If(chiave.profDefault = "", prof.Profilo, chiave.profDefault)
                regKey.SetValue("Default", nomeProfilo)
            End If
            ' An existing profile subkey is left exactly as it is; the defaults are written only
            ' into a profile that has just been created.
            If regKey.OpenSubKey(nomeProfilo) Is Nothing Then
                Dim subk As RegistryKey = regKey.CreateSubKey(nomeProfilo)
                subk.SetValue("idProfilo", prof.idProfilo)
                ' The stored Profilo is the name actually used for the subkey, so it matches the
                ' key name even when that name came from profDefault.
                subk.SetValue("Profilo", nomeProfilo)
                subk.SetValue("User", prof.user)
                subk.SetValue("Password", prof.password)
                subk.SetValue("Indirizzo", prof.indirizzo)
                subk.SetValue("PortaTelnet", CInt(prof.portaTelnet))
                subk.SetValue("PortaFTP", CInt(prof.portaFTP))
                subk.SetValue("FTPPassivo", prof.ftpPassivo.ToString)
                subk.SetValue("ProxyUrl", "")
                subk.SetValue("UserProxy", "")
                subk.SetValue("PasswordProxy", "")
                subk.SetValue("Dir1", prof.dir1)
                subk.SetValue("Dir2", prof.dir2)
                subk.SetValue("Settings", CInt(prof.settings))
                subk.SetValue("CodSettings", CInt(prof.codSetting))
                subk.SetValue("impostDecoder", prof.impostDecoder)
                subk.Close()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The outer dictionary ignores case, so "ITA" and "ita" share one loaded table, but each inner
    ''' table uses the default comparer, so translation keys are case-sensitive.
    ''' </summary>
    Private traduzioni As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Testo della chiave nel file &lt;StartupPath&gt;\&lt;lingua&gt;.lng (righe chiave=testo, UTF-8,
    ''' righe vuote o che iniziano con # ignorate). Il file è letto una volta per lingua; una chiave
    ''' o un file mancante restituisce la chiave stessa.
    ''' </summary>
    Public Function CercaTraduzione(ByVal chiave As String, ByVal lingua As String) As String
        Dim tabella As Dictionary(Of String, String) = Nothing
        If Not traduzioni.TryGetValue(lingua, tabella) Then
            ' If the file is missing, an empty table is still cached, so a .lng file created later
            ' is not read until the program restarts.
            tabella = New Dictionary(Of String, String)
            Dim nomeFile As String = Path.Combine(Application.StartupPath, lingua & ".lng")
            If File.Exists(nomeFile) Then
                For Each riga As String In File.ReadAllLines(nomeFile, System.Text.Encoding.UTF8)
                    Dim pos As Integer = riga.IndexOf("="c)
                    ' A line is kept only when it has an '=' after its first character and does
                    ' not start with '#'. The key is trimmed but the text after the first '=' is
                    ' not, and a repeated key takes the later line's text. For example, "Apri =
                    ' File" gives key "Apri" and text " File".
                    If pos > 0 And Not riga.StartsWith("#") Then tabella(riga.Substring(0, pos).Trim) = riga.Substring(pos + 1)
                Next
            End If
            traduzioni(lingua) = tabella
        End If
        Dim testo As String = Nothing
        ' An untranslated key comes back unchanged, so the caller shows the key itself rather than
        ' an empty label.
        If tabella.TryGetValue(chiave, testo) Then Return testo
        Return chiave
    End Function

    ''' <summary>
    ''' Builds a table from a flat list of code/description pairs, e.g. ("0","TV","1","Radio") gives
    ''' two rows. Integer division drops an odd trailing element, and with no arguments the bound is
    ''' -1, which gives an empty array.
    ''' </summary>
    Private Function Righe(ByVal ParamArray coppie() As String) As tabellaDati()
        Dim elenco(coppie.Length \ 2 - 1) As tabellaDati
        For i As Integer = 0 To elenco.Length - 1
            elenco(i) = New tabellaDati(coppie(2 * i), coppie(2 * i + 1))
        Next
        Return elenco
    End Function

    ''' <summary>
    ''' Riempie le tabelle di decodifica. Le tabelle generiche hanno come key il codice Enigma2 e come
    ''' Descrizione il testo che i campi generici (ListaSatelliti/ListaCanali) contengono; le tabelle
    ''' di un formato hanno come key il codice di quel formato.
    ''' </summary>
    Public Sub InizializzaDati()
        ' Generiche (convenzione Enigma2)
        wtb_TipoSistema = Righe("0", "Enigma2", "1", "ALi3612", "2", "Spark", "3", "Spark2", "4", "NeutrinoHD", "5", "ALi3516")
        ' Every Righe call lists the code first and the description second; conversions between
        ' formats go from one format's code to the shared description and then to the other
        ' format's code.
        wtb_TipoCanale = Righe("0", "TV", "1", "Radio", "2", "Dati")
        wtb_pol = Righe("0", "H", "1", "V", "2", "L", "3", "R")
        wtb_Inversion = Righe("0", "OFF", "1", "ON", "2", "AUTO")
        wtb_Modulazione = Righe("0", "AUTO", "1", "QPSK", "2", "8PSK", "3", "QAM16", "4", "16APSK", "5", "32APSK")
        wtb_StandardTrasm = Righe("0", "DVB-S", "1", "DVB-S2")
        wtb_Pilot = Righe("0", "OFF", "1", "ON", "2", "AUTO")
        ' Code -1 maps to an empty description, so a missing roll-off still has a row to decode
        ' to.
        wtb_E2_RollOff = Righe("-1", "", "0", "0.35", "1", "0.25", "2", "0.20", "3", "AUTO")
        wtb_CodeRateHP = Righe("0", "1/2", "1", "2/3", "2", "3/4", "3", "5/6", "4", "7/8", "5", "AUTO", "6", "6/7", "7", "8/9", "8", "3/5", "9", "4/5")
        wtb_CodeRateLP = Righe("0", "1/2", "1", "2/3", "2", "3/4", "3", "5/6", "4", "7/8", "5", "AUTO", "6", "6/7", "7", "8/9", "8", "3/5", "9", "4/5")
        wtb_TrasmissionMode = Righe("0", "2k", "1", "8k", "2", "AUTO", "3", "4k", "4", "1k", "5", "16k", "6", "32k")
        wtb_GuardInterval = Righe("0", "1/32", "1", "1/16", "2", "1/8", "3", "1/4", "4", "AUTO", "5", "1/128", "6", "19/128", "7", "19/256")
        ' Codes and descriptions only coincide for 1 and 2 here: code 3 decodes to "4" and code 4
        ' to "AUTO".
        wtb_HierarchyInfo = Righe("0", "NONE", "1", "1", "2", "2", "3", "4", "4", "AUTO")
        wtb_TpFTAFlag = Righe("0", "0", "1", "1")
        wtb_TypeVideo = Righe("0", "MPEG2", "1", "H.264", "2", "MPEG1", "3", "MPEG4-Part2", "4", "VC1", "5", "VC1-SM", "6", "HEVC")
        wtb_TypeAudio = Righe("-1", "", "0", "MPEG", "1", "AC3", "2", "DTS", "3", "AAC", "4", "AAC-HE", "5", "LPCM", "6", "DTS-HD", "7", "DDP")
        ' Where a language has two three-letter codes (for example deu/ger or fra/fre), both are
        ' listed, so either spelling found in a file can be decoded.
        Dim lingue() As String = {"ita", "eng", "deu", "ger", "fra", "fre", "spa", "por", "nld", "dut", "pol", "rus", "tur", "ara", "ell", "gre",
                                  "swe", "nor", "dan", "fin", "ces", "cze", "slk", "hun", "ron", "rum", "slv", "hrv", "srp", "bul", "ukr",
                                  "alb", "heb", "per", "hin", "chi", "jpn", "kor", "qaa", "und", "mul"}
        Dim righeLingua As New List(Of String)
        Dim righeLinguaALi As New List(Of String)
        For Each l As String In lingue
            ' In the generic table the code and the description are the same three letters.
            righeLingua.AddRange({l, l})
            ' ALi: tre lettere a 5 bit (a = 1) in un UInt16
            righeLinguaALi.AddRange({(((AscW(l(0)) - 96) << 10) Or ((AscW(l(1)) - 96) << 5) Or (AscW(l(2)) - 96)).ToString, l})
        Next
        wtb_AudioLanguage = Righe(righeLingua.ToArray)

        ' ALi3612 (campi binari del database utente)
        wtb_ALi3612_pol = Righe("0", "H", "1", "V", "2", "L", "3", "R")
        ' 0-4 DVB-S, 5-15 DVB-S2: la stessa descrizione compare nei due intervalli
        wtb_ALi3612_FEC = Righe("0", "1/2", "1", "2/3", "2", "3/4", "3", "5/6", "4", "7/8",
                            "5", "1/2", "6", "2/3", "7", "3/4", "8", "5/6", "9", "7/8", "10", "8/9", "11", "3/5", "12", "4/5", "13", "9/10", "14", "AUTO", "15", "AUTO")
        ' Apart from 0 for AUTO, each code is the bandwidth in MHz itself.
        wtb_ALi3612_BandWidth = Righe("0", "AUTO", "5", "5MHz", "6", "6MHz", "7", "7MHz", "8", "8MHz")
        wtb_ALi3612_LNB = Righe("0", "Standard", "1", "Universal", "2", "User", "3", "Unicable")
        ' The numbering differs from the generic wtb_TypeAudio (here 2 is AAC, there 2 is DTS), so
        ' audio types must be converted through the description, not by copying the number.
        wtb_ALi3612_TypeAudio = Righe("0", "MPEG", "1", "AC3", "2", "AAC", "3", "AAC-HE", "4", "DTS", "5", "DDP", "6", "LPCM", "7", "DTS-HD")
        wtb_ALi3612_AudioLanguage = Righe(righeLinguaALi.ToArray)

        ' Spark (valori degli attributi XML)
        wtb_Spark_FEC = Righe("1/2", "1/2", "2/3", "2/3", "3/4", "3/4", "5/6", "5/6", "7/8", "7/8", "8/9", "8/9", "3/5", "3/5", "4/5", "4/5", "9/10", "9/10", "AUTO", "AUTO")
        wtb_Spark_Modulazione = Righe("0", "AUTO", "1", "QPSK", "2", "8PSK")
        wtb_Spark_BandWidth = Righe("8MHz", "8MHz", "7MHz", "7MHz", "6MHz", "6MHz", "5MHz", "5MHz", "AUTO", "AUTO")
        ' The XML value NULL decodes to an empty description.
        wtb_Spark_TypeVideo = Righe("MPEG2_VIDEO", "MPEG2", "H264_VIDEO", "H.264", "MPEG1_VIDEO", "MPEG1", "MPEG4_VIDEO", "MPEG4-Part2", "VC1_VIDEO", "VC1", "H265_VIDEO", "HEVC", "NULL", "")
        ' Both MPEG1_AUDIO and MPEG2_AUDIO decode to MPEG, so going from the description back to
        ' Spark has two candidates.
        wtb_Spark_TypeAudio = Righe("MPEG1_AUDIO", "MPEG", "MPEG2_AUDIO", "MPEG", "AC3_AUDIO", "AC3", "AAC_AUDIO", "AAC", "AAC_HE_AUDIO", "AAC-HE", "DTS_AUDIO", "DTS", "LPCM_AUDIO", "LPCM", "DDP_AUDIO", "DDP")

        ' Neutrino HD API4 (attributi di services.xml, satellites.xml e terrestrial.xml)
        wtb_NeutrinoHD_pol = Righe("0", "H", "1", "V", "2", "L", "3", "R")
        ' 0-9 DVB-S, 10-18 DVB-S2 QPSK, 19-27 DVB-S2 8PSK
        wtb_NeutrinoHD_FEC = Righe("0", "AUTO", "1", "1/2", "2", "2/3", "3", "3/4", "4", "4/5", "5", "5/6", "6", "6/7", "7", "7/8", "8", "8/9", "9", "AUTO",
                               "10", "1/2", "11", "2/3", "12", "3/4", "13", "5/6", "14", "7/8", "15", "8/9", "16", "3/5", "17", "4/5", "18", "9/10",
                               "19", "1/2", "20", "2/3", "21", "3/4", "22", "5/6", "23", "7/8", "24", "8/9", "25", "3/5", "26", "4/5", "27", "9/10")
        wtb_NeutrinoHD_Inversion = Righe("0", "OFF", "1", "ON", "2", "AUTO")
        ' The numbering differs from the generic wtb_Modulazione: here 0 is QPSK and 6 is AUTO,
        ' while there 0 is AUTO and 1 is QPSK.
        wtb_NeutrinoHD_Modulazione = Righe("0", "QPSK", "1", "QAM16", "2", "QAM32", "3", "QAM64", "4", "QAM128", "5", "QAM256", "6", "AUTO",
                                       "7", "VSB8", "8", "VSB16", "9", "8PSK", "10", "16APSK", "11", "32APSK", "12", "DQPSK")
        wtb_NeutrinoHD_StandardTrasm = Righe("0", "DVB-S", "1", "DVB-S2", "2", "DVB-T", "3", "DVB-T2", "4", "DVB-C")
        ' The codes are not in bandwidth order; 3 is AUTO, and 4 is 5MHz, which comes after it.
        wtb_NeutrinoHD_BandWidth = Righe("0", "8MHz", "1", "7MHz", "2", "6MHz", "3", "AUTO", "4", "5MHz", "5", "10MHz", "6", "1.712MHz")
        ' Unlike the generic code-rate tables, 0 means NONE and AUTO is 9 rather than 5; the
        ' values above 9 are 3/5 and 9/10.
        wtb_NeutrinoHD_CodeRateHP = Righe("0", "NONE", "1", "1/2", "2", "2/3", "3", "3/4", "4", "4/5", "5", "5/6", "6", "6/7", "7", "7/8", "8", "8/9", "9", "AUTO", "10", "3/5", "11", "9/10")
        wtb_NeutrinoHD_CodeRateLP = Righe("0", "NONE", "1", "1/2", "2", "2/3", "3", "3/4", "4", "4/5", "5", "5/6", "6", "6/7", "7", "7/8", "8", "8/9", "9", "AUTO", "10", "3/5", "11", "9/10")
        ' These transmission-mode, guard-interval and hierarchy tables hold the same pairs as
        ' their generic counterparts.
        wtb_NeutrinoHD_TrasmissionMode = Righe("0", "2k", "1", "8k", "2", "AUTO", "3", "4k", "4", "1k", "5", "16k", "6", "32k")
        wtb_NeutrinoHD_GuardInterval = Righe("0", "1/32", "1", "1/16", "2", "1/8", "3", "1/4", "4", "AUTO", "5", "1/128", "6", "19/128", "7", "19/256")
        wtb_NeutrinoHD_HierarchyInfo = Righe("0", "NONE", "1", "1", "2", "2", "3", "4", "4", "AUTO")
    End Sub

    ''' <summary>Svuota le tabelle di appoggio (w_), generiche e di ogni formato.</summary>
    Public Sub PulisciTabelleBuffer()
        ' Every generic and format-specific working table is emptied, so no rows from an earlier
        ' load remain afterwards; the tb_ tables are left untouched.
        w_tb_ListaCanaliGenerali.Clear()
        w_tb_ListaPreferiti.Clear()
        w_tb_ListaSatelliti.Clear()
        w_tb_E2_Satelliti.Clear()
        w_tb_E2_Trasponder.Clear()
        w_tb_E2_Service.Clear()
        w_tb_E2_preferiti.Clear()
        w_tb_ALi3612_Sat.Clear()
        w_tb_ALi3612_Tp.Clear()
        w_tb_ALi3612_Ch.Clear()
        w_tb_ALi3612_Grup.Clear()
        w_tb_ALi3612_Fav.Clear()
        w_tb_spark_sat.Clear()
        w_tb_spark_Tp.Clear()
        w_tb_spark_Ch.Clear()
        w_tb_spark_Fav.Clear()
        w_tb_NeutrinoHD_Satellites.Clear()
        w_tb_NeutrinoHD_Services.Clear()
        w_tb_NeutrinoHD_uBouquets.Clear()
        w_tb_NeutrinoHD_Bouquets.Clear()
        w_tb_NeutrinoHD_webtv.Clear()
    End Sub

    ''' <summary>Svuota le tabelle generiche di servizio (tb_).</summary>
    Public Sub PulisciTabelleServizio()
        ' Only the three generic tables are cleared; the format-specific w_ tables are handled by
        ' PulisciTabelleBuffer.
        tb_ListaCanaliGenerali.Clear()
        tb_ListaPreferiti.Clear()
        tb_ListaSatelliti.Clear()
    End Sub

    ''' <summary>
    ''' Cancella dalla cartella i file che i writer del formato scrivono (Enigma2: anche i
    ''' userbouquet.*).
    ''' </summary>
    Public Sub PulisciCartellaDestinazione(ByVal percorso As String, ByVal tipo As SettingType)
        ' Any type without a Case below keeps an empty list, so nothing is deleted for it.
        Dim nomi() As String = {}
        Select Case tipo
            Case SettingType.Enigma2
                ' "userbouquet.*" is a wildcard pattern for Directory.GetFiles, so it matches
                ' every userbouquet file; the other entries match a single exact name.
                nomi = {"satellites.xml", "lamedb", "blacklist", "bouquets.tv", "bouquets.radio", "userbouquet.*"}
            Case SettingType.Spark, SettingType.Spark2
                nomi = {"sat.xml", "sat_t.xml", "tv_prog.xml", "radio_prog.xml", "tv_fav.xml", "radio_fav.xml"}
            Case SettingType.NeutrinoHD
                nomi = {"services.xml", "bouquets.xml", "ubouquets.xml", "satellites.xml", "terrestrial.xml", "webtv.xml"}
        End Select
        ' A missing folder is not an error; the method just returns without deleting anything.
        If Not Directory.Exists(percorso) Then Exit Sub
        For Each nome As String In nomi
            For Each f As String In Directory.GetFiles(percorso, nome)
                ' A file that cannot be deleted, for example because it is locked or read-only, is
                ' skipped silently and the remaining files are still processed.
                Try
                    File.Delete(f)
                Catch ex As Exception
                End Try
            Next
        Next
    End Sub

    ''' <summary>
    ''' Scarica l'XML (List(Of importDati) serializzata) e lo deserializza; lista vuota su errore.
    ''' </summary>
    Public Function deserializeXML(ByVal url As String) As List(Of importDati)
        ' The whole job is delegated to the generic downloader, with importDati as the element
        ' type.
        Return ScaricaListaXML(Of importDati)(url)
    End Function

    ''' <summary>
    ''' Scarica, attraverso il proxy del programma, una List(Of T) serializzata in XML e la
    ''' deserializza; lista vuota su errore.
    ''' </summary>
    Public Function ScaricaListaXML(Of T)(ByVal url As String) As List(Of T)
        Try
            Using client As New System.Net.WebClient
                ' The program's proxy is applied only when it has an address; otherwise WebClient
                ' keeps its own default proxy setting.
                If myProxy IsNot Nothing AndAlso myProxy.Address IsNot Nothing Then client.Proxy = myProxy
                Dim dati() As Byte = client.DownloadData(url)
                Using flusso As New MemoryStream(dati)
                    ' XmlSerializer for a List(Of T) expects the standard root element ArrayOf
                    ' followed by the type name, such as ArrayOfimportDati.
                    Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(List(Of T)))
                    Dim lista As List(Of T) = CType(xs.Deserialize(flusso), List(Of T))
                    ' If Deserialize returns Nothing, control falls through to the empty list at
                    ' the end.
                    If lista IsNot Nothing Then Return lista
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return New List(Of T)
    End Function

    ''' <summary>
    ''' Frequenza o symbol rate generici (Hz, simboli/s) nell'unità dei formati (kHz): stessa
    ''' troncatura di Fix(wCampoSingle / 1000).
    ''' </summary>
    Public Function TroncaSingle(ByVal valore As Single) As Integer
        ' The argument is also left in the shared wCampoSingle, which therefore always holds the
        ' last value passed in.
        wCampoSingle = valore
        ' Fix truncates toward zero before CInt, so no rounding takes place. For example, 11766000
        ' Hz gives 11766 kHz, and 27500000 symbols/s gives 27500.
        Return CInt(Fix(wCampoSingle / 1000))
    End Function

    ''' <summary>
    ''' Numero di canale DVB-T (banda III 5-12, UHF 21-69) della frequenza; 0 se fuori banda. La
    ''' frequenza può essere in Hz, kHz o MHz.
    ''' </summary>
    Public Function Canale_DTT(ByVal frequenza As Integer) As Integer
        Dim mhz As Double = frequenza
        ' The value is divided by 1000 until it is below 10000, so 650000000 Hz and 650000 kHz
        ' both become 650 MHz. A kHz value already under 10000 is treated as MHz.
        While mhz >= 10000
            mhz /= 1000
        End While
        ' Band III uses 7 MHz channels starting at channel 5: 226.5 gives floor(52.5 / 7) = 7, and
        ' 7 + 5 = 12.
        If mhz >= 174 And mhz < 230 Then Return CInt(Math.Floor((mhz - 174) / 7)) + 5
        ' UHF uses 8 MHz channels starting at channel 21: 650 gives floor(180 / 8) = 22, and 22 +
        ' 21 = 43. The upper limit of 862 is excluded, so the highest result is 69.
        If mhz >= 470 And mhz < 862 Then Return CInt(Math.Floor((mhz - 470) / 8)) + 21
        ' Frequencies outside both bands, including zero and negative values, give 0.
        Return 0
    End Function

End Module
