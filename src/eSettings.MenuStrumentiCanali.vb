' Runs the main window's menu and context-menu commands. Most menu items open a modal dialog,
' dispose it when it closes, and sometimes refresh the title bar. The channel-list commands change
' the shared tb_ListaCanaliGenerali and tb_ListaPreferiti lists in place, matching rows by channel
' id. They then refresh the view by selecting row 0, re-entering cbSatelliti_SelectedIndexChanged
' and restoring the bouquet index from pos_ListaBouquet. The favourites commands edit
' tb_ListaPreferiti by IDPreferiti, and Copy loads buffer_riga plus the cut/copy/paste flags for a
' later paste.
Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

#Region "Menu Principale - Strumenti"

    Private Sub MenuStrip1_Strumenti_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Strumenti_Import.Click
        Dim myInput As New frmImportInternet
        ' ShowDialog blocks until the dialog closes. A form shown with ShowDialog is not disposed
        ' on close, so every handler here calls Dispose itself once the dialog returns.
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
        ' The title is rebuilt after the dialog closes, from the assembly version plus a fixed
        ' suffix, so it reflects the import source rather than a file name.
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString & " - " & "Internet"
    End Sub

    Private Sub MenuStrip1_Strumenti_Confronta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Strumenti_Confronta.Click
        Dim myInput As New frmConfrontaFile
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuStrip1_Strumenti_Statistica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Strumenti_Statistica.Click
        Dim myInput As New frmStatistiche
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuStrip1_Strumenti_GestioneSatellite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Strumenti_GestioneSatellite.Click
        Dim myInput As New frmModifcaSatellite
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuStrip1_Configura_Profili_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Configura_Profili.Click
        Dim myInput As New frmConfigura
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuStrip1_Help_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Help_Info.Click
        Dim myInput As New frmInfo
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuStrip1_Help_Aggiorna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Help_Aggiorna.Click
        ' No dialog is shown here; the work is passed straight to InizializzaConnessioni with
        ' True.
        InizializzaConnessioni(True)
    End Sub

    Private Sub MenuStrip1_Help_NoteVersione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Help_NoteVersione.Click
        Dim myInput As New frmNoteVersione
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub
#End Region

#Region "Menu Principale - Tools"

    Private Sub MenuTool_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool_Open.Click
        Dim myInput As New frmCaricaFile
        ' typeSoloBuffer is set to False before showing the dialog, because the dialog reads it
        ' when it runs and it cannot change afterwards.
        myInput.typeSoloBuffer = False
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
        ' nomefileAperto is read only after ShowDialog returns, so the title shows whatever name
        ' the dialog left in that shared field.
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString & " - " & nomefileAperto
    End Sub

    Private Sub MenuTool_Salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool_Salva.Click
        Dim myInput As New frmSalvaFile
        myInput.ShowDialog()
        ' The dialog reports its choice through Tag; with no selection there is nothing to
        ' confirm, so it is disposed and the handler stops here.
        If myInput.Tag = Nothing Then myInput.Dispose() : Exit Sub 'se nulla è stato selezionato esci.

        Dim msgSysSat As String
        ' Tag is the key of the chosen system type. Its Descrizione from wtb_TipoSistema replaces
        ' the XXX placeholder in msg027, so the message names the system that was picked.
        msgSysSat = Replace(msg027, "XXX", wtb_TipoSistema.First(Function(x) x.key = myInput.Tag).Descrizione)

        Dim myMSGBOX As New frmMessageBox("Display", 2, msgSysSat)
        myMSGBOX.ShowDialog()
        myMSGBOX.Dispose()
        myMSGBOX = Nothing

        ' myInput is disposed only after the message is built, because the lookup above still
        ' reads its Tag.
        myInput.Dispose()
        myInput = Nothing
    End Sub

    Private Sub MenuTool_FromDecoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool_FromDecoder.Click
        Dim myInput As New frmCaricaFTP
        ' Same as the file open command: the dialog is told it is not in buffer-only mode, and the
        ' title is refreshed from nomefileAperto once it closes.
        myInput.typeSoloBuffer = False
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString & " - " & nomefileAperto
    End Sub

    Private Sub MenuTool_ToDecoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool_ToDecoder.Click
        Dim myInput As New frmSalvaFTP
        myInput.ShowDialog()
        myInput.Dispose()
        myInput = Nothing
    End Sub

#End Region

