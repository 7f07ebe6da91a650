Imports System.IO
Imports System.Xml

''' <summary>
''' Enigma2 format: satellites.xml, lamedb, blacklist, bouquets.tv/.radio and the userbouquet files,
''' read into the tb_E2_/w_tb_E2_ tables and converted to and from the generic tables.
''' </summary>
Public Module Modulo_E2

    Public tb_E2_Satelliti As New List(Of E2_Satelliti)
    Public tb_E2_Trasponder As New List(Of E2_Trasponder)
    Public tb_E2_Service As New List(Of E2_Service)
    Public tb_E2_Preferiti As New List(Of E2_Preferiti)

    Public w_tb_E2_Satelliti As New List(Of E2_Satelliti)
    Public w_tb_E2_Trasponder As New List(Of E2_Trasponder)
    Public w_tb_E2_Service As New List(Of E2_Service)
    Public w_tb_E2_preferiti As New List(Of E2_Preferiti)

#Region "Tabelle di decodifica Enigma2"
    ' Codes of lamedb/satellites.xml that have no shared wtb_ table in Modulo_Generico: key = Enigma2
    ' integer, Descrizione = generic text, as the shared tables do.
    Private wtb_E2_FEC As tabellaDati() = TabellaE2("0", "AUTO", "1", "1/2", "2", "2/3", "3", "3/4", "4", "5/6", "5", "7/8", "6", "8/9", "7", "3/5", "8", "4/5", "9", "9/10", "10", "6/7", "15", "NONE")
    Private wtb_E2_BandWidth As tabellaDati() = TabellaE2("0", "8MHz", "1", "7MHz", "2", "6MHz", "3", "AUTO", "4", "5MHz", "5", "1.712MHz", "6", "10MHz")
    Private wtb_E2_ModulazioneT As tabellaDati() = TabellaE2("0", "QPSK", "1", "QAM16", "2", "QAM64", "3", "AUTO", "4", "QAM256")
    Private wtb_E2_ModulazioneC As tabellaDati() = TabellaE2("0", "AUTO", "1", "QAM16", "2", "QAM32", "3", "QAM64", "4", "QAM128", "5", "QAM256")
    Private wtb_E2_SistemaT As tabellaDati() = TabellaE2("0", "DVB-T", "1", "DVB-T2")

    ' lamedb, blacklist and bouquet files: UTF-8 without BOM (the receiver checks the first line
    ' of lamedb byte by byte) and LF line ends.
    Private ReadOnly CodificaE2 As New System.Text.UTF8Encoding(False)

    Private Function TabellaE2(ByVal ParamArray coppie() As String) As tabellaDati()
        Dim elenco(coppie.Length \ 2 - 1) As tabellaDati
        For i As Integer = 0 To elenco.Length - 1
            elenco(i) = New tabellaDati(coppie(2 * i), coppie(2 * i + 1))
        Next
        Return elenco
    End Function

    ''' <summary>Generic text of an Enigma2 code; "" when the code is not in the table.</summary>
    Private Function TestoE2(ByVal tabella As tabellaDati(), ByVal codice As Integer) As String
        Dim riga As tabellaDati = tabella.FirstOrDefault(Function(f) f.key = codice.ToString)
        Return If(riga Is Nothing, "", riga.Descrizione)
    End Function

    ''' <summary>Enigma2 code of a generic text (case ignored); predefinito when not found.</summary>
    Private Function CodiceE2(ByVal tabella As tabellaDati(), ByVal testo As String, ByVal predefinito As Integer) As Integer
        If String.IsNullOrEmpty(testo) Then Return predefinito
        Dim riga As tabellaDati = tabella.FirstOrDefault(Function(f) String.Equals(f.Descrizione, testo, StringComparison.OrdinalIgnoreCase))
        Return If(riga Is Nothing, predefinito, CInt(riga.key))
    End Function

    Private Function NumE2(ByVal valore As String, ByVal predefinito As Integer) As Integer
        Dim n As Integer
        Return If(Integer.TryParse(valore, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, n), n, predefinito)
    End Function

    Private Function HexE2(ByVal valore As String) As Integer
        Dim n As Integer
        Return If(Integer.TryParse(valore, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, n), n, 0)
    End Function

    ''' <summary>Namespace as 8 lower-case hex digits ("c00000" gives "00c00000"); "" if not hex.</summary>
    Private Function NormNS(ByVal valore As String) As String
        Dim n As UInteger
        If UInteger.TryParse(valore.Trim, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, n) Then Return n.ToString("x8")
        Return ""
    End Function

    ''' <summary>Orbital position of the receiver (0-3599, west = 3600 - x) in tenths with west negative.</summary>
    Private Function PosGenerica(ByVal orbpos As Integer) As Integer
        Return If(orbpos > 1800, orbpos - 3600, orbpos)
    End Function

    Private Function ChiaveE2(ByVal ns As String, ByVal tid As Integer, ByVal nid As Integer) As String
        Return ns & ":" & tid.ToString & ":" & nid.ToString
    End Function
#End Region

