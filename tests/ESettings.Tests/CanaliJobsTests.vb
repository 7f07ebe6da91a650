Imports System.Reflection
Imports BrightIdeasSoftware

''' <summary>
''' The main window shown with a sample list (three satellites, TV, radio, data and IPTV channels,
''' two bouquets with a marker), its handlers called by name, its modal dialogs answered by a timer.
''' </summary>
Public Module CanaliJobsBase
    ''' <summary>
    ''' Answers waiting for their dialog, in the order Rispondi queued them. Only the timer at the
    ''' head of the queue may act, so a later answer can never take a dialog that an earlier one was
    ''' meant for.
    ''' </summary>
    Private ReadOnly risposte As New Queue(Of Timer)
    ''' <summary>
    ''' Dialogs that already got an answer. A dialog stays visible while its answer runs, so without
    ''' this list the next queued answer could pick the same form again. The list lives in the
    ''' module and is shared by every test, which is why ApriConLista clears it.
    ''' </summary>
    Private ReadOnly risposti As New List(Of Form)

    ''' <summary>
    ''' Builds one sample channel with fixed tuning data. SID is 100 + id, so id 4 (Tre) gets 104,
    ''' the value the export test finds in that channel's row. tipo 0, 1 or 2 sets typeCanale and
    ''' turns on exactly one of TV, radio and dati; any other value leaves all three off.
    ''' </summary>
    Public Function Canale(id As Integer, pos As Integer, sat As String, nome As String, tipo As Integer) As ListaCanali
        Return New ListaCanali With {.id = id, .satPos = pos, .NomeSatellite = sat, .NomeCanale = nome, .SID = 100 + id, .TID = 1, .NID = 1,
            .typeCanale = tipo, .TV = (tipo = 0), .radio = (tipo = 1), .dati = (tipo = 2), .frequency = 11766, .Polarization = "H",
            .SymRate = 27500, .FEC = "3/4", .VType = "MPEG2", .Audio_pid = "101;", .Audio_type = "MPEG;", .Audio_Lang = "ita;", .Audio_num = 1}
    End Function

    ''' <summary>
    ''' Makes one favourites row of one of three kinds. With neither c nor marker it is the
    ''' bouquet's header row, with an empty CanaleName that Tabella shows as "*". With only marker
    ''' it is a marker row named by that text. With c it copies the channel's id, name, position,
    ''' satellite and SID; c wins when both are given.
    ''' </summary>
    Public Function Preferito(idp As Integer, idb As Integer, bouquet As String, tipoB As Integer, c As ListaCanali, Optional marker As String = Nothing) As ListaPreferiti
        Dim p As New ListaPreferiti With {.IDPreferiti = idp, .IDBouquet = idb, .BouquetName = bouquet, .TypeBouquet = tipoB, .CanaleName = ""}
        If c IsNot Nothing Then
            p.idChannel = c.id : p.CanaleName = c.NomeCanale : p.satPos = c.satPos : p.NomeSatellite = c.NomeSatellite : p.SID = c.SID
            ' IPTV channels get 4097 and all others 1, so a channel's IPTV flag must be set before
            ' its favourite is built.
            p.FavoriteType = If(c.IPTV, 4097, 1)
        ElseIf marker IsNot Nothing Then
            p.CanaleName = marker
        End If
        Return p
    End Function

    ''' <summary>Fills the tables with the sample list, shows the main form and loads it as the loaders do.</summary>
    Public Function ApriConLista() As eSettings
        AvviaProgramma()
        ' Setting 0 is the one every test assumes. Job18 switches to 7 to see channels already in
        ' a bouquet refused, then sets 0 again.
        s_Setting_Corrente = 0
        ' Four satellite rows but only three positions: ids 0 and 1 share position 192 on
        ' different transponders. Whatever groups by position, such as the statistics and the
        ' satellite filter, shows that name only once.
        tb_ListaSatelliti = New List(Of ListaSatelliti) From {
            New ListaSatelliti With {.id = 0, .SatName = "Astra", .position = 192, .frequency = 11766, .TID = 1, .NID = 1},
            New ListaSatelliti With {.id = 1, .SatName = "Astra", .position = 192, .frequency = 11954, .TID = 2, .NID = 1},
            New ListaSatelliti With {.id = 2, .SatName = "Hotbird", .position = 130, .frequency = 10992, .TID = 3, .NID = 318},
            New ListaSatelliti With {.id = 3, .SatName = "IPTV", .position = 9999}}
        ' The array index is id - 1: c(0) is channel 1, c(3) is Tre, c(4) Radio Cod, c(5) Meteo
        ' Dati and c(6) Web TV. The flags and favourites below use these indexes.
        Dim c = {Canale(1, 192, "Astra", "Rai 1", 0), Canale(2, 192, "Astra", "Sky HD", 0), Canale(3, 192, "Astra", "Radio Uno", 1),
                 Canale(4, 130, "Hotbird", "Tre", 0), Canale(5, 130, "Hotbird", "Radio Cod", 1), Canale(6, 130, "Hotbird", "Meteo Dati", 2),
                 Canale(7, 9999, "IPTV", "Web TV", 0)}
        ' c(1) is HD and encrypted, Tre and Radio Cod are encrypted. These flags give the
        ' statistics their counts; for position 130 that is one encrypted TV channel, one
        ' encrypted radio channel and one data channel.
        c(1).HD = True : c(1).criptato = True : c(3).criptato = True : c(4).criptato = True
        ' Web TV is the only IPTV channel. It is set before tb_ListaPreferiti is built, so its
        ' favourite row gets FavoriteType 4097, the same number as &H1001.
        c(6).IPTV = True : c(6).url = "http://127.0.0.1/web.ts" : c(6).Servicetype = &H1001
        tb_ListaCanaliGenerali = c.ToList
        ' Bouquet 1 holds its header, channel 1, a marker, Tre and Web TV; bouquet 2 holds its
        ' header, Radio Uno and Radio Cod. IDPreferiti run from 1 to 8 with no repeats, and each
        ' bouquet's rows stay together in table order. Job18 checks both rules again after its
        ' drops.
        tb_ListaPreferiti = New List(Of ListaPreferiti) From {
            Preferito(1, 1, "Preferiti TV", 0, Nothing), Preferito(2, 1, "Preferiti TV", 0, c(0)), Preferito(3, 1, "Preferiti TV", 0, Nothing, "--- Sport ---"),
            Preferito(4, 1, "Preferiti TV", 0, c(3)), Preferito(5, 1, "Preferiti TV", 0, c(6)),
            Preferito(6, 2, "Radio", 1, Nothing), Preferito(7, 2, "Radio", 1, c(2)), Preferito(8, 2, "Radio", 1, c(4))}
        ' Stops forms left over from an earlier test from being skipped as already answered.
        risposti.Clear()
        ' The update check at start finds no server and says so: close that message.
        Rispondi(Of frmMessageBox)(Sub(m) Clicca(m, "btChiudi"))
        ' Creating and showing the form runs its start-up code. The DoEvents after it lets the
        ' queued answer's timer tick and close the update message.
        Dim f As New eSettings
        f.Show()
        Application.DoEvents()
        ' Any answer still queued, for instance because no message appeared, is disposed. Left
        ' alive, it could close a dialog that the test itself means to answer.
        While risposte.Count > 0
            risposte.Dequeue().Dispose()
        End While
        ' The grids load only after start-up has settled. The next DoEvents lets the lists refresh
        ' before the tests read them.
        f.CaricaGrigliaCanali()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Queues an answer for the next open dialog of type T (or of the named type): a timer of
    ''' its own runs it once the dialog shows, so the dialogs that the answer opens get answered too.</summary>
    Public Sub Rispondi(Of T As Form)(azione As Action(Of T), Optional tipo As String = Nothing)
        ' Each answer polls every 50 ms. A Windows Forms timer ticks only through a running
        ' message loop, so the answer acts inside the modal loop of the ShowDialog that opened the
        ' dialog, or during a DoEvents.
        Dim orologio As New Timer With {.Interval = 50}
        risposte.Enqueue(orologio)
        AddHandler orologio.Tick, Sub()
                                      ' Ticks of answers that are not at the head do nothing,
                                      ' which keeps answers in queue order. A tick that was
                                      ' already pending when its answer was used also stops here.
                                      If risposte.Count = 0 OrElse risposte.Peek() IsNot orologio Then Return
                                      ' OfType(Of T) also yields subclasses of T, so the name test
                                      ' keeps only forms whose runtime type has the name of T, or
                                      ' the name in tipo when it is given. Rispondi(Of Form) with
                                      ' "DialogForm" reaches a form whose class the tests cannot
                                      ' name. Hidden forms and forms already answered are skipped.
                                      Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso Not risposti.Contains(x) AndAlso x.GetType().Name = If(tipo, GetType(T).Name))
                                      If d Is Nothing Then Return
                                      ' The timer is disposed and taken off the queue before the
                                      ' action runs, because the action may block inside a nested
                                      ' modal dialog. An answer queued within the action then
                                      ' stands at the head and can answer that nested dialog.
                                      orologio.Dispose()
                                      risposte.Dequeue()
                                      ' The dialog is recorded before the action runs, so no later
                                      ' answer can take it while the action is still working on
                                      ' it.
                                      risposti.Add(d)
                                      Try
                                          azione(d)
                                      Catch ex As Exception
                                          ' A failed answer closes its dialog, so the test goes on to its asserts.
                                          d.Close()
                                      End Try
                                  End Sub
        orologio.Start()
    End Sub

    Public Sub Clicca(o As Form, bottone As String)
        ' PerformClick runs the button's click handler at once. If that handler opens a modal
        ' dialog, the call returns only after the dialog closes, so that dialog's answer must be
        ' queued first.
        CType(Ctl(o, bottone), Button).PerformClick()
    End Sub

    ''' <summary>Calls the form's own event handler by name, as its menu item or control would.</summary>
    Public Sub Chiama(o As Object, handler As String, Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
        ' The sender defaults to the form itself and e defaults to EventArgs.Empty. The handler
        ' must be a non-public instance method that takes two parameters. A wrong name makes
        ' GetMethod return Nothing, so Invoke fails. An exception inside the handler comes back
        ' wrapped in TargetInvocationException.
        o.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, {If(sender, o), If(e, EventArgs.Empty)})
        ' Lets work queued by the handler, such as list refreshes or answer timers, run before the
        ' test checks the result.
        Application.DoEvents()
    End Sub

    Public Function Lista(f As eSettings, nome As String) As ObjectListView
        Return CType(Ctl(f, nome), ObjectListView)
    End Function

    ''' <summary>Selects rows of a list by index, as a click would.</summary>
    Public Sub SelezionaRighe(olv As ObjectListView, ParamArray indici() As Integer)
        ' Clearing first makes the given indexes the whole selection. The indexes count rows as
        ' the list currently shows them.
        olv.SelectedIndex = -1
        For Each i In indici
            olv.Items(i).Selected = True
        Next
        ' Lets the list raise its selection events, so the form's handlers see the new selection
        ' before the next step.
        Application.DoEvents()
    End Sub

    ''' <summary>Edits one cell through the list's own editor: the test sets the editor, the list writes the value.</summary>
    Public Sub ModificaCella(olv As ObjectListView, riga As Integer, colonna As Integer, imposta As Action(Of Control))
        ' Opens the editor for that row and column. The editor is then taken as the last control
        ' the list holds, so this relies on StartCellEdit adding it last.
        olv.StartCellEdit(olv.GetItem(riga), colonna)
        imposta(olv.Controls.Cast(Of Control).Last)
        ' FinishCellEdit writes the editor's value back into the row object through the form's own
        ' handling. If a cell's editor opens a dialog, that dialog's answer must be queued before
        ' this helper is called.
        olv.FinishCellEdit()
    End Sub

    Public Sub ScegliVoce(c As Control, testo As String)
        Dim cb = CType(c, ComboBox)
        ' The combo's items are DictionaryEntry pairs, matched on their key text. A text that is
        ' not found gives index -1, which clears the selection instead of throwing.
        cb.SelectedIndex = cb.Items.Cast(Of DictionaryEntry).ToList.FindIndex(Function(d) CStr(d.Key) = testo)
    End Sub

    Public Function Nomi(olv As ObjectListView) As String()
        ' Channel rows give NomeCanale. Any other row, such as a favourites row, is read through a
        ' late-bound ChannelName, so a header row gives its empty name and a marker row gives its
        ' text.
        Return olv.Objects.Cast(Of Object).Select(Function(o) CStr(If(TryCast(o, ListaCanali)?.NomeCanale, o.ChannelName))).ToArray
    End Function
End Module

Public Class CanaliJobsTests

    ''' <summary>Answers the next frmMessageBox with SI or NO and keeps its text.</summary>
    Private Shared Sub RispondiMessaggio(testi As List(Of String), si As Boolean)
        ' Queued like any answer, so several calls answer successive messages in the order they
        ' were made. btSalva means yes and btChiudi means no.
        Rispondi(Of frmMessageBox)(Sub(m)
                                       testi.Add(m.Testo)
                                       Clicca(m, If(si, "btSalva", "btChiudi"))
                                   End Sub)
    End Sub

    Private Shared Function Canale(nome As String) As ListaCanali
        ' Returns Nothing when no channel has that name; Job20 uses this to check that a channel
        ' survived.
        Return tb_ListaCanaliGenerali.Find(Function(c) c.NomeCanale = nome)
    End Function

    Private Shared Function Riga(olv As ObjectListView, nome As String) As Integer
        ' Returns -1 when the name is absent. Callers pass the result as a row index to
        ' SelezionaRighe and Rilascia, which relies on Nomi reading rows in the order they are
        ' shown.
        Return Array.IndexOf(Nomi(olv), nome)
    End Function

    <Fact>
    Public Sub Job08_Statistiche_per_satellite()
        Using f = ApriConLista()
            Dim righe As New List(Of Object)
            Dim icone As New List(Of Object)
            ' The statistics dialog is modal, so its answer is queued before the menu handler
            ' runs. The answer copies the rows and each row's satellite-column image before
            ' closing the dialog.
            Rispondi(Of frmStatistiche)(Sub(s)
                                            Dim olv = CType(Ctl(s, "ObjectListView1"), ObjectListView)
                                            righe.AddRange(olv.Objects.Cast(Of Object))
                                            icone.AddRange(righe.Select(Function(r) CType(Ctl(s, "OlvNomeSatellite"), OLVColumn).GetImage(r)))
                                            Clicca(s, "btChiudi")
                                        End Sub)
            Chiama(f, "MenuStrip1_Strumenti_Statistica_Click")
            ' Row fields are read late-bound and joined, so each satellite's counts compare as one
            ' string.
            Dim testo = righe.Select(Function(r) String.Join(",", r.NomeSatellite, r.tot_canaleTV, r.tot_canaleTVcod, r.tot_canaleTVhd,
                                                             r.tot_canaleRADIO, r.tot_canaleRADIOcod, r.tot_canaleDATI, r.tot_canale)).ToArray
            ' Traced from the sample: position 130 has Tre as encrypted TV, Radio Cod as encrypted
            ' radio and Meteo Dati as data. Position 192 has two TV channels, one of them
            ' encrypted and HD, plus clear Radio Uno, 3 in all. 9999 has Web TV only. Rows come in
            ' position order.
            Assert.Equal({"Hotbird,1,1,0,1,1,1,3", "Astra,2,1,1,1,0,0,3", "IPTV,1,0,0,0,0,0,1"}, testo)
            Assert.Equal({2, 2, 5}, icone.Cast(Of Integer).ToArray)
            ' The main form has to be enabled once the dialog has closed.
            Assert.True(f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Job16_Filtro_per_satellite_e_tipo()
        Using f = ApriConLista()
            Dim sat = CType(Ctl(f, "cbsatelliti"), ComboBox)
            Dim tipo = CType(Ctl(f, "cbTipo"), ComboBox)
            Dim canali = Lista(f, "OlvListaCanali")
            ' With no filter the channels come in name order.
            Assert.Equal({"Meteo Dati", "Radio Cod", "Radio Uno", "Rai 1", "Sky HD", "Tre", "Web TV"}, Nomi(canali))
            ' Choosing a satellite keeps only its position's channels, which then come in id
            ' order. The status bar count follows the filtered list.
            sat.SelectedIndex = 1 ' Hotbird (130)
            Assert.Equal({"Tre", "Radio Cod", "Meteo Dati"}, Nomi(canali))
            Assert.Equal("3", CType(Ctl(f, "tss_Tot_Canali_in_lista"), ToolStripItem).Text)
            sat.SelectedIndex = 0
            ' Index 0 of a combo means no filter, so the type filter alone now shows the radio
            ' channels of both positions.
            tipo.SelectedIndex = 2 ' Radio
            Assert.Equal({"Radio Cod", "Radio Uno"}, Nomi(canali))
            tipo.SelectedIndex = 3 ' Dati
            Assert.Equal({"Meteo Dati"}, Nomi(canali))
            sat.SelectedIndex = 2 ' Astra (192)
            tipo.SelectedIndex = 1 ' TV
            ' Both filters apply together: only position 192's two TV channels remain, without
            ' Radio Uno.
            Assert.Equal({"Rai 1", "Sky HD"}, Nomi(canali))
        End Using
    End Sub

    <Fact>
    Public Sub Job17_Bouquet_preferiti_e_suggerimento()
        Using f = ApriConLista()
            Dim bouquet = Lista(f, "olvListaBouquet")
            Dim pref = Lista(f, "olvListaPreferiti")
            ' Bouquets come in table order. The first bouquet is selected at start, so the
            ' favourites list shows its rows, with the header row as an empty name.
            Assert.Equal({"Preferiti TV", "Radio"}, bouquet.Objects.Cast(Of Object).Select(Function(b) CStr(b.BouquetName)).ToArray)
            Assert.Equal({"", "Rai 1", "--- Sport ---", "Tre", "Web TV"}, Nomi(pref))
            ' The marker row is red, the channel rows show their satellite and status.
            Assert.Equal(Drawing.Color.Red, pref.Items(2).ForeColor)
            Assert.Equal("Astra", pref.Items(1).SubItems(2).Text)
            Dim stato = CType(Ctl(f, "olvPrefStatus"), OLVColumn)
            ' Tre is encrypted, and its status value is 512, the same bit Job22_24 uses for
            ' criptato.
            Assert.Equal(512, stato.GetValue(pref.GetItem(3).RowObject))

            ' Selecting the second bouquet swaps the favourites list to its three rows.
            bouquet.SelectedIndex = 1
            Application.DoEvents()
            Assert.Equal({"", "Radio Uno", "Radio Cod"}, Nomi(pref))
            Assert.Equal("2", CType(Ctl(f, "tss_Tot_Bouquet"), ToolStripItem).Text)

            ' A click on empty space keeps the bouquet selected.
            Dim clic As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
            ' Between the two handlers the selection is cleared, as a click on empty space would
            ' clear it. The MouseUp handler must bring back index 1.
            Chiama(f, "olvListaBouquet_MouseDown", bouquet, clic)
            bouquet.SelectedIndex = -1
            Chiama(f, "olvListaBouquet_MouseUp", bouquet, clic)
            Assert.Equal(1, bouquet.SelectedIndex)

            ' Right click: only a marker can be renamed.
            Dim modifica = CType(Ctl(f, "cmsListaPreferiti_ModificaMarker"), ToolStripItem)
            ' Back to bouquet 1, where row 2 is the marker and row 1 is a channel.
            bouquet.SelectedIndex = 0
            Application.DoEvents()
            SelezionaRighe(pref, 2)
            ' The rename item follows the right-clicked row: the marker row enables it and the
            ' channel row disables it.
            Chiama(f, "olvListaPreferiti_CellRightClick", pref, New CellRightClickEventArgs With {.Item = pref.GetItem(2)})
            Assert.True(modifica.Enabled)
            Chiama(f, "olvListaPreferiti_CellRightClick", pref, New CellRightClickEventArgs With {.Item = pref.GetItem(1)})
            Assert.False(modifica.Enabled)

            ' Tooltip of a channel: tuning data and the bouquets holding it.
            Dim canali = Lista(f, "OlvListaCanali")
            ' The event arguments are built by hand, with Tre's row in the channel list; the
            ' handler writes Title and Text into them.
            Dim t As New ToolTipShowingEventArgs With {.RowIndex = Riga(canali, "Tre"), .ColumnIndex = 0}
            Chiama(f, "olv_CellToolTipShowing", canali, t)
            Assert.Equal("Tre", t.Title)
            Assert.Contains("Satellite : Hotbird", t.Text)
            ' Matches takes a regular expression, so " +" lets any run of spaces separate the
            ' tuning fields.
            Assert.Matches("freq:11766 +pol:H +Sym:27500 +FEC:3/4", t.Text)
            ' The bouquet section lists each bouquet holding the channel, with its kind in
            ' brackets, one per line under a rule of 60 dashes. Tre is only in Preferiti TV.
            Assert.Contains("Present in Bouquets : " & vbLf & New String("-"c, 60) & vbLf & "Preferiti TV (TV)" & vbLf, t.Text)
            t = New ToolTipShowingEventArgs With {.RowIndex = Riga(canali, "Radio Uno"), .ColumnIndex = 0}
            Chiama(f, "olv_CellToolTipShowing", canali, t)
            ' Radio Uno is only in the Radio bouquet, so Preferiti TV must be absent from its
            ' text.
            Assert.Contains("Radio (Radio)", t.Text)
            Assert.DoesNotContain("Preferiti TV", t.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Plays a drag and drop without the mouse. SourceModels is the source list's current
    ''' selection, so rows must be selected first. canDrop True runs only the check, which may set
    ''' Effect to None and fill InfoMessage; False performs the drop. A negative index means the
    ''' background and gives no target row.
    ''' </summary>
    Private Shared Function Rilascia(olv As ObjectListView, sorgente As ObjectListView, indice As Integer, dove As DropTargetLocation, canDrop As Boolean) As ModelDropEventArgs
        Dim e As New ModelDropEventArgs With {.SourceListView = sorgente, .SourceModels = sorgente.SelectedObjects, .DropTargetIndex = indice,
            .DropTargetLocation = dove, .TargetModel = If(indice >= 0, olv.GetItem(indice).RowObject, Nothing), .Effect = DragDropEffects.Move}
        If canDrop Then olv.OnModelCanDrop(e) Else olv.OnModelDropped(e)
        Application.DoEvents()
        Return e
    End Function

    Private Shared Function Tabella() As String()
        ' Returns the bouquet id and name of each favourites row in table order, with "*" for
        ' header rows. This lets the asserts see how the table itself was reordered, not only the
        ' list on screen.
        Return tb_ListaPreferiti.Select(Function(p) p.IDBouquet & ":" & If(p.CanaleName = "", "*", p.CanaleName)).ToArray
    End Function

    <Fact>
    Public Sub Job18_Trascina_bouquet_preferiti_e_canali()
        Using f = ApriConLista()
            Dim bouquet = Lista(f, "olvListaBouquet")
            Dim pref = Lista(f, "olvListaPreferiti")
            Dim canali = Lista(f, "OlvListaCanali")

            ' Refusals: channels onto the bouquets, bouquets onto the favourites.
            SelezionaRighe(canali, Riga(canali, "Sky HD"))
            ' Channels may not go onto the bouquet list, and bouquets may not go onto the
            ' favourites. Both checks answer None with msg003.
            Dim r = Rilascia(bouquet, canali, 0, DropTargetLocation.AboveItem, True)
            Assert.Equal(DragDropEffects.None, r.Effect)
            Assert.Contains(msg003, r.InfoMessage)
            r = Rilascia(pref, bouquet, 1, DropTargetLocation.AboveItem, True)
            Assert.Equal(DragDropEffects.None, r.Effect)
            Assert.Contains(msg003, r.InfoMessage)

            ' Reorder bouquets: Radio above Preferiti TV.
            SelezionaRighe(bouquet, 1)
            ' Moving a bouquet moves its whole block of rows in the table, header first.
            Rilascia(bouquet, bouquet, 0, DropTargetLocation.AboveItem, False)
            Assert.Equal({"2:*", "2:Radio Uno", "2:Radio Cod", "1:*", "1:Rai 1", "1:--- Sport ---", "1:Tre", "1:Web TV"}, Tabella())
            Assert.Equal({"Radio", "Preferiti TV"}, bouquet.Objects.Cast(Of Object).Select(Function(b) CStr(b.BouquetName)).ToArray)
            ' and back below it.
            SelezionaRighe(bouquet, 0)
            Rilascia(bouquet, bouquet, 1, DropTargetLocation.BelowItem, False)
            Assert.Equal({"1:*", "1:Rai 1", "1:--- Sport ---", "1:Tre", "1:Web TV", "2:*", "2:Radio Uno", "2:Radio Cod"}, Tabella())
            ' Both bouquets dropped above or below one of them: nothing moves.
            SelezionaRighe(bouquet, 0, 1)
            ' Two bouquets dropped next to one of themselves, above or below, leave the table as
            ' it was.
            Rilascia(bouquet, bouquet, 1, DropTargetLocation.AboveItem, False)
            SelezionaRighe(bouquet, 0, 1)
            Rilascia(bouquet, bouquet, 1, DropTargetLocation.BelowItem, False)
            Assert.Equal({"1:*", "1:Rai 1", "1:--- Sport ---", "1:Tre", "1:Web TV", "2:*", "2:Radio Uno", "2:Radio Cod"}, Tabella())
            ' Both dropped below a third bouquet: each keeps its rows together, in order.
            tb_ListaPreferiti.AddRange({Preferito(9, 3, "Cinema", 0, Nothing), Preferito(10, 3, "Cinema", 0, tb_ListaCanaliGenerali(0))})
            f.refresh_olvListaBouquet()
            SelezionaRighe(bouquet, 0, 1)
            ' Bouquets 1 and 2 are dropped below Cinema, row 2. Cinema's block moves to the front,
            ' and the other two keep their order after it.
            Rilascia(bouquet, bouquet, 2, DropTargetLocation.BelowItem, False)
            Assert.Equal({"3:*", "3:Rai 1", "1:*", "1:Rai 1", "1:--- Sport ---", "1:Tre", "1:Web TV", "2:*", "2:Radio Uno", "2:Radio Cod"}, Tabella())
            ' Cinema's two rows now stand at the table's start; removing them restores the
            ' two-bouquet table for the rest of the test.
            tb_ListaPreferiti.RemoveRange(0, 2)
            f.refresh_olvListaBouquet()

            ' Reorder favourites: Tre and Web TV above Rai 1, then Tre below the marker.
            bouquet.SelectedIndex = 0
            Application.DoEvents()
            SelezionaRighe(pref, 3, 4)
            ' Traced: rows "", channel 1, marker, Tre, Web TV. Rows 3 and 4 dropped above row 1
            ' give "", Tre, Web TV, channel 1, marker. Then Tre, now row 1, dropped below row 4
            ' (the marker) goes last.
            Rilascia(pref, pref, 1, DropTargetLocation.AboveItem, False)
            Assert.Equal({"", "Tre", "Web TV", "Rai 1", "--- Sport ---"}, Nomi(pref))
            SelezionaRighe(pref, 1)
            Rilascia(pref, pref, 4, DropTargetLocation.BelowItem, False)
            Assert.Equal({"", "Web TV", "Rai 1", "--- Sport ---", "Tre"}, Nomi(pref))
            ' and onto the background, below the rows: nothing moves.
            SelezionaRighe(pref, 1)
            ' A drop on the background with a favourite selected changes nothing.
            Rilascia(pref, pref, -1, DropTargetLocation.Background, False)
            Assert.Equal({"", "Web TV", "Rai 1", "--- Sport ---", "Tre"}, Nomi(pref))

            ' Add channels: two below the marker, one on the background, one into a bouquet with no favourite selected.
            SelezionaRighe(canali, Riga(canali, "Sky HD"), Riga(canali, "Radio Uno"))
            ' Row 3 is the marker. The check runs first and must accept; then the same drop
            ' inserts Radio Uno and the HD channel right after the marker, in channel-list order.
            SelezionaRighe(pref, 3)
            r = Rilascia(pref, canali, 3, DropTargetLocation.BelowItem, True)
            Assert.NotEqual(DragDropEffects.None, r.Effect)
            Rilascia(pref, canali, 3, DropTargetLocation.BelowItem, False)
            Assert.Equal({"", "Web TV", "Rai 1", "--- Sport ---", "Radio Uno", "Sky HD", "Tre"}, Nomi(pref))
            SelezionaRighe(canali, Riga(canali, "Web TV"))
            SelezionaRighe(pref, 1)
            ' A channel dropped on the background goes to the end of bouquet 1. Web TV is IPTV, so
            ' its row gets 4097.
            Rilascia(pref, canali, -1, DropTargetLocation.Background, False)
            Assert.Equal("Web TV", Nomi(pref).Last)
            Dim nuovo = tb_ListaPreferiti.Last(Function(p) p.IDBouquet = 1)
            Assert.Equal(4097, nuovo.FavoriteType)
            ' Index 7 in the table: bouquet 1 now has rows 0 to 6 ahead of bouquet 2, so the new
            ' row sits between the two blocks, not at the table's end.
            Assert.Equal(7, tb_ListaPreferiti.FindIndex(Function(p) p Is nuovo))
            bouquet.SelectedIndex = 1
            Application.DoEvents()
            ' With no favourite selected, the channel is still appended to the Radio bouquet. Tre
            ' is not IPTV, so its FavoriteType is 1, and its row is the table's last because
            ' bouquet 2 is the last block.
            pref.SelectedIndex = -1
            SelezionaRighe(canali, Riga(canali, "Tre"))
            Rilascia(pref, canali, -1, DropTargetLocation.Background, False)
            Assert.Equal({"", "Radio Uno", "Radio Cod", "Tre"}, Nomi(pref))
            Assert.Equal(1, tb_ListaPreferiti.Last.FavoriteType)
            ' Every IDPreferiti given to an inserted row is new.
            Assert.Equal(tb_ListaPreferiti.Count, tb_ListaPreferiti.Select(Function(p) p.IDPreferiti).Distinct.Count)

            ' With setting 7 a channel already in a favourite list is refused with its name.
            s_Setting_Corrente = 7
            SelezionaRighe(canali, Riga(canali, "Rai 1"), Riga(canali, "Radio Cod"))
            r = Rilascia(pref, canali, 1, DropTargetLocation.AboveItem, True)
            Assert.Equal(DragDropEffects.None, r.Effect)
            Assert.Contains(Replace(msg005, "XXX", "Radio Cod" & vbLf & "Rai 1" & vbLf), r.InfoMessage)
            s_Setting_Corrente = 0
            ' No bouquet selected: channels are refused.
            bouquet.SelectedIndex = -1
            Application.DoEvents()
            ' With no bouquet selected, the check refuses channels with msg003.
            r = Rilascia(pref, canali, -1, DropTargetLocation.Background, True)
            Assert.Contains(msg003, r.InfoMessage)
        End Using
    End Sub

    <Fact>
    Public Sub Job19_Modifica_canale_e_pid_audio()
        Using f = ApriConLista()
            Dim canali = Lista(f, "OlvListaCanali")
            Dim messaggi As New List(Of String)
            Dim servizio As String = "", audio As String = "", abilitata As Boolean
            ' The edit dialog opens for the selected channel and is modal, so its whole script is
            ' queued before the menu handler runs.
            SelezionaRighe(canali, Riga(canali, "Tre"))
            Rispondi(Of frmModificaCanale)(
                Sub(m)
                    Dim olv = CType(Ctl(m, "olvListaField"), ObjectListView)
                    ' Field rows are edited in column 2, the value column: row 1 takes the new
                    ' name, row 21's check box is ticked, and row 0's combo is set to Radio.
                    ModificaCella(olv, 1, 2, Sub(c) c.Text = "Tre HD")
                    ModificaCella(olv, 21, 2, Sub(c) CType(c, CheckBox).Checked = True)
                    ' Read before row 0 changes the type; after saving as Radio, Servicetype is
                    ' checked as 2.
                    servizio = olv.Items(36).SubItems(2).Text
                    ModificaCella(olv, 0, 2, Sub(c) ScegliVoce(c, "Radio"))
                    ' The audio cell opens the audio dialog: one row added, refused without language and type, then completed.
                    Rispondi(Of frmInputPidAudioMultiBox)(
                        Sub(a)
                            Dim righe = CType(Ctl(a, "olvListaField"), ObjectListView)
                            ' Inserisci adds row 1. With only its stream set, the first save is
                            ' refused with msg002, which is answered no, and the dialog stays
                            ' open.
                            Chiama(a, "cmsControlloPidAudio_Inserisci_Click")
                            ModificaCella(righe, 1, 1, Sub(c) CType(c, NumericUpDown).Value = 40000)
                            RispondiMessaggio(messaggi, False)
                            Clicca(a, "btSalva")
                            ' With type AC3 and language eng also set, the second save is accepted
                            ' and closes the dialog.
                            ModificaCella(righe, 1, 3, Sub(c) ScegliVoce(c, "AC3"))
                            ModificaCella(righe, 1, 2, Sub(c) ScegliVoce(c, "eng"))
                            Clicca(a, "btSalva")
                        End Sub)
                    ' Row 18's editor opens the audio dialog. After the dialog closes, the
                    ' editor's text holds the joined PID list, which is read into audio.
                    ModificaCella(olv, 18, 2, Sub(c) audio = c.Text)
                    ' Opened again, the dialog loads the stream number above 32767 and keeps it.
                    Rispondi(Of frmInputPidAudioMultiBox)(Sub(a) Clicca(a, "btSalva"))
                    ' The second opening saves without changes, and audio still reads
                    ' "101;40000;".
                    ModificaCella(olv, 18, 2, Sub(c) audio = c.Text)
                    ' Read while the edit dialog is still open, after both nested dialogs have
                    ' closed.
                    abilitata = m.Enabled
                    Clicca(m, "btSalva")
                    Clicca(m, "btChiudi")
                End Sub)
            Chiama(f, "cmsListaCanali_ModificaCanale_Click")
            Assert.Equal({msg002}, messaggi)
            Assert.Equal("25", servizio)
            Assert.Equal("101;40000;", audio)
            Assert.True(abilitata)
            Dim tre = Canale("Tre HD")
            ' Radio gives typeCanale 1, radio True and TV False. Each audio list gains the new
            ' track in the same place: PID 40000, type AC3, language eng, and a count of 2.
            Assert.Equal({"1", "True", "False", "False", "2", "101;40000;", "MPEG;AC3;", "ita;eng;", "2"},
                         {tre.typeCanale, tre.radio, tre.TV, tre.HD, tre.Servicetype, tre.Audio_pid, tre.Audio_type, tre.Audio_Lang, tre.Audio_num}.Select(Function(v) v.ToString).ToArray)
            Assert.Contains("Tre HD", Nomi(canali))
            Assert.True(f.Enabled)

            ' Closing with unsaved changes asks msg016; yes saves them.
            SelezionaRighe(canali, Riga(canali, "Rai 1"))
            Rispondi(Of frmModificaCanale)(
                Sub(m)
                    ModificaCella(CType(Ctl(m, "olvListaField"), ObjectListView), 2, 2, Sub(c) c.Text = "RAI")
                    RispondiMessaggio(messaggi, True)
                    ' btChiudi raises msg016 because a change is pending; the queued yes answer
                    ' makes the dialog save before it closes.
                    Clicca(m, "btChiudi")
                End Sub)
            Chiama(f, "cmsListaCanali_ModificaCanale_Click")
            Assert.Equal(msg016, messaggi.Last)
            Assert.Equal("RAI", Canale("Rai 1").Provider)
        End Using
    End Sub

    <Fact>
    Public Sub Job19_Clic_sul_valore_apre_il_suo_editor()
        Using f = ApriConLista()
            Dim canali = Lista(f, "OlvListaCanali")
            SelezionaRighe(canali, Riga(canali, "Tre"))
            Rispondi(Of frmModificaCanale)(
                Sub(m)
                    Dim olv = CType(Ctl(m, "olvListaField"), ObjectListView)
                    ' Press and release on the channel name's value in its group, all that Mono's ListView reports of a click there.
                    Dim punto = olv.LimitiCella(olv.GetItem(1), 2).Location + New Drawing.Size(5, 3)
                    For Each evento In {"OnMouseDown", "OnMouseUp"}
                        ' OnMouseDown and OnMouseUp are protected, so they are invoked by
                        ' reflection on ObjectListView's own type, with the same point each time.
                        GetType(ObjectListView).GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(olv, {New MouseEventArgs(MouseButtons.Left, 1, punto.X, punto.Y, 0)})
                    Next
                    ' Single fails unless exactly one TextBox editor is open, which the press and
                    ' release must have produced.
                    olv.Controls.OfType(Of TextBox).Single().Text = "Tre Nuovo"
                    olv.FinishCellEdit()
                    Clicca(m, "btSalva")
                    Clicca(m, "btChiudi")
                End Sub)
            Chiama(f, "cmsListaCanali_ModificaCanale_Click")
            Assert.Contains("Tre Nuovo", Nomi(canali))
        End Using
    End Sub

    <Fact>
    Public Sub Job20_Cancella_canali()
        Using f = ApriConLista()
            Dim canali = Lista(f, "OlvListaCanali")
            Dim messaggi As New List(Of String)
            SelezionaRighe(canali, Riga(canali, "Tre"))
            ' Answering no to msg006 cancels the deletion: only msg006 is shown, and Tre stays.
            RispondiMessaggio(messaggi, False)
            Chiama(f, "cmsListaCanali_CancellaCanale_Click")
            Assert.Equal({msg006}, messaggi)
            Assert.NotNull(Canale("Tre"))

            SelezionaRighe(canali, Riga(canali, "Rai 1"), Riga(canali, "Radio Uno"))
            ' Two answers in order: yes to msg006, then no to msg007, whose XXX holds the count 2.
            RispondiMessaggio(messaggi, True)
            RispondiMessaggio(messaggi, False)
            Chiama(f, "cmsListaCanali_CancellaCanale_Click")
            Assert.Equal({msg006, msg006, Replace(msg007, "XXX", "2")}, messaggi)
            Assert.Equal({"Meteo Dati", "Radio Cod", "Sky HD", "Tre", "Web TV"}, Nomi(canali))
            ' Channels 1 and 3 also leave the favourites: 8 rows minus 2 gives 6.
            Assert.DoesNotContain(tb_ListaPreferiti, Function(p) p.idChannel = 1 Or p.idChannel = 3)
            Assert.Equal(6, tb_ListaPreferiti.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Job21_Cancella_satelliti()
        Using f = ApriConLista()
            Dim messaggi As New List(Of String)
            Dim elenco As String() = Nothing
            Rispondi(Of frmCancellaSatellite)(
                Sub(d)
                    Dim lv = CType(Ctl(d, "lvSatelliti"), ListView)
                    ' The dialog lists two entries for the four satellite rows; position 130's
                    ' entry is found by the end of its text.
                    elenco = lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                    lv.Items.Cast(Of ListViewItem).Single(Function(i) i.Text.EndsWith(" - Hotbird")).Checked = True
                    ' Yes to msg048 confirms the deletion.
                    RispondiMessaggio(messaggi, True)
                    Clicca(d, "btSalva")
                End Sub)
            Chiama(f, "cmsListaCanali_CancellaSatellite_Click")
            Assert.Equal(2, elenco.Length)
            Assert.Equal({msg048}, messaggi)
            Assert.Equal({"Astra", "Astra", "IPTV"}, tb_ListaSatelliti.Select(Function(x) x.SatName).ToArray)
            ' Position 130's three channels are gone: 7 minus the 4 left is 3.
            Assert.Equal({"Meteo Dati", "Radio Cod", "Tre"}.Length, 7 - tb_ListaCanaliGenerali.Count)
            Assert.DoesNotContain(tb_ListaPreferiti, Function(p) p.satPos = 130)
            ' The first combo item is skipped; the remaining items show each surviving satellite
            ' name once.
            Assert.Equal({"Astra", "IPTV"}, CType(Ctl(f, "cbsatelliti"), ComboBox).Items.Cast(Of DictionaryEntry).Skip(1).Select(Function(d) CStr(d.Key)).ToArray)
            Assert.True(f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Job22_24_Blocca_nascondi_criptato_da_canali_e_preferiti()
        Using f = ApriConLista()
            Dim canali = Lista(f, "OlvListaCanali")
            Dim pref = Lista(f, "olvListaPreferiti")
            Dim stato = CType(Ctl(f, "olvPrefStatus"), OLVColumn)
            ' Each case gives the menu item, the channel field it sets, and the status value of a
            ' favourite that has only that flag.
            For Each caso In {New With {.Voce = "Blocca", .Campo = "lock", .Bit = 16}, New With {.Voce = "Nascondi", .Campo = "skip", .Bit = 32},
                              New With {.Voce = "Criptato", .Campo = "criptato", .Bit = 512}}
                ' Reads the field by name with late binding, so one loop covers lock, skip and
                ' criptato.
                Dim valore = Function(nome As String) CBool(CallByName(Canale(nome), caso.Campo, CallType.Get))
                SelezionaRighe(canali, Riga(canali, "Rai 1"), Riga(canali, "Radio Uno"))
                ' Both selected rows get the flag; clearing it on Radio Uno alone must leave
                ' channel 1 set.
                Chiama(f, "cmsListaCanali_" & caso.Voce & "_Attiva_Click")
                Assert.True(valore("Rai 1") And valore("Radio Uno"), caso.Voce)
                SelezionaRighe(canali, Riga(canali, "Radio Uno"))
                Chiama(f, "cmsListaCanali_" & caso.Voce & "_Disattiva_Click")
                Assert.False(valore("Radio Uno"), caso.Voce)
                Assert.True(valore("Rai 1"), caso.Voce)
                ' The criptato case ends after the channel list; the favourites part below runs
                ' for Blocca and Nascondi only.
                If caso.Voce = "Criptato" Then Continue For
                ' From the favourites: Web TV of the first bouquet.
                SelezionaRighe(pref, 4)
                ' The favourites menu changes the channel itself. Web TV had no flag before, so
                ' its status equals the single bit: 16 for lock, 32 for skip.
                Chiama(f, "cmsListaPreferiti_" & caso.Voce & "_Attiva_Click")
                Assert.True(valore("Web TV"), caso.Voce)
                Assert.Equal(caso.Bit, CInt(stato.GetValue(pref.GetItem(4).RowObject)))
                SelezionaRighe(pref, 4)
                Chiama(f, "cmsListaPreferiti_" & caso.Voce & "_Disattiva_Click")
                Assert.False(valore("Web TV"), caso.Voce)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Job25_Esporta_canali()
        Using f = ApriConLista()
            Dim file = CartellaTemp("export") & "canali.xls"
            Dim messaggi As New List(Of String)
            ' The save dialog (Mono's own form): file name typed, Save pressed.
            Rispondi(Of Form)(Sub(d)
                                  ' Among the dialog's plain ComboBoxes (GetType() Is excludes
                                  ' subclasses), the one whose text is not the xls filter takes
                                  ' the file name.
                                  d.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso Not c.Text.Contains("*.xls")).Text = file
                                  d.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                              End Sub, "DialogForm")
            ' msg033 is answered no.
            RispondiMessaggio(messaggi, False)
            Chiama(f, "cmsListaCanali_EsportaDati_Click")
            Assert.Equal({msg033}, messaggi)
            Dim righe = IO.File.ReadAllLines(file)
            Assert.Equal("eSettings+ - list channel ", righe(0))
            ' A title line and a column line, then one line per channel; every line after the
            ' title holds 60 semicolons.
            Assert.Equal(2 + 7, righe.Length)
            Assert.StartsWith("typeCanale;NameSpaces ;NomeCanale ;", righe(1))
            Assert.All(righe.Skip(1), Sub(r) Assert.Equal(60, r.Count(Function(ch) ch = ";"c)))
            ' Channel rows come in id order, so a row's index is its id + 1. Tre (id 4) is
            ' righe(5), Meteo Dati is righe(7), and Web TV is righe(8), ending with its url. The
            ' FEC value is written with a leading apostrophe.
            Assert.StartsWith("TV;;Tre;;Hotbird;1;1;104;11766;27500;H;'3/4;130;", righe(5))
            Assert.Contains(";101 - ;MPEG - ;ita - ;False;True;False;", righe(5))
            Assert.StartsWith("DATA;;Meteo Dati;", righe(7))
            Assert.EndsWith(";http://127.0.0.1/web.ts;", righe(8))
        End Using
    End Sub
End Class
