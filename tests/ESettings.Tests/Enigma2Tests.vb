Imports System.Text

''' <summary>
''' Modulo_E2 as the program calls it: load as frmcaricaFTP does (Read* → E2_to_Generic → w_ copied
''' to tb_), save as FrmSalvaFile/frmSalvaFTP do (PulisciTabelleBuffer → Generic_to_E2 → Write*),
''' read back; and the rules of the format (namespace, flags, markers) on a list made in code.
''' </summary>
Public Class Enigma2Tests

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so each test starts right after AvviaProgramma.
    ''' </summary>
    Public Sub New()
        AvviaProgramma()
    End Sub

    ''' <summary>
    ''' Lines are joined with LF, end with a final LF, and are written as UTF-8 without a BOM.
    ''' </summary>
    Private Shared Sub Scrivi(cartella As String, nome As String, ParamArray righe() As String)
        File.WriteAllText(cartella & nome, String.Join(vbLf, righe) & vbLf, New UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Tables are cleared, the four file groups are read and converted to the generic tables. Each
    ''' w_ table is then copied into a new tb_ list, so the tb_ lists are separate list objects from
    ''' the w_ ones.
    ''' </summary>
    Private Shared Sub Carica(cartella As String)
        PulisciTabelleBuffer()
        PulisciTabelleServizio()
        ReadSatellitesXML(cartella)
        ReadLameDB(cartella)
        ReadBlacklist(cartella)
        ReadBouquets(cartella)
        E2_to_Generic()
        tb_E2_Satelliti = New List(Of E2_Satelliti)(w_tb_E2_Satelliti)
        tb_E2_Trasponder = New List(Of E2_Trasponder)(w_tb_E2_Trasponder)
        tb_E2_Preferiti = New List(Of E2_Preferiti)(w_tb_E2_preferiti)
        tb_E2_Service = New List(Of E2_Service)(w_tb_E2_Service)
        tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
        tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
        tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)
    End Sub

    ''' <summary>
    ''' The destination is cleared for Enigma2, the buffers are emptied, and the generic tables are
    ''' turned into E2 tables before the files are written. "V4" matches the "eDVB services /4/"
    ''' header checked in the second test.
    ''' </summary>
    Private Shared Sub Salva(cartella As String)
        PulisciCartellaDestinazione(cartella, SettingType.Enigma2)
        PulisciTabelleBuffer()
        Generic_to_E2()
        WriteSatellitesXML(cartella)
        WriteLameDB("V4", cartella)
        WriteBlacklist(cartella)
        WriteBouquets(cartella)
    End Sub

    ''' <summary>
    ''' Each channel is flattened to one pipe-joined line, so a whole table compares in one
    ''' Assert.Equal and a failure shows the differing field. Only the listed fields are compared.
    ''' </summary>
    Private Shared Function Canali() As String()
        Return tb_ListaCanaliGenerali.Select(Function(c) String.Join("|", c.id, c.NomeCanale, c.Provider, c.NomeSatellite, c.satPos, c.SID, c.TID, c.NID, c.frequency, c.SymRate,
            c.Polarization, c.FEC, c.StandardTrasm, c.Modulation, c.BandWidth, c.typeCanale, c.Servicetype, c.HD, c.lock, c.skip, c.newServ, c.url, c.VPID, c.Audio_pid)).ToArray
    End Function

    Private Shared Function Preferiti() As String()
        Return tb_ListaPreferiti.Select(Function(p) String.Join("|", p.IDBouquet, p.BouquetName, p.TypeBouquet, p.idChannel, p.CanaleName, p.FavoriteType, p.satPos, p.SID)).ToArray
    End Function

    Private Shared Function Satelliti() As String()
        Return tb_ListaSatelliti.Select(Function(s) String.Join("|", s.SatName, s.position, s.frequency, s.symbol_rate, s.polarization, s.fec_inner, s.system, s.modulation, s.TID, s.NID)).ToArray
    End Function

    ''' <summary>
    ''' The test loads hand-written files, saves them, and reloads what was saved. The generic
    ''' tables must come back unchanged, and a second save must produce identical files.
    ''' </summary>
    <Fact>
    Public Sub Giro_completo_file_generico_file_rilegge_gli_stessi_canali_e_bouquet()
        Dim a As String = CartellaTemp("e2-in")
        Scrivi(a, "satellites.xml", "<?xml version=""1.0"" encoding=""UTF-8""?>", "<satellites>",
               "<sat name=""Astra 19.2E"" flags=""1"" position=""192"">",
               "<transponder frequency=""11362000"" symbol_rate=""22000000"" polarization=""0"" fec_inner=""2"" system=""1"" modulation=""2"" rolloff=""0"" pilot=""2"" />",
               "<transponder frequency=""12188000"" symbol_rate=""27500000"" polarization=""0"" fec_inner=""3"" system=""0"" modulation=""1"" />",
               "<transponder frequency=""12603000"" symbol_rate=""22000000"" polarization=""0"" fec_inner=""5"" system=""0"" modulation=""1"" />",
               "</sat>", "<sat name=""Hispasat 30.0W"" flags=""0"" position=""-300"">",
               "<transponder frequency=""11885000"" symbol_rate=""27500000"" polarization=""1"" fec_inner=""3"" system=""0"" modulation=""1"" />",
               "</sat>", "</satellites>")
        ' The file holds four transponders, the last one a terrestrial "t" line. Each of its four
        ' services is followed by its name and a provider/cache/flags line.
        Scrivi(a, "lamedb", "eDVB services /4/", "transponders",
               "00c00000:0001:0001", vbTab & "s 12188000:27500000:0:3:192:2:0", "/",
               "00c00000:0003:0001", vbTab & "s 11362000:22000000:0:2:192:2:0:1:2:0:2", "/",
               "0ce40000:0064:0022", vbTab & "s 11885000:27500000:1:3:3300:2:0", "/",
               "eeee0000:0bb8:013e", vbTab & "t 474000000:0:2:5:2:1:4:0:2:0:0:0", "/",
               "end", "services",
               "283d:00c00000:0001:0001:1:0", "Das Erste", "p:ARD,c:000065,c:010066,c:03006d,f:2",
               "0300:00c00000:0003:0001:25:0", "HD Channel", "p:SES,c:0001ff,c:050001,f:40",
               "0010:0ce40000:0064:0022:2:0", "Radio Uno", "p:,c:010100",
               "0101:eeee0000:0bb8:013e:1:0", "Terr TV", "p:RAI,c:000200",
               "end", "Have a lot of bugs!")
        ' Das Erste (SID 283D) is listed here, and it is expected to load as locked.
        Scrivi(a, "blacklist", "1:0:1:283D:1:1:C00000:0:0:0:")
        Scrivi(a, "bouquets.tv", "#NAME User - bouquets (TV)",
               "#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.fav.tv"" ORDER BY bouquet",
               "#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.news.tv"" ORDER BY bouquet")
        Scrivi(a, "bouquets.radio", "#NAME User - bouquets (Radio)",
               "#SERVICE 1:7:2:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.radio.radio"" ORDER BY bouquet")
        ' The favourites bouquet mixes a marker, a description, a satellite service and a 4097
        ' stream whose URL has ':' escaped as %3a.
        Scrivi(a, "userbouquet.fav.tv", "#NAME Favourites", "#SERVICE 1:0:1:283D:1:1:C00000:0:0:0:",
               "#SERVICE 1:64:0:0:0:0:0:0:0:0:", "#DESCRIPTION --- HD ---", "#SERVICE 1:0:19:300:3:1:C00000:0:0:0:",
               "#SERVICE 4097:0:1:0:0:0:0:0:0:0:http%3a//127.0.0.1/live.m3u8:My Stream", "#DESCRIPTION My Stream")
        Scrivi(a, "userbouquet.news.tv", "#NAME News", "#SERVICE 1:0:1:101:BB8:13E:EEEE0000:0:0:0:", "#SERVICE 1:0:19:300:3:1:C00000:0:0:0:")
        Scrivi(a, "userbouquet.radio.radio", "#NAME Radio", "#SERVICE 1:0:2:10:64:22:CE40000:0:0:0:")

        Carica(a)
        ' These snapshots are taken before saving, for comparison after the reload.
        Dim canali1 = Canali(), preferiti1 = Preferiti(), satelliti1 = Satelliti()

        ' What the generic tables hold after the load.
        Assert.Equal({"Das Erste", "HD Channel", "Radio Uno", "Terr TV", "My Stream"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale).ToArray)
        ' The terrestrial service and the stream get 8888 and 9999 in place of a satellite
        ' position.
        Assert.Equal({192, 192, -300, 8888, 9999}, tb_ListaCanaliGenerali.Select(Function(c) c.satPos).ToArray)
        Dim erste = tb_ListaCanaliGenerali(0)
        Assert.True(erste.lock And erste.skip)
        ' From "s 12188000:27500000:0:3:192:2:0", polarization 0 gives H and FEC 3 gives 3/4. The
        ' line has no system fields, so it loads as DVB-S and QPSK.
        Assert.Equal({"H", "3/4", "DVB-S", "QPSK"}, {erste.Polarization, erste.FEC, erste.StandardTrasm, erste.Modulation})
        Dim hd = tb_ListaCanaliGenerali(1)
        Assert.True(hd.HD And hd.newServ)
        ' The extra fields 1:2:0:2 give DVB-S2, 8PSK, rolloff 0.35 and pilot AUTO, and FEC 2 gives
        ' 2/3. Service type 25 gives HD and H.264.
        Assert.Equal({"2/3", "DVB-S2", "8PSK", "0.35", "AUTO", "H.264"}, {hd.FEC, hd.StandardTrasm, hd.Modulation, hd.RollOff, hd.pilot, hd.VType})
        ' Service type 2 makes this radio. Its transponder position 3300 in lamedb is 3600 minus
        ' 300, read back as -300, which is Hispasat.
        Assert.True(tb_ListaCanaliGenerali(2).radio)
        Assert.Equal("Hispasat 30.0W", tb_ListaCanaliGenerali(2).NomeSatellite)
        ' The terrestrial frequency of 474000000 in lamedb loads divided by 1000.
        Assert.Equal({"474000", "8MHz", "DVB-T", "QAM64"}, {tb_ListaCanaliGenerali(3).frequency.ToString, tb_ListaCanaliGenerali(3).BandWidth, tb_ListaCanaliGenerali(3).StandardTrasm, tb_ListaCanaliGenerali(3).Modulation})
        ' The %3a escape is undone to ':'.
        Assert.Equal("http://127.0.0.1/live.m3u8", tb_ListaCanaliGenerali(4).url)
        ' Each bouquet starts with a header row carrying -1 for channel, type, position and SID.
        ' SIDs appear in decimal: 283D is 10301, 300 is 768, 101 is 257 and 10 is 16.
        Assert.Equal({"0|Favourites|0|-1||-1|-1|-1", "0|Favourites|0|1|Das Erste|1|192|10301", "0|Favourites|0|-1|--- HD ---|-1|-1|-1",
                      "0|Favourites|0|2|HD Channel|1|192|768", "0|Favourites|0|5|My Stream|4097|9999|0",
                      "1|News|0|-1||-1|-1|-1", "1|News|0|4|Terr TV|1|8888|257", "1|News|0|2|HD Channel|1|192|768",
                      "2|Radio|1|-1||-1|-1|-1", "2|Radio|1|3|Radio Uno|1|-300|16"}, preferiti1)
        ' lamedb transponders first, then the satellites.xml one that lamedb lacks; IPTV last.
        Assert.Equal({-300, 192, 192, 192, 8888, 9999}, tb_ListaSatelliti.Select(Function(s) s.position).ToArray)

        Dim b As String = CartellaTemp("e2-out")
        Salva(b)
        ' Bouquet files are renamed from the bouquet name, so "Favourites" gives
        ' userbouquet.favourites.tv in place of userbouquet.fav.tv.
        Assert.Equal({"#NAME User - bouquets (TV)",
                      "#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.favourites.tv"" ORDER BY bouquet",
                      "#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.news.tv"" ORDER BY bouquet"}, File.ReadAllLines(b & "bouquets.tv"))
        Assert.True(File.Exists(b & "userbouquet.radio.radio"))
        ' The blacklist is written back identical to the input.
        Assert.Equal({"1:0:1:283D:1:1:C00000:0:0:0:"}, File.ReadAllLines(b & "blacklist"))

        ' Reloading the saved files must reproduce the snapshots field for field.
        Carica(b)
        Assert.Equal(canali1, Canali())
        Assert.Equal(preferiti1, Preferiti())
        Assert.Equal(satelliti1, Satelliti())

        ' A second save writes the same files.
        Dim c2 As String = CartellaTemp("e2-out2")
        Salva(c2)
        ' Only the files of the first output are checked, each against the same name in the
        ' second.
        For Each f As String In Directory.GetFiles(b)
            Assert.Equal(File.ReadAllText(f), File.ReadAllText(c2 & Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>
    ''' Here the tables are built in code, without a load, saved, checked line by line, then
    ''' reloaded.
    ''' </summary>
    <Fact>
    Public Sub Regole_del_formato_namespace_flag_marker()
        ' A list as another format leaves it: no namespace, service type 0/1 for TV/radio, flags unset.
        Dim ch1 As New ListaCanali With {.id = 1, .NomeCanale = "Uno", .satPos = 130, .frequency = 11766000, .SymRate = 27500000, .Polarization = "H", .FEC = "2/3",
            .StandardTrasm = "DVB-S", .Modulation = "QPSK", .TID = 1000, .NID = 318, .SID = 100, .Servicetype = 0, .typeCanale = 0, .TV = True, .skip = True, .lock = True, .SFlags = -1}
        Dim ch2 As New ListaCanali With {.id = 2, .NomeCanale = "Due", .satPos = 130, .frequency = 12000000, .SymRate = 27500000, .Polarization = "V", .FEC = "3/4",
            .StandardTrasm = "DVB-S", .Modulation = "QPSK", .TID = 1000, .NID = 318, .SID = 200, .Servicetype = 1, .typeCanale = 1, .radio = True, .SFlags = &H80}
        Dim ch3 As New ListaCanali With {.id = 3, .NomeCanale = "Tre", .satPos = -50, .frequency = 11000000, .SymRate = 30000000, .Polarization = "V", .FEC = "9/10",
            .StandardTrasm = "DVB-S2", .Modulation = "8PSK", .RollOff = "0.20", .pilot = "ON", .TID = 5, .NID = 6, .SID = 7, .HD = True, .typeCanale = 0, .Servicetype = 0}
        Dim ch4 As New ListaCanali With {.id = 4, .NomeCanale = "Quattro", .satPos = 8888, .frequency = 474000, .BandWidth = "8MHz", .StandardTrasm = "DVB-T2",
            .TID = 1, .NID = 2, .SID = 3, .typeCanale = 0, .Servicetype = 1}
        ' These assignments replace the shared tb_ tables outright.
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {ch1, ch2, ch3, ch4}
        tb_ListaSatelliti = New List(Of ListaSatelliti) From {
            New ListaSatelliti With {.SatName = "Hot Bird", .position = 130, .frequency = 11766000, .symbol_rate = 27500000, .polarization = "H", .fec_inner = "2/3", .system = "DVB-S", .modulation = "QPSK", .TID = 1000, .NID = 318},
            New ListaSatelliti With {.SatName = "Amos", .position = -50, .frequency = 11000000, .symbol_rate = 30000000, .polarization = "V", .fec_inner = "9/10", .system = "DVB-S2", .modulation = "8PSK", .TID = 5, .NID = 6}}
        ' The first row of each IDBouquet carries only the bouquet name and type, and TypeBouquet
        ' 1 routes bouquet 1 to the radio files. "News >" with NomeSatellite "-1" is written as a
        ' marker followed by its description.
        tb_ListaPreferiti = New List(Of ListaPreferiti) From {
            New ListaPreferiti With {.IDBouquet = 0, .IDPreferiti = 0, .BouquetName = "Mix", .TypeBouquet = 0},
            New ListaPreferiti With {.IDBouquet = 0, .IDPreferiti = 1, .BouquetName = "Mix", .TypeBouquet = 0, .CanaleName = "News >", .NomeSatellite = "-1"},
            New ListaPreferiti With {.IDBouquet = 0, .IDPreferiti = 2, .BouquetName = "Mix", .TypeBouquet = 0, .idChannel = 1, .CanaleName = "Uno", .FavoriteType = 1},
            New ListaPreferiti With {.IDBouquet = 0, .IDPreferiti = 3, .BouquetName = "Mix", .TypeBouquet = 0, .idChannel = 3, .CanaleName = "Tre", .FavoriteType = 1},
            New ListaPreferiti With {.IDBouquet = 1, .IDPreferiti = 4, .BouquetName = "Mix", .TypeBouquet = 1},
            New ListaPreferiti With {.IDBouquet = 1, .IDPreferiti = 5, .BouquetName = "Mix", .TypeBouquet = 1, .idChannel = 2, .CanaleName = "Due", .FavoriteType = 1}}

        Dim d As String = CartellaTemp("e2-regole")
        Salva(d)

        ' 130 << 16 is 820000 and 3550 << 16 is DDE0000. 12000 is 2EE0, and Or &H8000 gives AEE0.
        ' TID 1000 is 3E8, NID 318 is 13E, and SIDs 100 and 200 are 64 and C8.
        Dim lamedb As String() = File.ReadAllLines(d & "lamedb")
        ' Namespace = position << 16 (5.0W as 3550); the second transponder with the
        ' same TSID/ONID takes frequency and polarization in the low 16 bits (12000 Or &H8000).
        Assert.Equal({"eDVB services /4/", "transponders",
                      "00820000:03e8:013e", vbTab & "s 11766000:27500000:0:2:130:2:0", "/",
                      "0082aee0:03e8:013e", vbTab & "s 12000000:27500000:1:3:130:2:0", "/",
                      "0dde0000:0005:0006", vbTab & "s 11000000:30000000:1:9:3550:2:0:1:2:2:1", "/",
                      "eeee0000:0001:0002", vbTab & "t 474000000:0:5:5:3:2:4:4:2:0:1:0", "/", "end", "services",
                      "0064:00820000:03e8:013e:1:0", "Uno", "p:,f:2",
                      "00c8:0082aee0:03e8:013e:2:0", "Due", "p:,f:80",
                      "0007:0dde0000:0005:0006:25:0", "Tre", "p:",
                      "0003:eeee0000:0001:0002:1:0", "Quattro", "p:", "end", "Have a lot of bugs!"}, lamedb)
        ' Only the locked ch1 ends up in the blacklist.
        Assert.Equal({"1:0:1:64:3E8:13E:820000:0:0:0:"}, File.ReadAllLines(d & "blacklist"))
        ' The file name comes from the lowercased bouquet name. ch3 is HD, so its reference uses
        ' type 19 hex (25), and the namespace is written without leading zeros.
        Assert.Equal({"#NAME Mix", "#SERVICE 1:64:0:0:0:0:0:0:0:0:", "#DESCRIPTION News >",
                      "#SERVICE 1:0:1:64:3E8:13E:820000:0:0:0:", "#SERVICE 1:0:19:7:5:6:DDE0000:0:0:0:"}, File.ReadAllLines(d & "userbouquet.mix.tv"))
        Assert.Equal({"#NAME User - bouquets (Radio)", "#SERVICE 1:7:2:0:0:0:0:0:0:0:FROM BOUQUET ""userbouquet.mix.radio"" ORDER BY bouquet"}, File.ReadAllLines(d & "bouquets.radio"))
        ' The radio bouquet keeps the same name, with the .radio extension.
        Assert.Equal({"#NAME Mix", "#SERVICE 1:0:2:C8:3E8:13E:82AEE0:0:0:0:"}, File.ReadAllLines(d & "userbouquet.mix.radio"))
        ' The receiver reads these files byte by byte: no BOM, LF line ends.
        For Each f As String In Directory.GetFiles(d)
            Dim dati() As Byte = File.ReadAllBytes(f)
            ' A leading EF byte would start a UTF-8 byte order mark.
            Assert.False(dati.Length >= 3 AndAlso dati(0) = &HEF, f)
            ' A byte 13 would mean CR line ends.
            Assert.DoesNotContain(CByte(13), dati)
        Next
        ' satellites.xml keeps the signed position, while lamedb holds 3550.
        Assert.Contains("position=""-50""", File.ReadAllText(d & "satellites.xml"))

        ' Read back: flags, marker, positions and kinds as they were.
        Carica(d)
        Assert.Equal({"Uno", "Due", "Tre", "Quattro"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale).ToArray)
        Assert.Equal({130, 130, -50, 8888}, tb_ListaCanaliGenerali.Select(Function(c) c.satPos).ToArray)
        Assert.True(tb_ListaCanaliGenerali(0).skip And tb_ListaCanaliGenerali(0).lock)
        ' &H80 comes back from "f:80".
        Assert.Equal(&H80, tb_ListaCanaliGenerali(1).SFlags)
        Assert.True(tb_ListaCanaliGenerali(1).radio)
        Assert.True(tb_ListaCanaliGenerali(2).HD)
        Assert.Equal({"0.20", "ON", "9/10"}, {tb_ListaCanaliGenerali(2).RollOff, tb_ListaCanaliGenerali(2).pilot, tb_ListaCanaliGenerali(2).FEC})
        Assert.Equal({"474000", "DVB-T2"}, {tb_ListaCanaliGenerali(3).frequency.ToString, tb_ListaCanaliGenerali(3).StandardTrasm})
        ' Header rows return -1 for channel, type, position and SID, although they were written
        ' with 0 in those fields.
        Assert.Equal({"0|Mix|0|-1||-1|-1|-1", "0|Mix|0|-1|News >|-1|-1|-1", "0|Mix|0|1|Uno|1|130|100", "0|Mix|0|3|Tre|1|-50|7",
                      "1|Mix|1|-1||-1|-1|-1", "1|Mix|1|2|Due|1|130|200"}, Preferiti())
    End Sub

End Class