#Region "Lettura file Enigma2"
    ''' <summary>
    ''' Reads satellites.xml (optional: nothing happens when the file is missing) into
    ''' w_tb_E2_Satelliti, one row per transponder; a sat without transponders gives one row with
    ''' frequency -1. Attributes left out keep the -1 of E2_Satelliti.
    ''' </summary>
    Public Sub ReadSatellitesXML(ByVal wpath As String)
        If Not File.Exists(wpath & "satellites.xml") Then Exit Sub
        Dim wNome As String = ""
        Dim wFlags As Integer = 0
        Dim wPos As Integer = 0
        Dim wConTp As Boolean = True
        Dim xmlr As New XmlTextReader(wpath & "satellites.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing
        xmlr.DtdProcessing = DtdProcessing.Ignore
        Try
            While xmlr.Read()
                If xmlr.NodeType = XmlNodeType.Element AndAlso xmlr.Name = "sat" Then
                    wNome = xmlr.GetAttribute("name")
                    wFlags = NumE2(xmlr.GetAttribute("flags"), 0)
                    wPos = PosGenerica(NumE2(xmlr.GetAttribute("position"), 0))
                    wConTp = False
                    If xmlr.IsEmptyElement Then AggiungiSatSenzaTp(wNome, wFlags, wPos) : wConTp = True
                ElseIf xmlr.NodeType = XmlNodeType.EndElement AndAlso xmlr.Name = "sat" Then
                    If Not wConTp Then AggiungiSatSenzaTp(wNome, wFlags, wPos)
                    wConTp = True
                ElseIf xmlr.NodeType = XmlNodeType.Element AndAlso xmlr.Name = "transponder" Then
                    Dim tb As New E2_Satelliti
                    tb.id = CUInt(w_tb_E2_Satelliti.Count)
                    tb.SatName = wNome
                    tb.flags = wFlags
                    tb.position = wPos
                    tb.frequency = NumE2(xmlr.GetAttribute("frequency"), -1)
                    Dim sr As Long
                    tb.symbol_rate = If(Long.TryParse(xmlr.GetAttribute("symbol_rate"), sr), sr, -1)
                    tb.polarization = NumE2(xmlr.GetAttribute("polarization"), -1)
                    tb.fec_inner = NumE2(xmlr.GetAttribute("fec_inner"), -1)
                    tb.inversion = NumE2(xmlr.GetAttribute("inversion"), -1)
                    tb.modulation = NumE2(xmlr.GetAttribute("modulation"), -1)
                    tb.system = NumE2(xmlr.GetAttribute("system"), -1)
                    tb.pilot = NumE2(xmlr.GetAttribute("pilot"), -1)
                    tb.rolloff = NumE2(xmlr.GetAttribute("rolloff"), -1)
                    w_tb_E2_Satelliti.Add(tb)
                    wConTp = True
                End If
            End While
        Catch ex As XmlException
            ' A damaged file keeps what was read up to the error.
        Finally
            xmlr.Close()
        End Try
    End Sub

    Private Sub AggiungiSatSenzaTp(ByVal nome As String, ByVal flags As Integer, ByVal pos As Integer)
        w_tb_E2_Satelliti.Add(New E2_Satelliti With {.id = CUInt(w_tb_E2_Satelliti.Count), .SatName = nome, .flags = flags, .position = pos})
    End Sub

    ''' <summary>
    ''' Reads lamedb (version 4, and 3 which has the same layout) into w_tb_E2_Trasponder and
    ''' w_tb_E2_Service. Transponder: "ns:tsid:onid" (hex), a tab line "s|t|c parameters", "/".
    ''' Service: "sid:ns:tsid:onid:type:number" (hex ids, decimal type), name, "p:provider,c:NNhhhh,f:hex".
    ''' satPos is in tenths with west negative, 8888 for DVB-T, 7777 for DVB-C. StandardDVB keeps the
    ''' parameter line ("s ...", "t ...", "c ..."), which is what the terrestrial and cable
    ''' parameters without a field of their own are read from.
    ''' </summary>
    Public Sub ReadLameDB(ByVal wpath As String)
        If Not File.Exists(wpath & "lamedb") Then Exit Sub
        Dim righe() As String = File.ReadAllLines(wpath & "lamedb", CodificaE2)
        Dim i As Integer = 0
        Dim sezione As String = ""
        While i < righe.Length
            Dim riga As String = righe(i).Trim
            If riga = "transponders" Or riga = "services" Then
                sezione = riga
            ElseIf riga = "end" Then
                sezione = ""
            ElseIf sezione = "transponders" And riga.Split(":"c).Length = 3 And i + 1 < righe.Length Then
                Dim chiave() As String = riga.Split(":"c)
                Dim tp As New E2_Trasponder
                tp.id = CUInt(w_tb_E2_Trasponder.Count)
                tp.NameSpaces = NormNS(chiave(0))
                tp.TID = HexE2(chiave(1))
                tp.NID = HexE2(chiave(2))
                Dim param As String = righe(i + 1).Trim
                i += 1
                If param.Length > 2 Then
                    Dim v() As Integer = ParamE2(param)
                    tp.StandardDVB = param
                    tp.frequency = v(0)
                    Select Case param(0)
                        Case "s"c
                            tp.SymRate = v(1)
                            tp.Polarization = v(2)
                            tp.FEC = v(3)
                            tp.satPos = PosGenerica(v(4))
                            tp.Inversion = v(5)
                            tp.TrasponderFlag = v(6)
                            ' DVB-S lines stop after the flags: system DVB-S, modulation QPSK.
                            tp.StandardTrasm = If(v(7) = -1, 0, v(7))
                            tp.Modulation = If(v(8) = -1, 1, v(8))
                            tp.RollOff = v(9)
                            tp.pilot = v(10)
                        Case "t"c
                            tp.satPos = 8888
                            tp.Modulation = v(4)
                            tp.Inversion = v(8)
                            tp.TrasponderFlag = v(9)
                            tp.StandardTrasm = If(v(10) = -1, 0, v(10))
                        Case "c"c
                            tp.satPos = 7777
                            tp.SymRate = v(1)
                            tp.Inversion = v(2)
                            tp.Modulation = v(3)
                            tp.FEC = v(4)
                            tp.TrasponderFlag = v(5)
                            tp.StandardTrasm = v(6)
                    End Select
                End If
                w_tb_E2_Trasponder.Add(tp)
            ElseIf sezione = "services" And riga.Split(":"c).Length >= 6 And i + 2 < righe.Length Then
                Dim campi() As String = riga.Split(":"c)
                Dim sv As New E2_Service
                sv.id = CUInt(w_tb_E2_Service.Count + 1)
                sv.SID = HexE2(campi(0))
                sv.NameSpaces = NormNS(campi(1))
                sv.TID = HexE2(campi(2))
                sv.NID = HexE2(campi(3))
                sv.Servicetype = NumE2(campi(4), 1)
                sv.ServiceNumber = NumE2(campi(5), 0)
                sv.NomeCanale = righe(i + 1).TrimEnd(ChrW(13))
                For Each dato As String In righe(i + 2).Split(","c)
                    If dato.StartsWith("p:") Then
                        sv.Provider = dato.Substring(2)
                    ElseIf dato.StartsWith("c:") And dato.Length >= 6 Then
                        Dim valore As Integer = HexE2(dato.Substring(4))
                        Select Case NumE2(dato.Substring(2, 2), -1)
                            Case 0 : sv.VideoPID = valore
                            Case 1 : sv.AudioPID = valore
                            Case 2 : sv.TeletextPID = valore
                            Case 3 : sv.PCRPID = valore
                            Case 4 : sv.AC3PID = valore
                            Case 5 : sv.VideoType = valore
                            Case 6 : sv.AudioChannel = valore
                            Case 7 : sv.AC3Delay = valore
                            Case 8 : sv.PCMDelay = valore
                            Case 9 : sv.SubtitlePID = valore
                        End Select
                    ElseIf dato.StartsWith("f:") Then
                        sv.Flags = HexE2(dato.Substring(2))
                    End If
                Next
                ' Service flags of the receiver: 1 no SDT, 2 hidden, 4 cached PIDs instead of PMT, 64 new.
                sv.bNoSDT = (sv.Flags And 1) <> 0
                sv.bskip = (sv.Flags And 2) <> 0
                sv.bNoPMT = (sv.Flags And 4) <> 0
                sv.bNew = (sv.Flags And 64) <> 0
                w_tb_E2_Service.Add(sv)
                i += 2
            End If
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Reads blacklist (optional): every line is a service reference "1:0:type:sid:tsid:onid:ns:0:0:0:";
    ''' the services it names get lock = True.
    ''' </summary>
    Public Sub ReadBlacklist(ByVal wpath As String)
        If Not File.Exists(wpath & "blacklist") Then Exit Sub
        For Each riga As String In File.ReadAllLines(wpath & "blacklist", CodificaE2)
            Dim campi() As String = riga.Trim.Split(":"c)
            If campi.Length < 7 Then Continue For
            Dim wSID As Integer = HexE2(campi(3))
            Dim wTID As Integer = HexE2(campi(4))
            Dim wNID As Integer = HexE2(campi(5))
            Dim wNS As String = NormNS(campi(6))
            For Each sv As E2_Service In w_tb_E2_Service.Where(Function(f) f.SID = wSID And f.TID = wTID And f.NID = wNID And f.NameSpaces = wNS)
                sv.lock = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reads bouquets.tv and bouquets.radio and every userbouquet file they name into
    ''' w_tb_E2_preferiti, in file order. Each row holds the fields of one "#SERVICE" reference
    ''' (FavoriteType = reference type: 1 DVB, 4097 stream; IdentService = reference flags: 7 bouquet,
    ''' 64 marker; ServiceType = service type), Description the "#DESCRIPTION" line after it and url
    ''' the stream address (or, on the bouquet row, the userbouquet file name). Each bouquet starts
    ''' with its own row (IdentService 7); TypeBouquet is 0 for TV, 1 for radio.
    ''' </summary>
    Public Sub ReadBouquets(ByVal wpath As String)
        Dim ID_bq As Integer = -1
        Dim ID_pr As Integer = -1
        For Each tipo As Integer In {0, 1}
            Dim nomeFile As String = If(tipo = 0, "bouquets.tv", "bouquets.radio")
            If Not File.Exists(wpath & nomeFile) Then Continue For
            For Each riga As String In File.ReadAllLines(wpath & nomeFile, CodificaE2)
                Dim pos1 As Integer = riga.IndexOf("FROM BOUQUET """)
                If Not riga.StartsWith("#SERVICE") Or pos1 = -1 Then Continue For
                Dim pos2 As Integer = riga.IndexOf(""""c, pos1 + 14)
                If pos2 = -1 Then Continue For
                Dim nomeBouquet As String = riga.Substring(pos1 + 14, pos2 - pos1 - 14)
                ' Only plain file names in the same folder (frmcaricaFTP downloads no others).
                If nomeBouquet.IndexOfAny({"/"c, "\"c}) <> -1 Then Continue For
                ID_bq += 1
                ID_pr += 1
                Dim testa As New E2_Preferiti With {.IDBouquet = ID_bq, .IDPreferiti = ID_pr, .BouquetName = nomeBouquet, .TypeBouquet = tipo,
                                                    .FavoriteType = 1, .IdentService = 7, .ServiceType = tipo + 1, .url = nomeBouquet}
                w_tb_E2_preferiti.Add(testa)
                If Not File.Exists(wpath & nomeBouquet) Then Continue For
                Dim ultimo As E2_Preferiti = Nothing
                For Each testo As String In File.ReadAllLines(wpath & nomeBouquet, CodificaE2)
                    If testo.StartsWith("#NAME ") Then
                        testa.BouquetName = testo.Substring(6)
                    ElseIf testo.StartsWith("#SERVICE ") Then
                        ultimo = Nothing
                        Dim campi() As String = testo.Substring(9).Split(":"c)
                        If campi.Length < 10 Then Continue For
                        Dim pr As New E2_Preferiti
                        pr.FavoriteType = NumE2(campi(0), 1)
                        pr.IdentService = NumE2(campi(1), 0)
                        ' A bouquet named inside a bouquet is not followed.
                        If pr.IdentService = 7 Then Continue For
                        ID_pr += 1
                        pr.IDBouquet = ID_bq
                        pr.IDPreferiti = ID_pr
                        pr.BouquetName = testa.BouquetName
                        pr.TypeBouquet = tipo
                        pr.ServiceType = HexE2(campi(2))
                        pr.SID = HexE2(campi(3))
                        pr.TID = HexE2(campi(4))
                        pr.NID = HexE2(campi(5))
                        pr.NameSpaces = NormNS(campi(6))
                        ' Stream address (":" written as %3a) and name after the ten fields.
                        If campi.Length > 10 Then pr.url = campi(10).Replace("%3a", ":").Replace("%3A", ":")
                        If campi.Length > 11 Then pr.Description = String.Join(":", campi, 11, campi.Length - 11)
                        w_tb_E2_preferiti.Add(pr)
                        ultimo = pr
                    ElseIf testo.StartsWith("#DESCRIPTION") And ultimo IsNot Nothing Then
                        ultimo.Description = If(testo.Length > 13, testo.Substring(13), "")
                    End If
                Next
                ' #NAME may follow rows already read.
                For Each pr As E2_Preferiti In w_tb_E2_preferiti.Where(Function(f) f.IDBouquet = testa.IDBouquet)
                    pr.BouquetName = testa.BouquetName
                Next
            Next
        Next
    End Sub
#End Region

#Region "Enigma2 to Generici"
    ''' <summary>
    ''' Builds w_tb_ListaSatelliti, w_tb_ListaCanaliGenerali and w_tb_ListaPreferiti from the
    ''' w_tb_E2_ lists. Satellites: one row per lamedb transponder (with TID/NID), then every
    ''' satellites.xml transponder that no lamedb one matches (same position and polarization,
    ''' frequency within 2 MHz), ordered by position and frequency, then an IPTV row (9999) when
    ''' streams exist. Channels: the lamedb services in file order (ids from 1; a service whose
    ''' transponder is missing is dropped), then one IPTV channel per distinct stream of the
    ''' bouquets. Favourites: per bouquet a header row (idChannel -1, FavoriteType -1, CanaleName
    ''' ""), then its entries in file order: markers (idChannel -1 and the marker text), services
    ''' (FavoriteType 1) and streams (FavoriteType 4097); entries naming a missing service are
    ''' dropped. TypeBouquet 0 = TV, 1 = radio.
    ''' </summary>
    Public Sub E2_to_Generic()
        w_tb_ListaSatelliti.Clear()
        w_tb_ListaCanaliGenerali.Clear()
        w_tb_ListaPreferiti.Clear()

        Dim righeSat As New List(Of ListaSatelliti)
        For Each tp As E2_Trasponder In w_tb_E2_Trasponder.Where(Function(f) f.satPos <> -1)
            Dim ch As New ListaCanali
            TuningDaTrasponder(tp, ch)
            righeSat.Add(SatDaCanale(ch))
        Next
        For Each s As E2_Satelliti In w_tb_E2_Satelliti
            Dim wPol As String = TestoE2(wtb_pol, s.polarization)
            If righeSat.Exists(Function(f) f.position = s.position And f.polarization = wPol And Math.Abs(f.frequency - s.frequency) <= 2000) Then Continue For
            Dim tb_sat As New ListaSatelliti
            tb_sat.SatName = s.SatName
            tb_sat.position = s.position
            tb_sat.frequency = s.frequency
            tb_sat.symbol_rate = s.symbol_rate
            tb_sat.polarization = wPol
            tb_sat.fec_inner = TestoE2(wtb_E2_FEC, s.fec_inner)
            tb_sat.inversion = TestoE2(wtb_Inversion, s.inversion)
            tb_sat.modulation = TestoE2(wtb_Modulazione, s.modulation)
            tb_sat.system = TestoE2(wtb_StandardTrasm, s.system)
            tb_sat.pilot = TestoE2(wtb_Pilot, s.pilot)
            tb_sat.rolloff = TestoE2(wtb_E2_RollOff, s.rolloff)
            righeSat.Add(tb_sat)
        Next
        For Each tb_sat As ListaSatelliti In righeSat.OrderBy(Function(f) f.position).ThenBy(Function(f) f.frequency)
            tb_sat.id = CUInt(w_tb_ListaSatelliti.Count)
            Dim wSat As E2_Satelliti = w_tb_E2_Satelliti.FirstOrDefault(Function(f) f.position = tb_sat.position)
            tb_sat.flags = If(wSat Is Nothing, 0, wSat.flags)
            w_tb_ListaSatelliti.Add(tb_sat)
        Next

        Dim tpPerChiave As New Dictionary(Of String, E2_Trasponder)
        For Each tp As E2_Trasponder In w_tb_E2_Trasponder
            If Not tpPerChiave.ContainsKey(ChiaveE2(tp.NameSpaces, tp.TID, tp.NID)) Then tpPerChiave.Add(ChiaveE2(tp.NameSpaces, tp.TID, tp.NID), tp)
        Next

        Dim chPerChiave As New Dictionary(Of String, ListaCanali)
        Dim wTotali As Integer = 1
        For Each sv As E2_Service In w_tb_E2_Service
            Dim tp As E2_Trasponder = Nothing
            If Not tpPerChiave.TryGetValue(ChiaveE2(sv.NameSpaces, sv.TID, sv.NID), tp) OrElse tp.satPos = -1 Then Continue For
            Dim ch As New ListaCanali
            ch.id = wTotali
            TuningDaTrasponder(tp, ch)
            ch.typeCanale = TipoCanaleE2(sv.Servicetype)
            ch.NameSpaces = sv.NameSpaces
            ch.NomeCanale = sv.NomeCanale
            ch.Provider = sv.Provider
            ch.SID = sv.SID
            ch.VPID = sv.VideoPID
            ch.PCRPID = sv.PCRPID
            ch.AC3PID = sv.AC3PID
            ch.PMTPID = -1
            ch.VType = If(sv.VideoType = -1, "", TestoE2(wtb_TypeVideo, sv.VideoType))
            ch.AudioChannel = sv.AudioChannel
            ch.AC3Delay = sv.AC3Delay
            ch.PCMDelay = sv.PCMDelay
            ch.SubtitlePID = sv.SubtitlePID
            ch.TeletextPID = sv.TeletextPID
            ch.SFlags = sv.Flags
            ch.ServiceNumber = sv.ServiceNumber
            ch.Servicetype = sv.Servicetype
            ' Audio lists end with ";" as in the other modules: PID 256 gives "256;".
            ch.Audio_num = If(sv.AudioPID = -1, 0, 1)
            ch.Audio_pid = sv.AudioPID.ToString & ";"
            ch.Audio_type = If(sv.AudioPID = -1, ";", "MPEG;")
            ch.Audio_Lang = ";"
            ch.HD = sv.Servicetype = 17 Or sv.Servicetype = 25 Or sv.Servicetype = 31 Or sv.Servicetype = 32
            ch.criptato = False
            ch.dati = ch.typeCanale = 2
            ch.blocked = sv.blocked
            ch.lock = sv.lock
            ch.newServ = sv.bNew
            ch.radio = ch.typeCanale = 1
            ch.skip = sv.bskip
            ch.tunerA = ch.satPos = 8888
            ch.tunerB = ch.satPos <> 8888
            ch.TV = ch.typeCanale = 0
            ch.bNoSDT = sv.bNoSDT
            ch.bNoPMT = sv.bNoPMT
            w_tb_ListaCanaliGenerali.Add(ch)
            Dim chiave As String = ChiaveE2(sv.NameSpaces, sv.TID, sv.NID) & ":" & sv.SID.ToString
            If Not chPerChiave.ContainsKey(chiave) Then chPerChiave.Add(chiave, ch)
            wTotali += 1
        Next

        ' Streams exist only in the bouquets: one channel per address and name.
        Dim chIPTV As New Dictionary(Of String, ListaCanali)
        For Each pr As E2_Preferiti In w_tb_E2_preferiti.Where(Function(f) f.url <> "" And f.IdentService <> 7)
            If chIPTV.ContainsKey(pr.url & vbTab & pr.Description) Then Continue For
            Dim ch As New ListaCanali
            ch.id = wTotali
            ch.url = pr.url
            ch.IPTV = True
            ch.satPos = 9999
            ch.SID = pr.SID
            ch.NameSpaces = "00000000"
            ch.NomeSatellite = wIPTV
            ch.typeCanale = If(pr.ServiceType = 2, 1, 0)
            ch.radio = False
            ch.TV = True
            ch.dati = False
            ch.NomeCanale = pr.Description
            ch.Servicetype = pr.FavoriteType
            w_tb_ListaCanaliGenerali.Add(ch)
            chIPTV.Add(pr.url & vbTab & pr.Description, ch)
            wTotali += 1
        Next
        If chIPTV.Count > 0 Then
            w_tb_ListaSatelliti.Add(New ListaSatelliti With {.id = CUInt(w_tb_ListaSatelliti.Count), .SatName = wIPTV, .position = 9999})
        End If

        Dim ID_bq As Integer = -1
        Dim ID_pr As Integer = -1
        For Each pr As E2_Preferiti In w_tb_E2_preferiti
            Dim fav As New ListaPreferiti
            Dim ch As ListaCanali = Nothing
            fav.BouquetName = pr.BouquetName
            fav.TypeBouquet = pr.TypeBouquet
            fav.NomeSatellite = "-1"
            If pr.IdentService = 7 Then
                ID_bq += 1
                fav.CanaleName = ""
            ElseIf (pr.IdentService And 64) <> 0 Then
                ' Marker: an empty text would read as a bouquet header.
                fav.CanaleName = If(pr.Description = "", " ", pr.Description)
            ElseIf pr.url <> "" Then
                ch = chIPTV(pr.url & vbTab & pr.Description)
                fav.FavoriteType = 4097
            ElseIf chPerChiave.TryGetValue(ChiaveE2(pr.NameSpaces, pr.TID, pr.NID) & ":" & pr.SID.ToString, ch) Then
                fav.FavoriteType = 1
            Else
                Continue For
            End If
            If ch IsNot Nothing Then
                fav.idChannel = ch.id
                fav.satPos = ch.satPos
                fav.NomeSatellite = ch.NomeSatellite
                fav.CanaleName = ch.NomeCanale
                fav.SID = ch.SID
            End If
            ID_pr += 1
            fav.IDBouquet = ID_bq
            fav.IDPreferiti = ID_pr
            w_tb_ListaPreferiti.Add(fav)
        Next
    End Sub

    ''' <summary>
    ''' Tuning fields of a generic row from a transponder: satellite and cable frequency in kHz and
    ''' symbol rate in symbols/s as in lamedb; DVB-T frequency (Hz in lamedb) in kHz.
    ''' </summary>
    Private Sub TuningDaTrasponder(ByVal tp As E2_Trasponder, ByVal ch As ListaCanali)
        ch.satPos = tp.satPos
        ch.NomeSatellite = NomeSatE2(tp.satPos)
        ch.TID = tp.TID
        ch.NID = tp.NID
        ch.TrasponderFlag = tp.TrasponderFlag
        ch.Inversion = TestoE2(wtb_Inversion, tp.Inversion)
        Select Case tp.satPos
            Case 8888
                Dim v() As Integer = ParamE2(tp.StandardDVB)
                ' Newer receivers write the bandwidth in Hz instead of its code.
                If v(1) > 100 Then v(1) = Array.IndexOf({8000000, 7000000, 6000000, 0, 5000000, 1712000, 10000000}, v(1))
                ch.frequency = tp.frequency \ 1000
                ch.SymRate = 0
                ch.BandWidth = TestoE2(wtb_E2_BandWidth, v(1))
                ch.CodeRateHP = TestoE2(wtb_CodeRateHP, v(2))
                ch.CodeRateLP = TestoE2(wtb_CodeRateLP, v(3))
                ch.Modulation = TestoE2(wtb_E2_ModulazioneT, v(4))
                ch.TrasmissionMode = TestoE2(wtb_TrasmissionMode, v(5))
                ch.GuardInterval = TestoE2(wtb_GuardInterval, v(6))
                ch.HierarchyInformation = TestoE2(wtb_HierarchyInfo, v(7))
                ch.StandardTrasm = TestoE2(wtb_E2_SistemaT, tp.StandardTrasm)
            Case 7777
                ch.frequency = tp.frequency
                ch.SymRate = tp.SymRate
                ch.FEC = TestoE2(wtb_E2_FEC, tp.FEC)
                ch.Modulation = TestoE2(wtb_E2_ModulazioneC, tp.Modulation)
                ch.StandardTrasm = "DVB-C"
                ch.MODD = tp.StandardTrasm
            Case Else
                ch.frequency = tp.frequency
                ch.SymRate = tp.SymRate
                ch.Polarization = TestoE2(wtb_pol, tp.Polarization)
                ch.FEC = TestoE2(wtb_E2_FEC, tp.FEC)
                ch.StandardTrasm = TestoE2(wtb_StandardTrasm, tp.StandardTrasm)
                ch.Modulation = TestoE2(wtb_Modulazione, tp.Modulation)
                ch.RollOff = TestoE2(wtb_E2_RollOff, tp.RollOff)
                ch.pilot = TestoE2(wtb_Pilot, tp.pilot)
        End Select
    End Sub

    Private Function SatDaCanale(ByVal ch As ListaCanali) As ListaSatelliti
        Return New ListaSatelliti With {.SatName = ch.NomeSatellite, .position = ch.satPos, .frequency = ch.frequency, .symbol_rate = ch.SymRate,
                                        .polarization = ch.Polarization, .fec_inner = ch.FEC, .inversion = ch.Inversion, .modulation = ch.Modulation,
                                        .system = ch.StandardTrasm, .pilot = ch.pilot, .rolloff = ch.RollOff, .TID = ch.TID, .NID = ch.NID,
                                        .BandWidth = ch.BandWidth, .CodeRateHP = ch.CodeRateHP, .CodeRateLP = ch.CodeRateLP, .TrasmissionMode = ch.TrasmissionMode,
                                        .GuardInterval = ch.GuardInterval, .HierarchyInformation = ch.HierarchyInformation, .MODD = ch.MODD}
    End Function

    ''' <summary>Name from satellites.xml for the position, else "19.2E" / "30.0W"; DVB-T and DVB-C for 8888 and 7777.</summary>
    Private Function NomeSatE2(ByVal pos As Integer) As String
        If pos = 8888 Then Return wTerrestre
        If pos = 7777 Then Return "DVB-C"
        Dim wSat As E2_Satelliti = w_tb_E2_Satelliti.FirstOrDefault(Function(f) f.position = pos)
        If wSat IsNot Nothing Then Return wSat.SatName
        Return (Math.Abs(pos) / 10).ToString("0.0", Globalization.CultureInfo.InvariantCulture) & If(pos < 0, "W", "E")
    End Function

    ''' <summary>Service type: 2, 7, 10 radio (1); 3, 12-16 data (2); the rest TV (0).</summary>
    Private Function TipoCanaleE2(ByVal tipo As Integer) As Integer
        If tipo = 2 Or tipo = 7 Or tipo = 10 Then Return 1
        If tipo = 3 Or (tipo >= 12 And tipo <= 16) Then Return 2
        Return 0
    End Function

    ''' <summary>The twelve numbers after the letter of a lamedb parameter line; -1 where missing.</summary>
    Private Function ParamE2(ByVal riga As String) As Integer()
        Dim v(11) As Integer
        Dim p() As String = If(riga.Length > 2, riga.Substring(2).Split(":"c), New String() {})
        For k As Integer = 0 To 11
            v(k) = If(k < p.Length, NumE2(p(k), -1), -1)
        Next
        Return v
    End Function
