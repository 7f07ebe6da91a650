' Context-menu actions for the favourites list and the bouquet list of the settings form: cutting
' and pasting favourite rows between bouquets, switching the lock and skip flags of the channels
' behind selected favourites, and adding, deleting and renaming bouquets. Every action works on
' the shared in-memory lists tb_ListaPreferiti and tb_ListaCanaliGenerali and then rebuilds the
' views, restoring the bouquet selection from pos_ListaBouquet. Paste relies on Cut having filled
' buffer_riga first, and the flag_canali_pref_* fields track which of cut, copy and paste is
' currently allowed.
Imports BrightIdeasSoftware
Imports System.Xml.XPath
Imports System.Threading
Imports System.Math

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form


#Region "eventi controlli"

#Region "eventi controlli ContextMenuStrip"

    ''' <summary>
    ''' Cut only remembers the selected rows and enables Paste; nothing leaves tb_ListaPreferiti
    ''' until the paste handler runs.
    ''' </summary>
    Private Sub cmsListaPreferiti_Taglia_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Taglia.Click
        buffer_riga = olvListaPreferiti.SelectedObjects
        flag_canali_pref_Taglia = True
        flag_canali_pref_copia = False
        flag_canali_pref_Incolla = True
        cmsListaPreferiti_Incolla.Enabled = True
    End Sub

    ''' <summary>
    ''' Each buffered row is rebuilt as a new row with a fresh IDPreferiti and the target bouquet's
    ''' id, name and type; in cut mode the original is removed before the copy is inserted.
    ''' </summary>
    Private Sub cmsListaPreferiti_Incolla_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Incolla.Click
        Dim idpref As Integer = 0
        Dim idp As Integer = 0
        Dim oggetto_bersaglio As Object = olvListaPreferiti.SelectedObject
        Dim bersaglio As Object = olvListaBouquet.SelectedObject
        Dim pos_bersaglio As Integer
        Dim contatore As Integer = 0


        For Each item In buffer_riga

            idpref = item.idpreferiti
            ' The source row is searched by id on every pass because earlier removals and inserts
            ' shift list indices.
            pos_bersaglio = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = idpref)
            Dim canalePref As New ListaPreferiti 'nuova definizione riga della lista preferiti

            ' The maximum is recomputed on each pass, so ids stay unique: with a maximum of 40 the
            ' first copy gets 41, and the next pass sees 41 and assigns 42.
            Dim myMax As Integer = (From listapreferiti In tb_ListaPreferiti Select listapreferiti.IDPreferiti).Max()


            canalePref.IDBouquet = bersaglio.idBouquet
            canalePref.IDPreferiti = myMax + 1
            canalePref.BouquetName = bersaglio.BouquetName
            canalePref.FavoriteType = tb_ListaPreferiti(pos_bersaglio).FavoriteType
            canalePref.idChannel = tb_ListaPreferiti(pos_bersaglio).idChannel
            canalePref.IDBouquet = bersaglio.IDBouquet
            canalePref.IDPreferiti = myMax + 1
            canalePref.CanaleName = tb_ListaPreferiti(pos_bersaglio).CanaleName
            canalePref.NomeSatellite = tb_ListaPreferiti(pos_bersaglio).NomeSatellite

            canalePref.satPos = tb_ListaPreferiti(pos_bersaglio).satPos
            canalePref.SID = tb_ListaPreferiti(pos_bersaglio).SID
            canalePref.TypeBouquet = bersaglio.TypeBouquet
            'rimuovo la riga dalla lista
            If flag_canali_pref_Taglia Then
                ' Removal comes after all fields have been copied, because pos_bersaglio points at
                ' the original row.
                tb_ListaPreferiti.RemoveAt(pos_bersaglio)
            End If

            Dim pos_inserimento As Integer
            If oggetto_bersaglio Is Nothing Then
                idp = bersaglio.idBouquet
                ' With no favourite selected, rows go after the first row of the target bouquet;
                ' contatore keeps their order, so a bouquet row at index 5 places three pasted
                ' rows at 6, 7 and 8.
                pos_inserimento = tb_ListaPreferiti.FindIndex(Function(c) c.IDBouquet = idp) + 1 + contatore
            Else
                ' With a favourite selected, the pasted rows follow that favourite instead.
                idpref = oggetto_bersaglio.idpreferiti
                pos_inserimento = tb_ListaPreferiti.FindIndex(Function(c) c.IDPreferiti = idpref) + 1 + contatore
            End If
            contatore += 1

            tb_ListaPreferiti.Insert(pos_inserimento, canalePref)

        Next

        ' After a paste, cut and copy are allowed again and paste is disabled, while buffer_riga
        ' keeps its old contents.
        flag_canali_pref_Taglia = True
        flag_canali_pref_copia = True
        flag_canali_pref_Incolla = False
        ' The remembered favourites position is moved back by the number of pasted rows.
        pos_ListaPreferiti = olvListaPreferiti.SelectedIndex + 1 - buffer_riga.count
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
    End Sub

    ''' <summary>
    ''' Sets lock on the general channel entry whose id matches each selected favourite's idchannel.
    ''' </summary>
    Private Sub cmsListaPreferiti_Blocca_Attiva_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Blocca_Attiva.Click

        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        For Each item In olvListaPreferiti.SelectedObjects
            Dim idCanale As Integer = item.idchannel
            tb_ListaCanaliGenerali.Find(Function(c) c.id = idCanale).lock = True
        Next

        ' Resetting the channel selection and rerunning the satellite handler rebuilds the channel
        ' views so the changed flags show up.
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same as the lock-on handler, but clears lock.
    ''' </summary>
    Private Sub cmsListaPreferiti_Blocca_Disattiva_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Blocca_Disattiva.Click

        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        For Each item In olvListaPreferiti.SelectedObjects
            Dim idCanale As Integer = item.idchannel
            tb_ListaCanaliGenerali.Find(Function(c) c.id = idCanale).lock = False
        Next

        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets skip on the matching general channels and refreshes the views in the same way as the
    ''' lock handlers.
    ''' </summary>
    Private Sub cmsListaPreferiti_Nascondi_Attiva_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Nascondi_Attiva.Click
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        For Each item In olvListaPreferiti.SelectedObjects
            Dim idCanale As Integer = item.idchannel
            tb_ListaCanaliGenerali.Find(Function(c) c.id = idCanale).skip = True
        Next

        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears skip on the matching general channels.
    ''' </summary>
    Private Sub cmsListaPreferiti_Nascondi_Disattiva_Click(sender As Object, e As EventArgs) Handles cmsListaPreferiti_Nascondi_Disattiva.Click
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        For Each item In olvListaPreferiti.SelectedObjects
            Dim idCanale As Integer = item.idchannel
            tb_ListaCanaliGenerali.Find(Function(c) c.id = idCanale).skip = False
        Next

        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Handles both the TV and the radio menu item; the sender's name selects bouquet type 0 (TV)
    ''' or 1 (radio) and the prompt text.
    ''' </summary>
    Private Sub cmsListaBouquet_Inserisci_Click(sender As Object, e As EventArgs) Handles cmsListaBouquet_Inserisci_TV.Click, cmsListaBouquet_Inserisci_Radio.Click
        Dim myIDBouquet As IList
        Dim nuovo As New frmInputBox
        Dim newtypeBQ As Integer = 0


        If sender.name = "cmsListaBouquet_Inserisci_TV" Then newtypeBQ = 0 : nuovo.Testo = Replace(msg011, "XXX", "TV") Else newtypeBQ = 1 : nuovo.Testo = Replace(msg011, "XXX", "radio")
        nuovo.Lunghezza = 50
        nuovo.ShowDialog()
        ' An empty Tag means the input dialog was closed without a name.
        If nuovo.Tag = Nothing Then Exit Sub
        myIDBouquet = olvListaBouquet.SelectedObjects


        ' For an empty list, the first bouquet row is created with both ids set to 0.
        If olvListaBouquet.Items.Count = 0 Then
            'la lista è vuota...
            Dim prov_tb As New ListaPreferiti
            prov_tb.TypeBouquet = newtypeBQ
            prov_tb.BouquetName = nuovo.Tag
            prov_tb.IDBouquet = 0
            prov_tb.IDPreferiti = 0
            prov_tb.idChannel = -1
            tb_ListaPreferiti.Add(prov_tb)
        Else

            Dim canalePref As New ListaPreferiti 'nuova definizione riga della lista preferiti

            ' With nothing selected, the last bouquet is selected so the new one is appended at
            ' the end.
            If myIDBouquet.Count = 0 Then 'non è stato selezionato niente... metto al fondo
                olvListaBouquet.SelectedIndex = olvListaBouquet.Items.Count - 1
                myIDBouquet = olvListaBouquet.SelectedObjects
            End If

            ' New IDBouquet and IDPreferiti values are each the current maximum plus one, computed
            ' independently.
            Dim myMax As Integer = (From listapreferiti In tb_ListaPreferiti Select listapreferiti.IDBouquet).Max()
            Dim myMax1 As Integer = (From listapreferiti In tb_ListaPreferiti Select listapreferiti.IDPreferiti).Max()

            canalePref.TypeBouquet = newtypeBQ
            canalePref.BouquetName = nuovo.Tag
            canalePref.IDBouquet = myMax + 1
            canalePref.IDPreferiti = myMax1 + 1

            canalePref.NomeSatellite = -1
            canalePref.idChannel = -1


            'inserimento del preferito
            Dim idb As Integer = myIDBouquet(0).idBouquet
            ' The new bouquet row goes right after the last row of the selected bouquet that has
            ' IDPreferiti above 0; if those rows sit at indices 10 to 14, it is inserted at 15.
            Dim pos_inserimento = tb_ListaPreferiti.FindLastIndex(Function(c) c.IDPreferiti > 0 And c.IDBouquet = idb) + 1
            tb_ListaPreferiti.Insert(pos_inserimento, canalePref)
        End If

        refresh_olvListaBouquet()
        ' After the refresh, the selection moves down one row onto the bouquet just added.
        olvListaBouquet.SelectedIndex += 1
        pos_ListaBouquet = olvListaBouquet.SelectedIndex

    End Sub

    ''' <summary>
    ''' Deletes every favourite row that belongs to any selected bouquet, after the user confirms.
    ''' </summary>
    Private Sub cmsListaBouquet_Cancella_Click(sender As Object, e As EventArgs) Handles cmsListaBouquet_Cancella.Click
        If olvListaBouquet.SelectedObjects.Count = 0 Then Exit Sub

        Dim myBouquets As IList

        Dim stmp As New frmMessageBox("Input", 2, msg009)
        Dim idb As Integer = 0


        stmp.ShowDialog()
        If stmp.Risposta = False Then Exit Sub

        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor


        myBouquets = olvListaBouquet.SelectedObjects


        For Each item In myBouquets
            idb = item.idBouquet
            tb_ListaPreferiti.RemoveAll(Function(c) c.IDBouquet = idb)
        Next


        ' The count is read before refresh_olvListaBouquet, so the view still holds the deleted
        ' selection and the message reports how many bouquets were removed.
        Dim conta = olvListaBouquet.SelectedObjects.Count
        Me.Cursor = Cursors.Default
        refresh_olvListaBouquet()
        olvListaBouquet.SelectedIndex = 0
        pos_ListaBouquet = olvListaBouquet.SelectedIndex
        stmp = New frmMessageBox("display", 2, (Replace(msg010, "XXX", conta.ToString)))
        stmp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Renames only the first selected bouquet; any other selected bouquets are left as they are.
    ''' </summary>
    Private Sub cmsListaBouquet_Modifica_Click(sender As Object, e As EventArgs) Handles cmsListaBouquet_Modifica.Click
        If olvListaBouquet.SelectedObjects.Count = 0 Then Exit Sub

        Dim nuovo As New frmInputBox
        Dim myBQ As Integer = 0

        nuovo.Testo = "Modifica Bouquet"
        Dim myIDBouquet As IList = olvListaBouquet.SelectedObjects
        nuovo.txtInput.Text = myIDBouquet(0).BouquetName

        nuovo.ShowDialog()

        If nuovo.Tag = Nothing Then Exit Sub

        myBQ = myIDBouquet(0).idBouquet
        Dim TheList As List(Of ListaPreferiti) = tb_ListaPreferiti.FindAll(Function(c) c.IDBouquet = myBQ)
        ' The bouquet name is stored on every favourite row of the bouquet, so each of those rows
        ' must be updated.
        TheList.ForEach(Sub(rec) rec.BouquetName = nuovo.Tag)

        refresh_olvListaBouquet()
        pos_ListaBouquet = olvListaBouquet.SelectedIndex

    End Sub

#End Region

#End Region

End Class
