' Handles the drag-and-drop, filter and selection events of the channel-list form and keeps its
' three ObjectListView grids in step with the shared in-memory lists. tb_ListaCanaliGenerali is
' the full channel table, shown in OlvListaCanali through the satellite and type combos.
' tb_ListaPreferiti holds every favourite entry of every bouquet: the bouquet grid is derived from
' it, and olvListaBouquet_SelectionChanged filters it into olvListaPreferiti for the selected
' bouquet. Drops edit tb_ListaPreferiti first, and pos_ListaBouquet and pos_ListaPreferiti carry
' the rows to reselect. TotaliElencoCanali refreshes the status-bar counts and menu states
' afterwards.
Imports System.Xml.Serialization
Imports BrightIdeasSoftware
Imports SevenZip

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last channel query built by cbSatelliti_SelectedIndexChanged. It is an untyped,
    ''' deferred LINQ query, so it is evaluated again against tb_ListaCanaliGenerali and the combo
    ''' values each time it is enumerated.
    ''' </summary>
    Public listaCanaliGriglia

#Region "Events"
    ''' <summary>
    ''' There are two drop sources. Rows dragged within olvListaPreferiti are moved inside
    ''' tb_ListaPreferiti. Any other source is treated as channels from OlvListaCanali, which are
    ''' added as new favourites of the bouquet selected in olvListaBouquet. In both cases
    ''' pos_ListaPreferiti is set to the row to select afterwards.
    ''' </summary>
    Private Sub olvListaPreferiti_ModelDropped(sender As Object, e As ModelDropEventArgs) Handles olvListaPreferiti.ModelDropped
        Dim t_idpreferiti As Integer = 0
        Dim t_idbouquet As Integer = 0
        Dim pos As Integer = 0
        If e.SourceListView.Name = olvListaPreferiti.Name Then
            Dim lista As New List(Of ListaPreferiti)
            Dim objectsDragged As IList
            objectsDragged = olvListaPreferiti.SelectedObjects
            t_idbouquet = objectsDragged(0).idbouquet
            ' Dropping onto no row, or onto one of the dragged rows, cancels the whole move.
            ' Nothing has been changed by then, because the list is only edited in the loop that
            ' follows.
            For Each row In objectsDragged
                'stop if there is no target row or source and dest is the same object
                If e.TargetModel Is Nothing OrElse row.idpreferiti = e.TargetModel.idpreferiti Then
                    olvListaBouquet.Refresh()
                    e.Handled = True
                    Exit Sub
                End If
                t_idPreferiti = row.idPreferiti
                lista.Add(tb_ListaPreferiti.Find(Function(c) c.IDPreferiti = t_idpreferiti))
            Next
            pos_ListaPreferiti = e.DropTargetIndex
            Dim i As Integer = -1
            ' Each item is removed and then reinserted relative to the target. The target's index
            ' is looked up again after the removal, so it stays correct when the item came from
            ' above the target.
            For Each item As ListaPreferiti In lista
                i += 1
                t_idPreferiti = item.IDPreferiti
                'remove old item
                tb_ListaPreferiti.RemoveAll(Function(c) c.IDPreferiti = t_idPreferiti)
                ' Above the target, each item goes just before it, so later items land between
                ' earlier ones and the target and keep their order. Below the target, the offset i
                ' places them one after another: with the target at index 5, two items dropped
                ' below go to 6 and 7.
                If e.DropTargetLocation <> DropTargetLocation.BelowItem Then
                    'insert new item 
                    t_idPreferiti = e.TargetModel.idpreferiti
                    Dim f As Integer = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = t_idPreferiti)
                    tb_ListaPreferiti.Insert(f, item)
                Else
                    'insert new item 
                    t_idPreferiti = e.TargetModel.idpreferiti
                    Dim f As Integer = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = t_idPreferiti) + 1 + i
                    tb_ListaPreferiti.Insert(f, item)
                End If

            Next
            ' Sets the row to reselect after the move. When dragging downward, the dragged rows no
            ' longer count above the drop point. Rows 1 and 2 dropped at index 6 of 8 rows give 6
            ' - 2 = 4; dropped at index 7, the last row, they give 7 - 2 + 1 = 6.
            If (sender.selectedindices(0)) < e.DropTargetIndex Then
                pos_ListaPreferiti = e.DropTargetIndex - sender.selectedindices.count + If(sender.items.count = e.DropTargetIndex + 1, 1, 0)
            Else
                pos_ListaPreferiti = e.DropTargetIndex
            End If

        Else
            Dim idCanale As Integer
            Dim idP As Object = olvListaPreferiti.SelectedObject
            Dim objectsDragged As IList = OlvListaCanali.SelectedObjects
            Dim idB As Object = olvListaBouquet.SelectedObject
            'find idbouquet to put favorite
            If idP Is Nothing Then
                t_idbouquet = idB.idBouquet
                pos = tb_ListaPreferiti.FindLastIndex(Function(c) c.IDBouquet = t_idbouquet) + 1
            Else
                t_idbouquet = idB.idBouquet
                If e.DropTargetLocation <> DropTargetLocation.BelowItem Then
                    ' A background drop adds after the bouquet's block: its first index plus the
                    ' number of rows shown in the favourites grid. This relies on the bouquet's
                    ' entries being contiguous in tb_ListaPreferiti.
                    If e.DropTargetLocation = DropTargetLocation.Background Then
                        pos = tb_ListaPreferiti.FindIndex(Function(c) c.IDBouquet = t_idbouquet) + sender.items.count
                    Else
                        t_idPreferiti = e.TargetModel.idpreferiti
                        pos = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = t_idPreferiti)
                    End If
                Else
                    t_idPreferiti = e.TargetModel.idpreferiti
                    pos = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = t_idPreferiti) + 1
                End If
            End If

            Dim j As Integer = 0
            idCanale = 0
            ' A drop index of -1 (no row under the pointer) selects the position past the last row
            ' instead.
            pos_ListaPreferiti = If(e.DropTargetIndex = -1, olvListaPreferiti.Items.Count, e.DropTargetIndex)
            For Each Canale As ListaCanali In objectsDragged
                idCanale = Canale.id
                Dim fCanale As Integer = tb_ListaCanaliGenerali.FindIndex(Function(c) c.id = idCanale)
                Dim nuovo_canale As New ListaPreferiti
                nuovo_canale.BouquetName = idB.BouquetName
                ' Channel fields are copied from the tb_ListaCanaliGenerali entry and bouquet
                ' fields from the selected bouquet row. FavoriteType is 4097 for IPTV channels and
                ' 1 otherwise.
                nuovo_canale.FavoriteType = If(tb_ListaCanaliGenerali(fCanale).IPTV, 4097, 1)
                nuovo_canale.idChannel = tb_ListaCanaliGenerali(fCanale).id
                nuovo_canale.IDBouquet = idB.IDBouquet
                ' The new ID is one above the current maximum. It is recomputed after each insert,
                ' so several dropped channels get consecutive IDs. Max throws on an empty
                ' sequence, so tb_ListaPreferiti needs at least one entry here.
                nuovo_canale.IDPreferiti = tb_ListaPreferiti.Select(Function(k) k.IDPreferiti).Max() + 1
                nuovo_canale.CanaleName = tb_ListaCanaliGenerali(fCanale).NomeCanale
                nuovo_canale.satPos = tb_ListaCanaliGenerali(fCanale).satPos
                nuovo_canale.NomeSatellite = tb_ListaCanaliGenerali(fCanale).NomeSatellite
                nuovo_canale.SID = tb_ListaCanaliGenerali(fCanale).SID
                nuovo_canale.TypeBouquet = idB.typebouquet
                ' Inserting at pos + j keeps the dropped channels in their selection order.
                tb_ListaPreferiti.Insert(pos + j, nuovo_canale)
                j += 1
            Next

        End If
        ' olvListaBouquet_SelectionChanged reads pos_ListaPreferiti when it rebuilds the
        ' favourites grid, and then resets it to 0.
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        olvListaPreferiti.SelectedIndex = pos_ListaPreferiti
        e.Handled = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Handles both combos, so changing either one rebuilds the channel grid from
    ''' tb_ListaCanaliGenerali. Nothing happens until both combos have a selection.
    ''' </summary>
    Private Sub cbSatelliti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbsatelliti.SelectedIndexChanged, cbTipo.SelectedIndexChanged
        If cbsatelliti.SelectedItem Is Nothing Or cbTipo.SelectedItem Is Nothing Then Exit Sub
        ' 999 in either combo turns that filter off. The types are the wtb_TipoCanale keys: 0 is
        ' non-IPTV TV, 1 is non-IPTV radio, 2 is data; 3 is IPTV. Only the queries without a
        ' satellite filter sort by name.
        If cbTipo.SelectedItem.value = 999 Then
            If cbsatelliti.SelectedItem.value = 999 Then
                listaCanaliGriglia = (From t As ListaCanali In tb_ListaCanaliGenerali
                    Order By t.NomeCanale
                                     Select t)
            Else
                listaCanaliGriglia = (From t As ListaCanali In tb_ListaCanaliGenerali
                                     Where t.satPos = cbsatelliti.SelectedItem.value
                                     Select t)
            End If
        Else
            If cbsatelliti.SelectedItem.value = 999 Then
                ' The type filters overlap. Value 2 keeps any channel with dati set, whether or
                ' not it is IPTV or radio, and value 0 does not exclude data channels.
                listaCanaliGriglia = (From t As ListaCanali In tb_ListaCanaliGenerali
                    Where (cbTipo.SelectedItem.value = 1 And t.IPTV = False And t.radio = True) Or (cbTipo.SelectedItem.value = 0 And t.IPTV = False And t.radio = False) _
                    Or (cbTipo.SelectedItem.value = 3 And t.IPTV = True) Or (cbTipo.SelectedItem.value = 2 And t.dati = True)
                    Order By t.NomeCanale
                                     Select t)
            Else
                listaCanaliGriglia = (From t As ListaCanali In tb_ListaCanaliGenerali
                                     Where ((cbTipo.SelectedItem.value = 1 And t.IPTV = False And t.radio = True) Or (cbTipo.SelectedItem.value = 0 And t.IPTV = False And t.radio = False) _
                                    Or (cbTipo.SelectedItem.value = 3 And t.IPTV = True) Or (cbTipo.SelectedItem.value = 2 And t.dati = True)) And (t.satPos = cbsatelliti.SelectedItem.value)
                                     Select t)
            End If
        End If

        ' The grid is cleared and refilled. The deferred query is enumerated here, so it uses the
        ' combo values current at this moment.
        OlvListaCanali.SetObjects(Nothing)
        OlvListaCanali.SetObjects(listaCanaliGriglia)
        OlvListaCanali.Refresh()
        TotaliElencoCanali()
    End Sub
    ''' <summary>
    ''' Stores the selected row of whichever list was pressed, in a field shared by both lists, so
    ''' MouseUp can restore it.
    ''' </summary>
    Private Sub olvListaBouquet_MouseDown(sender As Object, e As MouseEventArgs) Handles olvListaBouquet.MouseDown, olvListaPreferiti.MouseDown
        selezione_precedente = sender.selectedindex
    End Sub
    Private Sub olvListaBouquet_MouseUp(sender As Object, e As MouseEventArgs) Handles olvListaBouquet.MouseUp, olvListaPreferiti.MouseUp
        ' A click on empty space clears the selection. Restoring selezione_precedente keeps a row
        ' selected after such a click.
        If sender.selectedindex = -1 AndAlso sender.selectedobjects.count = 0 Then
            sender.SelectedIndex = selezione_precedente
        End If
    End Sub
    Private Sub olvListaBouquet_SelectionChanged(sender As Object, e As EventArgs) Handles olvListaBouquet.SelectionChanged
        Dim idb As Object = sender.SelectedObject

        If idb Is Nothing Then
            olvListaPreferiti.SetObjects(Nothing)
            olvListaPreferiti.Refresh()
            Exit Sub
        End If

        ' This is a left outer join. DefaultIfEmpty(New ListaCanali) keeps favourites whose
        ' idChannel has no match in tb_ListaCanaliGenerali, and fills their satellite, SID and
        ' flag fields from an empty ListaCanali. Channel name, ID and satPos always come from the
        ' favourite itself.
        Dim query = From b As ListaPreferiti In tb_ListaPreferiti
                    Group Join l As ListaCanali In tb_ListaCanaliGenerali On l.id Equals b.idChannel Into cj = Group
                    Where (b.TypeBouquet = idb.typebouquet AndAlso b.IDBouquet = idb.idBouquet)
                    From f In cj.DefaultIfEmpty(New ListaCanali)
                    Select New With {.IDPreferiti = b.IDPreferiti, b.IDBouquet, .ChannelName = b.CanaleName, .sat = f.NomeSatellite, .FavoriteType = b.FavoriteType, f.SID,
                                     b.idChannel, f.dati, f.criptato, f.radio, b.satPos, f.HD, f.IPTV, f.Servicetype, f.lock, f.skip, .NomeCanale = b.CanaleName, f.typeCanale}
                    Distinct

        ' The bouquet row is stored for the drop handler. The favourite row to select comes from
        ' pos_ListaPreferiti, which is then reset to 0, so the next bouquet change opens at its
        ' first row.
        pos_ListaBouquet = olvListaBouquet.SelectedIndex
        olvListaPreferiti.SetObjects(Nothing)
        olvListaPreferiti.SetObjects(query)

        olvListaPreferiti.SelectedIndex = pos_ListaPreferiti
        pos_ListaPreferiti = 0
        If Not olvListaPreferiti.SelectedItem Is Nothing Then
            olvListaPreferiti.SelectedItem.EnsureVisible()
        End If
        olvListaPreferiti.Refresh()

        TotaliElencoCanali()
    End Sub

#End Region
#Region "Reload"
    ''' <summary>
    ''' Bouquets exist only as fields repeated on favourite entries. Each distinct name, ID and type
    ''' combination in tb_ListaPreferiti becomes a row, so a bouquet with no favourites is not
    ''' listed. Always returns True.
    ''' </summary>
    Public Function refresh_olvListaBouquet() As Boolean
        Dim query = From i As ListaPreferiti In tb_ListaPreferiti
                    Select i.BouquetName, i.IDBouquet, i.TypeBouquet Distinct

        olvListaBouquet.SetObjects(Nothing)
        olvListaBouquet.SetObjects(query)
        olvListaBouquet.Refresh()
        tss_Tot_Bouquet.Text = olvListaBouquet.Items.Count

        Return True
    End Function