#End Region

#Region "Generici to Enigma2"
    ''' <summary>
    ''' Builds the w_tb_E2_ lists from the generic lists. The save callers (FrmSalvaFile,
    ''' frmSalvaFTP) empty every buffer with PulisciTabelleBuffer just before this call and do not
    ''' copy tb_ into w_ for Enigma2, so the generic buffer is filled here from the tb_ lists, as the
    ''' Neutrino callers do, and the conversion reads the w_tb_ lists as the other modules do.
    ''' satellites.xml: the rows of w_tb_ListaSatelliti that are satellites (not 7777, 8888, 9999),
    ''' by position and frequency. lamedb: one service per channel that is not IPTV, in list order,
    ''' each on the transponder of its tuning data (see TrasponderE2); then the satellite rows with
    ''' TID/NID whose transponder no channel uses. Bouquets: in order of first appearance of
    ''' IDBouquet, each with its rows in list order; header rows (idChannel -1, CanaleName "") are
    ''' skipped, markers (idChannel -1 with a name) become 1:64 entries, IPTV channels 4097 entries.
    ''' </summary>
    Public Sub Generic_to_E2()
        w_tb_ListaCanaliGenerali = New List(Of ListaCanali)(tb_ListaCanaliGenerali)
        w_tb_ListaPreferiti = New List(Of ListaPreferiti)(tb_ListaPreferiti)
        w_tb_ListaSatelliti = New List(Of ListaSatelliti)(tb_ListaSatelliti)
        w_tb_E2_Satelliti.Clear()
        w_tb_E2_Trasponder.Clear()
        w_tb_E2_Service.Clear()
        w_tb_E2_preferiti.Clear()

        For Each s As ListaSatelliti In (From tb1 In w_tb_ListaSatelliti Where tb1.position <> 7777 And tb1.position <> 8888 And tb1.position <> 9999 Order By tb1.position, tb1.frequency)
            Dim wPol As Integer = CodiceE2(wtb_pol, s.polarization, 0)
            If s.frequency > 0 AndAlso w_tb_E2_Satelliti.Exists(Function(f) f.position = s.position And f.frequency = s.frequency And f.polarization = wPol) Then Continue For
            Dim tb As New E2_Satelliti
            tb.id = CUInt(w_tb_E2_Satelliti.Count)
            tb.SatName = s.SatName
            tb.flags = If(s.flags < 0, 0, s.flags)
            tb.position = s.position
            tb.frequency = s.frequency
            tb.symbol_rate = s.symbol_rate
            tb.polarization = wPol
            tb.fec_inner = CodiceE2(wtb_E2_FEC, s.fec_inner, 0)
            tb.inversion = CodiceE2(wtb_Inversion, s.inversion, 2)
            tb.modulation = CodiceE2(wtb_Modulazione, s.modulation, 1)
            tb.system = CodiceE2(wtb_StandardTrasm, s.system, 0)
            tb.pilot = CodiceE2(wtb_Pilot, s.pilot, -1)
            tb.rolloff = CodiceE2(wtb_E2_RollOff, s.rolloff, -1)
            w_tb_E2_Satelliti.Add(tb)
        Next

        Dim tpPerChiave As New Dictionary(Of String, E2_Trasponder)
        Dim servPerCanale As New Dictionary(Of Integer, E2_Service)
        Dim chPerId As New Dictionary(Of Integer, ListaCanali)
        For Each ch As ListaCanali In w_tb_ListaCanaliGenerali
            If Not chPerId.ContainsKey(ch.id) Then chPerId.Add(ch.id, ch)
            If ch.IPTV Or ch.satPos = 9999 Then Continue For
            Dim tp As E2_Trasponder = TrasponderE2(ch, tpPerChiave)
            Dim sv As New E2_Service
            sv.id = CUInt(w_tb_E2_Service.Count + 1)
            sv.SID = ch.SID
            sv.NameSpaces = tp.NameSpaces
            sv.TID = tp.TID
            sv.NID = tp.NID
            sv.Servicetype = TipoServizioE2(ch)
            sv.ServiceNumber = If(ch.ServiceNumber < 0, 0, ch.ServiceNumber)
            sv.NomeCanale = ch.NomeCanale.Replace(vbCr, " ").Replace(vbLf, " ")
            sv.Provider = ch.Provider.Replace(vbCr, " ").Replace(vbLf, " ")
            sv.lock = ch.lock
            sv.blocked = ch.blocked
            sv.bNoSDT = ch.bNoSDT
            sv.bskip = ch.skip
            sv.bNoPMT = ch.bNoPMT
            sv.bNew = ch.newServ
            ' The generic flags keep the bits that have no generic field; 1, 2, 4 and 64 follow the fields.
            sv.Flags = (If(ch.SFlags < 0, 0, ch.SFlags) And Not 71) Or If(sv.bNoSDT, 1, 0) Or If(sv.bskip, 2, 0) Or If(sv.bNoPMT, 4, 0) Or If(sv.bNew, 64, 0)
            ' PID 0 is the PAT, never a stream: the other formats use it for "none".
            sv.VideoPID = If(ch.VPID > 0, ch.VPID, -1)
            sv.AudioPID = If(ch.Audio_num <> 0, NumE2(Split(ch.Audio_pid, ";")(0), -1), -1)
            If sv.AudioPID = 0 Then sv.AudioPID = -1
            sv.TeletextPID = If(ch.TeletextPID > 0, ch.TeletextPID, -1)
            sv.PCRPID = If(ch.PCRPID > 0, ch.PCRPID, -1)
            sv.AC3PID = If(ch.AC3PID > 0, ch.AC3PID, -1)
            sv.VideoType = If(ch.VType = "", -1, CodiceE2(wtb_TypeVideo, ch.VType, -1))
            sv.AudioChannel = ch.AudioChannel
            sv.AC3Delay = ch.AC3Delay
            sv.PCMDelay = ch.PCMDelay
            sv.SubtitlePID = If(ch.SubtitlePID > 0, ch.SubtitlePID, -1)
            w_tb_E2_Service.Add(sv)
            If Not servPerCanale.ContainsKey(ch.id) Then servPerCanale.Add(ch.id, sv)
        Next

        For Each tb_sat As ListaSatelliti In w_tb_ListaSatelliti.Where(Function(f) f.TID >= 0 And f.NID >= 0 And f.frequency > 0 And f.position <> 9999)
            Dim ch As ListaCanali = CanaleDaSat(tb_sat)
            Dim wFreq As Integer = If(ch.satPos = 8888, ch.frequency * 1000, ch.frequency)
            Dim wToll As Integer = If(ch.satPos = 8888, 2000000, 2000)
            If w_tb_E2_Trasponder.Exists(Function(f) f.satPos = ch.satPos And f.TID = ch.TID And f.NID = ch.NID And Math.Abs(f.frequency - wFreq) <= wToll) Then Continue For
            TrasponderE2(ch, tpPerChiave)
        Next

        Dim ID_pr As Integer = -1
        Dim nomiFile As New List(Of String)
        For Each idB As Integer In w_tb_ListaPreferiti.Select(Function(f) f.IDBouquet).Distinct.ToList
            Dim righe As List(Of ListaPreferiti) = w_tb_ListaPreferiti.Where(Function(f) f.IDBouquet = idB).ToList
            Dim wTipo As Integer = If(righe(0).TypeBouquet = 1, 1, 0)
            ID_pr += 1
            Dim testa As New E2_Preferiti With {.IDBouquet = idB, .IDPreferiti = ID_pr, .BouquetName = righe(0).BouquetName, .TypeBouquet = wTipo,
                                                .FavoriteType = 1, .IdentService = 7, .ServiceType = wTipo + 1, .url = NomeFileBouquet(righe(0).BouquetName, wTipo, nomiFile)}
            w_tb_E2_preferiti.Add(testa)
            For Each fav As ListaPreferiti In righe
                Dim ch As ListaCanali = Nothing
                Dim pr As New E2_Preferiti With {.IDBouquet = idB, .BouquetName = testa.BouquetName, .TypeBouquet = wTipo, .FavoriteType = 1,
                                                 .IdentService = 0, .ServiceType = 0, .SID = 0, .TID = 0, .NID = 0, .NameSpaces = "00000000"}
                If fav.idChannel = -1 Then
                    If fav.CanaleName = "" Then Continue For
                    pr.IdentService = 64
                    pr.Description = fav.CanaleName
                ElseIf Not chPerId.TryGetValue(fav.idChannel, ch) Then
                    Continue For
                ElseIf ch.IPTV Or ch.satPos = 9999 Then
                    pr.FavoriteType = If(ch.Servicetype >= 4097, ch.Servicetype, 4097)
                    pr.ServiceType = If(ch.typeCanale = 1, 2, 1)
                    pr.SID = If(ch.SID < 0, 0, ch.SID)
                    pr.url = ch.url
                    pr.Description = ch.NomeCanale
                Else
                    Dim sv As E2_Service = servPerCanale(ch.id)
                    pr.ServiceType = sv.Servicetype
                    pr.SID = sv.SID
                    pr.TID = sv.TID
                    pr.NID = sv.NID
                    pr.NameSpaces = sv.NameSpaces
                End If
                ID_pr += 1
                pr.IDPreferiti = ID_pr
                w_tb_E2_preferiti.Add(pr)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Transponder of a generic row, added to w_tb_E2_Trasponder the first time its key
    ''' (namespace:TID:NID) is seen. A row without namespace gets the receiver's own: position
    ''' &lt;&lt; 16 (west as 3600 - x), EEEE0000 for DVB-T, FFFF0000 for DVB-C; when that key already
    ''' belongs to another frequency or polarization, the low 16 bits take the frequency in MHz and
    ''' the polarization bit (sub-namespace), as the receiver does for TSID/ONID pairs that repeat.
    ''' </summary>
    Private Function TrasponderE2(ByVal ch As ListaCanali, ByVal tpPerChiave As Dictionary(Of String, E2_Trasponder)) As E2_Trasponder
        Dim tp As New E2_Trasponder
        tp.satPos = ch.satPos
        tp.TID = If(ch.TID < 0, 0, ch.TID)
        tp.NID = If(ch.NID < 0, 0, ch.NID)
        tp.Inversion = CodiceE2(wtb_Inversion, ch.Inversion, 2)
        tp.TrasponderFlag = If(ch.TrasponderFlag < 0, 0, ch.TrasponderFlag)
        Select Case ch.satPos
            Case 8888
                ' Generic kHz, lamedb Hz.
                tp.frequency = ch.frequency * 1000
                tp.Modulation = CodiceE2(wtb_E2_ModulazioneT, ch.Modulation, 3)
                tp.StandardTrasm = CodiceE2(wtb_E2_SistemaT, ch.StandardTrasm, 0)
                tp.StandardDVB = String.Format("t {0}:{1}:{2}:{3}:{4}:{5}:{6}:{7}:{8}:{9}:{10}:0", tp.frequency, CodiceE2(wtb_E2_BandWidth, ch.BandWidth, 3),
                                               CodiceE2(wtb_CodeRateHP, ch.CodeRateHP, 5), CodiceE2(wtb_CodeRateLP, ch.CodeRateLP, 5), tp.Modulation,
                                               CodiceE2(wtb_TrasmissionMode, ch.TrasmissionMode, 2), CodiceE2(wtb_GuardInterval, ch.GuardInterval, 4),
                                               CodiceE2(wtb_HierarchyInfo, ch.HierarchyInformation, 4), tp.Inversion, tp.TrasponderFlag, tp.StandardTrasm)
            Case 7777
                tp.frequency = ch.frequency
                tp.SymRate = ch.SymRate
                tp.FEC = CodiceE2(wtb_E2_FEC, ch.FEC, 0)
                tp.Modulation = CodiceE2(wtb_E2_ModulazioneC, ch.Modulation, 0)
                tp.StandardTrasm = If(ch.MODD < 0, 0, ch.MODD)
                tp.StandardDVB = String.Format("c {0}:{1}:{2}:{3}:{4}:{5}:{6}", tp.frequency, tp.SymRate, tp.Inversion, tp.Modulation, tp.FEC, tp.TrasponderFlag, tp.StandardTrasm)
            Case Else
                tp.frequency = ch.frequency
                tp.SymRate = ch.SymRate
                tp.Polarization = CodiceE2(wtb_pol, ch.Polarization, 0)
                tp.FEC = CodiceE2(wtb_E2_FEC, ch.FEC, 0)
                tp.StandardTrasm = CodiceE2(wtb_StandardTrasm, ch.StandardTrasm, 0)
                tp.Modulation = CodiceE2(wtb_Modulazione, ch.Modulation, 1)
                tp.RollOff = CodiceE2(wtb_E2_RollOff, ch.RollOff, -1)
                tp.pilot = CodiceE2(wtb_Pilot, ch.pilot, -1)
                tp.StandardDVB = "s"
        End Select
        Dim wNS As String = NormNS(ch.NameSpaces)
        Dim esistente As E2_Trasponder = Nothing
        If wNS = "" Or wNS = "00000000" Then
            Dim ns As UInteger
            Select Case ch.satPos
                Case 8888 : ns = &HEEEE0000UI
                Case 7777 : ns = &HFFFF0000UI
                Case Else : ns = CUInt((ch.satPos + 3600) Mod 3600) << 16
            End Select
            If tpPerChiave.TryGetValue(ChiaveE2(ns.ToString("x8"), tp.TID, tp.NID), esistente) AndAlso (esistente.frequency <> tp.frequency Or esistente.Polarization <> tp.Polarization) Then
                ns = ns Or (CUInt(If(ch.satPos = 8888, tp.frequency \ 1000000, tp.frequency \ 1000)) And &H7FFFUI) Or If(tp.Polarization > 0 AndAlso (tp.Polarization And 1) = 1, &H8000UI, 0UI)
            End If
            wNS = ns.ToString("x8")
        End If
        If tpPerChiave.TryGetValue(ChiaveE2(wNS, tp.TID, tp.NID), esistente) Then Return esistente
        tp.NameSpaces = wNS
        tp.id = CUInt(w_tb_E2_Trasponder.Count)
        w_tb_E2_Trasponder.Add(tp)
        tpPerChiave.Add(ChiaveE2(wNS, tp.TID, tp.NID), tp)
        Return tp
    End Function

    Private Function CanaleDaSat(ByVal s As ListaSatelliti) As ListaCanali
        Return New ListaCanali With {.NomeSatellite = s.SatName, .satPos = s.position, .frequency = s.frequency, .SymRate = CInt(s.symbol_rate),
                                     .Polarization = s.polarization, .FEC = s.fec_inner, .Inversion = s.inversion, .Modulation = s.modulation,
                                     .StandardTrasm = s.system, .pilot = s.pilot, .RollOff = s.rolloff, .TID = s.TID, .NID = s.NID,
                                     .BandWidth = s.BandWidth, .CodeRateHP = s.CodeRateHP, .CodeRateLP = s.CodeRateLP, .TrasmissionMode = s.TrasmissionMode,
                                     .GuardInterval = s.GuardInterval, .HierarchyInformation = s.HierarchyInformation, .MODD = s.MODD}
    End Function

    ''' <summary>
    ''' Service type written to lamedb: the generic one when it agrees with the channel kind, else
    ''' 2 for radio, 3 for data, 25 for HD TV and 1 for TV (other formats keep 0/1 or their own codes).
    ''' </summary>
    Private Function TipoServizioE2(ByVal ch As ListaCanali) As Integer
        Dim st As Integer = ch.Servicetype
        If ch.typeCanale = 1 Then Return If(st > 0 AndAlso TipoCanaleE2(st) = 1, st, 2)
        If ch.typeCanale = 2 Then Return If(st > 0 AndAlso TipoCanaleE2(st) = 2, st, 3)
        Return If(st > 0 And st < 4097 AndAlso TipoCanaleE2(st) = 0, st, If(ch.HD, 25, 1))
    End Function

    ''' <summary>"userbouquet.&lt;name in a-z, 0-9 and _&gt;.tv" (or .radio), numbered when already used.</summary>
    Private Function NomeFileBouquet(ByVal nome As String, ByVal tipo As Integer, ByVal usati As List(Of String)) As String
        Dim base As String = ""
        For Each c As Char In nome.ToLowerInvariant
            If (c >= "a"c And c <= "z"c) Or (c >= "0"c And c <= "9"c) Then
                base &= c
            ElseIf Not base.EndsWith("_") Then
                base &= "_"
            End If
        Next
        base = base.Trim("_"c)
        If base = "" Then base = "bouquet"
        Dim est As String = If(tipo = 1, ".radio", ".tv")
        Dim nomeFile As String = "userbouquet." & base & est
        Dim n As Integer = 1
        While usati.Contains(nomeFile)
            n += 1
            nomeFile = "userbouquet." & base & "_" & n.ToString & est
        End While
        usati.Add(nomeFile)
        Return nomeFile
    End Function
#End Region

#Region "Scrittura file Enigma2"
    ''' <summary>
    ''' Writes satellites.xml from w_tb_E2_Satelliti: one sat element per run of rows with the same
    ''' position (west negative), one transponder per row with a frequency. inversion is written only
    ''' when not auto, pilot and rolloff only for DVB-S2.
    ''' </summary>
    Public Sub WriteSatellitesXML(ByVal strFolder As String)
        Dim xmlDoc As New XmlDocument()
        xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", String.Empty))
        Dim elRoot As XmlElement = xmlDoc.CreateElement("satellites")
        xmlDoc.AppendChild(elRoot)
        Dim elSat As XmlElement = Nothing
        Dim wPos As Integer = 0
        For Each s As E2_Satelliti In w_tb_E2_Satelliti
            If elSat Is Nothing OrElse s.position <> wPos Then
                elSat = xmlDoc.CreateElement("sat")
                elRoot.AppendChild(elSat)
                elSat.SetAttribute("name", s.SatName)
                elSat.SetAttribute("flags", CStr(If(s.flags < 0, 0, s.flags)))
                elSat.SetAttribute("position", CStr(s.position))
                wPos = s.position
            End If
            If s.frequency <= 0 Then Continue For
            Dim elTp As XmlElement = xmlDoc.CreateElement("transponder")
            elSat.AppendChild(elTp)
            elTp.SetAttribute("frequency", CStr(s.frequency))
            elTp.SetAttribute("symbol_rate", CStr(s.symbol_rate))
            elTp.SetAttribute("polarization", CStr(If(s.polarization < 0, 0, s.polarization)))
            elTp.SetAttribute("fec_inner", CStr(If(s.fec_inner < 0, 0, s.fec_inner)))
            If s.inversion = 0 Or s.inversion = 1 Then elTp.SetAttribute("inversion", CStr(s.inversion))
            elTp.SetAttribute("system", CStr(If(s.system < 0, 0, s.system)))
            elTp.SetAttribute("modulation", CStr(If(s.modulation < 0, 1, s.modulation)))
            If s.system = 1 And s.rolloff >= 0 Then elTp.SetAttribute("rolloff", CStr(s.rolloff))
            If s.system = 1 And s.pilot >= 0 Then elTp.SetAttribute("pilot", CStr(s.pilot))
        Next
        Dim impostazioni As New XmlWriterSettings With {.Indent = True, .IndentChars = vbTab, .NewLineChars = vbLf, .Encoding = CodificaE2}
        Using xw As XmlWriter = XmlWriter.Create(strFolder & "satellites.xml", impostazioni)
            xmlDoc.Save(xw)
        End Using
    End Sub

    ''' <summary>
    ''' Writes lamedb in version 4 (both callers ask for "V4"): transponders from
    ''' w_tb_E2_Trasponder (DVB-S from the fields, orbital position as 0-3599; DVB-T and DVB-C from
    ''' their parameter line), services from w_tb_E2_Service with the cached PIDs (c:NNhhhh) and the
    ''' flags (f:hex, left out when 0).
    ''' </summary>
    Public Sub WriteLameDB(ByVal versione As String, ByVal strFolder As String)
        Dim sb As New System.Text.StringBuilder
        sb.Append("eDVB services /4/" & vbLf)
        sb.Append("transponders" & vbLf)
        For Each tp As E2_Trasponder In w_tb_E2_Trasponder
            sb.Append(String.Format("{0}:{1:x4}:{2:x4}", tp.NameSpaces, tp.TID, tp.NID) & vbLf)
            If tp.satPos = 8888 Or tp.satPos = 7777 Then
                sb.Append(vbTab & tp.StandardDVB & vbLf)
            Else
                sb.Append(String.Format(vbTab & "s {0}:{1}:{2}:{3}:{4}:{5}:{6}", tp.frequency, tp.SymRate, If(tp.Polarization < 0, 0, tp.Polarization), If(tp.FEC < 0, 0, tp.FEC),
                                        (tp.satPos + 3600) Mod 3600, If(tp.Inversion < 0, 2, tp.Inversion), If(tp.TrasponderFlag < 0, 0, tp.TrasponderFlag)))
                If tp.StandardTrasm = 1 Then
                    sb.Append(String.Format(":1:{0}:{1}:{2}", If(tp.Modulation < 0, 1, tp.Modulation), If(tp.RollOff < 0, 0, tp.RollOff), If(tp.pilot < 0, 2, tp.pilot)))
                End If
                sb.Append(vbLf)
            End If
            sb.Append("/" & vbLf)
        Next
        sb.Append("end" & vbLf)
        sb.Append("services" & vbLf)
        For Each sv As E2_Service In w_tb_E2_Service
            sb.Append(String.Format("{0:x4}:{1}:{2:x4}:{3:x4}:{4}:{5}", sv.SID, sv.NameSpaces, sv.TID, sv.NID, sv.Servicetype, If(sv.ServiceNumber < 0, 0, sv.ServiceNumber)) & vbLf)
            sb.Append(sv.NomeCanale & vbLf)
            sb.Append("p:" & sv.Provider)
            Dim cache() As Integer = {sv.VideoPID, sv.AudioPID, sv.TeletextPID, sv.PCRPID, sv.AC3PID, sv.VideoType, sv.AudioChannel, sv.AC3Delay, sv.PCMDelay, sv.SubtitlePID}
            For k As Integer = 0 To cache.Length - 1
                If cache(k) >= 0 Then sb.Append(",c:" & k.ToString("00") & cache(k).ToString("x4"))
            Next
            If sv.Flags <> 0 Then sb.Append(",f:" & sv.Flags.ToString("x"))
            sb.Append(vbLf)
        Next
        sb.Append("end" & vbLf)
        sb.Append("Have a lot of bugs!" & vbLf)
        File.WriteAllText(strFolder & "lamedb", sb.ToString, CodificaE2)
    End Sub

    ''' <summary>Writes blacklist: the reference of every service with lock set (empty file when none).</summary>
    Public Sub WriteBlacklist(ByVal strFolder As String)
        Dim sb As New System.Text.StringBuilder
        For Each sv As E2_Service In w_tb_E2_Service.Where(Function(f) f.lock)
            sb.Append(RifServizioE2(1, 0, sv.Servicetype, sv.SID, sv.TID, sv.NID, sv.NameSpaces) & vbLf)
        Next
        File.WriteAllText(strFolder & "blacklist", sb.ToString, CodificaE2)
    End Sub

    ''' <summary>
    ''' Writes bouquets.tv and bouquets.radio (one "FROM BOUQUET" line per bouquet, in list order)
    ''' and one userbouquet file per bouquet: "#NAME", then a "#SERVICE" reference per entry, stream
    ''' address (":" as %3a) and name after it, and "#DESCRIPTION" for markers, streams and named
    ''' entries.
    ''' </summary>
    Public Sub WriteBouquets(ByVal strFolder As String)
        For Each tipo As Integer In {0, 1}
            Dim indice As New System.Text.StringBuilder
            indice.Append("#NAME User - bouquets (" & If(tipo = 0, "TV", "Radio") & ")" & vbLf)
            For Each testa As E2_Preferiti In w_tb_E2_preferiti.Where(Function(f) f.IdentService = 7 And f.TypeBouquet = tipo).ToList
                indice.Append(String.Format("#SERVICE 1:7:{0}:0:0:0:0:0:0:0:FROM BOUQUET ""{1}"" ORDER BY bouquet", tipo + 1, testa.url) & vbLf)
                Dim sb As New System.Text.StringBuilder
                sb.Append("#NAME " & testa.BouquetName & vbLf)
                For Each pr As E2_Preferiti In w_tb_E2_preferiti.Where(Function(f) f.IDBouquet = testa.IDBouquet And f.IdentService <> 7)
                    sb.Append("#SERVICE " & RifServizioE2(pr.FavoriteType, pr.IdentService, pr.ServiceType, pr.SID, pr.TID, pr.NID, pr.NameSpaces))
                    If pr.url <> "" Then sb.Append(pr.url.Replace(":", "%3a") & ":" & pr.Description)
                    sb.Append(vbLf)
                    If pr.Description <> "" Or (pr.IdentService And 64) <> 0 Then sb.Append("#DESCRIPTION " & pr.Description & vbLf)
                Next
                File.WriteAllText(strFolder & testa.url, sb.ToString, CodificaE2)
            Next
            File.WriteAllText(strFolder & If(tipo = 0, "bouquets.tv", "bouquets.radio"), indice.ToString, CodificaE2)
        Next
    End Sub

    ''' <summary>Service reference "type:flags:stype:sid:tsid:onid:ns:0:0:0:" (hex upper case from stype on, as the receiver writes it).</summary>
    Private Function RifServizioE2(ByVal tipo As Integer, ByVal flags As Integer, ByVal stype As Integer, ByVal sid As Integer, ByVal tid As Integer, ByVal nid As Integer, ByVal ns As String) As String
        Dim wNS As UInteger = 0
        UInteger.TryParse(ns, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, wNS)
        Return String.Format("{0}:{1}:{2:X}:{3:X}:{4:X}:{5:X}:{6:X}:0:0:0:", tipo, flags, Math.Max(stype, 0), Math.Max(sid, 0), Math.Max(tid, 0), Math.Max(nid, 0), wNS)
    End Function
#End Region

End Module
