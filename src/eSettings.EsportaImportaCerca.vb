' Saves the selected bouquets to a pipe-separated text file, loads such files back into the lists,
' and drives the search and filter bar over the channel list. Export writes a header line, then
' one line per favourite of each selected bouquet. When the favourite refers to a channel, the
' line also carries the channel's fields and its satellite's LNB settings. Import checks that
' header, then replays each line into tb_ListaCanaliGenerali, tb_ListaSatelliti and
' tb_ListaPreferiti, reusing matching channels and satellite entries and giving new rows IDs above
' the current maxima. The search handlers share the SearchRow field, so each Down or Up click
' continues from the row the previous click selected.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Web
Imports System.Threading
Imports System.Media
Imports BrightIdeasSoftware

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes fields 0–9 for the favourite, 10–70 for the channel and 71–77 for the LNB settings.
    ''' cmsListaBouquet_Importa_Click reads this layout by fixed index, so any field added, removed
    ''' or moved here must be changed there too.
    ''' </summary>
    Private Sub cmsListaBouquet_Esporta_Click(sender As Object, e As System.EventArgs) Handles cmsListaBouquet_Esporta.Click
        Dim dialogo = New SaveFileDialog()

        dialogo.Filter = "eSettings+ import/export (*.dsc) |*.dsc;"

        ' Cancelling leaves before any file is opened or the cursor is changed.
        If dialogo.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim _filename As String = dialogo.FileName
        dialogo.Dispose()

        ' Processes pending messages so the form repaints where the dialog was before the loop
        ' below holds the UI thread.
        Application.DoEvents()

        Me.Cursor = Cursors.WaitCursor

        ' The append argument is False, so an existing file with that name is overwritten, not
        ' extended.
        Dim _stream As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(_filename, False)
        ' The import compares its first line, up to any ";", with this exact text and rejects the
        ' file if they differ.
        _stream.WriteLine("eSettings+ - bouquet export")
        Try
            ' All lines of one bouquet are written one after another. The import depends on this,
            ' because it starts a new bouquet whenever field 0 changes from one line to the next.
            For Each vsource As Object In olvListaBouquet.SelectedObjects

                ' vsource is typed Object, so idbouquet here and idBouquet below are late-bound,
                ' resolved at run time and matched without regard to case.
                Dim bouquetId = vsource.idbouquet

                ' Bouquet header and marker rows (idChannel -1) have no channel and are written with
                ' their favourite fields only; a favourite whose channel is missing is left out.
                Dim KekoList = From tb_pref In tb_ListaPreferiti _
                               Where tb_pref.IDBouquet = bouquetId _
                               Group Join tb_channel In tb_ListaCanaliGenerali On tb_pref.idChannel Equals tb_channel.id Into tb_ChanGroup = Group _
                               Distinct _
                               From tb_chan In tb_ChanGroup.DefaultIfEmpty() Where tb_chan IsNot Nothing OrElse tb_pref.idChannel = -1


                Dim sTmp As String = ""

                For Each rowInfo In KekoList

                    If rowInfo.tb_pref.IDBouquet <> vsource.idBouquet Then Continue For

                    ' Every field is followed by "|", so each line ends with one and splitting it
                    ' yields an extra empty last element: 11 parts for a marker row, 79 for a
                    ' channel row. The name fields have "|" turned into spaces because "|" is the
                    ' separator.
                    sTmp = rowInfo.tb_pref.IDBouquet.ToString & "|"
                    sTmp &= rowInfo.tb_pref.IDPreferiti.ToString & "|"
                    sTmp &= rowInfo.tb_pref.idChannel.ToString & "|"
                    sTmp &= rowInfo.tb_pref.satPos.ToString & "|"
                    sTmp &= Replace(rowInfo.tb_pref.NomeSatellite, "|", " ") & "|"
                    sTmp &= Replace(rowInfo.tb_pref.BouquetName, "|", " ") & "|"
                    sTmp &= Replace(rowInfo.tb_pref.CanaleName, "|", " ") & "|"
                    sTmp &= rowInfo.tb_pref.TypeBouquet.ToString & "|"
                    sTmp &= rowInfo.tb_pref.SID.ToString & "|"
                    sTmp &= rowInfo.tb_pref.FavoriteType.ToString & "|"

                    ' Only rows that refer to a channel get the channel and LNB fields. The import
                    ' tests the same field 2 for -1 to decide whether to read them.
                    If rowInfo.tb_pref.idChannel <> -1 Then
                        ' The LNB settings come from the first satellite whose trimmed name equals the
                        ' favourite's satellite name, or are a new satellite's defaults when none does.
                        Dim X As ListaSatelliti = If(tb_ListaSatelliti.Find(Function(p) Trim(p.SatName) = Trim(rowInfo.tb_pref.NomeSatellite)), New ListaSatelliti)
                        ' The channel ID becomes field 10. The import does not read it back; it
                        ' replaces field 2 with a local ID instead.
                        sTmp &= rowInfo.tb_chan.id.ToString & "|"
                        sTmp &= rowInfo.tb_chan.typeCanale.ToString & "|"
                        sTmp &= rowInfo.tb_chan.NameSpaces & "|"
                        sTmp &= Replace(rowInfo.tb_chan.NomeCanale, "|", " ") & "|"
                        sTmp &= Replace(rowInfo.tb_chan.Provider, "|", " ") & "|"
                        sTmp &= Replace(rowInfo.tb_chan.NomeSatellite, "|", " ") & "|"
                        sTmp &= rowInfo.tb_chan.TID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.NID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.SID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.frequency.ToString & "|"
                        sTmp &= rowInfo.tb_chan.SymRate.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Polarization & "|"
                        sTmp &= rowInfo.tb_chan.FEC & "|"
                        ' This channel position becomes field 23, which the import stores on a new
                        ' satellite entry. For matching it uses the favourite's position in field
                        ' 3.
                        sTmp &= rowInfo.tb_chan.satPos.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Inversion & "|"
                        sTmp &= rowInfo.tb_chan.StandardTrasm & "|"
                        sTmp &= rowInfo.tb_chan.TrasponderFlag.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Modulation & "|"
                        sTmp &= rowInfo.tb_chan.RollOff & "|"
                        sTmp &= rowInfo.tb_chan.pilot & "|"
                        sTmp &= rowInfo.tb_chan.BandWidth & "|"
                        sTmp &= rowInfo.tb_chan.CodeRateHP & "|"
                        sTmp &= rowInfo.tb_chan.CodeRateLP & "|"
                        sTmp &= rowInfo.tb_chan.TrasmissionMode & "|"
                        sTmp &= rowInfo.tb_chan.GuardInterval & "|"
                        sTmp &= rowInfo.tb_chan.HierarchyInformation & "|"
                        sTmp &= rowInfo.tb_chan.MODD.ToString & "|"
                        sTmp &= rowInfo.tb_chan.TpFTAflag & "|"
                        sTmp &= rowInfo.tb_chan.VPID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.PCRPID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.AC3PID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.PMTPID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.VType & "|"
                        sTmp &= rowInfo.tb_chan.AudioChannel.ToString & "|"
                        sTmp &= rowInfo.tb_chan.AC3Delay.ToString & "|"
                        sTmp &= rowInfo.tb_chan.PCMDelay.ToString & "|"
                        sTmp &= rowInfo.tb_chan.SubtitlePID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.TeletextPID.ToString & "|"
                        sTmp &= rowInfo.tb_chan.SFlags.ToString & "|"
                        sTmp &= rowInfo.tb_chan.ServiceNumber.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Servicetype.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Genere & "|"
                        sTmp &= rowInfo.tb_chan.Audio_num.ToString & "|"
                        sTmp &= rowInfo.tb_chan.Audio_pid & "|"
                        sTmp &= rowInfo.tb_chan.Audio_type & "|"
                        sTmp &= rowInfo.tb_chan.Audio_Lang & "|"
                        sTmp &= rowInfo.tb_chan.HD.ToString & "|"
                        sTmp &= rowInfo.tb_chan.criptato.ToString & "|"
                        sTmp &= rowInfo.tb_chan.dati.ToString & "|"
                        sTmp &= rowInfo.tb_chan.blocked.ToString & "|"
                        sTmp &= rowInfo.tb_chan.lock.ToString & "|"
                        sTmp &= rowInfo.tb_chan.newServ.ToString & "|"
                        sTmp &= rowInfo.tb_chan.radio.ToString & "|"
                        sTmp &= rowInfo.tb_chan.IPTV.ToString & "|"
                        sTmp &= rowInfo.tb_chan.skip.ToString & "|"
                        sTmp &= rowInfo.tb_chan.tunerA.ToString & "|"
                        sTmp &= rowInfo.tb_chan.tunerB.ToString & "|"
                        sTmp &= rowInfo.tb_chan.TV.ToString & "|"
                        sTmp &= rowInfo.tb_chan.bNoSDT.ToString & "|"
                        sTmp &= rowInfo.tb_chan.bNoPMT.ToString & "|"
                        sTmp &= rowInfo.tb_chan.url.ToString & "|"

                        ' The LNB settings become fields 71–77. The import reads them only when it
                        ' creates a new satellite entry.
                        sTmp &= X.lnb_power.ToString & "|"
                        sTmp &= X.lnb_type & "|"
                        sTmp &= X.toneburst.ToString & "|"
                        sTmp &= X.k22.ToString & "|"
                        sTmp &= X.v12.ToString & "|"
                        sTmp &= X.lnb_low.ToString & "|"
                        sTmp &= X.lnb_high.ToString & "|"
                    End If

                    _stream.WriteLine(sTmp)
                Next

            Next
        Finally
            ' The cursor is restored and the file closed even if a late-bound member access fails
            ' partway, leaving a partly written file; the exception then skips the message below.
            Me.Cursor = Cursors.Default

            _stream.Close()
            _stream.Dispose()
        End Try

        ' Reached only when every selected bouquet was written without an exception.
        Dim frmMsg As New frmMessageBox("Display", 2, msg033)
        frmMsg.ShowDialog()
        frmMsg.Dispose()

    End Sub

    ''' <summary>
    ''' Each line of the file adds one favourite, and channel lines may also add a channel and a
    ''' satellite entry. Exported channel and bouquet IDs are replaced by local ones, so the
    ''' imported data never overwrites existing rows.
    ''' </summary>
    Private Sub cmsListaBouquet_Importa_Click(sender As Object, e As System.EventArgs) Handles cmsListaBouquet_Importa.Click
        Dim dialogo As New OpenFileDialog()

        dialogo.Filter = "eSettings+ import/export (*.dsc) |*.dsc;"

        If dialogo.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Application.DoEvents()

        Dim _filename As String = dialogo.FileName
        Dim _stream As StreamReader = My.Computer.FileSystem.OpenTextFileReader(_filename)
        ' Only the piece before the first ";" is compared, so any text after a ";" on the header
        ' line is ignored.
        Dim intestazione As String() = Split(_stream.ReadLine, ";")
        ' On a mismatch nothing has been added to any list yet.
        If intestazione(0) <> "eSettings+ - bouquet export" Then
            _stream.Close()
            Dim frmMsg As New frmMessageBox("Display", 5, msg034)
            frmMsg.ShowDialog()

            Exit Sub
        End If

        ' These counters hold the next free ID for each list. Each starts at 0 when its list is
        ' empty, otherwise one above the largest ID, e.g. channel IDs up to 41 give 42.
        Dim idChanGen As Integer = 0
        Dim idPrefer As Integer = 0
        Dim idBouque As Integer = 0
        Dim idSatellit As Integer = 0

        ' -1 makes the first data line start a new bouquet.
        Dim tmpBouq As Integer = -1

        Dim SatPostmp As Integer = 0
        Dim TIDtmp As Integer = 0
        Dim SIDtmp As Integer = 0
        Dim NIDtmp As Integer = 0

        If tb_ListaCanaliGenerali.Count > 0 Then
            idChanGen = (From id In tb_ListaCanaliGenerali Select id.id).Max + 1
        End If
        If tb_ListaPreferiti.Count > 0 Then
            idPrefer = (From id In tb_ListaPreferiti Select id.IDPreferiti).Max + 1
        End If
        If tb_ListaPreferiti.Count > 0 Then
            idBouque = (From id In tb_ListaPreferiti Select id.IDBouquet).Max + 0
        End If
        If tb_ListaSatelliti.Count > 0 Then
            idSatellit = (From id In tb_ListaSatelliti Select id.id).Max + 1
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try
            While Not _stream.EndOfStream

                Dim _Parts() As String = Split(_stream.ReadLine, "|")

                ' A line with fewer than three parts ends the whole import rather than being
                ' skipped; rows added from earlier lines stay.
                If _Parts.Length() < 3 Then Exit While

                ' Field 2 is converted implicitly for this comparison. Rows with -1 are header or
                ' marker rows: they skip the channel and satellite steps and keep -1 as their
                ' channel ID.
                If _Parts(2) <> -1 Then

                    ' Fields are converted to Integer implicitly, so a non-numeric value throws.
                    ' The Finally below still closes the file, but rows already added stay in the
                    ' lists.
                    SatPostmp = _Parts(3)
                    TIDtmp = _Parts(16)
                    SIDtmp = _Parts(18)
                    NIDtmp = _Parts(17)

                    ' An existing channel is recognised only by position (the favourite's field
                    ' 3), TID, NID and SID; names and tuning fields are not compared.
                    Dim idpos As Integer = tb_ListaCanaliGenerali.FindIndex(Function(p) p.satPos = SatPostmp AndAlso p.TID = TIDtmp AndAlso p.NID = NIDtmp AndAlso p.SID = SIDtmp)

                    ' An unknown channel is added with the next free ID and fields 11–70 of the
                    ' line.
                    If idpos = -1 Then
                        Dim xT As New ListaCanali

                        xT.id = idChanGen
                        xT.typeCanale = _Parts(11)
                        xT.NameSpaces = _Parts(12)
                        xT.NomeCanale = _Parts(13)
                        xT.Provider = _Parts(14)
                        xT.NomeSatellite = _Parts(15)
                        xT.TID = _Parts(16)
                        xT.NID = _Parts(17)
                        xT.SID = _Parts(18)
                        xT.frequency = _Parts(19)
                        xT.SymRate = _Parts(20)
                        xT.Polarization = _Parts(21)
                        xT.FEC = _Parts(22)
                        xT.satPos = _Parts(23)
                        xT.Inversion = _Parts(24)
                        xT.StandardTrasm = _Parts(25)
                        xT.TrasponderFlag = _Parts(26)
                        xT.Modulation = _Parts(27)
                        xT.RollOff = _Parts(28)
                        xT.pilot = _Parts(29)
                        xT.BandWidth = _Parts(30)
                        xT.CodeRateHP = _Parts(31)
                        xT.CodeRateLP = _Parts(32)
                        xT.TrasmissionMode = _Parts(33)
                        xT.GuardInterval = _Parts(34)
                        xT.HierarchyInformation = _Parts(35)
                        xT.MODD = _Parts(36)
                        xT.TpFTAflag = _Parts(37)
                        xT.VPID = _Parts(38)
                        xT.PCRPID = _Parts(39)
                        xT.AC3PID = _Parts(40)
                        xT.PMTPID = _Parts(41)
                        xT.VType = _Parts(42)
                        xT.AudioChannel = _Parts(43)
                        xT.AC3Delay = _Parts(44)
                        xT.PCMDelay = _Parts(45)
                        xT.SubtitlePID = _Parts(46)
                        xT.TeletextPID = _Parts(47)
                        xT.SFlags = _Parts(48)
                        xT.ServiceNumber = _Parts(49)
                        xT.Servicetype = _Parts(50)
                        xT.Genere = _Parts(51)
                        xT.Audio_num = _Parts(52)
                        xT.Audio_pid = _Parts(53)
                        xT.Audio_type = _Parts(54)
                        xT.Audio_Lang = _Parts(55)
                        xT.HD = _Parts(56)
                        xT.criptato = _Parts(57)
                        xT.dati = _Parts(58)
                        xT.blocked = _Parts(59)
                        xT.lock = _Parts(60)
                        xT.newServ = _Parts(61)
                        xT.radio = _Parts(62)
                        xT.IPTV = _Parts(63)
                        xT.skip = _Parts(64)
                        xT.tunerA = _Parts(65)
                        xT.tunerB = _Parts(66)
                        xT.TV = _Parts(67)
                        xT.bNoSDT = _Parts(68)
                        xT.bNoPMT = _Parts(69)
                        xT.url = _Parts(70)
                        tb_ListaCanaliGenerali.Add(xT)

                        ' Field 2 is rewritten so the favourite built below points at the local
                        ' channel. For example, exported channel 7 with idChanGen 42 becomes 42,
                        ' and the next new channel gets 43.
                        _Parts(2) = idChanGen

                        idChanGen += 1

                    Else
                        ' For a matched channel the favourite points at the existing channel's ID
                        ' instead.
                        _Parts(2) = tb_ListaCanaliGenerali.Item(idpos).id
                    End If

                    SatPostmp = _Parts(3)
                    TIDtmp = _Parts(16)
                    NIDtmp = _Parts(17)
                    Dim tx As String = ""
                    ' A satellite entry already at this position supplies the name. Otherwise the
                    ' channel's satellite name from field 15 is used, so new entries at a known
                    ' position share its name.
                    Dim idsat As Integer = tb_ListaSatelliti.FindIndex(Function(p) p.position = SatPostmp)

                    If idsat = -1 Then

                        tx = _Parts(15)

                    Else
                        ' This cannot return Nothing, because FindIndex above found an entry with
                        ' the same condition.
                        tx = tb_ListaSatelliti.FirstOrDefault(Function(s) s.position = SatPostmp).SatName
                    End If

                    ' Satellite entries are matched by position, TID and NID, so there is one per
                    ' transponder. An existing entry is left unchanged, including its LNB
                    ' settings.
                    Dim idpostmp As Integer = tb_ListaSatelliti.FindIndex(Function(p) p.position = SatPostmp AndAlso p.TID = TIDtmp AndAlso p.NID = NIDtmp)

                    If idpostmp = -1 Then
                        ' A new entry takes its tuning data from the channel fields and its LNB
                        ' settings from fields 71–77.
                        Dim xT As New ListaSatelliti
                        xT.id = idSatellit
                        xT.SatName = tx
                        xT.flags = 0
                        ' The position comes from field 23, the channel's position, while the
                        ' matching above used field 3.
                        xT.position = _Parts(23)
                        xT.frequency = _Parts(19)
                        xT.symbol_rate = _Parts(20)
                        xT.polarization = _Parts(21)
                        xT.fec_inner = _Parts(22)
                        xT.inversion = _Parts(24)
                        xT.modulation = _Parts(27)
                        xT.system = _Parts(25)
                        xT.pilot = _Parts(29)
                        xT.rolloff = _Parts(28)

                        xT.lnb_power = _Parts(71)
                        xT.lnb_type = _Parts(72)
                        xT.toneburst = _Parts(73)
                        xT.k22 = _Parts(74)
                        xT.v12 = _Parts(75)
                        xT.lnb_low = _Parts(76)
                        xT.lnb_high = _Parts(77)
                        xT.TID = _Parts(16)
                        xT.NID = _Parts(17)

                        xT.BandWidth = _Parts(30)
                        xT.CodeRateHP = _Parts(31)
                        xT.CodeRateLP = _Parts(32)
                        xT.TrasmissionMode = _Parts(33)
                        xT.GuardInterval = _Parts(34)
                        xT.HierarchyInformation = _Parts(35)
                        xT.MODD = _Parts(36)
                        xT.TpFTAflag = _Parts(37)

                        tb_ListaSatelliti.Add(xT)

                        idSatellit += 1
                    End If

                End If

                ' Field 0 is the exported bouquet ID, and each change gives a new local ID. With
                ' an existing maximum of 5, rows with 12, 12, 30 get 6, 6, 7. Two separate runs of
                ' the same exported ID would become two bouquets.
                If _Parts(0) <> tmpBouq Then
                    idBouque += 1
                    tmpBouq = _Parts(0)
                End If

                ' Every line, marker or channel, adds one favourite with the next IDPreferiti.
                Dim _tmpPref As New ListaPreferiti

                _tmpPref.IDBouquet = idBouque
                _tmpPref.IDPreferiti = idPrefer
                ' By now field 2 holds the local channel ID, or -1 for a marker row.
                _tmpPref.idChannel = _Parts(2)
                _tmpPref.satPos = _Parts(3)
                _tmpPref.NomeSatellite = _Parts(4)
                _tmpPref.BouquetName = _Parts(5)
                _tmpPref.CanaleName = _Parts(6)
                _tmpPref.TypeBouquet = _Parts(7)
                _tmpPref.SID = _Parts(8)
                _tmpPref.FavoriteType = _Parts(9)

                tb_ListaPreferiti.Add(_tmpPref)

                idPrefer += 1

            End While
        Finally
            ' Runs even when a line fails to convert; the message and CaricaGrigliaCanali below
            ' then do not run.
            _stream.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        Dim frmMsg2 As New frmMessageBox("Display", 2, msg036)
        frmMsg2.ShowDialog()
        frmMsg2.Dispose()

        ' Called only after all lines have been added to the lists.
        CaricaGrigliaCanali()

    End Sub

    Private Sub tsCerca_Chiudi_Click(sender As Object, e As System.EventArgs) Handles tsCerca_Chiudi.Click
        ' Only hides the search bar. The search text and SearchRow remain, so a later search
        ' continues from the same row.
        StatusStrip1.Items(6).Visible = False
    End Sub

    Private Sub tsFiltro_Chiudi_Click(sender As Object, e As System.EventArgs) Handles tsFiltro_Chiudi.Click
        ' Hides the filter bar and clears its text.
        StatusStrip1.Items(7).Visible = False

        tsFiltro_Testo.Text = ""
        ' Clearing the filter TimedFilter set shows all rows again.
        OlvListaCanali.AdditionalFilter = Nothing
    End Sub

    Private Sub tsCerca_CercaGIU_Click(sender As Object, e As System.EventArgs) Handles tsCerca_CercaGIU.Click
        OlvListaCanali.Focus()

        ' Moves one row forward unless already on the last row. With 10 rows, SearchRow 4 becomes
        ' 5 and the search starts there, while 9 stays 9.
        If SearchRow < OlvListaCanali.Items.Count - 1 Then SearchRow = SearchRow + 1
        ' A SearchRow beyond the item count makes the click do nothing.
        If SearchRow > OlvListaCanali.Items.Count Then
            Exit Sub
        End If

        OlvListaCanali.PrimarySortColumn = OlvListaCanali.GetColumn(0)

        ' Returns the first matching row from SearchRow in the given direction, or -1 when none
        ' matches. In that case the selection is unchanged and SearchRow keeps its advanced value.
        Dim Riga As Integer = OlvListaCanali.FindMatchingRow(tsCerca_Testo.Text, SearchRow, SearchDirectionHint.Down)
        If Riga = -1 Then
            Exit Sub
        End If

        OlvListaCanali.SelectedIndex = Riga
        OlvListaCanali.Items(Riga).EnsureVisible()

        ' Storing the found row makes the next click start one row past it, so repeated clicks
        ' step through the matches.
        SearchRow = Riga
    End Sub

    Private Sub tsCerca_cercaSU_Click(sender As Object, e As System.EventArgs) Handles tsCerca_cercaSU.Click
        OlvListaCanali.Focus()

        If SearchRow > OlvListaCanali.Items.Count Then
            Exit Sub
        End If

        ' Steps back one row but never below 0. At row 0 the upward search starts at row 0 itself.
        If SearchRow > 0 Then SearchRow = SearchRow - 1

        OlvListaCanali.PrimarySortColumn = OlvListaCanali.GetColumn(0)

        Dim Riga As Integer = OlvListaCanali.FindMatchingRow(tsCerca_Testo.Text, SearchRow, SearchDirectionHint.Up)
        If Riga = -1 Then
            Exit Sub
        End If

        OlvListaCanali.SelectedIndex = Riga
        OlvListaCanali.Items(Riga).EnsureVisible()

        SearchRow = Riga
    End Sub

    Private Sub tsFiltro_Filtro_Click(sender As Object, e As System.EventArgs) Handles tsFiltro_Filtro.Click
        ' The typed text becomes the channel list's filter through TimedFilter.
        ' tsFiltro_Chiudi_Click removes it again.
        TimedFilter(OlvListaCanali, tsFiltro_Testo.Text, 2)
    End Sub

End Class
