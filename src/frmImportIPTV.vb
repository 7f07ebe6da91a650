''' <summary>
''' Lets the user pick an M3U playlist, parses it into name/URL pairs held in tb_riga_canaleIPTV,
''' shows them as checkable rows in the list view, and appends the checked ones to
''' tb_ListaCanaliGenerali as IPTV TV channels. Loading a file must come first: Apply starts
''' disabled and is enabled only by the list's check handler. Applying also ensures one satellite
''' entry with position 9999 exists, matching the satPos given to every imported channel, then
''' closes the form.
''' </summary>
Public Class frmImportIPTV
    ''' <summary>
    ''' Parsed playlist entries; rebuilt on each file load and bound to the list view, so the list's
    ''' checked objects are these instances.
    ''' </summary>
    Dim tb_riga_canaleIPTV As New List(Of canaleIPTV)

    Private Sub frmImportIPTV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btDownload.Enabled = True
        btApplica.Enabled = False
        cmsSelezionaElementi.Enabled = False
        cmsDeselezionaElementi.Enabled = False
    End Sub

    Private Sub btDownload_Click(sender As Object, e As EventArgs) Handles btDownload.Click
        Dim nomeChannelSplit As String = ""
        Dim urlChannelSplit As String = ""

        OpenFileDialog1.InitialDirectory = "c:\\"
        OpenFileDialog1.Filter = "iptv files (*.m3u)|*.m3u"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()

        ' FileName was blanked before ShowDialog, so an empty value means the dialog was cancelled
        ' and the current list is kept.
        If OpenFileDialog1.FileName = "" Then Exit Sub

        ' Cleared only after a file is chosen, so a new playlist replaces the previous entries
        ' instead of adding to them.
        tb_riga_canaleIPTV.Clear()

        Try
            Cursor = Cursors.WaitCursor

            Dim fileName As String = OpenFileDialog1.FileName

            Dim fileContent As String = System.IO.File.ReadAllText(fileName)
            ' Splitting on the tag puts any text before the first entry, such as the playlist
            ' header, into element 0.
            Dim strcanali() As String = Split(fileContent, "#EXTINF:")

            For i As Integer = 0 To strcanali.Length - 1
                ' Element 0 holds the attributes before the first comma and element 1 all the rest,
                ' commas included; chunks without a comma, such as a header-only first chunk, are
                ' skipped.
                Dim canale() As String = Split(strcanali(i), ",", 2)

                If canale.Length > 1 Then
                    ' A CRLF or a bare LF line break separates title from address; element 0 is the
                    ' title and element 1 the stream URL.
                    Dim nomeCanaleIPTV() As String = Trim(canale(1)).Split({vbCrLf, vbLf}, StringSplitOptions.None)
                    ' Only the piece after the first colon is kept as the name: "UK: BBC One"
                    ' gives "BBC One", while "A:B:C" gives "B" because Split here has no limit.
                    Dim nomeChannel() As String = Split(Trim(nomeCanaleIPTV(0)), ":")
                    If nomeChannel.Length > 1 Then
                        nomeChannelSplit = Trim(nomeChannel(1))
                    Else
                        nomeChannelSplit = Trim(nomeChannel(0))
                    End If

                    ' An entry whose title has no following line gets an empty URL rather than
                    ' being dropped.
                    If nomeCanaleIPTV.Length > 1 Then
                        urlChannelSplit = Trim(nomeCanaleIPTV(1))
                    Else
                        urlChannelSplit = ""
                    End If

                    Dim nuovoCanaleIPTV As New canaleIPTV
                    nuovoCanaleIPTV.nomeCanaleIPTV = nomeChannelSplit
                    nuovoCanaleIPTV.URLCanaleIPTV = urlChannelSplit
                    tb_riga_canaleIPTV.Add(nuovoCanaleIPTV)
                End If
            Next

            With olvListaCanaliIPTV
                .FullRowSelect = True
                .UseCustomSelectionColors = True
                .HideSelection = False
                .ShowItemToolTips = True
                .ShowImagesOnSubItems = True
                .ShowGroups = False
                .UseFiltering = True
                .HeaderWordWrap = True
                .DragSource = New BrightIdeasSoftware.SimpleDragSource
                .HighlightBackgroundColor = Color.FromArgb(180, 230, 255)
                .HighlightForegroundColor = Color.Black
                .UnfocusedHighlightBackgroundColor = Color.FromArgb(180, 230, 255)
                .UnfocusedHighlightForegroundColor = Color.Black
                .CheckBoxes = True
                OlvNomeIPTV.HeaderCheckBox = False
                ' Binding happens only after parsing succeeds, so a read or parse exception leaves
                ' the previous rows on screen.
                .SetObjects(tb_riga_canaleIPTV)
            End With

            cmsSelezionaElementi.Enabled = True
            cmsDeselezionaElementi.Enabled = True

            ' Apply waits for the ItemChecked handler, which turns it on once a row is checked.
            btApplica.Enabled = False

            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim msgbox As New frmMessageBox("Display", 2, msg034)
            msgbox.ShowDialog()
        End Try
    End Sub

    Private Sub btApplica_Click(sender As Object, e As EventArgs) Handles btApplica.Click
        If olvListaCanaliIPTV.CheckedObjects.Count = 0 Then
            Dim msgbox As New frmMessageBox("Display", 2, msg052)
            msgbox.ShowDialog()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor


        ' itm is typed as Object, so the property accesses below are late-bound and rely on VB's
        ' case-insensitive names (urlCanaleIPTV matches URLCanaleIPTV).
        For Each itm In olvListaCanaliIPTV.CheckedObjects
            Dim nuovoCanale As New ListaCanali

            If tb_ListaCanaliGenerali.Count = 0 Then
                nuovoCanale.id = 1
            Else
                ' Recomputed on every pass, so channels added in this loop count too: with a
                ' current max id of 7, three checked rows get 8, 9 and 10.
                nuovoCanale.id = tb_ListaCanaliGenerali.Select(Function(tb) tb.id).Max + 1
            End If

            nuovoCanale.url = itm.urlCanaleIPTV
            nuovoCanale.IPTV = True
            nuovoCanale.satPos = 9999

            ' SID numbering counts only IPTV entries and is re-queried each pass: with no IPTV
            ' channels yet, three imports get SIDs 1, 2 and 3.
            Dim sidIPTV = From tb In tb_ListaCanaliGenerali Where tb.IPTV Select tb.SID
            nuovoCanale.SID = If(sidIPTV.Count > 0, sidIPTV.Max + 1, 1)

            nuovoCanale.NameSpaces = "00000000"
            nuovoCanale.NomeSatellite = "IPTV"
            nuovoCanale.typeCanale = 0
            nuovoCanale.radio = False
            nuovoCanale.TV = True
            nuovoCanale.dati = False
            nuovoCanale.NomeCanale = itm.nomeCanaleIPTV
            nuovoCanale.Servicetype = &H1001

            tb_ListaCanaliGenerali.Add(nuovoCanale)
        Next

        ' The position check keeps a second import from creating another 9999 satellite entry.
        If olvListaCanaliIPTV.CheckedObjects.Count > 0 AndAlso (From tb1 In tb_ListaSatelliti Where tb1.position = 9999).Count = 0 Then
            Dim nuovoSat As New ListaSatelliti

            If tb_ListaSatelliti.Count = 0 Then
                nuovoSat.id = 1
            Else
                nuovoSat.id = tb_ListaSatelliti.Select(Function(tb) tb.id).Max + 1
            End If
            nuovoSat.SatName = "IPTV"
            nuovoSat.position = 9999

            tb_ListaSatelliti.Add(nuovoSat)
        End If

        Cursor = Cursors.Default

        btApplica.Enabled = False

        ' Both exit paths set Tag to "OFF" before closing.
        Me.Tag = "OFF"
        Me.Close()
    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Me.Tag = "OFF"
        Me.Close()
    End Sub

    Private Sub olvListaCanaliIPTV_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles olvListaCanaliIPTV.ItemChecked
        ' sender is Object, so CheckedIndices is late-bound; Apply is enabled only while at least
        ' one row is checked.
        If sender.CheckedIndices.Count > 0 Then
            btApplica.Enabled = True
        Else
            btApplica.Enabled = False
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it sets text on controls that must already exist.
        Call ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language chosen, the designer texts stay unchanged.
        If s_Lingua = "" Then Exit Sub

        Me.Text = CercaTraduzione("importiptv", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        btApplica.Text = CercaTraduzione("applica", s_Lingua)
        btDownload.Text = CercaTraduzione("download", s_Lingua)
        lblInfo.Text = CercaTraduzione("scaricaiptv", s_Lingua)
        cmsSelezionaElementi.Text = CercaTraduzione("selezionacanaliiptv", s_Lingua)
        cmsDeselezionaElementi.Text = CercaTraduzione("deselezionacanaliiptv", s_Lingua)
    End Sub

    Private Sub cmsSelezionaElementi_Click_1(sender As Object, e As EventArgs) Handles cmsSelezionaElementi.Click
        Cursor = Cursors.WaitCursor

        olvListaCanaliIPTV.CheckAll()

        Cursor = Cursors.Default
    End Sub

    Private Sub cmsDeselezionaElementi_Click_1(sender As Object, e As EventArgs) Handles cmsDeselezionaElementi.Click
        Cursor = Cursors.WaitCursor

        olvListaCanaliIPTV.UncheckAll()

        Cursor = Cursors.Default
    End Sub
End Class