#Region "Lista canali - tools"
    ''' <summary>
    ''' Bound to both a double click on the channel grid and the context-menu item, so either
    ''' gesture edits the currently selected channel.
    ''' </summary>
    Private Sub cmsListaCanali_ModificaCanale_Click(sender As System.Object, e As System.EventArgs) Handles OlvListaCanali.DoubleClick, cmsListaCanali_ModificaCanale.Click
        Dim myinput As New frmModificaCanale
        ' The dialog gets the selected row object itself, not a copy, so its edits land on the row
        ' held in the channel list.
        myinput.rigaCanale = OlvListaCanali.SelectedObject
        myinput.ShowDialog()
        myinput = Nothing
        'Aggiornare la lista a video
        OlvListaCanali.SelectedIndex = 0
        ' After editing, selecting row 0 and re-entering the satellite selection handler redraws
        ' the channel view. The saved bouquet index is then put back so the bouquet list does not
        ' jump.
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
    End Sub

    Private Sub cmsListaCanali_CancellaCanale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_CancellaCanale.Click
        Dim myMsgBox As New frmMessageBox("input", 2, msg006)
        myMsgBox.ShowDialog()
        ' Nothing is deleted unless the user confirms in the message box.
        If myMsgBox.Risposta = False Then Exit Sub
        'inizio del processo
        myMsgBox = Nothing
        ' DoEvents lets the closed dialog repaint away before the wait cursor and the loop start.
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim RigaTestata, RigaCanale, idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            RigaCanale = idCanale
            ' Each selected channel is removed from the master list by its id. Every favourites
            ' row that points at that channel through idChannel is removed too, so no favourite
            ' refers to a missing channel.
            tb_ListaCanaliGenerali.RemoveAll(Function(x) x.id = RigaCanale)
            tb_ListaPreferiti.RemoveAll(Function(x) x.idChannel = RigaCanale)
        Next
        ' The selection count is read before the lists are refreshed below, so it still equals the
        ' number of channels just removed. For example, 3 selected rows give "3" in place of XXX
        ' in msg007.
        RigaTestata = OlvListaCanali.SelectedObjects.Count
        'reset delle liste
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        'fine del processo
        Me.Cursor = Cursors.Default
        myMsgBox = New frmMessageBox("display", 2, Replace(msg007, "XXX", RigaTestata.ToString))
        myMsgBox.ShowDialog()
    End Sub

    Private Sub cmsListaCanali_CancellaSatellite_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_CancellaSatellite.Click
        Dim myinput As New frmCancellaSatellite
        myinput.ShowDialog()
        myinput = Nothing
        CaricaGrigliaCanali()
    End Sub

    Private Sub cmsListaCanali_Blocca_Attiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Blocca_Attiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Find returns the first channel with that id, and lock is set on that object in the
            ' master list. The grid only shows the change after the refresh below.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).lock = True
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Blocca_Disattiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Blocca_Disattiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Clears the lock flag on each selected channel; apart from the value it mirrors the
            ' lock handler above.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).lock = False
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Nascondi_Attiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Nascondi_Attiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Sets skip on every selected channel in the master list, matching rows by id as the
            ' lock handlers do.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).skip = True
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Nascondi_Disattiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Nascondi_Disattiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Clears skip on each selected channel, matched by id.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).skip = False
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Criptato_Attiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Criptato_Attiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Sets criptato on each selected channel, matched by id, before the shared refresh
            ' sequence.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).criptato = True
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Criptato_Disattiva_Click(sender As System.Object, e As System.EventArgs) Handles cmsListaCanali_Criptato_Disattiva.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim idCanale As Integer
        For Each wRigaCanale In OlvListaCanali.SelectedObjects
            idCanale = wRigaCanale.id
            ' Clears criptato on each selected channel, matched by id.
            tb_ListaCanaliGenerali.Find(Function(x) x.id = idCanale).criptato = False
        Next
        OlvListaCanali.SelectedIndex = 0
        cbSatelliti_SelectedIndexChanged(sender, e)
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_ImportIPTV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_ImportIPTV.Click
        Dim myinput As New frmImportIPTV
        myinput.ShowDialog()
        ' The channel grid is reloaded once the dialog closes, so any channels the dialog added to
        ' the lists become visible.
        myinput = Nothing
        CaricaGrigliaCanali()
    End Sub

    Private Sub cmsListaCanali_InputIPTV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_InputIPTV.Click
        Dim myinput As New frmInputIPTV
        myinput.ShowDialog()
        myinput = Nothing
        ' Same as the IPTV import: CaricaGrigliaCanali reloads the grid after manual IPTV entry.
        CaricaGrigliaCanali()
    End Sub

    Private Sub cmsListaCanali_EsportaDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_EsportaDati.Click

        Dim path As String
        Dim outpuRiga As String = ""

        'finestra dialogo######################################
        Dim myexporXLS As New SaveFileDialog

        ' The file gets an .xls name, but the content written below is plain text with one record
        ' per line and fields separated by semicolons.
        myexporXLS.Filter = "eSettings+-export (*.xls) |*.xls;"
        myexporXLS.FileName = "export.xls"

        ' Cancelling the save dialog leaves before any file is created.
        If myexporXLS.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        path = myexporXLS.FileName

        ' OpenTextFileWriter with append False overwrites an existing file at the chosen path
        ' instead of adding to it.
        Dim myexporDati = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        ' The first line is a title line, so the column header is the second line of the file.
        myexporDati.WriteLine("eSettings+ - list channel ")
        '############################################fine

        'creo la riga testata############################inizio
        outpuRiga = "typeCanale;"
        outpuRiga = outpuRiga & "NameSpaces ;"
        outpuRiga = outpuRiga & "NomeCanale ;"
        outpuRiga = outpuRiga & "Provider;"
        outpuRiga = outpuRiga & "NomeSatellite;"
        outpuRiga = outpuRiga & "TID;"
        outpuRiga = outpuRiga & "NID;"
        outpuRiga = outpuRiga & "SID;"
        outpuRiga = outpuRiga & "frequency;"
        outpuRiga = outpuRiga & "SymRate;"
        outpuRiga = outpuRiga & "Polarization;"
        outpuRiga = outpuRiga & "FEC;"
        outpuRiga = outpuRiga & "satPos;"
        outpuRiga = outpuRiga & "Inversion;"
        outpuRiga = outpuRiga & "StandardTrasm;"
        outpuRiga = outpuRiga & "TrasponderFlag;"
        outpuRiga = outpuRiga & "Modulation;"
        outpuRiga = outpuRiga & "RollOff;"
        outpuRiga = outpuRiga & "pilot;"
        outpuRiga = outpuRiga & "BandWidth;"
        outpuRiga = outpuRiga & "CodeRateHP;"
        outpuRiga = outpuRiga & "CodeRateLP;"
        outpuRiga = outpuRiga & "TrasmissionMode;"
        outpuRiga = outpuRiga & "GuardInterval;"
        outpuRiga = outpuRiga & "HierarchyInformation;"
        outpuRiga = outpuRiga & "MODD;"
        outpuRiga = outpuRiga & "TpFTAflag;"
        outpuRiga = outpuRiga & "VPID;"
        outpuRiga = outpuRiga & "PCRPID;"
        outpuRiga = outpuRiga & "AC3PID;"
        outpuRiga = outpuRiga & "PMTPID;"
        outpuRiga = outpuRiga & "VType;"
        outpuRiga = outpuRiga & "AudioChannel;"
        outpuRiga = outpuRiga & "AC3Delay;"
        outpuRiga = outpuRiga & "PCMDelay;"
        outpuRiga = outpuRiga & "SubtitlePD;"
        outpuRiga = outpuRiga & "TeletextPID;"
        outpuRiga = outpuRiga & "SFlags;"
        outpuRiga = outpuRiga & "ServiceNumber;"
        outpuRiga = outpuRiga & "Servicetype;"
        outpuRiga = outpuRiga & "Genere;"
        outpuRiga = outpuRiga & "Audio_num;"
        outpuRiga = outpuRiga & "Audio_pid;"
        outpuRiga = outpuRiga & "Audio_type;"
        outpuRiga = outpuRiga & "Audio_Lang;"
        outpuRiga = outpuRiga & "HD;"
        outpuRiga = outpuRiga & "criptato;"
        outpuRiga = outpuRiga & "dati;"
        outpuRiga = outpuRiga & "blocked;"
        outpuRiga = outpuRiga & "lock;"
        outpuRiga = outpuRiga & "newServ;"
        outpuRiga = outpuRiga & "radio;"
        outpuRiga = outpuRiga & "IPTV;"
        outpuRiga = outpuRiga & "skip;"
        outpuRiga = outpuRiga & "tunerA;"
        outpuRiga = outpuRiga & "tunerB;"
        outpuRiga = outpuRiga & "TV;"
        outpuRiga = outpuRiga & "bNoSDT;"
        outpuRiga = outpuRiga & "bNoPMT;"
        outpuRiga = outpuRiga & "URL;"

        myexporDati.WriteLine(outpuRiga)
        'creo la riga testata############################fine

        For Each riga As ListaCanali In tb_ListaCanaliGenerali

            outpuRiga = ""

            ' typeCanale is mapped to a label: 0 gives TV, 1 gives RADIO, and any other value, for
            ' example 2, gives DATA.
            outpuRiga = outpuRiga & If(riga.typeCanale = 0, "TV", If(riga.typeCanale = 1, "RADIO", "DATA")) & ";"
            outpuRiga = outpuRiga & riga.NameSpaces & ";"
            outpuRiga = outpuRiga & riga.NomeCanale & ";"
            outpuRiga = outpuRiga & riga.Provider & ";"
            outpuRiga = outpuRiga & riga.NomeSatellite & ";"
            outpuRiga = outpuRiga & riga.TID.ToString & ";"
            outpuRiga = outpuRiga & riga.NID.ToString & ";"
            outpuRiga = outpuRiga & riga.SID.ToString & ";"
            outpuRiga = outpuRiga & riga.frequency.ToString & ";"
            outpuRiga = outpuRiga & riga.SymRate.ToString & ";"
            outpuRiga = outpuRiga & riga.Polarization & ";"
            ' The leading apostrophe makes spreadsheet programs treat the FEC field as text, so
            ' they do not convert it into another type.
            outpuRiga = outpuRiga & "'" & riga.FEC & ";"
            outpuRiga = outpuRiga & riga.satPos.ToString & ";"
            outpuRiga = outpuRiga & riga.Inversion & ";"
            outpuRiga = outpuRiga & riga.StandardTrasm & ";"
            outpuRiga = outpuRiga & riga.TrasponderFlag.ToString & ";"
            outpuRiga = outpuRiga & riga.Modulation & ";"
            outpuRiga = outpuRiga & riga.RollOff & ";"
            outpuRiga = outpuRiga & riga.pilot & ";"
            outpuRiga = outpuRiga & riga.BandWidth & ";"
            outpuRiga = outpuRiga & riga.CodeRateHP & ";"
            outpuRiga = outpuRiga & riga.CodeRateLP & ";"
            outpuRiga = outpuRiga & riga.TrasmissionMode & ";"
            outpuRiga = outpuRiga & riga.GuardInterval & ";"
            outpuRiga = outpuRiga & riga.HierarchyInformation & ";"
            outpuRiga = outpuRiga & riga.MODD.ToString & ";"
            outpuRiga = outpuRiga & riga.TpFTAflag & ";"
            outpuRiga = outpuRiga & riga.VPID.ToString & ";"
            outpuRiga = outpuRiga & riga.PCRPID.ToString & ";"
            outpuRiga = outpuRiga & riga.AC3PID.ToString & ";"
            outpuRiga = outpuRiga & riga.PMTPID.ToString & ";"
            outpuRiga = outpuRiga & riga.VType & ";"
            outpuRiga = outpuRiga & riga.AudioChannel.ToString & ";"
            outpuRiga = outpuRiga & riga.AC3Delay.ToString & ";"
            outpuRiga = outpuRiga & riga.PCMDelay.ToString & ";"
            outpuRiga = outpuRiga & riga.SubtitlePID.ToString & ";"
            outpuRiga = outpuRiga & riga.TeletextPID.ToString & ";"
            outpuRiga = outpuRiga & riga.SFlags.ToString & ";"
            outpuRiga = outpuRiga & riga.ServiceNumber.ToString & ";"
            outpuRiga = outpuRiga & riga.Servicetype.ToString & ";"
            outpuRiga = outpuRiga & riga.Genere & ";"
            outpuRiga = outpuRiga & riga.Audio_num.ToString & ";"
            ' The audio fields can hold several semicolon-separated values, which would split into
            ' extra columns. Replacing ";" with " - " keeps them in one field, so "101;102"
            ' becomes "101 - 102".
            outpuRiga = outpuRiga & Replace(riga.Audio_pid, ";", " - ") & ";"
            outpuRiga = outpuRiga & Replace(riga.Audio_type, ";", " - ") & ";"
            outpuRiga = outpuRiga & Replace(riga.Audio_Lang, ";", " - ") & ";"
            outpuRiga = outpuRiga & riga.HD.ToString & ";"
            outpuRiga = outpuRiga & riga.criptato.ToString & ";"
            outpuRiga = outpuRiga & riga.dati.ToString & ";"
            outpuRiga = outpuRiga & riga.blocked.ToString & ";"
            outpuRiga = outpuRiga & riga.lock.ToString & ";"
            outpuRiga = outpuRiga & riga.newServ.ToString & ";"
            outpuRiga = outpuRiga & riga.radio.ToString & ";"
            outpuRiga = outpuRiga & riga.IPTV.ToString & ";"
            outpuRiga = outpuRiga & riga.skip.ToString & ";"
            outpuRiga = outpuRiga & riga.tunerA.ToString & ";"
            outpuRiga = outpuRiga & riga.tunerB.ToString & ";"
            outpuRiga = outpuRiga & riga.TV.ToString & ";"
            outpuRiga = outpuRiga & riga.bNoSDT.ToString & ";"
            outpuRiga = outpuRiga & riga.bNoPMT.ToString & ";"
            ' Every field, the last included, ends with a semicolon, matching the trailing
            ' separator on the header.
            outpuRiga = outpuRiga & riga.url.ToString & ";"

            'scivi
            myexporDati.WriteLine(outpuRiga)
        Next

        ' The writer must be closed to flush the buffered text to disk before the confirmation
        ' message says the export is done.
        myexporDati.Close()
        Dim msgMyMsgBox As New frmMessageBox("Display", 2, msg033)
        msgMyMsgBox.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmsListaCanali_Cerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_Cerca.Click
        ' Search and filter share the status strip. Showing item 6 hides item 7, and SearchRow is
        ' reset to 0 so a new search starts from the top.
        StatusStrip1.Items(6).Visible = True
        StatusStrip1.Items(7).Visible = False
        SearchRow = 0
    End Sub

    Private Sub cmsListaCanali_Filtro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaCanali_Filtro.Click
        ' The reverse of the search command: item 7 is shown and item 6 hidden, so only one of the
        ' two is visible at a time.
        StatusStrip1.Items(7).Visible = True
        StatusStrip1.Items(6).Visible = False

    End Sub

