' Supplies the per-row getters for the ObjectListView columns of the settings form, formats rows,
' and handles drag-and-drop between the bouquet, favourites and channel lists. Each getter reads
' late-bound fields of the row object and returns either text or an image index, or an empty
' string when the row or its key field is missing. Dropping bouquets reorders the shared
' tb_ListaPreferiti list by moving each dragged bouquet's entries as one block, then reselects and
' refreshes the bouquet list. The favourites list rejects some drops from the bouquet and channel
' lists and, under setting 7, channels it already holds.
Option Explicit On
Imports System.Data.OleDb
Imports BrightIdeasSoftware

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

#Region " Funzioni generiche "

#Region " Stringa Nome del Bouquet "
    ''' <summary>
    ''' Maps typeBouquet 0, 1 and 2 to image indexes 10, 11 and 6; any other value, a DBNull type or
    ''' a missing row returns an empty string instead of an index.
    ''' </summary>
    Private Function OlvBouquetNameImageDelegate(rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""
        If IsDBNull(rowObject.typeBouquet) = False Then
            If rowObject.typeBouquet = 0 Then
                Return 10
            ElseIf rowObject.typeBouquet = 1 Then
                Return 11
            ElseIf rowObject.typeBouquet = 2 Then
                Return 6
            End If
        End If
        Return ""
    End Function
#End Region

#Region " Restituisce la frequenza e la polarizzazione del Multiplex "
    Private Function olvFrequenzaDelegate(ByVal rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""
        If IsDBNull(rowObject.frequency) = False Then
            ' The same 8888 and 9999 codes that olvPosSatDelegate maps to wTerrestre and wIPTV:
            ' only the frequency is shown for the first, and nothing for the second.
            If rowObject.satpos = 8888 Then
                Return (rowObject.frequency.ToString())
            ElseIf rowObject.satpos = 9999 Then
                Return ""
            Else
                ' Joins the values with no space between frequency and polarization, e.g. 11766,
                ' "H", 27500, "2/3" gives "11766H 27500 2/3".
                Return (rowObject.frequency.ToString() + rowObject.Polarization + " " + rowObject.SymRate.ToString + " " + rowObject.FEC)
            End If
        End If
        Return ""
    End Function
#End Region

#Region " Funzione per lo switch dell'icona che identifica la posizione del Satellite "
    Private Function olvPosSatDelegate(ByVal rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""
        If IsDBNull(rowObject.satPos) = False Then
            If rowObject.satpos = 8888 Then
                Return wTerrestre
            ElseIf rowObject.satpos = 9999 Then
                Return wIPTV
            Else
                ' satPos is divided by 10 and signed by side: -50 gives "5W", 192 gives "19.2E",
                ' and 0 falls to the "E" branch.
                If rowObject.satPos < 0 Then
                    Return (Math.Abs(rowObject.satPos / 10)).ToString() + "W"
                Else
                    Return (Math.Abs(rowObject.satPos / 10)).ToString() + "E"
                End If
            End If
        End If
        Return ""
    End Function
#End Region

#Region " Funzione per la gestione dell'icona che identifica il Tipo di Servizio del canale selezionato "
    ''' <summary>
    ''' Flags are tested in order iptv, TV, radio, dati, so the first true one wins. A DBNull
    ''' typeCanale, or no flag set, yields 6, the same index as data.
    ''' </summary>
    Private Function olvTipoDelegate(ByVal rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""
        If IsDBNull(rowObject.typeCanale) = False Then
            If rowObject.iptv Then
                Return 12
            ElseIf rowObject.TV Then
                Return 0
            ElseIf rowObject.radio Then
                Return 1
            ElseIf rowObject.dati Then
                Return 6
            End If
        End If
        Return 6
    End Function
#End Region

#Region " Funzione per la gestione dell'icona che identifica lo stato del canale "
    Private Function olvStatusDelegate(ByVal rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""

        ' Bit mask built from the row flags: HD = 8, lock = 16, skip = 32, criptato = 512. An HD
        ' locked channel gives 8 Or 16 = 24. A DBNull Servicetype leaves it 0.
        Dim Stato As Integer = 0

        If IsDBNull(rowObject.Servicetype) = False Then
            If rowObject.HD Then
                Stato = Stato Or 8
            End If
            If rowObject.criptato Then
                Stato = Stato Or 512
            End If
            If rowObject.lock Then
                Stato = Stato Or 16
            End If
            If rowObject.skip Then
                Stato = Stato Or 32
            End If
        End If

        Return Stato
    End Function
#End Region

#Region " Funzione per lo switch dell'icona che identifica il tipo di preferito "
    Private Function olvPrefCanaleImageDelegate(rowObject As Object) As Object
        If rowObject Is Nothing Then Return ""

        If IsDBNull(rowObject.servicetype) = False Then
            ' Favourite type 0 returns the channel name as text, not an image index. Type 4097
            ' returns 12, the index olvTipoDelegate also uses for iptv.
            If rowObject.FavoriteType = 0 Then            ' è un preferito TV/RADIO/DATI
                Return rowObject.nomeCanale
            ElseIf rowObject.favoritetype = 4097 Then      ' è un preferito basato su URL (IPTV)
                Return 12
            Else
                ' Any other favourite type uses the channel type. A typeCanale outside 0–2 falls
                ' through to the empty string.
                If rowObject.typeCanale = 0 Then        '0 = TV
                    Return 0
                ElseIf rowObject.typeCanale = 1 Then    '1 = Radio
                    Return 1
                ElseIf rowObject.typeCanale = 2 Then    '2 = Dati
                    Return 6
                End If
            End If
        End If

        Return ""
    End Function
#End Region

#End Region

#Region " Olv Lista Preferiti  E  Olv Lista Canali "

    Private Sub olvListaPreferiti_FormatRow(sender As Object, e As FormatRowEventArgs) Handles olvListaPreferiti.FormatRow
        ' Red marks a favourite row whose third subitem is empty while its first is filled.
        If e.Item.SubItems.Item(2).Text = "" And e.Item.SubItems.Item(0).Text <> "" Then
            e.Item.ForeColor = Color.Red
        End If
        If flag_numeri_canali_pref Then
            ' Prefixes the 1-based row position, so the third row reads "3 " followed by its text.
            e.Item.Text = (e.RowIndex + 1).ToString + " " + e.Item.Text
        End If
    End Sub

    ''' <summary>
    ''' Also wired to olvListaPreferiti.FormatRow, so favourites rows with wTerrestre in the third
    ''' subitem are coloured blue as well.
    ''' </summary>
    Private Sub OlvListaCanali_FormatRow(sender As Object, e As FormatRowEventArgs) Handles OlvListaCanali.FormatRow, olvListaPreferiti.FormatRow
        If e.Item.SubItems.Item(2).Text = wTerrestre Then
            e.Item.ForeColor = Color.Blue
        End If
    End Sub

#End Region

#Region " olvListaBouquet "
    Private Sub olvListaBouquet_ModelCanDrop(sender As Object, e As ModelDropEventArgs) Handles olvListaBouquet.ModelCanDrop
        ' Drops coming from the channel or favourites list are refused with msg003. Other sources,
        ' including the bouquet list itself, keep the default handling.
        If e.SourceListView.Name = OlvListaCanali.Name Or e.SourceListView.Name = olvListaPreferiti.Name Then
            e.Effect = DragDropEffects.None
            e.InfoMessage = " " & vbLf & msg003 + vbLf + " "
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub olvListaBouquet_ModelDropped(sender As Object, e As ModelDropEventArgs) Handles olvListaBouquet.ModelDropped
        Dim DropSink As ModelDropEventArgs = e ' salva le info dell'evento e le copia nella variabile DropSink
        ' Taken before the move, since the loop and the index calculation below both depend on
        ' this selection.
        Dim selezioni As IList = olvListaBouquet.SelectedObjects
        Dim idb As Integer = 0

        ' Every selected bouquet is compared with the target. A drop onto one of them skips the
        ' move, but the reselection and refresh below still run.
        If Not selezioni.Cast(Of Object).Any(Function(b) b.idbouquet = DropSink.TargetModel.idbouquet) Then     'controllo per non eseguire lo spostamento su se stessi
            Dim j As Integer = 0
            Dim Indice As Integer
            pos_ListaBouquet = DropSink.DropTargetIndex
            For Each a As Object In selezioni
                idb = a.idbouquet       'imposta l'id del bouquet della voce corrente della lista di selezione
                '--------------------------------------------------------------------------------------------'
                '--  XXXXXXXXXXXXXX  Inserimento del Canale a Inizio lista    XXXXXXXXXXXXX
                '--------------------------------------------------------------------------------------------'
                'copia il canale selezionato trovato nella chiave "idb" all'inizio della lista "tb_ListaBouquet"
                Dim item_copiato As List(Of ListaPreferiti) = tb_ListaPreferiti.FindAll(Function(x) x.idbouquet = idb)
                ' The bouquet's entries are removed first, so the target lookups below search the
                ' list without the moved block.
                tb_ListaPreferiti.RemoveAll(Function(x) x.idbouquet = idb)


                ' -- ottiene il nuovo Indice a seconda del tipo di Drop:  "Sopra, Sotto, a Metà del canale rilasciato" --
                If DropSink.DropTargetLocation <> DropTargetLocation.BelowItem Then  ' verifica che il drop non sia stato effettuato sotto la voce
                    ' For drops above or onto the target, each block goes before the target's
                    ' first entry. Selected A then B dropped on T gives A B T, which keeps the
                    ' selection order.
                    Indice = tb_ListaPreferiti.FindIndex(Function(x) x.idbouquet = DropSink.TargetModel.idbouquet)   'trova l'indice della voce sulla quale effettuare il drop
                    tb_ListaPreferiti.InsertRange(Indice, item_copiato)                 ' esegui l'inserimento dei canali trovati
                Else    ' SE è stato effettuato un drop SOTTO la voce   !!!
                    ' For drops below the target, j offsets each block past the ones already
                    ' inserted. If T ends at index 5 and A has 2 entries, A goes to 6 and B to 8.
                    Indice = tb_ListaPreferiti.FindLastIndex(Function(x) x.idbouquet = DropSink.TargetModel.idbouquet) + 1 + j
                    j += item_copiato.Count
                    tb_ListaPreferiti.InsertRange(Indice, item_copiato)                 ' esegui l'inserimento dei canali trovati
                End If

            Next
        End If

        ' sposta l'indice dell'item selezionato a seconda del tipo di Drop effettuato
        If sender.selectedindices(0) < DropSink.DropTargetIndex Then
            ' Dragging down shifts the target up by the number of moved rows. With selected index
            ' 1, two selected rows, target 5 and 8 items, the result is 5 - 2 + 0 = 3. One is
            ' added when the target is the last item.
            pos_ListaBouquet = DropSink.DropTargetIndex - sender.selectedindices.count + If(sender.items.count = DropSink.DropTargetIndex + 1, 1, 0)
        Else
            pos_ListaBouquet = DropSink.DropTargetIndex
        End If
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        refresh_olvListaBouquet()

        ' Marks the drop as handled after the reorder, the new selection and the refresh.
        DropSink.Handled = True
    End Sub

#End Region

#Region " olvListaPreferiti "

    Private Sub olvListaPreferiti_ModelCanDrop(sender As Object, e As ModelDropEventArgs) Handles olvListaPreferiti.ModelCanDrop
        Dim idCanale As Integer = 0

        'tutte quante (lista canali, listabouquet)
        If e.SourceListView.Name = olvListaBouquet.Name Or e.SourceListView.Name = OlvListaCanali.Name And olvListaBouquet.SelectedItem Is Nothing Then
            e.Effect = DragDropEffects.None
            e.InfoMessage = " " & vbLf & msg003 + vbLf + " "
            e.Handled = True
            Exit Sub

            'solo da lista canali 
        ElseIf e.SourceListView.Name <> olvListaPreferiti.Name Then
            ' Only when setting 7 is current, each selected channel is checked by id against the
            ' idChannel values already in tb_ListaPreferiti.
            If s_Setting_Corrente = 7 Then                               ' solo nella lista preferiti
                Dim indx_pref As Integer = -1
                Dim msgerr As String = ""
                For Each a As Object In OlvListaCanali.SelectedObjects
                    idCanale = a.id                            '  prende l'id del canale selezionato
                    indx_pref = tb_ListaPreferiti.FindIndex(Function(x) x.idChannel = idCanale) 'cerca se l'indice in tb_preferiti
                    If indx_pref <> -1 Then                  'ad"index" del canale trovato
                        msgerr = msgerr & tb_ListaPreferiti.Item(indx_pref).CanaleName + vbLf
                    End If
                Next
                If msgerr <> "" Then
                    e.Effect = DragDropEffects.None
                    ' The names of all duplicates, one per line, replace "XXX" in msg005, and the
                    ' whole drop is refused even if only one selected channel is a duplicate.
                    e.InfoMessage = " " & vbLf & Replace(msg005, "XXX", msgerr) + vbLf + " "
                    e.Handled = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

#End Region

End Class
