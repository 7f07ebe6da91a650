Imports System.IO
Imports System.Xml

''' <summary>
''' Enigma2 format: satellites.xml, lamedb, blacklist, bouquets.tv/.radio and the userbouquet files,
''' read into the tb_E2_/w_tb_E2_ tables and converted to and from the generic tables.
''' </summary>
Module Modulo_E2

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
    Public Sub ReadSatelite(ByVal wpath As String)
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
        For Each tb As E2_Satelliti In w_tb_E2_Satelliti
            Dim s As E2_Satelliti = tb
            If righeSat.Exists(Function(f) f.position = s.position And f.polarization = TestoE2(wtb_pol, s.polarization) And Math.Abs(f.frequency - s.frequency) <= 2000) Then Continue For
            Dim tb_sat As New ListaSatelliti
            tb_sat.SatName = s.SatName
            tb_sat.position = s.position
            tb_sat.frequency = s.frequency
            tb_sat.symbol_rate = s.symbol_rate
            tb_sat.polarization = TestoE2(wtb_pol, s.polarization)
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
            Dim wPos As Integer = tb_sat.position
            Dim wSat As E2_Satelliti = w_tb_E2_Satelliti.FirstOrDefault(Function(f) f.position = wPos)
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
            ch.SubtitlePD = sv.SubtitlePID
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

    Public Sub Generic_to_E2()
    End Sub

    Public Sub WriteSatellitesXML(ByVal strFolder As String)
    End Sub

    Public Sub WriteLameDB(ByVal versione As String, ByVal strFolder As String)
    End Sub

    Public Sub WriteBlacklist(ByVal strFolder As String)
    End Sub

    Public Sub WriteBouquets(ByVal strFolder As String)
    End Sub

End Module
