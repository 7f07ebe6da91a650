' Holds part of the main form, which sets up three ObjectListView lists (bouquets, channels and
' favourites) and shows channel details in tooltips. On load it reads the language, the
' channel-number flag and the active settings index from the eSettings+ key under the current
' user's registry, then runs the setup and data routines and configures drag and drop, colours and
' cell renderers. The channel list's tooltip handler searches tb_ListaPreferiti for the bouquets
' that hold a channel. CaricaGrigliaCanali refills the satellite and channel-type combo boxes and
' refreshes the bouquet list.
Imports System.IO
Imports BrightIdeasSoftware
Imports Microsoft.Win32

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmsListaBouquet_Inserisci_Radio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_ModificaMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1_Help_Info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Help_Aggiorna As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Help_Guida As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1_Help_NoteVersione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmsListaPreferiti_Blocca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_Blocca_Attiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_Blocca_Disattiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_Nascondi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_Nascondi_Attiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaPreferiti_Nascondi_Disattiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsListaCanali_ImportIPTV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tss_Tot_Canali_IPTV As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmsListaCanali_InputIPTV As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Builds a balloon tooltip for the first column only; other columns keep the default tooltip
    ''' because the handler returns before touching e.
    ''' </summary>
    Private Sub olv_CellToolTipShowing(ByVal sender As Object, ByVal e As ToolTipShowingEventArgs)
        Dim canale As ListaCanali
        If e.ColumnIndex <> 0 Then
            Return
        End If
        ' Get the text directly from the column by looking it up in the row data
        canale = OlvListaCanali.GetItem(e.RowIndex).RowObject
        e.Font = New Font("Microsoft Sans Serif", 14)
        e.Title = canale.NomeCanale
        e.IsBalloon = True
        e.StandardIcon = ToolTipControl.StandardIcons.Info
        e.Font = New Font("Microsoft Sans Serif", 9)
        ' Appending "" turns a Nothing satellite or provider name into an empty string before
        ' padding to 12 characters.
        e.Text = String.Format("Satellite : {0,-12}", canale.NomeSatellite & "") & vbLf
        e.Text &= String.Format("Provider : {0,-12}", canale.Provider & "") & vbLf & vbLf
        ' A satPos of 8888 shows only the frequency; any other position adds polarization, symbol
        ' rate and FEC on the same line.
        If canale.satPos = 8888 Then
            e.Text &= String.Format("freq:{0,-8}", canale.frequency) & vbLf & vbLf
        Else
            e.Text &= String.Format("freq:{0,-8}   pol:{1,-4} Sym:{2,-8}   FEC:{3,-8}", canale.frequency, canale.Polarization, canale.SymRate, canale.FEC) & vbLf & vbLf
        End If
        ' Each label is left-aligned in 10 characters and each value in 8, so the SID/TID/NID row
        ' and the PID row line up in columns.
        e.Text &= String.Format("{0,-10:D}{1,-8} {2,-10:D}{3,-8} {4,-10:D}{5,-8}", "SID:", canale.SID, "TID:", canale.TID, "NID:", canale.NID) & vbLf
        e.Text &= String.Format("{0,-10:D}{1,-8} {2,-10:D}{3,-8} {4,-10:D}{5,-8} {6,-10:D}{7,-8}", "vPID:", canale.VPID, "aPID:", canale.Audio_pid, "PCR:", canale.PCRPID, "PMT:", canale.PMTPID) & vbLf & vbLf

        ' A bouquet entry matches only when its service, channel id and satellite position all
        ' agree.
        Dim lista As IEnumerable(Of ListaPreferiti) = From pref In tb_ListaPreferiti Where (pref.SID = canale.SID) And (pref.idChannel = canale.id) And (pref.satPos = canale.satPos)

        ' No header is written when no bouquet holds the channel.
        If Not lista.Any() Then Return
        e.Text &= "Present in Bouquets : " & vbLf & "------------------------------------------------------------" & vbLf
        For Each dato As ListaPreferiti In lista
            ' A TypeBouquet of "0" is shown as TV; any other value, including an empty one, is
            ' shown as Radio.
            e.Text &= dato.BouquetName & " (" & If(dato.TypeBouquet <> "0", "Radio", "TV") & ")" & vbLf
        Next
        e.Text &= vbLf
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ritorna fase se non possibile inizializzare il registro per le configurazioni
        If Not InizializzaRegistro(regKey) Then
            MsgBox("Problema registro config")
            Exit Sub
        End If

        ' Mostra la versione dell'applicazione nel titolo
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString
        s_Lingua = regKey.GetValue("Lingua").ToString()
        ' The language file is looked for as <startup folder>\<language>.lng; if it is missing,
        ' "English" is written back to the registry and used for this session.
        If Not File.Exists(Application.StartupPath & "\" & s_Lingua & ".lng") Then
            Dim settingsR As RegistryKey = Registry.CurrentUser.CreateSubKey("eSettings+")
            settingsR.SetValue("Lingua", "English")
            settingsR.Close()
            s_Lingua = "English"
            MsgBox("Configuration problem - Set default language", MsgBoxStyle.Exclamation)
        End If
        ' The stored value goes through CBool, so a stored 0 turns channel numbering in favourites
        ' off and any other number turns it on.
        flag_numeri_canali_pref = CBool(regKey.GetValue("numerapreferiti"))

        Dim subk As RegistryKey
        ' The "Default" value names a subkey of eSettings+, and that subkey's "Settings" value
        ' becomes the current settings index.
        subk = Me.regKey.OpenSubKey(regKey.GetValue("Default").ToString())

        ' CByte throws an OverflowException if the stored value is outside 0 to 255.
        s_Setting_Corrente = CByte(subk.GetValue("Settings"))
        subk.Close()

        ' These calls run only after the language and settings index above are settled, including
        ' any fallback to English.
        ImpostaProxy()
        ImpostaLingua()
        InizializzaConnessioni(False)
        TotaliElencoCanali()
        InizializzaDati()

        Me.SuspendLayout()

        ' ToolStripControlHost wraps ordinary controls so tsCerca and tsFiltro can sit in the
        ' status strip next to its labels.
        Dim tsHost As New ToolStripControlHost(tsCerca)
        Dim tsFiltro_Host As New ToolStripControlHost(tsFiltro)

        ' Add the items to the ToolStrip.
        StatusStrip1.Items.Add(tsHost)
        StatusStrip1.Items.Add(tsFiltro_Host)
        ' Items are hidden by position, so adding, removing or reordering strip items changes
        ' which two are hidden.
        StatusStrip1.Items(6).Visible = False
        StatusStrip1.Items(7).Visible = False

        ' Olv_BouquetName
        olvListaBouquet.FullRowSelect = True ' Selezione Intera riga
        olvListaBouquet.IsSimpleDropSink = True
        olvListaBouquet.IsSimpleDragSource = True
        olvListaBouquet.UseCustomSelectionColors = True
        olvListaBouquet.DragSource = New SimpleDragSource
        Dim rearranger As New RearrangingDropSink()
        ' With CanDropOnItem off, a drop lands between rows and reorders them; AcceptExternal also
        ' takes rows dragged from the other lists.
        rearranger.CanDropOnItem = False
        rearranger.AcceptExternal = True
        rearranger.Billboard.BorderWidth = 1
        rearranger.Billboard.TextColor = Color.Black
        rearranger.Billboard.BackColor = Color.FromArgb(180, 230, 255)
        rearranger.Billboard.BorderColor = Color.Black
        olvListaBouquet.DropSink = rearranger

        olvListaBouquet.UseCustomSelectionColors = True 'Personalizzazione colore dell'elemento Selezionato
        olvListaBouquet.HighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        olvListaBouquet.HighlightForegroundColor = Color.Black

        olvListaBouquet.UnfocusedHighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        olvListaBouquet.UnfocusedHighlightForegroundColor = Color.Black
        olvListaBouquet.HideSelection = False  ' keep selection even if it doesn't have focus

        ' Layout is suspended while the three lists are configured, so the form is redrawn once at
        ' ResumeLayout.
        OlvBouquetName.ImageGetter = AddressOf OlvBouquetNameImageDelegate

        ' BF - Background color in the cell 
        Dim r2 As New FlagRenderer
        ' Each key is a separate bit, so a status that combines flags shows one image per set bit;
        ' a status of 17 (1 + 16) shows both "TV" and "lock".
        r2.Add(1, "TV")
        r2.Add(2, "radio")
        r2.Add(4, "vuoto")
        r2.Add(8, "HD")
        r2.Add(16, "lock")
        r2.Add(32, "skip")
        r2.Add(64, "dati")
        r2.Add(128, "tunerA")
        r2.Add(256, "tunerB")
        r2.Add(512, "criptato")

        ' OlvListaCanali
        OlvListaCanali.FullRowSelect = True ' Selezione Intera riga
        OlvListaCanali.UseCustomSelectionColors = True 'Personalizzazione colore dell'elemento Selezionato
        OlvListaCanali.HideSelection = False  ' keep selection even if it doesn't have focus
        OlvListaCanali.ShowItemToolTips = True
        OlvListaCanali.ShowImagesOnSubItems = True
        OlvListaCanali.ShowGroups = False
        OlvListaCanali.UseFiltering = True
        OlvListaCanali.HeaderWordWrap = True
        OlvListaCanali.DragSource = New SimpleDragSource
        OlvListaCanali.HighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        OlvListaCanali.HighlightForegroundColor = Color.Black

        OlvListaCanali.UnfocusedHighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        OlvListaCanali.UnfocusedHighlightForegroundColor = Color.Black

        OlvStatus.Renderer = r2
        ' The tooltip handler is attached here instead of through Handles, so it only fires after
        ' the form has loaded.
        AddHandler OlvListaCanali.CellToolTipShowing, AddressOf olv_CellToolTipShowing
        OlvFrequenza.AspectGetter = AddressOf olvFrequenzaDelegate
        OlvPosSat.AspectGetter = AddressOf olvPosSatDelegate
        OlvNomeCanale.ImageGetter = AddressOf olvTipoDelegate
        OlvStatus.AspectGetter = AddressOf olvStatusDelegate

        '-------------------------------------------------- olvListaPreferiti 
        ' Drag & Drop degli elementi nella lista
        Dim rearranger_Pref As New RearrangingDropSink()
        rearranger_Pref.CanDropOnItem = False
        ' Unlike the bouquet list, favourites also accept a drop on the empty area below the last
        ' row.
        rearranger_Pref.CanDropOnBackground = True
        rearranger_Pref.AcceptExternal = True
        rearranger_Pref.Billboard.BorderWidth = 1
        rearranger_Pref.Billboard.TextColor = Color.Black
        rearranger_Pref.Billboard.BackColor = Color.FromArgb(180, 230, 255)
        rearranger_Pref.Billboard.BorderColor = Color.Black

        olvListaPreferiti.FullRowSelect = True ' Selezione Intera riga
        olvListaPreferiti.IsSimpleDropSink = True
        olvListaPreferiti.IsSimpleDragSource = True
        olvListaPreferiti.UseCustomSelectionColors = True 'Personalizzazione colore dell'elemento Selezionato
        olvListaPreferiti.DragSource = New SimpleDragSource
        olvListaPreferiti.DropSink = rearranger_Pref

        olvListaPreferiti.HideSelection = False  ' keep selection even if it doesn't have focus
        olvListaPreferiti.HighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        olvListaPreferiti.HighlightForegroundColor = Color.Black

        olvListaPreferiti.UnfocusedHighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        olvListaPreferiti.UnfocusedHighlightForegroundColor = Color.Black

        ' The same flag renderer and status getter serve the channel list and the favourites list,
        ' so both show status bits the same way.
        Me.olvPrefStatus.Renderer = r2
        olvPrefStatus.AspectGetter = AddressOf olvStatusDelegate
        olvPrefCanale.ImageGetter = AddressOf olvPrefCanaleImageDelegate
        olvListaPreferiti.ShowImagesOnSubItems = True
        '-------------------------------------------------- olvListaPreferiti 

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Edit Marker is enabled only when the third column (subitem 2) of the clicked row is empty.
    ''' When nothing is selected, or the click is not on a row, the item keeps its last Enabled
    ''' state.
    ''' </summary>
    Private Sub olvListaPreferiti_CellRightClick(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellRightClickEventArgs) Handles olvListaPreferiti.CellRightClick
        If olvListaPreferiti.SelectedObjects.Count = 0 Then
            Return
        End If

        If e.Item Is Nothing Then
            Exit Sub
        End If

        If e.Item.SubItems(2).Text = "" Then
            cmsListaPreferiti_ModificaMarker.Enabled = True
        Else
            cmsListaPreferiti_ModificaMarker.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The key is opened for writing when the form is created. OpenSubKey returns Nothing if
    ''' eSettings+ does not exist yet.
    ''' </summary>
    Friend regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)

    ''' <summary>
    ''' Cut and copy start enabled and paste starts disabled.
    ''' </summary>
    Private flag_canali_pref_Taglia As Boolean = True
    Private flag_canali_pref_copia As Boolean = True
    Private flag_canali_pref_Incolla As Boolean = False
    ''' <summary>
    ''' Starts at -1, which is not a valid row index.
    ''' </summary>
    Private selezione_precedente As Integer = (-1)
    Private flag_numeri_canali_pref As Boolean = False
    Private pos_ListaBouquet As Integer = 0
    Private pos_ListaPreferiti As Integer = 0
    Private SearchRow As Integer = 0
    Private buffer_riga As IList

    ''' <summary>
    ''' The data-tables menu item can only be hidden after InitializeComponent has created it.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MenuStrip1_Strumenti_Dati.Visible = False ' Disattiva Lettura Dati Tabelle
    End Sub

    ''' <summary>
    ''' Label for the catch-all entry, value 999, that goes first in both the satellite and the
    ''' channel-type combo boxes.
    ''' </summary>
    Private lng_tutti As String = ""

    ''' <summary>
    ''' Refills both filter combo boxes from the tables, selects the catch-all entry in each,
    ''' refreshes the bouquet list and selects its first row.
    ''' </summary>
    Public Sub CaricaGrigliaCanali()
        ' The handler is detached so that clearing the list and setting SelectedIndex to 0 do not
        ' trigger a satellite filter change halfway through; it is attached again once the list is
        ' full.
        RemoveHandler cbsatelliti.SelectedIndexChanged, AddressOf cbSatelliti_SelectedIndexChanged
        ' Popolamento ListBox Satelliti

        Dim sats = From d In tb_ListaSatelliti Select d.position, d.SatName Distinct Order By position
        cbsatelliti.Items.Clear()
        cbsatelliti.DisplayMember = "key"
        cbsatelliti.ValueMember = "value"

        ' Each entry is a DictionaryEntry with the display name as key and the position as value;
        ' index 0 is the catch-all.
        cbsatelliti.Items.Add(New DictionaryEntry(lng_tutti, 999))
        For Each RowSat In sats
            cbsatelliti.Items.Add(New DictionaryEntry(RowSat.SatName, RowSat.position))
        Next

        ' Setting index 0 while the handler is detached selects "all satellites" without firing
        ' the change event.
        cbsatelliti.SelectedIndex = 0
        AddHandler cbsatelliti.SelectedIndexChanged, AddressOf cbSatelliti_SelectedIndexChanged


        ' Popolamento ListBox TipoCanale

        Dim tipoC = From d In wtb_TipoCanale Select New tabellaDati(d.key, d.Descrizione)

        cbTipo.Items.Clear()
        cbTipo.DisplayMember = "key"
        cbTipo.ValueMember = "value"


        ' The channel-type list is built the same way: the catch-all first, then one entry per
        ' wtb_TipoCanale row, with its description shown and its key as the value.
        cbTipo.Items.Add(New DictionaryEntry(lng_tutti, 999))
        For Each RowTipo As tabellaDati In tipoC
            cbTipo.Items.Add(New DictionaryEntry(RowTipo.Descrizione, RowTipo.key))
        Next

        refresh_olvListaBouquet()
        ' After the refresh the first bouquet is selected, so there must be at least one row.
        olvListaBouquet.SelectedIndex = 0

        TotaliElencoCanali()
        ' The type box gets its default selection last, after the bouquet list and totals have
        ' been refreshed.
        Me.cbTipo.SelectedIndex = 0

    End Sub


End Class