#End Region

#Region "Lista Preferiti - tools"

    Private Sub cmsListaPreferiti_InserisciMarker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaPreferiti_InserisciMarker.Click
        Dim intIdPreferiti As Integer = 0 'variabile che contiene l'id della riga precedente
        Dim intPosRIga As Integer
        ' A marker is placed relative to a single favourites row, so the command does nothing
        ' unless exactly one row is selected.
        If olvListaPreferiti.SelectedObjects.Count <> 1 Then Exit Sub
        Dim WrigaPreferiti, WrigaBouquet As IList
        Dim myinput As New frmInputBox
        Dim myIdPreferiti As Integer
        Dim wNuovoMarker As ListaPreferiti
        'definisco la variabile del id preferiti da cercare (IdPreferiti)
        myIdPreferiti = 0
        'Lancio il frmInputBox per il nome del canale che sarà visto solo in windows.
        myinput.Text = msg012
        myinput.ShowDialog()
        ' An empty Tag means the name prompt returned nothing, so no marker is built.
        If myinput.Tag = Nothing Then Exit Sub
        'carico la riga preferiti selezionata, mi servirà per trovare l'id precedente


        WrigaPreferiti = olvListaPreferiti.SelectedObjects
        'Se è inserimento preferiti su canale o marker nella prima posizione: Trovo l'Id della rigaprecedente in preferiti (intIdPreferiti).
        If WrigaPreferiti.Count = 0 Then
            intIdPreferiti = 0
        Else
            ' The IDPreferiti of the selected row fixes where the marker goes in
            ' tb_ListaPreferiti.
            intIdPreferiti = WrigaPreferiti(0).idpreferiti
        End If

        WrigaBouquet = olvListaBouquet.SelectedObjects

        'carivo la riga marker
        wNuovoMarker = New ListaPreferiti
        ' idChannel, NomeSatellite and SID are all set to -1, and these values mark the row as a
        ' named marker rather than a real channel.
        wNuovoMarker.idChannel = -1
        ' The marker takes its bouquet type, name and id from the first selected bouquet, so it
        ' belongs to the bouquet currently shown.
        wNuovoMarker.TypeBouquet = WrigaBouquet(0).typeBouquet
        wNuovoMarker.BouquetName = WrigaBouquet(0).BouquetName
        wNuovoMarker.NomeSatellite = -1
        wNuovoMarker.SID = -1
        wNuovoMarker.CanaleName = myinput.Tag
        wNuovoMarker.IDBouquet = WrigaBouquet(0).idBouquet
        ' The new IDPreferiti is one above the current maximum, so it cannot clash with an
        ' existing row; a maximum of 57 gives 58.
        wNuovoMarker.IDPreferiti = (From c In tb_ListaPreferiti
                                   Select c.IDPreferiti).Max + 1

        'trovo L'idPreferiti che precede il nuovo marker per poterlo inserire alla giusta posizione.
        myIdPreferiti = intIdPreferiti

        ' FindLastIndex returns the position of the last row carrying the selected IDPreferiti.
        ' Insert at that index puts the marker there and shifts that row down by one.
        intPosRIga = tb_ListaPreferiti.FindLastIndex(Function(x) x.idpreferiti = myIdPreferiti)
        'Inserimento del nuovo marker nella tabella
        tb_ListaPreferiti.Insert(intPosRIga, wNuovoMarker)
        ' The current favourites position is saved in pos_ListaPreferiti before the bouquet index
        ' is reassigned, so the favourites view can go back to the same spot.
        pos_ListaPreferiti = olvListaPreferiti.SelectedIndex
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
    End Sub

    Private Sub cmsListaPreferiti_ModificaMarker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaPreferiti_ModificaMarker.Click
        Dim myIdPreferiti As Integer
        Dim wRigaPreferiti As IList
        Dim intPosRIga As Integer
        ' At least one row must be selected. Only the first selected row is edited, even when
        ' several are selected.
        If olvListaPreferiti.SelectedObjects.Count = 0 Then Exit Sub
        Dim myinput As New frmInputBox

        wRigaPreferiti = olvListaPreferiti.SelectedObjects
        'definisco la variabile del id preferiti da cercare (IdPreferiti)
        myIdPreferiti = 0
        'Lancio il frmInputBox per il nome del canale che sarà visto solo in windows.
        myinput.Text = msg013
        ' The prompt is pre-filled with the row's current name, so the user edits it rather than
        ' typing it again.
        myinput.txtInput.Text = wRigaPreferiti(0).NomeCanale

        myinput.ShowDialog()
        If myinput.Tag = Nothing Then Exit Sub
        myIdPreferiti = wRigaPreferiti(0).idpreferiti

        ' The row is found again in tb_ListaPreferiti by IDPreferiti, and the new name goes into
        ' the stored list entry.
        intPosRIga = tb_ListaPreferiti.FindIndex(Function(y) y.idpreferiti = myIdPreferiti)
        tb_ListaPreferiti.Item(intPosRIga).CanaleName = myinput.Tag

        pos_ListaPreferiti = olvListaPreferiti.SelectedIndex
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
    End Sub

    Private Sub cmsListaPreferiti_CancellaPreferiti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaPreferiti_CancellaPreferiti.Click
        Dim wRigaPreferiti As IList
        Dim intPosRIga As Integer
        Dim myIdPreferiti As Integer = 0
        Dim myMsgBox As New frmMessageBox("Input", 2, msg014)

        myMsgBox.ShowDialog()
        ' Favourites are removed only after the user confirms.
        If myMsgBox.Risposta = False Then Exit Sub
        wRigaPreferiti = olvListaPreferiti.SelectedObjects

        For Each x In wRigaPreferiti
            myIdPreferiti = x.idpreferiti
            ' The index is looked up again for each id rather than kept. Each RemoveAt shifts the
            ' later rows up, so a stored position would point at the wrong row after the first
            ' removal.
            intPosRIga = tb_ListaPreferiti.FindIndex(Function(y) y.idpreferiti = myIdPreferiti)
            tb_ListaPreferiti.RemoveAt(intPosRIga)
        Next

        ' As in the other favourites commands, the position is recorded and the bouquet selection
        ' reapplied after the list has changed.
        pos_ListaPreferiti = olvListaPreferiti.SelectedIndex
        olvListaBouquet.SelectedIndex = pos_ListaBouquet
    End Sub

    Private Sub cmsListaPreferiti_Copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListaPreferiti_Copia.Click
        ' buffer_riga holds the selected favourites rows for a later paste.
        buffer_riga = olvListaPreferiti.SelectedObjects
        ' The three flags mark the buffer as copied, not cut, and enable pasting. The Incolla menu
        ' item is enabled to match.
        flag_canali_pref_Taglia = False
        flag_canali_pref_copia = True
        flag_canali_pref_Incolla = True
        cmsListaPreferiti_Incolla.Enabled = True
    End Sub

#End Region

End Class