#End Region
#Region "Statistica"
    Private Sub TotaliElencoCanali()
        tss_Tot_Canali_in_lista.Text = OlvListaCanali.Items.Count
        tss_Tot_CanaliPreferiti.Text = olvListaPreferiti.Items.Count
        tss_Tot_Bouquet.Text = olvListaBouquet.Items.Count
        ' Counts come from the model objects of OlvListaCanali, late-bound through Cast(Of
        ' Object). The categories overlap: IPTV radio counts as both radio and IPTV, and non-IPTV
        ' data channels also count as TV or radio. So these totals need not add up to the list
        ' count.
        tss_Tot_Canali_TV.Text = OlvListaCanali.Objects.Cast(Of Object).Where(Function(dr) dr.IPTV = False And dr.radio = False).Count
        tss_Tot_Canali_Radio.Text = OlvListaCanali.Objects.Cast(Of Object).Where(Function(dr) dr.Radio = True).Count
        tss_Tot_Canali_Dati.Text = OlvListaCanali.Objects.Cast(Of Object).Where(Function(dr) dr.dati = True).Count
        tss_Tot_Canali_IPTV.Text = OlvListaCanali.Objects.Cast(Of Object).Where(Function(dr) dr.iptv = True).Count

        ' With an empty channel list, the context menus and the save, write, compare and
        ' statistics commands are disabled. Copy and cut are set enabled and paste disabled,
        ' regardless of the flags. Otherwise the copy, cut and paste items follow the
        ' flag_canali_pref_* fields.
        If OlvListaCanali.Items.Count = 0 Then
            cmsListaBouquet.Enabled = False
            cmsListaCanali.Enabled = False
            cmsListaPreferiti.Enabled = False

            cmsListaPreferiti_Copia.Enabled = True
            cmsListaPreferiti_Taglia.Enabled = True
            cmsListaPreferiti_Incolla.Enabled = False

            MenuStrip1_File_ScriviSuFile.Enabled = False
            MenuStrip1_File_ScriviSuDecoder.Enabled = False
            MenuStrip1_Strumenti_Confronta.Enabled = False
            MenuStrip1_Strumenti_GestioneSatellite.Enabled = False
            MenuStrip1_Strumenti_Statistica.Enabled = False

            MenuTool_Salva.Enabled = False
            MenuTool_ToDecoder.Enabled = False
        Else
            cmsListaBouquet.Enabled = True
            cmsListaCanali.Enabled = True
            cmsListaPreferiti.Enabled = True

            cmsListaPreferiti_Copia.Enabled = flag_canali_pref_copia
            cmsListaPreferiti_Taglia.Enabled = flag_canali_pref_Taglia
            cmsListaPreferiti_Incolla.Enabled = flag_canali_pref_Incolla

            MenuStrip1_File_ScriviSuFile.Enabled = True
            MenuStrip1_File_ScriviSuDecoder.Enabled = True
            MenuStrip1_Strumenti_Confronta.Enabled = True
            MenuStrip1_Strumenti_GestioneSatellite.Enabled = True
            MenuStrip1_Strumenti_Statistica.Enabled = True

            MenuTool_Salva.Enabled = True
            MenuTool_ToDecoder.Enabled = True
        End If

    End Sub

#End Region

End Class
