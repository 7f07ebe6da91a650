Imports System.Net
Imports System.Xml.Serialization

''' <summary>
''' The three Strumenti dialogs, each through its own method: frmModifcaSatellite.Rinomina,
''' frmConfrontaFile.Confronta, frmImportInternet.CaricaElenco/Importa (files served by an
''' HttpListener on 127.0.0.1 started here).
''' </summary>
Public Class StrumentiTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts the program afresh.
    ''' </summary>
    Public Sub New()
        AvviaProgramma()
    End Sub

    ''' <summary>
    ''' The channel id equals the SID, which is what the bouquet rows' idChannel refer to.
    ''' </summary>
    Private Shared Function Canale(pos As Integer, sat As String, sid As Integer, tid As Integer, nid As Integer, nome As String) As ListaCanali
        Return New ListaCanali With {.id = sid, .satPos = pos, .NomeSatellite = sat, .SID = sid, .TID = tid, .NID = nid, .NomeCanale = nome, .TV = True}
    End Function

    <Fact>
    Public Sub Rinomina_porta_nome_e_posizione_in_canali_e_preferiti()
        ' Two transponders are named Astra at 192 and one Hotbird at 130, so the rename must
        ' change both Astra rows.
        tb_ListaSatelliti = New List(Of ListaSatelliti) From {
            New ListaSatelliti With {.id = 0, .SatName = "Astra", .position = 192, .TID = 1, .NID = 1},
            New ListaSatelliti With {.id = 1, .SatName = "Astra", .position = 192, .TID = 2, .NID = 1},
            New ListaSatelliti With {.id = 2, .SatName = "Hotbird", .position = 130, .TID = 3, .NID = 1}}
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {
            Canale(192, "Astra", 10, 1, 1, "Uno"), Canale(192, "Astra", 11, 2, 1, "Due"), Canale(130, "Hotbird", 12, 3, 1, "Tre")}
        tb_ListaPreferiti = New List(Of ListaPreferiti) From {
            New ListaPreferiti With {.IDBouquet = 1, .idChannel = 10, .satPos = 192, .NomeSatellite = "Astra", .SID = 10},
            New ListaPreferiti With {.IDBouquet = 1, .idChannel = 12, .satPos = 130, .NomeSatellite = "Hotbird", .SID = 12}}
        ' The namespaces carry the position in hex: 00c00000 for 192 (&HC0) and 00820000 for 130
        ' (&H82). The second Astra channel has none set.
        tb_ListaCanaliGenerali(0).NameSpaces = "00c00000"
        tb_ListaCanaliGenerali(2).NameSpaces = "00820000"

        Using f As New frmModifcaSatellite
            ' The old position and name come first, then the new name and position. Only rows
            ' matching both 192 and Astra change.
            f.Rinomina(192, "Astra", "Astra 1N", 191)
        End Using
        ' The Enigma2 writer gives the moved channel the namespace of its new position (191 = &HBF).
        PulisciTabelleBuffer()
        Generic_to_E2()
        ' Both moved channels come out with 00bf0000, including the one that had no namespace, and
        ' Hotbird keeps its own.
        Assert.Equal({"00bf0000", "00bf0000", "00820000"}, w_tb_E2_Service.OrderBy(Function(s) s.SID).Select(Function(s) s.NameSpaces))

        Assert.Equal({"Astra 1N", "Astra 1N", "Hotbird"}, tb_ListaSatelliti.Select(Function(s) s.SatName).ToArray)
        Assert.Equal({191, 191, 130}, tb_ListaSatelliti.Select(Function(s) s.position).ToArray)
        Assert.Equal({"Astra 1N", "Astra 1N", "Hotbird"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeSatellite).ToArray)
        Assert.Equal({191, 191, 130}, tb_ListaCanaliGenerali.Select(Function(c) c.satPos).ToArray)
        Assert.Equal({"Astra 1N", "Hotbird"}, tb_ListaPreferiti.Select(Function(p) p.NomeSatellite).ToArray)
        Assert.Equal({191, 130}, tb_ListaPreferiti.Select(Function(p) p.satPos).ToArray)
    End Sub

    <Fact>
    Public Sub Confronta_elenca_i_canali_diversi_e_lascia_la_lista_corrente()
        ' Current list in tb_, the other list in the buffer tables as frmCaricaFile (typeSoloBuffer) leaves it.
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {
            Canale(192, "Astra", 1, 1, 1, "Rai 1"), Canale(192, "Astra", 2, 1, 1, "Rai 2"), Canale(130, "Hotbird", 3, 5, 1, "Tre")}
        ' The reference is kept to prove that Confronta leaves the current list object in place.
        Dim corrente = tb_ListaCanaliGenerali
        w_tb_ListaCanaliGenerali = New List(Of ListaCanali) From {
            Canale(192, "Astra", 1, 1, 1, "Rai Uno"), Canale(130, "Hotbird", 3, 5, 1, "Tre"), Canale(130, "Hotbird", 4, 5, 1, "Nuovo"),
            Canale(192, "Astra", 2, 9, 1, "Rai 2")}

        Dim righe As List(Of ListViewItem)
        Using f As New frmConfrontaFile
            righe = f.Confronta()
        End Using

        ' Columns 0, 2 and 3 hold the kind, the name in the current list and the name in the other
        ' list.
        Dim testo = righe.Select(Function(r) r.SubItems(0).Text & "|" & r.SubItems(2).Text & "|" & r.SubItems(3).Text).ToList
        ' Four rows: Tre is the same in both lists and gives none.
        Assert.Equal(4, testo.Count)
        Assert.Contains("Nome diverso|Rai 1|Rai Uno", testo)
        Assert.Contains("Solo lista corrente|Rai 2|", testo)
        Assert.Contains("Solo altra lista||Nuovo", testo)
        ' Same SID on another TID is another channel.
        Assert.Contains("Solo altra lista||Rai 2", testo)

        Assert.Same(corrente, tb_ListaCanaliGenerali)
        Assert.Equal({"Rai 1", "Rai 2", "Tre"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale).ToArray)
    End Sub

    <Fact>
    Public Sub Importa_due_satelliti_dal_servizio_riempie_le_tabelle()
        Dim cartella = CartellaTemp("internet")
        ' Listing of three satellites, with -8 checking a negative position; only the first two
        ' are imported below.
        Scrivi(cartella & "listaSat_NEW.xml", New List(Of FileImport) From {
            New FileImport With {.NomeSat = "Astra 19.2E", .position = "192", .totTV = 2, .totRADIO = 1},
            New FileImport With {.NomeSat = "Hotbird 13.0E", .position = "130", .totTV = 1},
            New FileImport With {.NomeSat = "Thor 0.8W", .position = "-8", .totTV = 1}})
        ' The per-satellite file is named by position. Uno and Due share transponder 11767 H, so
        ' two transponders come from 19.2E.
        Scrivi(cartella & "backupdatiSat_NEW192.xml", New List(Of importDati) From {
            New importDati With {.possat = 192, .freq = 11767, .pol = "H", .sr = 27500, .TID = 1, .NID = 1, .SID = 101, .channel = "Uno", .V_PID = 160, .A_PID = "161;", .Codifica = "FTA"},
            New importDati With {.possat = 192, .freq = 11767, .pol = "H", .sr = 27500, .TID = 1, .NID = 1, .SID = 102, .channel = "Due", .V_PID = 170, .A_PID = "171;172;", .Codifica = "Nagra"},
            New importDati With {.possat = 192, .freq = 11953, .pol = "V", .sr = 27500, .TID = 2, .NID = 1, .SID = 201, .channel = "Radio Uno", .V_PID = 0, .A_PID = "201;"}})
        Scrivi(cartella & "backupdatiSat_NEW130.xml", New List(Of importDati) From {
            New importDati With {.possat = 130, .freq = 10992, .pol = "V", .sr = 27500, .TID = 5, .NID = 318, .SID = 301, .channel = "Tre", .V_PID = 512}})

        ' A local HttpListener on a free port plays the service, serving the files just written.
        Dim ascolto = New HttpListener()
        Dim porta = RicevitoreFixture.PortaLibera()
        ascolto.Prefixes.Add("http://127.0.0.1:" & porta & "/")
        ascolto.Start()
        ' Served on a pool thread, since GetContext blocks until a request arrives.
        Dim servizio = Threading.Tasks.Task.Run(Sub() Servi(ascolto, cartella))
        Try
            ' The tables are filled first so the import can be seen to replace them.
            tb_ListaCanaliGenerali = New List(Of ListaCanali) From {Canale(90, "Vecchio", 1, 1, 1, "Vecchio")}
            tb_ListaPreferiti = New List(Of ListaPreferiti) From {New ListaPreferiti With {.IDBouquet = 1, .idChannel = 1}}
            tb_ListaSatelliti = New List(Of ListaSatelliti) From {New ListaSatelliti With {.SatName = "Vecchio", .position = 90}}

            Using f As New frmImportInternet
                ' host ends in a slash, and file names are appended to it.
                f.host = "http://127.0.0.1:" & porta & "/"
                Dim elenco = f.CaricaElenco()
                Assert.Equal({"192", "130", "-8"}, elenco.Select(Function(s) s.position).ToArray)

                ' Nothing checked: the current list stays.
                Assert.False(f.Importa(elenco.Where(Function(s) s.Selezionato).ToList))
                Assert.Equal("Vecchio", tb_ListaCanaliGenerali.Single.NomeCanale)

                elenco(0).Selezionato = True
                elenco(1).Selezionato = True
                Assert.True(f.Importa(elenco.Where(Function(s) s.Selezionato).ToList))
            End Using

            Assert.Equal({"Uno", "Due", "Radio Uno", "Tre"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale).ToArray)
            Assert.Equal({192, 192, 192, 130}, tb_ListaCanaliGenerali.Select(Function(c) c.satPos).ToArray)
            Assert.Equal({"Astra 19.2E", "Astra 19.2E", "Astra 19.2E", "Hotbird 13.0E"}, tb_ListaCanaliGenerali.Select(Function(c) c.NomeSatellite).ToArray)
            Assert.Equal({False, False, True, False}, tb_ListaCanaliGenerali.Select(Function(c) c.radio).ToArray)
            ' Due is encrypted (Codifica Nagra) and Uno (FTA) is not.
            Assert.Equal({False, True, False, False}, tb_ListaCanaliGenerali.Select(Function(c) c.criptato).ToArray)
            ' Two audio PIDs in "171;172;" give Audio_num 2.
            Assert.Equal(2, tb_ListaCanaliGenerali(1).Audio_num)
            ' Three transponders: two on 19.2E, one on 13.0E.
            Assert.Equal({"192/11767", "192/11953", "130/10992"}, tb_ListaSatelliti.Select(Function(s) s.position & "/" & s.frequency).ToArray)
            ' The old bouquets are cleared by the import.
            Assert.Empty(tb_ListaPreferiti)
            Assert.Equal(4, w_tb_ListaCanaliGenerali.Count)
        Finally
            ' Stop makes GetContext fail, which ends the loop in Servi.
            ascolto.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the list with XmlSerializer for List(Of T), the same shape the served files take in
    ''' these tests.
    ''' </summary>
    Private Shared Sub Scrivi(Of T)(percorso As String, dati As List(Of T))
        Using fs = File.Create(percorso)
            Call New XmlSerializer(GetType(List(Of T))).Serialize(fs, dati)
        End Using
    End Sub

    ''' <summary>Serves the files of the folder by name; 404 for any other.</summary>
    Private Shared Sub Servi(ascolto As HttpListener, cartella As String)
        Try
            While ascolto.IsListening
                Dim ctx = ascolto.GetContext()
                ' Only the last URL segment is used, e.g. /any/listaSat_NEW.xml serves
                ' listaSat_NEW.xml from the folder.
                Dim nome = cartella & Path.GetFileName(ctx.Request.Url.AbsolutePath)
                If File.Exists(nome) Then
                    Dim b = File.ReadAllBytes(nome)
                    ' The length is set before the body is written.
                    ctx.Response.ContentLength64 = b.Length
                    ctx.Response.OutputStream.Write(b, 0, b.Length)
                Else
                    ctx.Response.StatusCode = 404
                End If
                ' Close sends every response, the 404 included.
                ctx.Response.Close()
            End While
        Catch ex As Exception
            ' Stop() ends GetContext.
        End Try
    End Sub
End Class
