Imports System.Text

''' <summary>
''' frmCaricaFile: one list per format loaded through the dialog's own loading code, path mode,
''' and wrong input for each format.
''' </summary>
<Collection("Programma")>
Public Class CaricaFileTests

    ''' <summary>
    ''' xUnit makes a new instance for every test, so this list starts empty each time; ConMessaggi
    ''' fills it.
    ''' </summary>
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New()
        ' The messages are set to known texts so the tests can compare them exactly. msg028 keeps
        ' XXX, which the loading code replaces with the format name.
        AvviaProgramma()
        msg034 = "msg034"
        msg028 = "msg028 XXX"
    End Sub

    ''' <summary>
    ''' Runs azione while a timer closes every frmMessageBox that opens and records its text, so
    ''' a modal message cannot stop the test.
    ''' </summary>
    Private Function ConMessaggi(Of T)(azione As Func(Of T)) As T
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' Each tick closes every open message box. The loaders show
                                   ' them modally, so the ticks run inside their modal loop and
                                   ' loading goes on.
                                   For Each f In Application.OpenForms.OfType(Of frmMessageBox)().ToList()
                                       messaggi.Add(f.Testo)
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            Return azione()
        Finally
            ' Runs even when azione throws, so the timer cannot close messages during a later
            ' test.
            timer.Stop()
            timer.Dispose()
        End Try
    End Function

    Private Function Carica(formato As SettingType, percorso As String, Optional soloBuffer As Boolean = False) As Boolean
        ' Each load uses a fresh dialog, disposed afterwards; typeSoloBuffer has to be set before
        ' CaricaFile runs.
        Using frm As New frmCaricaFile
            frm.typeSoloBuffer = soloBuffer
            Return ConMessaggi(Function() frm.CaricaFile(formato, percorso))
        End Using
    End Function

    Private Shared Sub Scrivi(cartella As String, nome As String, testo As String)
        ' Apostrophes become double quotes so XML can be written inside VB strings, which means no
        ' test file can hold a literal apostrophe. The encoding is UTF-8 without a byte order
        ' mark.
        File.WriteAllText(Path.Combine(cartella, nome), testo.Replace("'", """"), New UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Positions of the satellite list, "channel@position" of the channel list, and
    ''' "bouquet=channel,channel" of the favourites list, each sorted / in bouquet order.
    ''' </summary>
    Private Shared Sub Verifica(posizioni As String, canali As String, bouquet As String)
        ' Positions are compared sorted and without repeats, so two rows at one position count
        ' once.
        Assert.Equal(posizioni, String.Join(",", tb_ListaSatelliti.Select(Function(s) s.position).Distinct().OrderBy(Function(p) p)))
        ' The ordinal sort puts uppercase letters before lowercase ones and spaces before letters,
        ' so the order of canaliAttesi follows plain character codes.
        Assert.Equal(canali, String.Join(";", tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale & "@" & c.satPos).OrderBy(Function(s) s, StringComparer.Ordinal)))
        ' Header rows are the rows with idChannel -1 and an empty name, taken in IDPreferiti
        ' order. Members are that bouquet's rows with a real idChannel, so markers (idChannel -1
        ' with a name) are left out.
        Dim righe = (From b In tb_ListaPreferiti Where b.idChannel = -1 And b.CanaleName = "" Order By b.IDPreferiti
                     Select b.BouquetName & "=" & String.Join(",", From m In tb_ListaPreferiti Where m.IDBouquet = b.IDBouquet And m.idChannel <> -1 Order By m.IDPreferiti Select m.CanaleName))
        Assert.Equal(bouquet, String.Join(";", righe))
    End Sub

    ''' <summary>
    ''' Every format test builds the same five channels on three positions and the same two
    ''' bouquets, so one expectation serves them all.
    ''' </summary>
    Private Const canaliAttesi As String = "BBC One@282;Das Erste@192;Radio Eins@192;Rai 1@130;Rai 2@130"
    Private Const bouquetAttesi As String = "Preferiti=Rai 1,Das Erste;Sport=Rai 2,BBC One"

    <Fact>
    Public Sub Enigma2_cartella()
        Dim c = CartellaTemp("e2")
        Scrivi(c, "satellites.xml", "<?xml version='1.0' encoding='UTF-8'?>
<satellites>
	<sat name='13.0E Hot Bird' flags='0' position='130'>
		<transponder frequency='11766000' symbol_rate='27500000' polarization='0' fec_inner='2' system='0' modulation='1' />
	</sat>
	<sat name='19.2E Astra' flags='0' position='192'>
		<transponder frequency='11494000' symbol_rate='22000000' polarization='0' fec_inner='4' system='1' modulation='2' />
	</sat>
	<sat name='28.2E Astra 2' flags='0' position='282'>
		<transponder frequency='10714000' symbol_rate='22000000' polarization='0' fec_inner='4' system='0' modulation='1' />
	</sat>
</satellites>
")
        ' Each service line repeats the key of one transponder above it, which ties the first two
        ' services to 130, services 3 and 5 to 192, and service 4 to 282.
        Scrivi(c, "lamedb", "eDVB services /4/
transponders
00820000:3e80:013e
	s 11766000:27500000:0:2:130:2:0
/
00c00000:0401:0001
	s 11494000:22000000:0:4:192:2:0:1:2:0:2
/
011a0000:07d5:0002
	s 10714000:22000000:0:4:282:2:0
/
end
services
0001:00820000:3e80:013e:1:0
Rai 1
p:RAI
0002:00820000:3e80:013e:1:0
Rai 2
p:RAI
0003:00c00000:0401:0001:1:0
Das Erste
p:ARD
0005:00c00000:0401:0001:2:0
Radio Eins
p:ARD
0004:011a0000:07d5:0002:1:0
BBC One
p:BSkyB
end
")
        Scrivi(c, "bouquets.tv", "#NAME User - bouquets (TV)
#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET 'userbouquet.preferiti.tv' ORDER BY bouquet
#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET 'userbouquet.sport.tv' ORDER BY bouquet
")
        Scrivi(c, "bouquets.radio", "#NAME User - bouquets (Radio)
")
        ' Each #SERVICE entry gives the service id in hex and the transponder key of lamedb in
        ' reverse order, e.g. 1 with 3E80:13E:820000.
        Scrivi(c, "userbouquet.preferiti.tv", "#NAME Preferiti
#SERVICE 1:0:1:1:3E80:13E:820000:0:0:0:
#SERVICE 1:0:1:3:401:1:C00000:0:0:0:
")
        Scrivi(c, "userbouquet.sport.tv", "#NAME Sport
#SERVICE 1:0:1:2:3E80:13E:820000:0:0:0:
#SERVICE 1:0:1:4:7D5:2:11A0000:0:0:0:
")
        ' A folder load records the folder itself as the open file; satellite names come from
        ' satellites.xml.
        Assert.True(Carica(SettingType.Enigma2, c))
        Assert.Empty(messaggi)
        Verifica("130,192,282", canaliAttesi, bouquetAttesi)
        Assert.Equal(c, nomefileAperto)
        Assert.Equal("13.0E Hot Bird", tb_ListaSatelliti.First(Function(s) s.position = 130).SatName)
    End Sub

    <Fact>
    Public Sub Spark_cartella()
        Dim c = CartellaTemp("spark")
        ' One template per satellite with its transponder; sat_key and tp_key share {0}.
        Dim sat = "<sat sat_key='{0}' name='{1}' longitude='{2}' sat_type='S' tuner_type_idex='0' lnb='Uni.(9750/10600)' k22='OFF' v12='OFF' diseqc1.0='NULL' diseqc1.1='NULL' power='ON' motor='NULL'>
  <transponder tp_key='{0}' sat_key='{0}' transport_stream_id='{3}' original_network_id='{4}' frequency='{5}' symbol_rate='27500' modulation_mode='QPSK' fec='3/4' polarization='H'/>
</sat>"
        Scrivi(c, "sat.xml", "<?xml version='1.0' encoding='UTF-8'?>
<satellites progdb_version='2.0.54' tuner_num='2' longitude='0' latitude='0'>" &
            String.Format(sat, 1, "Hot Bird", 130, 16000, 318, 11766) &
            String.Format(sat, 2, "Astra", 192, 1025, 1, 11494) &
            String.Format(sat, 3, "Astra 2", 282, 2005, 2, 10714) & "</satellites>")
        ' service_key and service_id share {1}; {3} and {4} set the video PID and video type.
        Dim prog = "<prog sat_key='{0}' tp_key='{0}' service_key='{1}' tuner_type_idex='0' sat_type='S' service_id='{1}' pmt_pid='100' video_pid='{3}' audio_pid='120' pcr_pid='110' block='0' bskip='0' audio_lang='ita' audio_type='MPEG1_AUDIO' video_type='{4}' provider='P' encrypt='NULL' hd='0' name='{2}'/>"
        Scrivi(c, "tv_prog.xml", "<?xml version='1.0' encoding='UTF-8'?><programs progdb_version='2.0.54'>" &
            String.Format(prog, 1, 1, "Rai 1", 512, "MPEG2_VIDEO") & String.Format(prog, 1, 2, "Rai 2", 513, "MPEG2_VIDEO") &
            String.Format(prog, 2, 3, "Das Erste", 101, "H264_VIDEO") & String.Format(prog, 3, 4, "BBC One", 102, "MPEG2_VIDEO") & "</programs>")
        ' The channel listed in radio_prog.xml has to come back with radio set.
        Scrivi(c, "radio_prog.xml", "<?xml version='1.0' encoding='UTF-8'?><programs progdb_version='2.0.54'>" &
            String.Format(prog, 2, 5, "Radio Eins", 0, "NULL") & "</programs>")
        ' Favourites refer to channels by service_key alone.
        Scrivi(c, "tv_fav.xml", "<?xml version='1.0' encoding='UTF-8'?><favourites progdb_version='2.0.54'>
<fav name='Preferiti' block='0'><prog service_key='1'/><prog service_key='3'/></fav>
<fav name='Sport' block='0'><prog service_key='2'/><prog service_key='4'/></fav></favourites>")

        Assert.True(Carica(SettingType.Spark, c))
        Assert.Empty(messaggi)
        Verifica("130,192,282", canaliAttesi, bouquetAttesi)
        Assert.True(tb_ListaCanaliGenerali.First(Function(x) x.NomeCanale = "Radio Eins").radio)
        ' the audio lists are ";"-terminated like the other formats', so type, PID and language stay paired
        Dim rai = tb_ListaCanaliGenerali.First(Function(x) x.NomeCanale = "Rai 1")
        Assert.Equal(Split(rai.Audio_pid, ";").Length, Split(rai.Audio_type, ";").Length)
    End Sub

    <Fact>
    Public Sub NeutrinoHD_cartella()
        Dim c = CartellaTemp("neutrino")
        ' Channels are nested in their transponder and satellite, so each channel's position comes
        ' from the enclosing sat element.
        Scrivi(c, "services.xml", "<?xml version='1.0' encoding='UTF-8'?>
<zapit api='4'>
 <sat name='Hot Bird 13.0E' position='130' diseqc='0' uncommited='0'>
  <TS id='3e80' on='013e' frq='11766000' inv='2' sr='27500000' fec='3' pol='0'>
   <S i='0001' n='Rai 1' v='0200' a='0281' p='0200' pmt='0102' tx='0000' t='1' vt='0' s='0' num='1' f='0'/>
   <S i='0002' n='Rai 2' v='0201' a='0282' p='0201' pmt='0103' tx='0000' t='1' vt='0' s='0' num='2' f='0'/>
  </TS>
 </sat>
 <sat name='Astra 19.2E' position='192' diseqc='1' uncommited='0'>
  <TS id='0401' on='0001' frq='11494000' inv='2' sr='22000000' fec='21' pol='0'>
   <S i='0003' n='Das Erste' v='0065' a='0066' p='0065' pmt='0064' tx='0000' t='1' vt='1' s='0' num='3' f='0'/>
   <S i='0005' n='Radio Eins' v='0000' a='0070' p='0070' pmt='0068' tx='0000' t='2' vt='0' s='0' num='5' f='0'/>
  </TS>
 </sat>
 <sat name='Astra 2 28.2E' position='282' diseqc='2' uncommited='0'>
  <TS id='07d5' on='0002' frq='10714000' inv='2' sr='22000000' fec='5' pol='0'>
   <S i='0004' n='BBC One' v='0066' a='0067' p='0066' pmt='0065' tx='0000' t='1' vt='0' s='1' num='4' f='0'/>
  </TS>
 </sat>
</zapit>
")
        ' Names as the readers open them (bouquets.xml, ubouquets.xml).
        Scrivi(c, "bouquets.xml", "<?xml version='1.0' encoding='UTF-8'?><zapit>
<Bouquet name='RAI' hidden='0' locked='0'><S i='0001' n='Rai 1' t='3e80' on='013e' s='130' frq='11766'/></Bouquet>
<Bouquet name='[HD+] Pay' hidden='0' locked='0'><S i='0003' n='Das Erste' t='0401' on='0001' s='192' frq='11494'/></Bouquet>
<Bouquet name='[28.2E] BBC' hidden='0' locked='0'><S i='0004' n='BBC One' t='07d5' on='0002' s='282' frq='10714'/></Bouquet></zapit>")
        Scrivi(c, "ubouquets.xml", "<?xml version='1.0' encoding='UTF-8'?><zapit>
<Bouquet name='Preferiti' hidden='0' locked='0'>
 <S i='0001' n='Rai 1' t='3e80' on='013e' s='130' frq='11766'/>
 <S i='0003' n='Das Erste' t='0401' on='0001' s='192' frq='11494'/>
</Bouquet>
<Bouquet name='Sport' hidden='0' locked='0'>
 <S i='0002' n='Rai 2' t='3e80' on='013e' s='130' frq='11766'/>
 <S i='0004' n='BBC One' t='07d5' on='0002' s='282' frq='10714'/>
</Bouquet></zapit>")

        ' The loaders open the fixed file names, so nothing beyond the folder is passed in.
        Assert.True(Carica(SettingType.NeutrinoHD, c))
        Assert.Empty(messaggi)
        Verifica("130,192,282", canaliAttesi, bouquetAttesi)
        ' Only the "[position] " prefix that the writer puts before a provider is dropped.
        Assert.Equal({"RAI", "[HD+] Pay", "BBC"}, {"Rai 1", "Das Erste", "BBC One"}.Select(Function(n) tb_ListaCanaliGenerali.First(Function(x) x.NomeCanale = n).Provider))
    End Sub

    ''' <summary>
    ''' The smallest dump readALi accepts: a header named userdb with an M3612/M3516 version, the
    ''' 0F F0 0F F0 table of nodes, the records, the UD01 favourites (LZMA through the SevenZip
    ''' stand-in) and the group names before the 21 43 65 87 FF FF FF FF marker.
    ''' </summary>
    Private Shared Function DumpALi(versione As String) As Byte()
        ' Names are UTF-16 big-endian bytes written after a length byte. Header texts are ASCII
        ' padded with NULs to 16 bytes; PadRight does not cut longer texts.
        Dim nome16 = Function(s As String) Encoding.BigEndianUnicode.GetBytes(s)
        Dim testo16 = Function(s As String) Encoding.ASCII.GetBytes(s.PadRight(16, ChrW(0)))
        Dim corpi As New MemoryStream, tabella As New MemoryStream
        Dim tb As New BinaryWriter(tabella), cb As New BinaryWriter(corpi)
        Dim nodi As New List(Of (UInteger, Byte()))
        ' sat_id, orbit, name; tp of each satellite: tsid, onid, frequency
        Dim sat = {(1, 130, "Hot Bird", 16000, 318, 11766), (2, 192, "Astra", 1025, 1, 11494), (3, 282, "Astra 2", 2005, 2, 10714)}
        For Each s In sat
            Dim r As New MemoryStream, w As New BinaryWriter(r)
            w.Write(CUShort(s.Item2)) : w.Write(CUShort(0)) : w.Write(CByte(0)) : w.Write(CByte(0))
            w.Write(CUShort(9750)) : w.Write(CUShort(10600)) : w.Write(New Byte(13) {})
            w.Write(CByte(nome16(s.Item3).Length)) : w.Write(nome16(s.Item3))
            ' A satellite node's key is its sat_id shifted left 20, e.g. 2 << 20 = 2097152.
            nodi.Add((CUInt(s.Item1) << 20, r.ToArray))
            r = New MemoryStream : w = New BinaryWriter(r)
            w.Write(CUInt(s.Item6)) : w.Write(CUShort(27500)) : w.Write(CUShort(2 << 2)) : w.Write(New Byte(7) {})
            ' TSID fills the low 16 bits and ONID the bits above, e.g. 16000 Or (318 << 16) for
            ' position 130.
            w.Write(CUInt(s.Item4 Or (s.Item5 << 16))) : w.Write(CByte(0))
            ' A transponder key adds 1 << 10 (1024) to its satellite's key, so satellite 2's one
            ' transponder is 2098176.
            nodi.Add(((CUInt(s.Item1) << 20) Or (1UI << 10), r.ToArray))
        Next
        ' sat_id, prog_id, name, service type (1 TV, 2 radio)
        Dim canali = {(1, 1, "Rai 1", 1), (1, 2, "Rai 2", 1), (2, 3, "Das Erste", 1), (3, 4, "BBC One", 1), (2, 5, "Radio Eins", 2)}
        For Each ch In canali
            Dim r As New MemoryStream, w As New BinaryWriter(r)
            w.Write(CUInt(512 << 6)) : w.Write(CUInt(ch.Item2 Or (100 << 16) Or (1 << 29))) : w.Write(0UI)
            ' The service type is shifted left 5: 1 gives 32 and 2 gives 64.
            w.Write(CUInt(ch.Item4 << 5)) : w.Write(CUShort(0)) : w.Write(CUShort(0)) : w.Write(0UI)
            w.Write(CByte(0)) : w.Write(CByte(0))
            w.Write(CByte(nome16(ch.Item3).Length)) : w.Write(nome16(ch.Item3)) : w.Write(CByte(0))
            ' A channel key is its transponder's key plus prog_id, e.g. 2098176 + 3 = 2098179 for
            ' prog 3. The favourites below use the same keys.
            nodi.Add(((CUInt(ch.Item1) << 20) Or (1UI << 10) Or CUInt(ch.Item2), r.ToArray))
        Next

        ' Node table at 128 + 4; record offsets count from 128.
        Dim inizioCorpi = 4 + 2 + nodi.Count * 7
        ' The table holds 4 marker bytes, a 2-byte count and 7 bytes per node (a 4-byte key and a
        ' 3-byte offset). With 11 nodes (3 satellites, 3 transponders, 5 channels) the bodies
        ' start 6 + 77 = 83 bytes after the table's start, which is 16+16+16+80 = 128.
        tb.Write(New Byte() {&HF, &HF0, &HF, &HF0}) : tb.Write(CShort(nodi.Count))
        For Each n In nodi
            Dim passo = inizioCorpi + CInt(corpi.Length)
            ' Each offset is the bodies' start plus the bytes of bodies already written, stored
            ' low byte first in three bytes. It must stay under 2^24, or CByte fails.
            tb.Write(n.Item1) : tb.Write(New Byte() {CByte(passo And 255), CByte((passo >> 8) And 255), CByte(passo >> 16)})
            ' Each body repeats its key, then a length byte equal to the record length + 1; a
            ' record over 254 bytes would make CByte throw.
            cb.Write(n.Item1) : cb.Write(CByte(n.Item2.Length + 1)) : cb.Write(n.Item2)
        Next

        ' Favourites: group 1 Rai 1 + Das Erste, group 2 Rai 2 + BBC One.
        Dim gruppi As (Integer, Integer)()() = {({(1, 1), (2, 3)}), ({(1, 2), (3, 4)})}
        Dim pref As New MemoryStream, pw As New BinaryWriter(pref)
        ' 32 groups, each made of a 4-byte count followed by keys and zeros filling 1200 bytes, so
        ' each group takes 1204 bytes and all of them 38528. Only groups 0 and 1 have members.
        For g = 0 To 31
            Dim membri = If(g < 2, gruppi(g), Array.Empty(Of (Integer, Integer))())
            pw.Write(CUInt(membri.Length))
            For Each m In membri
                ' Same keys as the channel nodes, e.g. (1 << 20) Or 1024 Or 1 = 1049601 for prog
                ' 1.
                pw.Write((CUInt(m.Item1) << 20) Or (1UI << 10) Or CUInt(m.Item2))
            Next
            pw.Write(New Byte(1200 - membri.Length * 4 - 1) {})
        Next
        Dim compressi = SevenZip.SevenZipCompressor.CompressBytes(pref.ToArray)

        Dim file As New MemoryStream, fw As New BinaryWriter(file)
        fw.Write(New Byte(15) {&H0, &H0, &H0, &H1, 0, 0, 0, 0, 0, 0, 0, &H80, 0, 0, 0, 0})
        ' "userdb" and the version fill two 16-byte fields right after the first 16 bytes.
        fw.Write(testo16("userdb")) : fw.Write(testo16(versione))
        fw.Write(New Byte(79) {})
        fw.Write(tabella.ToArray) : fw.Write(corpi.ToArray)
        ' Two bytes, high byte first, hold the compressed size + 2, so the compressed data must
        ' stay under 65534 bytes or CByte throws.
        fw.Write(Encoding.ASCII.GetBytes("UD01")) : fw.Write(New Byte() {4, 0, CByte((compressi.Length + 2) >> 8), CByte((compressi.Length + 2) And 255)})
        fw.Write(compressi) : fw.Write(New Byte() {&HFF, &HFF})
        ' Group table: 402 bytes, 32 names of 33 bytes, the marker 3132 bytes from its start.
        Dim gruppo(3131) As Byte
        ' (ALi3516 reads the names 4 bytes further on)
        Dim nomi = If(versione.StartsWith("M3516"), 406, 402)
        ' The first name goes at 402, or 406 for M3516, and the second 33 bytes later, at 435 or
        ' 439.
        Encoding.UTF8.GetBytes("Preferiti").CopyTo(gruppo, nomi)
        Encoding.UTF8.GetBytes("Sport").CopyTo(gruppo, nomi + 33)
        fw.Write(gruppo) : fw.Write(New Byte() {&H21, &H43, &H65, &H87, &HFF, &HFF, &HFF, &HFF})
        Return file.ToArray
    End Function

    <Fact>
    Public Sub ALi3612_e_ALi3516_dump()
        ' Both readers must give the same lists from dumps that differ only in their version text
        ' and name offset.
        For Each prova In {(SettingType.ALi3612, "M3612"), (SettingType.ALi3516, "M3516")}
            ' Cleared for each format, so a message from the first run cannot hide in the second.
            messaggi.Clear()
            Dim f = CartellaTemp("ali") & "dump.abs"
            File.WriteAllBytes(f, DumpALi(prova.Item2 & " 1.0"))
            Assert.True(Carica(prova.Item1, f))
            Assert.Empty(messaggi)
            Verifica("130,192,282", canaliAttesi, bouquetAttesi)
            ' The dump's path is recorded as the open file.
            Assert.Equal(f, nomefileAperto)
        Next
    End Sub

    <Fact>
    Public Sub SoloBuffer_lascia_la_lista_corrente()
        Dim c = CartellaTemp("buffer")
        ' A minimal services file with one channel; empty bouquet files still have to exist.
        Scrivi(c, "services.xml", "<zapit api='4'><sat name='Hot Bird' position='130' diseqc='0' uncommited='0'>
<TS id='3e80' on='013e' frq='11766000' inv='2' sr='27500000' fec='3' pol='0'><S i='0001' n='Rai 1' t='1' num='1'/></TS></sat></zapit>")
        Scrivi(c, "bouquets.xml", "<zapit/>")
        Scrivi(c, "ubouquets.xml", "<zapit/>")
        ' A one-channel current list that a buffer-only load must leave alone.
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {New ListaCanali With {.NomeCanale = "Corrente"}}
        Dim nome = nomefileAperto
        ' A buffer-only load still returns True, fills w_tb_ListaCanaliGenerali and leaves
        ' nomefileAperto unchanged.
        Assert.True(Carica(SettingType.NeutrinoHD, c, soloBuffer:=True))
        Assert.Equal("Corrente", tb_ListaCanaliGenerali.Single().NomeCanale)
        Assert.Equal("Rai 1", w_tb_ListaCanaliGenerali.Single().NomeCanale)
        Assert.Equal(nome, nomefileAperto)
    End Sub

    <Fact>
    Public Sub Modo_percorso_restituisce_il_percorso()
        Dim f = CartellaTemp("percorso") & "backup.abs"
        ' One run saves and one run cancels, each on a new dialog.
        For Each annulla In {False, True}
            Dim frm As New frmCaricaFile
            frm.typeSoloBuffer = False
            frm.typeSoloPath = SettingType.ALi3516
            Dim formato As Object = Nothing
            Dim abilitato As Boolean = True
            ConMessaggi(Function()
                            ' ShowDialog blocks, so this timer acts inside the dialog's modal loop
                            ' after 100 ms and stops at its first tick, so it acts only once.
                            Dim t As New Timer With {.Interval = 100}
                            AddHandler t.Tick, Sub()
                                                   t.Stop()
                                                   Dim cb = CType(frm.Controls.Find("cbSettings", True)(0), ComboBox)
                                                   ' The format combo shows the format given in
                                                   ' typeSoloPath, value "5", and must be locked.
                                                   formato = cb.SelectedItem.Value
                                                   abilitato = cb.Enabled
                                                   frm.Controls.Find("txtPercorso", True)(0).Text = f
                                                   ' Saving leaves a non-null Tag and puts the typed
                                                   ' path in typeSoloPath; cancelling leaves Tag as
                                                   ' Nothing.
                                                   CType(frm.Controls.Find(If(annulla, "btChiudi", "btSalva"), True)(0), Button).PerformClick()
                                               End Sub
                            t.Start()
                            Return frm.ShowDialog()
                        End Function)
            Assert.Equal("5", CStr(formato))
            Assert.False(abilitato)
            If annulla Then
                Assert.Null(frm.Tag)
            Else
                Assert.NotNull(frm.Tag)
                Assert.Equal(f, frm.typeSoloPath)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frm.Dispose()
        Next
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub File_errato_mostra_il_messaggio_senza_errori()
        Dim vuota = CartellaTemp("vuota")
        Dim rotta = CartellaTemp("rotta")
        ' A channel on a transponder that sat.xml lacks: Spark_to_Generic answers False.
        Scrivi(rotta, "sat.xml", "<satellites><sat sat_key='1' name='X' longitude='130'><transponder tp_key='1' frequency='11766'/></sat></satellites>")
        Scrivi(rotta, "tv_prog.xml", "<programs><prog sat_key='1' tp_key='9' service_key='1' name='Y'/></programs>")
        ' A 300-character text file with a dump's name.
        Dim testo = CartellaTemp("testo") & "dump.abs"
        File.WriteAllText(testo, New String("x"c, 300))
        ' A valid M3516 dump, loaded below as ALi3612.
        Dim altroAli = CartellaTemp("ali") & "dump.abs"
        File.WriteAllBytes(altroAli, DumpALi("M3516 1.0"))
        ' Current and buffer lists are filled first, so the test can check that failed loads
        ' overwrite none of them.
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {New ListaCanali With {.NomeCanale = "Corrente"}}
        w_tb_ListaCanaliGenerali = New List(Of ListaCanali)(tb_ListaCanaliGenerali)
        w_tb_ListaSatelliti = New List(Of ListaSatelliti) From {New ListaSatelliti With {.id = 7, .SatName = "Corrente"}}

        ' Missing or incomplete files must give msg034; a file of the wrong kind must give msg028
        ' with the requested format's name.
        Dim prove = {(SettingType.Enigma2, vuota, msg034), (SettingType.Spark, vuota, msg034), (SettingType.NeutrinoHD, vuota, msg034),
                     (SettingType.Spark2, rotta, msg034), (SettingType.ALi3612, vuota & "manca.abs", msg034),
                     (SettingType.ALi3612, testo, msg028.Replace("XXX", "ALi3612")), (SettingType.ALi3612, altroAli, msg028.Replace("XXX", "ALi3612"))}
        For Each p In prove
            messaggi.Clear()
            ' Each case returns False and shows exactly its one message.
            Assert.False(Carica(p.Item1, p.Item2))
            Assert.Equal({p.Item3}, messaggi)
        Next
        ' After all seven failures the current list is still the one set above.
        Assert.Equal("Corrente", tb_ListaCanaliGenerali.Single().NomeCanale)
        ' The buffer lists too, which frmInputIPTV reads.
        Assert.Equal("Corrente", w_tb_ListaCanaliGenerali.Single().NomeCanale)
        Assert.Equal(7UI, w_tb_ListaSatelliti.Single().id)
    End Sub
End Class
