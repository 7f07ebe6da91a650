Imports System.Reflection

''' <summary>
''' Saving through frmSalvaFile's own btSalva_Click, one format at a time: the form is opened on a
''' test folder and its modal dialogs (frmMessageBox, frmAggiornaPID, frmCaricaFile) are answered
''' from a timer; the written files are then read back by the same format's reader.
''' </summary>
Public Class SalvaFileTests

    ' ---- lista di prova: 2 satelliti, 3 transponder, 4 canali, 2 bouquet ----
    Private Shared Sub CreaLista()
        PulisciTabelleServizio()
        ' Transponder rows hold position, satellite name, frequency, symbol rate, polarization,
        ' FEC, TID and NID. A channel's third field is an index into this array, so the row order
        ' matters.
        Dim tps = {({"130", "Hot Bird 13E", "11766000", "27500000", "H", "3/4", "100", "318"}),
                   ({"130", "Hot Bird 13E", "12111000", "27500000", "V", "3/4", "200", "318"}),
                   ({"192", "Astra 19.2E", "11494000", "22000000", "H", "2/3", "300", "1"})}
        ' Transponder ids follow the row order, 0 to 2, so tb_ListaSatelliti(2) in the tests is
        ' the Astra 19.2E transponder.
        Dim id As UInteger = 0
        For Each t In tps
            ' Every transponder gets the same Universal 9750/10600 LNB and DVB-S QPSK settings.
            ' The Spark test changes the third one after the list is built.
            tb_ListaSatelliti.Add(New ListaSatelliti With {.id = id, .SatName = t(1), .position = t(0), .frequency = t(2), .symbol_rate = t(3),
                .polarization = t(4), .fec_inner = t(5), .inversion = "AUTO", .modulation = "QPSK", .system = "DVB-S", .pilot = "OFF",
                .rolloff = "", .TID = t(6), .NID = t(7), .lnb_type = "Universal", .lnb_low = 9750, .lnb_high = 10600})
            id += 1UI
        Next
        ' id, nome, tp, SID, radio
        Dim ch = {({"1", "Uno", "0", "101", "0"}), ({"2", "Due", "1", "202", "0"}), ({"3", "Tre", "2", "303", "0"}), ({"4", "Radio Uno", "0", "104", "1"})}
        ' Each channel copies position, frequency, symbol rate, polarization, TID and NID from the
        ' transponder its third field indexes. This keeps channels and transponders in agreement
        ' when StessaLista compares them.
        For Each c In ch
            Dim t = tps(CInt(c(2)))
            ' The fifth field marks radio. A radio channel gets video PID -1, PCR on audio PID
            ' 170, service type 2 and typeCanale 1; a TV channel gets 160, 1 and 0.
            Dim radio As Boolean = c(4) = "1"
            ' PMTPID is 100 plus the id, e.g. 102 for Due. Channels 2 and 4 are locked, so the
            ' lock flag is part of what must come back.
            tb_ListaCanaliGenerali.Add(New ListaCanali With {.id = c(0), .NomeCanale = c(1), .Provider = "Prov", .NomeSatellite = t(1),
                .satPos = t(0), .frequency = t(2), .SymRate = t(3), .Polarization = t(4), .FEC = t(5), .TID = t(6), .NID = t(7), .SID = c(3),
                .Inversion = "AUTO", .StandardTrasm = "DVB-S", .Modulation = "QPSK", .pilot = "OFF", .RollOff = "", .TrasponderFlag = 0,
                .VPID = If(radio, -1, 160), .PCRPID = If(radio, 170, 160), .PMTPID = 100 + CInt(c(0)), .VType = If(radio, "", "MPEG2"),
                .Servicetype = If(radio, 2, 1), .typeCanale = If(radio, 1, 0), .TV = Not radio, .radio = radio, .Audio_num = 1, .Audio_pid = "170;", .Audio_type = "MPEG;",
                .Audio_Lang = "ita;", .ServiceNumber = 0, .tunerA = True, .tunerB = True, .lock = (c(0) = "2" Or c(0) = "4")})
        Next
        ' idp is shared by both bouquets through ByRef, so IDPreferiti keeps counting. Film takes
        ' 0 to 2, Musica takes 3 and 4, and idp ends at 5.
        Dim idp As Integer = 0
        AggiungiBouquet(0, "Film", 0, {1, 3}, idp)
        AggiungiBouquet(1, "Musica", 1, {4}, idp)
    End Sub

    ''' <summary>
    ''' Adds a header row (idChannel -1, empty CanaleName, FavoriteType -1), then one FavoriteType 1
    ''' row per channel id in canali. idp is advanced after every row.
    ''' </summary>
    Private Shared Sub AggiungiBouquet(idBouquet As Integer, nome As String, tipo As Integer, canali As Integer(), ByRef idp As Integer)
        tb_ListaPreferiti.Add(New ListaPreferiti With {.IDBouquet = idBouquet, .IDPreferiti = idp, .idChannel = -1, .BouquetName = nome,
            .CanaleName = "", .TypeBouquet = tipo, .FavoriteType = -1})
        idp += 1
        For Each c In canali
            ' First throws when the id is not in tb_ListaCanaliGenerali, so channels must be added
            ' before any bouquet that holds them.
            Dim canale = tb_ListaCanaliGenerali.First(Function(x) x.id = c)
            tb_ListaPreferiti.Add(New ListaPreferiti With {.IDBouquet = idBouquet, .IDPreferiti = idp, .idChannel = c, .satPos = canale.satPos,
                .NomeSatellite = canale.NomeSatellite, .BouquetName = nome, .CanaleName = canale.NomeCanale, .TypeBouquet = tipo,
                .SID = canale.SID, .FavoriteType = 1})
            idp += 1
        Next
    End Sub

    ' ---- riflessione sui membri Friend dei form ----
    Private Shared Sub Clic(o As Object, metodo As String)
        ' Runs an event handler by name with a Nothing sender and empty EventArgs, reaching
        ' non-public handlers too. A name with no matching method leaves GetMethod returning
        ' Nothing, and Invoke then throws.
        o.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Text of every frmMessageBox the timer answered, kept per test instance. Tests look in it for
    ''' a format name, msg031 or msg024, and clear it between two saves.
    ''' </summary>
    Private messaggi As New List(Of String)

    ''' <summary>Picks the folder as a user does: its drive in the combo, then each folder expanded in the tree.</summary>
    Private Shared Sub ScegliCartella(f As frmSalvaFile, cartella As String)
        ' GetPathRoot gives the drive prefix, e.g. "/" on Unix. Its index in cbDriver is found by
        ' matching DriveInfo.Name, and FindIndex gives -1 when no drive matches.
        Dim drive = Path.GetPathRoot(cartella)
        Dim cb As ComboBox = Ctl(f, "cbDriver")
        cb.SelectedIndex = cb.Items.Cast(Of DriveInfo).ToList.FindIndex(Function(d) d.Name = drive)
        Dim tv As TreeView = Ctl(f, "TreeView1")
        ' The walk starts at the first root node and goes down one path segment at a time, e.g.
        ' /tmp/x/ splits into tmp and x.
        Dim nodo = tv.Nodes(0)
        For Each nome In cartella.Substring(drive.Length).Split({Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
            ' Each node is expanded before its children are searched, so folders the tree adds on
            ' expansion are present. A folder that is not found makes First throw.
            nodo.Expand()
            nodo = nodo.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = nome)
        Next
        ' Selecting the last node picks it as the target folder, as a user's click would.
        tv.SelectedNode = nodo
    End Sub

    ''' <summary>
    ''' Opens frmSalvaFile, picks the folder in its tree and the format and clicks Salva; the timer answers
    ''' msg boxes (rispostaLimiti), frmAggiornaPID (importaPID), frmCaricaFile (backup path) and the
    ''' name of a new folder made first in the picked one (nuovaCartella).
    ''' </summary>
    Private Function Salva(formato As SettingType, cartella As String, Optional backup As String = "",
                           Optional rispostaLimiti As Boolean = True, Optional importaPID As Boolean = False,
                           Optional nuovaCartella As String = Nothing) As Object
        ' The messages the main form's ImpostaLingua loads at start.
        msg024 = CercaTraduzione("msg024", s_Lingua)
        msg031 = CercaTraduzione("msg031", s_Lingua)
        msg032 = CercaTraduzione("msg032", s_Lingua)
        ' Answered forms are remembered because a dialog stays visible in OpenForms until its
        ' queued click runs, and would otherwise be answered again on the next tick.
        Dim risposti As New HashSet(Of Form)
        Dim f As New frmSalvaFile
        f.Show()
        ' DoEvents runs the messages pending from Show before the form's controls are driven.
        Application.DoEvents()
        ScegliCartella(f, cartella)
        ' The combo index is the SettingType value, so the enum and the combo items must keep the
        ' same order.
        CType(Ctl(f, "cbSettings"), ComboBox).SelectedIndex = formato
        ' A Windows Forms timer ticks on the UI thread, including while a modal dialog runs its
        ' own loop, so it can answer dialogs every 150 ms while the save is blocked in them.
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                ' OpenForms is copied first so that forms opening or closing do not disturb the
                ' enumeration.
                For Each aperto As Form In Application.OpenForms.Cast(Of Form).ToList()
                    ' Hidden forms are skipped, so a dialog is answered only once it is on screen.
                    If risposti.Contains(aperto) OrElse Not aperto.Visible Then Continue For
                    If TypeOf aperto Is frmMessageBox Then
                        risposti.Add(aperto)
                        messaggi.Add(CType(aperto, frmMessageBox).Testo)
                        ' When rispostaLimiti is True and the box shows btSalva (a question),
                        ' btSalva is clicked. Otherwise btChiudi closes the box; this is how
                        ' Spark_RispostaNo_NienteScritto declines.
                        Dim metodo = If(rispostaLimiti AndAlso CType(Ctl(aperto, "btSalva"), Button).Visible, "btSalva_Click", "btChiudi_Click")
                        ' BeginInvoke queues the click rather than running it inside Tick, so the
                        ' tick returns first and the handler runs from the dialog's message loop.
                        aperto.BeginInvoke(Sub() Clic(aperto, metodo))
                    ElseIf TypeOf aperto Is frmAggiornaPID Then
                        risposti.Add(aperto)
                        ' importaPID decides whether frmAggiornaPID goes on to fetch the PIDs
                        ' (btSalva) or is dismissed (btChiudi).
                        aperto.BeginInvoke(Sub() Clic(aperto, If(importaPID, "btSalva_Click", "btChiudi_Click")))
                    ElseIf TypeOf aperto Is frmCaricaFile Then
                        risposti.Add(aperto)
                        ' The backup path is typed before btSalva is clicked. The ALi test expects
                        ' the written .abs to have the size of this backup.
                        CType(Ctl(aperto, "txtPercorso"), TextBox).Text = backup
                        aperto.BeginInvoke(Sub() Clic(aperto, "btSalva_Click"))
                    ElseIf TypeOf aperto Is frmInputBox Then
                        risposti.Add(aperto)
                        ' Gives the name that btAddDir asks for when nuovaCartella is set.
                        CType(Ctl(aperto, "txtInput"), TextBox).Text = nuovaCartella
                        aperto.BeginInvoke(Sub() Clic(aperto, "btSalva_Click"))
                    End If
                Next
            End Sub
        timer.Start()
        Try
            ' With nuovaCartella, the folder is created first. It must end up selected and appear
            ' exactly once under its parent, so the save goes into it.
            If nuovaCartella IsNot Nothing Then
                CType(Ctl(f, "btAddDir"), Button).PerformClick()
                Dim nodo = CType(Ctl(f, "TreeView1"), TreeView).SelectedNode
                Assert.Equal(nuovaCartella, nodo.Text)
                Assert.Single(nodo.Parent.Nodes.Cast(Of TreeNode), Function(n) n.Text = nuovaCartella)
            End If
            ' PerformClick runs the whole save before returning, while the timer answers the
            ' dialogs it opens.
            CType(Ctl(f, "btSalva"), Button).PerformClick()
        Finally
            ' The timer is stopped and disposed in Finally so that a failed assertion does not
            ' leave it answering dialogs in later tests.
            timer.Stop()
            timer.Dispose()
        End Try
        ' The form's Tag is returned for the caller to check; the ALi test expects it to hold the
        ' saved SettingType.
        Return f.Tag
    End Function

    ''' <summary>Reads the folder (or .abs) back with frmCaricaFile.CaricaFile into the w_tb_ lists.</summary>
    Private Shared Sub Rileggi(formato As SettingType, percorso As String)
        ' typeSoloBuffer makes the reader fill the w_tb_ lists, leaving the tb_ lists that were
        ' saved for comparison.
        Dim c As New frmCaricaFile With {.typeSoloBuffer = True}
        Assert.True(c.CaricaFile(formato, percorso), "the reader refused the written files")
        c.Dispose()
    End Sub

    Private Shared Function Canali(l As List(Of ListaCanali)) As List(Of String)
        ' Each channel becomes one sorted key string, so order and fields outside the key do not
        ' matter. Frequency is compared in thousands by integer division, e.g. 11766000 becomes
        ' 11766.
        Return l.Select(Function(c) String.Join("|", c.NomeCanale, c.satPos, c.SID, c.TID, c.NID, c.frequency \ 1000, c.Polarization, c.radio, c.lock)).
            OrderBy(Function(s) s).ToList()
    End Function

    Private Shared Function Satelliti(l As List(Of ListaSatelliti)) As List(Of String)
        ' Rows at positions 8888 and 7777 are left out. Symbol rate is also in thousands (27500000
        ' becomes 27500), and Distinct merges transponders that come back twice.
        Return l.Where(Function(s) s.position <> 8888 And s.position <> 7777).
            Select(Function(s) String.Join("|", s.position, s.frequency \ 1000, s.polarization, s.symbol_rate \ 1000, s.TID, s.NID)).
            Distinct().OrderBy(Function(s) s).ToList()
    End Function

    ''' <summary>Bouquets holding channels, as "name: channel, channel" (padding bouquets left out).</summary>
    Private Shared Function Bouquet(l As List(Of ListaPreferiti)) As List(Of String)
        Dim r As New List(Of String)
        ' Headers are rows with FavoriteType -1 and no channel name. Members must match both
        ' IDBouquet and name, and a header with no members is dropped, so empty groups a format
        ' adds do not count.
        For Each h In l.Where(Function(p) p.FavoriteType = -1 And p.CanaleName = "")
            Dim membri = l.Where(Function(p) p.FavoriteType <> -1 And p.IDBouquet = h.IDBouquet And p.BouquetName = h.BouquetName).Select(Function(p) p.CanaleName).ToList()
            If membri.Count > 0 Then r.Add(h.BouquetName & ": " & String.Join(", ", membri))
        Next
        Return r
    End Function

    Private Shared Sub StessaLista()
        ' The saved lists are compared with those read back, after Canali, Satelliti and Bouquet
        ' reduce both sides to key strings.
        Assert.Equal(Canali(tb_ListaCanaliGenerali), Canali(w_tb_ListaCanaliGenerali))
        Assert.Equal(Satelliti(tb_ListaSatelliti), Satelliti(w_tb_ListaSatelliti))
        Assert.Equal(Bouquet(tb_ListaPreferiti), Bouquet(w_tb_ListaPreferiti))
    End Sub

    <Fact>
    Public Sub Spark_RoundTrip()
        AvviaProgramma()
        CreaLista()
        ' The third transponder gets 8PSK and a single-oscillator LNB, so that these values are
        ' checked after the round trip below.
        tb_ListaSatelliti(2).modulation = "8PSK"
        ' A single-oscillator LNB, as the reader gives the receiver's "hight Band(10600)".
        tb_ListaSatelliti(2).lnb_type = "Standard" : tb_ListaSatelliti(2).lnb_low = 0 : tb_ListaSatelliti(2).lnb_high = 10600
        Dim cartella = CartellaTemp("spark")
        Salva(SettingType.Spark, cartella)
        ' Every file the Spark writer is expected to produce must exist in the folder; the folder
        ' string is joined to names directly.
        For Each nome In {"sat.xml", "sat_t.xml", "tv_prog.xml", "radio_prog.xml", "tv_fav.xml", "radio_fav.xml"}
            Assert.True(File.Exists(cartella & nome), nome)
        Next
        Rileggi(SettingType.Spark, cartella)
        StessaLista()
        ' The reader gives the modulation's name and the DVB service type, as the other readers do.
        Assert.Equal({"QPSK", "QPSK", "8PSK"}, w_tb_ListaSatelliti.Select(Function(s) s.modulation))
        Assert.Equal({"Universal 9750 10600", "Universal 9750 10600", "Standard 0 10600"}, w_tb_ListaSatelliti.Select(Function(s) String.Join(" ", s.lnb_type, s.lnb_low, s.lnb_high)))
        Assert.All(w_tb_ListaCanaliGenerali, Sub(c) Assert.Equal(If(c.radio, 2, 1), c.Servicetype))
        ' At least one answered message box must name Spark.
        Assert.Contains(messaggi, Function(m) m.Contains("Spark"))
    End Sub

    <Fact>
    Public Sub NeutrinoHD_RoundTrip()
        AvviaProgramma()
        CreaLista()
        ' A transponder and its channel whose ids are unknown (-1) are written with 0.
        Dim tre = tb_ListaCanaliGenerali.First(Function(c) c.id = 3)
        tre.TID = -1 : tre.NID = -1 : tb_ListaSatelliti(2).TID = -1 : tb_ListaSatelliti(2).NID = -1
        Dim cartella = CartellaTemp("neutrino")
        Salva(SettingType.NeutrinoHD, cartella)
        ' Each NeutrinoHD file must be written, including terrestrial.xml and webtv.xml, which
        ' this list gives nothing to.
        For Each nome In {"services.xml", "ubouquets.xml", "bouquets.xml", "satellites.xml", "terrestrial.xml", "webtv.xml"}
            Assert.True(File.Exists(cartella & nome), nome)
        Next
        Rileggi(SettingType.NeutrinoHD, cartella)
        ' The source is set to the 0 that was written, so StessaLista compares like with like.
        tre.TID = 0 : tre.NID = 0 : tb_ListaSatelliti(2).TID = 0 : tb_ListaSatelliti(2).NID = 0
        StessaLista()
        ' The provider bouquet "[13.0E] Prov" gives back the provider alone.
        Assert.All(w_tb_ListaCanaliGenerali, Sub(c) Assert.Equal("Prov", c.Provider))
    End Sub

    <Fact>
    Public Sub Enigma2_RoundTrip()
        AvviaProgramma()
        CreaLista()
        Dim cartella = CartellaTemp("e2")
        Salva(SettingType.Enigma2, cartella)
        ' For Enigma2 only lamedb is checked by name; the reader then has to accept the whole
        ' folder.
        Assert.True(File.Exists(cartella & "lamedb"))
        Rileggi(SettingType.Enigma2, cartella)
        StessaLista()
    End Sub

    <Fact>
    Public Sub PrimoAvvio_SalvaAbilitato_PoiRiapreLUltimaCartella()
        AvviaProgramma()
        CreaLista()
        ' First start: no folder stored yet.
        Dim chiave = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("eSettings+", True)
        ' Passing False means a missing Filepath value is not an error, so this works when the
        ' value was never stored.
        chiave.DeleteValue("Filepath", False)
        InizializzaRegistro(chiave)
        Using f As New frmSalvaFile
            f.Show()
            ' With no stored folder, btSalva must still be enabled.
            Assert.True(CType(Ctl(f, "btSalva"), Button).Enabled)
        End Using
        ' A new folder made in the picked folder, which was never opened, is where Salva writes.
        Dim cartella = CartellaTemp("primo")
        Salva(SettingType.Enigma2, cartella, nuovaCartella:="nuova")
        Assert.True(File.Exists(cartella & "nuova" & Path.DirectorySeparatorChar & "lamedb"))
        ' A new form must reopen on the last folder saved to, nuova inside the temp folder.
        Using f As New frmSalvaFile
            f.Show()
            Dim nodo = CType(Ctl(f, "TreeView1"), TreeView).SelectedNode
            Assert.Equal({"nuova", Path.GetFileName(cartella.TrimEnd(Path.DirectorySeparatorChar))}, {nodo.Text, nodo.Parent.Text})
        End Using
        ' A folder inside one of the same name is found at its own level.
        Directory.CreateDirectory(cartella & "nuova/nuova")
        chiave.SetValue("Filepath", cartella & "nuova/nuova")
        Using f As New frmSalvaFile
            f.Show()
            Dim nodo = CType(Ctl(f, "TreeView1"), TreeView).SelectedNode
            Assert.Equal({"nuova", "nuova", Path.GetFileName(cartella.TrimEnd(Path.DirectorySeparatorChar))}, {nodo.Text, nodo.Parent.Text, nodo.Parent.Parent.Text})
            ' Desktop, when that folder is not on the disk (Mono takes it from XDG_DESKTOP_DIR), opens
            ' the tree as far as its path exists.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", cartella & "scrivania")
            Try
                CType(Ctl(f, "btDesktop"), ToolStripButton).PerformClick()
                Dim aperto = CType(Ctl(f, "TreeView1"), TreeView).Nodes(0)
                ' The tree is walked from its root along every segment of cartella, and the
                ' deepest existing folder must be expanded.
                For Each nome In cartella.Split({Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
                    aperto = aperto.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = nome)
                Next
                Assert.True(aperto.IsExpanded)
            Finally
                ' The variable is cleared in Finally so later tests get the usual desktop.
                Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A receiver backup of the given ALi type: a header chain from offset 0 (first header with the
    ''' version string) to the "userdb" header 128 bytes before the user database, FF elsewhere.
    ''' </summary>
    Friend Shared Function CreaBackupALi(cartella As String, tipoAli As Integer) As String
        ' Type 5 doubles the dump to 16 MiB (&H1000000 bytes) and moves the userdb header by the
        ' same 8 MiB.
        Dim delta As Integer = If(tipoAli = 5, &H800000, 0)
        Dim dump(&H800000 + delta - 1) As Byte
        ' Every byte starts as FF, so only the two headers carry data.
        For i As Integer = 0 To dump.Length - 1 : dump(i) = &HFF : Next
        ' A header holds four big-endian 32-bit words at pos (1, 0, offset of the next header, 0),
        ' then a 16-byte block name at +16 and a 16-byte version at +32, both padded with NUL.
        Dim testata = Sub(pos As Integer, nomeBlocco As String, versione As String, prossimo As Integer)
                          Dim be = Sub(p As Integer, v As Integer)
                                       ' Most significant byte first, e.g. &H73FF80 is written as
                                       ' 00 73 FF 80.
                                       dump(p) = (v >> 24) And &HFF : dump(p + 1) = (v >> 16) And &HFF : dump(p + 2) = (v >> 8) And &HFF : dump(p + 3) = v And &HFF
                                   End Sub
                          be(pos, 1) : be(pos + 4, 0) : be(pos + 8, prossimo) : be(pos + 12, 0)
                          ' Only 16 bytes of each string are copied, so longer names or versions
                          ' are cut.
                          Dim n = Text.Encoding.ASCII.GetBytes(nomeBlocco.PadRight(16, vbNullChar))
                          Dim ver = Text.Encoding.ASCII.GetBytes(versione.PadRight(16, vbNullChar))
                          Array.Copy(n, 0, dump, pos + 16, 16) : Array.Copy(ver, 0, dump, pos + 32, 16)
                      End Sub
        ' The userdb header sits 128 bytes before &H740000 plus delta: &H73FF80 for type 1 and
        ' &HF3FF80 for type 5.
        Dim posUser As Integer = &H740000 + delta - 128
        ' The first header's next-offset points at userdb, and userdb's 0 ends the two-header
        ' chain.
        testata(0, "bootloader", If(tipoAli = 5, "M3516 test", "M3612 test"), posUser)
        testata(posUser, "userdb", "", 0)
        Dim nome = cartella & "backup.abs"
        File.WriteAllBytes(nome, dump)
        Return nome
    End Function

    <Fact>
    Public Sub ALi3612_RoundTrip()
        AvviaProgramma()
        CreaLista()
        ' A transponder that no channel uses keeps TID and NID -1 ("unknown"), as the Enigma2 reader leaves it.
        tb_ListaSatelliti.Add(New ListaSatelliti With {.id = 3, .SatName = "Astra 19.2E", .position = 192, .frequency = 12380000, .symbol_rate = 27500000,
            .polarization = "V", .fec_inner = "3/4", .modulation = "QPSK", .system = "DVB-S", .TID = -1, .NID = -1, .lnb_type = "Universal", .lnb_low = 9750, .lnb_high = 10600})
        ' A cable channel in a bouquet, as the Enigma2 reader gives it: the format keeps no cable transponder, so it is left out.
        tb_ListaCanaliGenerali.Add(New ListaCanali With {.id = 5, .NomeCanale = "Cavo", .Provider = "Prov", .NomeSatellite = "DVB-C", .satPos = 7777,
            .frequency = 306000, .SymRate = 6900000, .SID = 505, .Servicetype = 1, .TV = True, .Audio_num = 1, .Audio_pid = "170;", .Audio_type = "MPEG;", .Audio_Lang = "ita;"})
        ' IDPreferiti set to Count gives the next free id, after CreaLista's five rows.
        tb_ListaPreferiti.Add(New ListaPreferiti With {.IDBouquet = 1, .IDPreferiti = tb_ListaPreferiti.Count, .idChannel = 5, .satPos = 7777,
            .NomeSatellite = "DVB-C", .BouquetName = "Musica", .CanaleName = "Cavo", .SID = 505, .FavoriteType = 1})
        Dim cartella = CartellaTemp("ali")
        ' Type 1 makes an 8 MiB backup in its own folder, so the save folder holds only what the
        ' writer creates.
        Dim backup = CreaBackupALi(CartellaTemp("ali-backup"), 1)
        Dim tag = Salva(SettingType.ALi3612, cartella, backup)
        Assert.Equal(SettingType.ALi3612, CType(tag, SettingType))
        Dim scritti = Directory.GetFiles(cartella, "*.abs")
        Assert.Single(scritti)
        ' The written .abs keeps the size of the backup it was built from.
        Assert.Equal(New FileInfo(backup).Length, New FileInfo(scritti(0)).Length)
        Rileggi(SettingType.ALi3612, scritti(0))
        ' The unused transponder comes back with TID and NID 0, and exactly one such row must be
        ' found and removed.
        Assert.Equal(1, w_tb_ListaSatelliti.RemoveAll(Function(s) s.frequency = 12380000 And s.TID = 0 And s.NID = 0))
        ' The rows added only for this test are removed, last added first by position, so the
        ' remaining lists must compare equal. The cable channel is not expected back.
        tb_ListaSatelliti.RemoveAt(3)
        tb_ListaCanaliGenerali.RemoveAt(4)
        tb_ListaPreferiti.RemoveAt(tb_ListaPreferiti.Count - 1)
        StessaLista()
        ' The 32 group names read back: the two bouquets, then the padding groups.
        Dim modulo = GetType(ListaCanali).Assembly.GetType("ESettings_.Modulo_ALi3612")
        Dim gruppi As List(Of ALi3612_GRUPPO_node) = modulo.GetField("w_tb_ALi3612_Grup").GetValue(Nothing)
        Assert.Equal({"Film", "Musica", "Fav Group 3"}, gruppi.Take(3).Select(Function(g) g.Descr_gruppo))
        Assert.Equal(32, gruppi.Count)
        Assert.Equal("Fav Group 32", gruppi(31).Descr_gruppo)
        ' Converting the list read back rebuilds the favourites the dump gave, instead of adding to them.
        modulo.GetMethod("Generic_to_ALi3612").Invoke(Nothing, Nothing)
        ' Three favourites: Film's two channels and Musica's one, with the cable channel left out.
        Assert.Equal(3, CType(modulo.GetField("w_tb_ALi3612_Fav").GetValue(Nothing), List(Of ALi3612_PREF_channel)).Count)
    End Sub

    <Fact>
    Public Sub Spark_OltreILimiti_Msg031ETaglio()
        AvviaProgramma()
        CreaLista()
        ' 33 TV bouquets, the last one over 300 channels: msg031 is shown, 32 bouquets and 300
        ' channels per bouquet are kept.
        Dim t = tb_ListaCanaliGenerali(0)
        ' idp continues after CreaLista's five bouquet rows, so IDPreferiti stays unique.
        Dim idp As Integer = tb_ListaPreferiti.Count
        ' 320 extra TV channels on the first channel's transponder, with SIDs 5001 to 5320.
        For i As Integer = 1 To 320
            tb_ListaCanaliGenerali.Add(New ListaCanali With {.id = 1000 + i, .NomeCanale = "Extra " & i, .Provider = "Prov", .NomeSatellite = t.NomeSatellite,
                .satPos = t.satPos, .frequency = t.frequency, .SymRate = t.SymRate, .Polarization = t.Polarization, .FEC = t.FEC, .TID = t.TID,
                .NID = t.NID, .SID = 5000 + i, .VPID = 160, .PCRPID = 160, .PMTPID = 300, .VType = "MPEG2", .Servicetype = 1, .TV = True,
                .Audio_num = 1, .Audio_pid = "170;", .Audio_type = "MPEG;", .Audio_Lang = "ita;"})
        Next
        ' Bouquets 2 to 33 add 32 TV bouquets to Film, 33 in all. B2 holds the 320 extras, and
        ' each of the others holds channel 1.
        For b As Integer = 2 To 33
            AggiungiBouquet(b, "B" & b, 0, If(b = 2, Enumerable.Range(1001, 320).ToArray(), {1}), idp)
        Next
        Dim cartella = CartellaTemp("spark-limiti")
        Salva(SettingType.Spark, cartella)
        ' msg031's placeholders are filled as the box shows them: XXX with the format names, YYY
        ' 32, ZZZ 300, WWW 10000, and each "{" as a line break.
        Assert.Contains(Replace(Replace(Replace(Replace(Replace(msg031, "XXX", "Spark/Spark2"), "YYY", "32"), "ZZZ", "300"), "WWW", "10000"), "{", vbLf), messaggi)
        ' Right after the save, w_tb_ListaPreferiti already holds the trimmed list: 32 TV headers
        ' with B33 dropped, and B2 cut to 300 channels.
        Dim tvBouquet = w_tb_ListaPreferiti.Where(Function(p) p.FavoriteType = -1 And p.CanaleName = "" And p.TypeBouquet = 0).Select(Function(p) p.BouquetName).ToList()
        Assert.Equal(32, tvBouquet.Count)
        Assert.DoesNotContain("B33", tvBouquet)
        Assert.Equal(300, w_tb_ListaPreferiti.Where(Function(p) p.FavoriteType = 1 And p.BouquetName = "B2").Count)
        ' The files read back hold the trimmed list.
        Rileggi(SettingType.Spark, cartella)
        Assert.Equal(32, w_tb_ListaPreferiti.Where(Function(p) p.FavoriteType = -1 And p.TypeBouquet = 0).Count)
        Assert.Equal(300, w_tb_ListaPreferiti.Where(Function(p) p.FavoriteType = 1 And p.BouquetName = "B2").Count)
    End Sub

    <Fact>
    Public Sub Spark_RispostaNo_NienteScritto()
        AvviaProgramma()
        CreaLista()
        Dim cartella = CartellaTemp("spark-no")
        ' rispostaLimiti False answers the box with btChiudi, and the missing sat.xml shows that
        ' the save stopped.
        Salva(SettingType.Spark, cartella, rispostaLimiti:=False)
        Assert.False(File.Exists(cartella & "sat.xml"))
    End Sub

    ' ---- PID dal web stand-in ----
    <Fact>
    Public Sub AggiornaPID_DalWebStandIn_PoiStandInFermo()
        AvviaProgramma()
        CreaLista()
        ' Channel "Uno" lacks its PMT and video PID; the service has them.
        Dim uno = tb_ListaCanaliGenerali.First(Function(c) c.id = 1)
        ' -1 marks the PMT and video PID as missing, for frmAggiornaPID to fill from the served
        ' data.
        uno.PMTPID = -1 : uno.VPID = -1
        Dim web = CartellaTemp("web")
        Directory.CreateDirectory(web & "channel")
        ' The served record has the same position, SID, TID and NID as Uno, with PMT 4097 and
        ' video and PCR PID 515.
        Dim dati As New List(Of importDati) From {New importDati With {.possat = 130, .SID = 101, .TID = 100, .NID = 318, .PMT = 4097, .V_PID = 515, .PCR = 515}}
        ' The file name carries the position 130, under the channel folder that start.sh serves.
        Using s = File.Create(web & "channel/backupdatiSat_NEW130.xml")
            Call New Xml.Serialization.XmlSerializer(GetType(List(Of importDati))).Serialize(s, dati)
        End Using
        Dim porta = RicevitoreFixture.PortaLibera()
        ' start.sh serves the web folder on a free port, and exit code 0 is required.
        Assert.Equal(0, RicevitoreFixture.Script("start.sh", $"""{web}"" {porta}", "web"))
        Dim chiave = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("eSettings+")
        Try
            ' The program's own proxy setting, read by eSettings.ImpostaProxy into myProxy.
            chiave.SetValue("Proxy", "True") : chiave.SetValue("urlProxy", "127.0.0.1") : chiave.SetValue("portProxy", porta)
            chiave.SetValue("userProxy", "") : chiave.SetValue("passwordProxy", "")
            ' Flush writes the values before ImpostaProxy reads them.
            chiave.Flush()
            Using principale As New eSettings
                principale.ImpostaProxy()
            End Using
            Assert.Equal(porta, myProxy.Address.Port)

            Dim cartella = CartellaTemp("pid")
            Salva(SettingType.NeutrinoHD, cartella, importaPID:=True)
            Assert.Equal(4097, uno.PMTPID)
            Assert.Equal(515, uno.VPID)
            Rileggi(SettingType.NeutrinoHD, cartella)
            Dim letto = w_tb_ListaCanaliGenerali.First(Function(c) c.SID = 101)
            Assert.Equal(4097, letto.PMTPID)
            Assert.Equal(515, letto.VPID)

            ' Stand-in stopped: the code's own message (msg024) and the save goes on.
            RicevitoreFixture.Script("stop.sh", CStr(porta), "web")
            uno.PMTPID = -1 : uno.VPID = -1
            ' Messages are cleared so that only those of the second save are checked.
            messaggi.Clear()
            Dim cartella2 = CartellaTemp("pid-fermo")
            Salva(SettingType.NeutrinoHD, cartella2, importaPID:=True)
            Assert.Contains(msg024, messaggi)
            Assert.Equal(-1, uno.PMTPID)
            Assert.True(File.Exists(cartella2 & "services.xml"))
        Finally
            ' stop.sh runs again in Finally so the server does not outlive a failed test. The
            ' proxy is then turned off and myProxy cleared for later tests.
            RicevitoreFixture.Script("stop.sh", CStr(porta), "web")
            chiave.SetValue("Proxy", "False")
            chiave.Flush()
            myProxy.Address = Nothing
        End Try
    End Sub

End Class
