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
    Public gs_tipoSistema As String = ""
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

    Public Function InizializzaRegistro(ByRef regKey As RegistryKey) As Boolean
        Return False
    End Function

    Public Function CercaTraduzione(ByVal chiave As String, ByVal lingua As String) As String
        Return chiave
    End Function

    Public Sub InizializzaDati()
    End Sub

    Public Sub PulisciTabelleBuffer()
    End Sub

    Public Sub PulisciTabelleServizio()
    End Sub

    Public Sub PulisciCartellaDestinazione(ByVal percorso As String, ByVal tipo As SettingType)
    End Sub

    Public Function deserializeXML(ByVal url As String) As List(Of importDati)
        Return New List(Of importDati)
    End Function

    Public Function TroncaSingle(ByVal valore As Single) As Integer
        wCampoSingle = valore
        Return CInt(Fix(wCampoSingle / 1000))
    End Function

    Public Function Canale_DTT(ByVal frequenza As Integer) As Integer
        Return 0
    End Function

End Module
