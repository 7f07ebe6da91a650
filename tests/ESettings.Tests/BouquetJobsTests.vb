Imports System.Reflection

''' <summary>
''' Main window shown with a sample list; its handlers and controls are reached by name, and the
''' modal dialogs they open are answered from a timer.
''' </summary>
Public Module BouquetJobsBase
    ''' <summary>
    ''' Lets GetMethod find a form's event handlers whether they are public or not; a handler name
    ''' that matches no method leaves GetMethod with Nothing, and the Invoke in Esegui then fails.
    ''' </summary>
    Private Const Membri As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Gives each channel a frequency of 11000 plus its transponder number, so tid 3 yields 11003,
    ''' the same frequency as Hotbird's transponder in MostraListaEsempio. A radio channel gets
    ''' typeCanale 1 and Servicetype 2; a TV channel gets 0 and 1.
    ''' </summary>
    Private Function Canale(id As Integer, nome As String, pos As Integer, sat As String, tid As Integer, sid As Integer, radio As Boolean) As ListaCanali
        Return New ListaCanali With {.id = id, .NomeCanale = nome, .satPos = pos, .NomeSatellite = sat, .TID = tid, .NID = 1, .SID = sid,
            .frequency = 11000 + tid, .Polarization = "H", .SymRate = 27500, .FEC = "3/4", .Provider = "P" & id,
            .radio = radio, .TV = Not radio, .typeCanale = If(radio, 1, 0), .Servicetype = If(radio, 2, 1)}
    End Function

    ''' <summary>
    ''' With no channel and no marker, the row is a bouquet header with an empty CanaleName. With
    ''' only a marker, the marker text becomes its CanaleName. With a channel, the row takes the
    ''' channel's id, name, position, satellite and SID, and FavoriteType 1.
    ''' </summary>
    Private Function Pref(idb As Integer, idp As Integer, bouquet As String, tipo As Integer, Optional c As ListaCanali = Nothing, Optional marker As String = "") As ListaPreferiti
        Dim p As New ListaPreferiti With {.IDBouquet = idb, .IDPreferiti = idp, .BouquetName = bouquet, .TypeBouquet = tipo, .CanaleName = marker}
        If c IsNot Nothing Then
            p.idChannel = c.id : p.CanaleName = c.NomeCanale : p.satPos = c.satPos : p.NomeSatellite = c.NomeSatellite : p.SID = c.SID : p.FavoriteType = 1
        End If
        Return p
    End Function

    ''' <summary>
    ''' Shows the main form with: Hotbird 13.0E (one transponder), Astra 19.2E (two), the IPTV
    ''' position; channels Rai 1, Rai 2, Das Erste (TV), Radio Eins (radio), Web TV (IPTV); bouquet
    ''' 1 "Preferiti" (TV: Rai 1, marker News, Das Erste) and bouquet 2 "Radio" (Radio Eins).
    ''' Channel grid (by name): Das Erste, Radio Eins, Rai 1, Rai 2, Web TV.
    ''' </summary>
    Public Function MostraListaEsempio() As eSettings
        AvviaProgramma()
        ' Astra holds two transponders at position 192, with TID 1 and 2 (frequencies 11001 and
        ' 11002), and only TID 1 carries lnb_low 9750. Position 9999 is the IPTV position that the
        ' IPTV import and input tests expect to find exactly once.
        tb_ListaSatelliti = New List(Of ListaSatelliti) From {
            New ListaSatelliti With {.id = 0, .SatName = "Hotbird", .position = 130, .TID = 3, .NID = 1, .frequency = 11003},
            New ListaSatelliti With {.id = 1, .SatName = "Astra", .position = 192, .TID = 1, .NID = 1, .frequency = 11001, .lnb_low = 9750},
            New ListaSatelliti With {.id = 2, .SatName = "Astra", .position = 192, .TID = 2, .NID = 1, .frequency = 11002},
            New ListaSatelliti With {.id = 3, .SatName = "IPTV", .position = 9999}}
        ' Rai 1 is on Hotbird TID 3 with SID 1; Das Erste is on Astra TID 1 with SID 3.
        Dim rai1 = Canale(1, "Rai 1", 130, "Hotbird", 3, 1, False), das = Canale(3, "Das Erste", 192, "Astra", 1, 3, False)
        Dim radio = Canale(4, "Radio Eins", 192, "Astra", 2, 4, True)
        ' Web TV carries Servicetype 4097, which is &H1001, the value the IPTV tests expect on new
        ' IPTV channels. Its SID 1 is why new IPTV channels in Job28 and Job29 start at SID 2.
        tb_ListaCanaliGenerali = New List(Of ListaCanali) From {rai1, Canale(2, "Rai 2", 130, "Hotbird", 3, 2, False), das, radio,
            New ListaCanali With {.id = 5, .NomeCanale = "Web TV", .satPos = 9999, .NomeSatellite = "IPTV", .SID = 1, .IPTV = True, .TV = True, .typeCanale = 0, .Servicetype = 4097, .url = "http://127.0.0.1/web"}}
        ' Preference numbers run from 1 to 6 across both bouquets, so the next row that any test
        ' adds gets IDPreferiti 7.
        tb_ListaPreferiti = New List(Of ListaPreferiti) From {
            Pref(1, 1, "Preferiti", 0), Pref(1, 2, "Preferiti", 0, rai1), Pref(1, 3, "Preferiti", 0, marker:="News"), Pref(1, 4, "Preferiti", 0, das),
            Pref(2, 5, "Radio", 1), Pref(2, 6, "Radio", 1, radio)}
        Dim f As New eSettings
        ' Start-up messages (the update check) are answered and left aside.
        ConDialoghi(Sub()
                        ' Showing the form inside ConDialoghi means any dialog raised while it
                        ' starts is answered by the timer instead of blocking the test.
                        f.Show()
                        Application.DoEvents()
                    End Sub)
        f.CaricaGrigliaCanali()
        ' Pending window messages run here, so the grids are up to date before the caller reads
        ' them.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs an event handler of the form (sender: the given control, or the form).</summary>
    Public Sub Esegui(f As Object, gestore As String, Optional sender As Object = Nothing)
        Try
            ' The sender is the given control, or the form itself when none is passed; the second
            ' argument is always EventArgs.Empty.
            f.GetType().GetMethod(gestore, Membri).Invoke(f, {If(sender, f), EventArgs.Empty})
        Catch ex As TargetInvocationException
            ' Invoke wraps whatever the handler throws in a TargetInvocationException. Rethrowing
            ' the inner exception through ExceptionDispatchInfo keeps its type and original stack,
            ' so test failures and Assert.Throws see the handler's own exception.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
        ' Not after a dialog's own handler: under Mono, DoEvents after a modal form disposed
        ' itself keeps its ShowDialog from returning.
        If TypeOf f Is eSettings Then
            Application.DoEvents()
            ' Catches a handler that disables the main window and does not enable it again.
            Assert.True(DirectCast(f, Form).Enabled, "main window left disabled after " & gestore)
        End If
    End Sub

    ''' <summary>Selects rows of a list and lets its SelectionChanged run.</summary>
    Public Sub Seleziona(olv As Object, ParamArray righe() As Integer)
        ' Setting SelectedIndex makes the first given row the selection; -1, as Job37 passes it,
        ' leaves nothing selected.
        olv.SelectedIndex = righe(0)
        For Each r In righe.Skip(1)
            ' Each further row is added to the selection without clearing the rows already chosen.
            olv.Items(r).Selected = True
        Next
        ' Lets SelectionChanged run before returning, so lists that depend on the selection are
        ' refreshed. For example, after Seleziona(bouquets, 1) the favourites list already shows
        ' the Radio bouquet's rows when the next Seleziona picks one of them.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs azione while a timer answers each dialog that opens: a frmMessageBox is recorded and
    ''' answered Yes (or closed when it only tells); any other dialog gets the next of risposte.
    ''' Returns the texts of the message boxes.
    ''' </summary>
    Public Function ConDialoghi(azione As Action, ParamArray risposte() As Action(Of Form)) As List(Of String)
        ' The answers are used in the order given: each dialog that is not a message box takes the
        ' next one.
        Dim stato As New Risponditore With {.Coda = New Queue(Of Action(Of Form))(risposte)}
        ' The timer starts before the action because the action usually blocks in ShowDialog. The
        ' dialog's modal loop still dispatches the timer's ticks, and those ticks answer it.
        Dim t = stato.NuovoTimer()
        Try
            azione()
        Finally
            t.Stop()
            ' Stopping the timer in Finally ensures that no later dialog from another test is
            ' answered by this call's timer.
            t.Dispose()
        End Try
        ' An exception raised inside a tick cannot pass through the modal loop to the caller. It
        ' is kept instead and rethrown here, with its original stack, once the action has
        ' returned.
        If stato.Errore IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(stato.Errore).Throw()
        ' An answer left in the queue means a dialog the test expected never opened.
        Assert.Empty(stato.Coda)
        Return stato.Messaggi
    End Function

    ''' <summary>
    ''' State shared by the first timer of one ConDialoghi call and by every nested timer that its
    ''' answers start.
    ''' </summary>
    Private Class Risponditore
        Public Coda As Queue(Of Action(Of Form))
        Public ReadOnly Messaggi As New List(Of String)
        Public Errore As Exception
        ''' <summary>
        ''' Dialogs already being answered or answered, so later ticks, including ticks of nested
        ''' timers, do not answer the same dialog twice.
        ''' </summary>
        Private ReadOnly visti As New HashSet(Of Form)

        ''' <summary>A timer does not tick again inside its own Tick, so an answer that opens
        ''' another dialog runs with a new timer beside it.</summary>
        Public Function NuovoTimer() As Timer
            ' The timer ticks every 50 ms, so a dialog waits at most about that long before it is
            ' answered.
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf Rispondi
            t.Start()
            Return t
        End Function

        Private Sub Rispondi(sender As Object, e As EventArgs)
            ' Mono shows the same form again for each ShowDialog of one file dialog.
            visti.RemoveWhere(Function(d) d.IsDisposed OrElse Not d.Visible)
            ' Works on a copy because answering a dialog can open or close forms, which changes
            ' OpenForms during the loop.
            For Each d In Application.OpenForms.Cast(Of Form)().ToList()
                ' Skips the main window, hidden forms, and forms already in the set; HashSet.Add
                ' returns False for those last ones.
                If TypeOf d Is eSettings OrElse Not d.Visible OrElse Not visti.Add(d) Then Continue For
                Dim risposta As Action(Of Form)
                If TypeOf d Is frmMessageBox Then
                    Messaggi.Add(DirectCast(d, frmMessageBox).Testo)
                    ' A box that shows btSalva is a question and gets that button, which is Yes; a
                    ' box that only informs is closed with btChiudi.
                    risposta = Sub(m) Ctl(m, If(Ctl(m, "btSalva").Visible, "btSalva", "btChiudi")).PerformClick()
                ElseIf d.GetType().Name = "MessageBoxForm" Then
                    ' A MsgBox (Mono's own form).
                    Messaggi.Add("MsgBox")
                    risposta = Sub(m) m.Close()
                ElseIf Coda.Count > 0 Then
                    risposta = Coda.Dequeue()
                Else
                    ' When no answer is left, the unexpected dialog raises an error. The Catch
                    ' below records it and closes the dialog, so the test fails instead of
                    ' hanging.
                    risposta = Sub(m) Throw New InvalidOperationException("unexpected dialog " & m.GetType().Name & " " & m.Text)
                End If
                ' While the answer runs, this tick is blocked. The nested timer answers any dialog
                ' that the answer itself opens, such as a file dialog opened by a download button.
                Dim annidato = NuovoTimer()
                Try
                    risposta(d)
                Catch ex As Exception
                    ' Only the first error is kept, because later errors are usually caused by it.
                    If Errore Is Nothing Then Errore = ex
                    ' Closing the dialog lets its ShowDialog return, so the action can end and
                    ' ConDialoghi can rethrow the error.
                    d.Close()
                Finally
                    annidato.Stop()
                    annidato.Dispose()
                End Try
            Next
        End Sub
    End Class

    ''' <summary>Answers frmInputBox with a text and its OK button.</summary>
    Public Function Testo(valore As String) As Action(Of Form)
        Return Sub(d)
                   ' Sets the input text before clicking OK, so the dialog's own check sees the
                   ' new value; Job30 passes an empty string to test that check.
                   Ctl(d, "txtInput").Text = valore
                   Ctl(d, "btSalva").PerformClick()
               End Sub
    End Function

    ''' <summary>Answers an Open/Save file dialog (Mono's own form) with a path.</summary>
    Public Function FileScelto(percorso As String) As Action(Of Form)
        Return Sub(d)
                   Dim tutti = Discendenti(d)
                   ' Picks the first control whose type is exactly ComboBox and that can be
                   ' edited, which is the file-name box; subclasses and drop-down-only lists are
                   ' skipped.
                   tutti.Where(Function(c) c.GetType() Is GetType(ComboBox)).Cast(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = percorso
                   ' Strips the & mnemonic from button captions before comparing them, so both
                   ' "&Open" and "Open" match, and the same answer works for Open and Save
                   ' dialogs.
                   tutti.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Collects every control beneath c, depth first, with each parent listed before its children.
    ''' </summary>
    Private Function Discendenti(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x)
            l.AddRange(Discendenti(x))
        Next
        Return l
    End Function

    ''' <summary>Favourites rows of a bouquet, in table order, as "name" (markers and headers by CanaleName).</summary>
    Public Function RigheBouquet(idb As Integer) As String()
        ' A header row yields an empty string, because Pref gives headers an empty CanaleName.
        Return tb_ListaPreferiti.Where(Function(p) p.IDBouquet = idb).Select(Function(p) p.CanaleName).ToArray()
    End Function
End Module

''' <summary>Jobs 10 and 26 to 37 of the main window, each through its handler.</summary>
Public Class BouquetJobsTests

    <Fact>
    Public Sub Job10_TabelleMostraLeTabelle()
        ' The expected counts 5, 6 and 4 equal the sample's numbers of channels, favourite rows
        ' and satellite rows. After RadioButton2 is checked and RadioButton1 checked again,
        ' DataGridView7 shows 5 rows again.
        Using f = MostraListaEsempio()
            Dim righe As New List(Of Integer)
            Dim msg = ConDialoghi(Sub() Esegui(f, "MenuStrip1_Strumenti_Dati_Click"),
                Sub(d)
                    Assert.IsType(Of frmTabelle)(d)
                    For Each g In {"DataGridView7", "DataGridView6", "DataGridView5"}
                        righe.Add(Ctl(d, g).Rows.Count)
                    Next
                    Ctl(d, "RadioButton2").Checked = True
                    Ctl(d, "RadioButton1").Checked = True
                    righe.Add(Ctl(d, "DataGridView7").Rows.Count)
                    d.Close()
                End Sub)
            Assert.Empty(msg)
            Assert.Equal({5, 6, 4, 5}, righe.ToArray)
        End Using
    End Sub
    <Fact>
    Public Sub Job26_CercaGiuESu()
        Using f = MostraListaEsempio()
            Dim olv = Ctl(f, "OlvListaCanali")
            Esegui(f, "cmsListaCanali_Cerca_Click")
            ' Item 6 of the status strip is the search bar, which the Cerca handler makes
            ' available.
            Assert.True(Ctl(f, "StatusStrip1").Items(6).Available)
            Ctl(f, "tsCerca_Testo").Text = "ra"
            Dim trovate As New List(Of Integer)
            ' Grid order is Das Erste 0, Radio Eins 1, Rai 1 2, Rai 2 3, Web TV 4. "ra" matches
            ' rows 1, 2 and 3 regardless of case, and Das Erste and Web TV never match.
            For Each g In {"tsCerca_CercaGIU_Click", "tsCerca_CercaGIU_Click", "tsCerca_CercaGIU_Click", "tsCerca_cercaSU_Click", "tsCerca_cercaSU_Click"}
                Esegui(f, g)
                trovate.Add(olv.SelectedIndex)
            Next
            ' Radio Eins, Rai 1, Rai 2, back to Rai 1 and Radio Eins.
            Assert.Equal({1, 2, 3, 2, 1}, trovate.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Job27_FiltroRegexEChiusura()
        Using f = MostraListaEsempio()
            Dim olv = Ctl(f, "OlvListaCanali")
            Esegui(f, "cmsListaCanali_Filtro_Click")
            Assert.True(Ctl(f, "StatusStrip1").Items(7).Available)
            ' The pattern is matched regardless of case, so "rai" finds Rai 1 and Rai 2. Radio
            ' Eins fails because "d" follows "ra".
            Ctl(f, "tsFiltro_Testo").Text = "^rai \d$"
            Esegui(f, "tsFiltro_Filtro_Click")
            Assert.Equal({"Rai 1", "Rai 2"}, CType(olv.Items, ListView.ListViewItemCollection).Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Esegui(f, "tsFiltro_Chiudi_Click")
            ' Closing the filter brings back all five channels.
            Assert.Equal(5, olv.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job28_ImportaIPTV_FileErrato_NienteSpuntato_DueCanali()
        Dim c = CartellaTemp("m3u")
        File.WriteAllText(c & "lista.m3u", "#EXTM3U" & vbCrLf & "#EXTINF:-1,News: Canale A" & vbCrLf & "http://127.0.0.1/a" & vbCrLf &
                          "#EXTINF:-1,Canale B" & vbCrLf & "http://127.0.0.1/b" & vbCrLf & "#EXTINF:-1,Canale C, HD" & vbLf & "http://127.0.0.1/c?x=1,2" & vbLf)
        File.WriteAllText(c & "bloccato.m3u", "#EXTM3U")
        ' The open FileStream with FileShare.None keeps bloccato.m3u locked, so the first download
        ' cannot read it; the stream is disposed at End Using, after the test.
        Using f = MostraListaEsempio(), blocco As New FileStream(c & "bloccato.m3u", FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Dim voci As New List(Of String)
            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaCanali_ImportIPTV_Click"),
                Sub(d)
                    ' The first download gets the locked file (msg034). Applying with nothing
                    ' checked gives msg052. The second download gets the good file, and the nested
                    ' timer answers each file dialog in queue order.
                    Esegui(d, "btDownload_Click")
                    Esegui(d, "btApplica_Click")
                    Esegui(d, "btDownload_Click")
                    Dim lista = Ctl(d, "olvListaCanaliIPTV")
                    For Each it As ListViewItem In lista.Items
                        voci.Add(it.Text)
                    Next
                    lista.Items(0).Checked = True
                    lista.Items(2).Checked = True
                    Esegui(d, "btApplica_Click")
                End Sub,
                FileScelto(c & "bloccato.m3u"), FileScelto(c & "lista.m3u"))
            Assert.Equal({msg034, msg052}, msg.ToArray)
            Assert.Equal({"Canale A", "Canale B", "Canale C, HD"}, voci.ToArray)
            ' The first five channels are the sample's; anything after them was imported.
            Dim nuovi = tb_ListaCanaliGenerali.Skip(5).ToList
            ' The last entry has bare LF line breaks and commas in its title and address.
            Assert.Equal({"Canale A|http://127.0.0.1/a|2", "Canale C, HD|http://127.0.0.1/c?x=1,2|3"}, nuovi.Select(Function(x) x.NomeCanale & "|" & x.url & "|" & x.SID).ToArray)
            Assert.All(nuovi, Sub(x) Assert.True(x.IPTV AndAlso x.satPos = 9999 AndAlso x.Servicetype = &H1001))
            ' The new ids continue from 5. The SIDs 2 and 3 follow Web TV's SID 1 even though
            ' Canale C is the third entry in the file.
            Assert.Equal({6, 7}, nuovi.Select(Function(x) x.id).ToArray)
            ' The IPTV position is there already: no second one.
            Assert.Single(tb_ListaSatelliti.Where(Function(s) s.position = 9999))
            ' Seven channels: the sample's five plus the two checked entries.
            Assert.Equal(7, Ctl(f, "OlvListaCanali").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job29_InputIPTV()
        Using f = MostraListaEsempio()
            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaCanali_InputIPTV_Click"),
                Sub(d)
                    Ctl(d, "txtNomeCanaleIPTV").Text = "Radio Web"
                    Ctl(d, "txtURLiptv").Text = "http://127.0.0.1/radio"
                    Ctl(d, "rbRadio").Checked = True
                    Esegui(d, "btApplica_Click")
                End Sub)
            Assert.Empty(msg)
            Dim n = tb_ListaCanaliGenerali.Last
            ' Radio Web gets id 6 after the five sample channels and SID 2 after Web TV's 1. The
            ' radio choice sets typeCanale 1, and the channel takes Servicetype 4097 and position
            ' 9999 like any IPTV channel.
            Assert.Equal("Radio Web|http://127.0.0.1/radio|6|2|1|4097|9999|True", String.Join("|", n.NomeCanale, n.url, n.id, n.SID, n.typeCanale, n.Servicetype, n.satPos, n.IPTV))
            Assert.Single(tb_ListaSatelliti.Where(Function(s) s.position = 9999))
            Assert.Equal(6, Ctl(f, "OlvListaCanali").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job30_NuovoBouquetTVERadio_NomeVuotoRifiutato()
        Using f = MostraListaEsempio()
            Dim bq = Ctl(f, "olvListaBouquet")
            Dim restaAperta As Boolean
            ' Empty name: the box stays open; closing it changes nothing.
            ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Inserisci_Click", Ctl(f, "cmsListaBouquet_Inserisci_TV")),
                Sub(d)
                    Testo("")(d)
                    restaAperta = Not d.IsDisposed AndAlso d.Visible
                    Ctl(d, "btChiudi").PerformClick()
                End Sub)
            Assert.True(restaAperta)
            ' Still the six sample rows: the empty name added nothing.
            Assert.Equal(6, tb_ListaPreferiti.Count)

            ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Inserisci_Click", Ctl(f, "cmsListaBouquet_Inserisci_TV")), Testo("Sport"))
            ' The bouquet list now reads Preferiti, Sport, Radio, so row 2 is Radio and Musica is
            ' placed after Radio's rows.
            Seleziona(bq, 2)
            ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Inserisci_Click", Ctl(f, "cmsListaBouquet_Inserisci_Radio")), Testo("Musica"))
            ' Each new header goes after the selected bouquet's rows.
            Assert.Equal({"1/1/[Preferiti]", "1/2/Rai 1", "1/3/News", "1/4/Das Erste", "3/7/[Sport]", "2/5/[Radio]", "2/6/Radio Eins", "4/8/[Musica]"},
                         tb_ListaPreferiti.Select(Function(p) p.IDBouquet & "/" & p.IDPreferiti & "/" & If(p.CanaleName = "", "[" & p.BouquetName & "]", p.CanaleName)).ToArray)
            ' Sport, inserted through the TV item, gets TypeBouquet 0; Musica, through the Radio
            ' item, gets 1.
            Assert.Equal({0, 1}, tb_ListaPreferiti.Where(Function(p) p.IDBouquet > 2).Select(Function(p) p.TypeBouquet).ToArray)
            Assert.All(tb_ListaPreferiti.Where(Function(p) p.IDBouquet > 2), Sub(p) Assert.Equal(-1, p.idChannel))
            Assert.Equal({"Preferiti", "Sport", "Radio", "Musica"}, CType(bq.Objects, IEnumerable).Cast(Of Object).Select(Function(o) CStr(o.BouquetName)).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Job31_RinominaBouquet()
        Using f = MostraListaEsempio()
            Dim proposto As String = Nothing
            ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Modifica_Click"),
                Sub(d)
                    ' The input box opens filled with the bouquet's current name.
                    proposto = Ctl(d, "txtInput").Text
                    Testo("Preferiti HD")(d)
                End Sub)
            Assert.Equal("Preferiti", proposto)
            ' The header and the three other rows of bouquet 1 all take the new name; the Radio
            ' rows do not change.
            Assert.Equal({"Preferiti HD", "Preferiti HD", "Preferiti HD", "Preferiti HD", "Radio", "Radio"}, tb_ListaPreferiti.Select(Function(p) p.BouquetName).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Job32_CancellaBouquet()
        Using f = MostraListaEsempio()
            Seleziona(Ctl(f, "olvListaBouquet"), 1)
            ' The confirmation msg009 is answered Yes by the timer, and msg010 then reports the
            ' result.
            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Cancella_Click"))
            ' msg010 is shown with its XXX placeholder replaced by 1.
            Assert.Equal({msg009, Replace(msg010, "XXX", "1")}, msg.ToArray)
            Assert.Equal({1, 1, 1, 1}, tb_ListaPreferiti.Select(Function(p) p.IDBouquet).ToArray)
            Assert.Equal(1, Ctl(f, "olvListaBouquet").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job33_EsportaBouquetDsc()
        Dim file = CartellaTemp("dsc") & "preferiti.dsc"
        Using f = MostraListaEsempio()
            ' Hotbird renamed in the satellite list: Rai 1's row takes a new satellite's LNB values.
            tb_ListaSatelliti(0).SatName = "Hot Bird"
            ' The export writes the selected bouquet, which is Preferiti here.
            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Esporta_Click"), FileScelto(file))
            Assert.Equal({msg033}, msg.ToArray)
        End Using
        Dim righe = IO.File.ReadAllLines(file)
        Assert.Equal("eSettings+ - bouquet export", righe(0))
        ' Each line ends with a "|", so Split returns one extra empty piece: 10 fields give 11
        ' pieces and 78 fields give 79.
        Dim parti = righe.Skip(1).Select(Function(r) r.Split("|"c)).ToList
        ' Header row and marker too, each with its 10 favourite fields; channels with 78.
        Assert.Equal({"", "Rai 1", "News", "Das Erste"}, parti.Select(Function(p) p(6)).ToArray)
        Assert.Equal({11, 79, 11, 79}, parti.Select(Function(p) p.Length).ToArray)
        ' Field 15 is still "Hotbird", taken from the channel row and not from the renamed
        ' satellite; fields 16, 18 and 23 are TID 3, SID 1 and position 130.
        Assert.Equal({"Rai 1", "3", "1", "130", "Hotbird"}, {parti(1)(13), parti(1)(16), parti(1)(18), parti(1)(23), parti(1)(15)})
        ' Das Erste sits on Astra TID 1, whose transponder alone has lnb_low 9750, and that value
        ' ends up in field 76.
        Assert.Equal("9750", parti(3)(76))
    End Sub

    <Fact>
    Public Sub Job34_ImportaDsc_IntestazioneErrata_CanaleETrasponderNuovi()
        Dim c = CartellaTemp("dsc")
        ' This header names a channel list, not a bouquet export, so the import refuses the file
        ' with msg034 and adds nothing.
        IO.File.WriteAllText(c & "altro.dsc", "eSettings+ - list channel " & vbCrLf & "1|2|3|" & vbCrLf)
        Using f = MostraListaEsempio()
            Seleziona(Ctl(f, "olvListaBouquet"), 1)
            ' Row 1 is Radio, so radio.dsc holds the Radio header and Radio Eins.
            ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Esporta_Click"), FileScelto(c & "radio.dsc"))
            ' A list without the radio bouquet, its channel and transponder.
            tb_ListaPreferiti.RemoveAll(Function(p) p.IDBouquet = 2)
            tb_ListaCanaliGenerali.RemoveAll(Function(x) x.id = 4)
            tb_ListaSatelliti.RemoveAll(Function(s) s.TID = 2)

            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Importa_Click"), FileScelto(c & "altro.dsc"))
            Assert.Equal({msg034}, msg.ToArray)
            Assert.Equal(4, tb_ListaPreferiti.Count)

            msg = ConDialoghi(Sub() Esegui(f, "cmsListaBouquet_Importa_Click"), FileScelto(c & "radio.dsc"))
            Assert.Equal({msg036}, msg.ToArray)
            Dim radio = tb_ListaCanaliGenerali.Last
            ' The channel is recreated with id 6, one above the highest remaining id 5, not the
            ' freed 4; position, TID 2, SID 4 and the radio flag come from the file.
            Assert.Equal("Radio Eins|6|192|2|4|True", String.Join("|", radio.NomeCanale, radio.id, radio.satPos, radio.TID, radio.SID, radio.radio))
            Dim tp = tb_ListaSatelliti.Last
            ' The transponder gets id 4 after the remaining ids 0, 1 and 3.
            Assert.Equal("Astra|192|2|4", String.Join("|", tp.SatName, tp.position, tp.TID, tp.id))
            ' The imported channel row points at the new channel id 6, and the header keeps
            ' idChannel -1.
            Assert.Equal({"2/5/-1/Radio", "2/6/6/Radio Eins"}, tb_ListaPreferiti.Skip(4).Select(Function(p) p.IDBouquet & "/" & p.IDPreferiti & "/" & p.idChannel & "/" & If(p.CanaleName = "", p.BouquetName, p.CanaleName)).ToArray)
            Assert.Equal(5, Ctl(f, "OlvListaCanali").Items.Count)
            Assert.Equal(2, Ctl(f, "olvListaBouquet").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job35_InserisciERinominaMarker()
        Using f = MostraListaEsempio()
            Dim pref = Ctl(f, "olvListaPreferiti")
            ' Row 3 of the favourites list is Das Erste, because the header is row 0.
            Seleziona(pref, 3)
            ConDialoghi(Sub() Esegui(f, "cmsListaPreferiti_InserisciMarker_Click"), Testo("Sport"))
            ' The marker goes in before the selected row and takes the next free preference
            ' number, 7.
            Assert.Equal({"", "Rai 1", "News", "Sport", "Das Erste"}, RigheBouquet(1))
            Dim m = tb_ListaPreferiti(3)
            Assert.Equal("1/7/-1/0/Preferiti", String.Join("/", m.IDBouquet, m.IDPreferiti, m.idChannel, m.TypeBouquet, m.BouquetName))

            ' Row 3 is now the new Sport marker.
            Seleziona(pref, 3)
            Dim proposto As String = Nothing
            ConDialoghi(Sub() Esegui(f, "cmsListaPreferiti_ModificaMarker_Click"),
                Sub(d)
                    proposto = Ctl(d, "txtInput").Text
                    Testo("Sport HD")(d)
                End Sub)
            Assert.Equal("Sport", proposto)
            Assert.Equal({"", "Rai 1", "News", "Sport HD", "Das Erste"}, RigheBouquet(1))
        End Using
    End Sub

    <Fact>
    Public Sub Job36_CancellaPreferiti()
        Using f = MostraListaEsempio()
            ' Rows 1 and 3 are Rai 1 and Das Erste, and both are deleted after the msg014 question
            ' is answered Yes.
            Seleziona(Ctl(f, "olvListaPreferiti"), 1, 3)
            Dim msg = ConDialoghi(Sub() Esegui(f, "cmsListaPreferiti_CancellaPreferiti_Click"))
            Assert.Equal({msg014}, msg.ToArray)
            Assert.Equal({"", "News"}, RigheBouquet(1))
            Assert.Equal({"", "Radio Eins"}, RigheBouquet(2))
        End Using
    End Sub

    <Fact>
    Public Sub Job37_CopiaTagliaIncolla()
        Using f = MostraListaEsempio()
            Dim bq = Ctl(f, "olvListaBouquet"), pref = Ctl(f, "olvListaPreferiti")
            ' Row 1 of Preferiti is Rai 1.
            Seleziona(pref, 1)
            Esegui(f, "cmsListaPreferiti_Copia_Click")
            Seleziona(bq, 1)
            ' After Radio is selected, row 1 is Radio Eins, and the pasted copy goes after it.
            Seleziona(pref, 1)
            Esegui(f, "cmsListaPreferiti_Incolla_Click")
            Assert.Equal({"", "Rai 1", "News", "Das Erste"}, RigheBouquet(1))
            Assert.Equal({"", "Radio Eins", "Rai 1"}, RigheBouquet(2))
            Dim copia = tb_ListaPreferiti.Last
            ' The copy takes preference number 7 and the target bouquet's name and type, while
            ' keeping Rai 1's channel id 1 and position 130.
            Assert.Equal("7/1/Radio/1/130", String.Join("/", copia.IDPreferiti, copia.idChannel, copia.BouquetName, copia.TypeBouquet, copia.satPos))

            Seleziona(bq, 0)
            ' Row 3 of Preferiti is Das Erste.
            Seleziona(pref, 3)
            Esegui(f, "cmsListaPreferiti_Taglia_Click")
            Seleziona(bq, 1)
            ' Row 0 is the Radio header, so the cut row goes right after it.
            Seleziona(pref, 0)
            Esegui(f, "cmsListaPreferiti_Incolla_Click")
            Assert.Equal({"", "Rai 1", "News"}, RigheBouquet(1))
            Assert.Equal({"", "Das Erste", "Radio Eins", "Rai 1"}, RigheBouquet(2))
            ' Cutting removes the row from Preferiti; the moved row keeps Das Erste's channel id
            ' 3.
            Assert.Equal(3, tb_ListaPreferiti.Single(Function(p) p.IDBouquet = 2 AndAlso p.CanaleName = "Das Erste").idChannel)

            ' with no favourite selected the pasted row goes right after the bouquet's header
            Seleziona(bq, 0)
            Seleziona(pref, 1)
            Esegui(f, "cmsListaPreferiti_Copia_Click")
            Seleziona(bq, 1)
            Seleziona(pref, -1)
            Esegui(f, "cmsListaPreferiti_Incolla_Click")
            ' A second Rai 1 row in the same bouquet is accepted.
            Assert.Equal({"", "Rai 1", "Das Erste", "Radio Eins", "Rai 1"}, RigheBouquet(2))
        End Using
    End Sub
End Class
