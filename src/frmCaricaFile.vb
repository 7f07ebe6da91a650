Public Class frmCaricaFile

    ''' <summary>
    ''' When True, only the buffer tables (w_) are refilled; the service tables, the grids and
    ''' nomefileAperto stay as they are.
    ''' </summary>
    Public typeSoloBuffer As Boolean
    ''' <summary>
    ''' In: empty to load a list, or a SettingType code to only choose the file or folder that
    ''' format needs. Out (path mode): the chosen path.
    ''' </summary>
    Public typeSoloPath As String = ""

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent().
        ImpostaLingua()

        ' Same entries as the format list of frmSalvaFile: text Descrizione, value the key, which
        ' is the SettingType code.
        Me.cbSettings.DisplayMember = "key"
        Me.cbSettings.ValueMember = "value"
        For Each wRow As tabellaDati In wtb_TipoSistema
            cbSettings.Items.Add(New System.Collections.DictionaryEntry(wRow.Descrizione, wRow.key))
            If wRow.key = s_Setting_Corrente Then cbSettings.SelectedIndex = cbSettings.Items.Count - 1
        Next
        If cbSettings.SelectedIndex = -1 And cbSettings.Items.Count > 0 Then cbSettings.SelectedIndex = 0
    End Sub

    Public Sub ImpostaLingua()
        ' Without a chosen language, the designer texts stay as they are.
        If s_Lingua = "" Then Exit Sub

        lblSetting.Text = CercaTraduzione("sistema", s_Lingua)
        lblPercorso.Text = CercaTraduzione("selezionafile", s_Lingua)
        btSalva.Text = CercaTraduzione("carica", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("leggifile", s_Lingua)
    End Sub

    Private Sub frmCaricaFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Path mode: the format is the caller's and cannot be changed.
        If typeSoloPath <> "" Then
            For i As Integer = 0 To cbSettings.Items.Count - 1
                If CInt(cbSettings.Items(i).Value) = CInt(typeSoloPath) Then cbSettings.SelectedIndex = i
            Next
            cbSettings.Enabled = False
        End If
    End Sub

    Private Function FormatoScelto() As Integer
        If cbSettings.SelectedItem Is Nothing Then Return -1
        Return CInt(cbSettings.SelectedItem.Value)
    End Function

    ''' <summary>
    ''' ALi dumps are one .abs file; every other format is a folder.
    ''' </summary>
    Private Function IsFormatoFile(formato As Integer) As Boolean
        Return formato = SettingType.ALi3612 Or formato = SettingType.ALi3516
    End Function

    Private Sub btSfoglia_Click(sender As Object, e As EventArgs) Handles btSfoglia.Click
        If IsFormatoFile(FormatoScelto()) Then
            Dim dlgFile As New OpenFileDialog
            dlgFile.Filter = "ALi (*.abs)|*.abs|*.*|*.*"
            If dlgFile.ShowDialog() = DialogResult.OK Then txtPercorso.Text = dlgFile.FileName
            dlgFile.Dispose()
        Else
            Dim dlgCartella As New FolderBrowserDialog
            If dlgCartella.ShowDialog() = DialogResult.OK Then txtPercorso.Text = dlgCartella.SelectedPath
            dlgCartella.Dispose()
        End If
    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Cursor = Cursors.Default
        ' Nothing tells the callers that nothing was chosen or loaded.
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Private Sub btSalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click
        If txtPercorso.Text = "" Then Exit Sub

        If typeSoloPath <> "" Then
            ' Path mode: the callers read typeSoloPath back and test Tag against Nothing.
            typeSoloPath = txtPercorso.Text
            Me.Tag = typeSoloPath
            Me.Close()
            Exit Sub
        End If

        If CaricaFile(FormatoScelto(), txtPercorso.Text) Then Me.Close()
    End Sub

    Private Sub Passo(testo As String)
        lblInfo.Text = testo
        tsProgressBar1.PerformStep()
        Application.DoEvents()
    End Sub

    Private Sub RipristinaBuffer(prima As Object())
        w_tb_ListaCanaliGenerali = prima(0)
        w_tb_ListaPreferiti = prima(1)
        w_tb_ListaSatelliti = prima(2)
    End Sub

    Private Sub MessaggioFileErrato()
        Dim messaggio As New frmMessageBox("Display", 5, msg034)
        messaggio.ShowDialog()
        messaggio.Dispose()
    End Sub

    ''' <summary>
    ''' Spark files may hold bytes 0x02, which XML does not allow; ApreFile makes them commas in
    ''' file.tmp. Returns the file the reader must open (file.tmp only when something changed).
    ''' </summary>
    Private Function FileSpark(nomeFile As String) As String
        Dim sr As IO.StreamReader = ApreFile(nomeFile, System.Text.Encoding.UTF8)
        Dim wNome As String = CType(sr.BaseStream, IO.FileStream).Name
        sr.Close()
        Return wNome
    End Function

    ''' <summary>
    ''' Reads the list of the given format (SettingType code) from a folder, or from an .abs file
    ''' for ALi, into the buffer tables; unless typeSoloBuffer, they then replace the service tables
    ''' and the grids reload. Returns False, after the message, when the input is not of that
    ''' format; the current list is then left as it was.
    ''' </summary>
    Public Function CaricaFile(formato As Integer, percorso As String) As Boolean
        Dim cartella As String = percorso
        If Not IsFormatoFile(formato) And Not cartella.EndsWith(IO.Path.DirectorySeparatorChar) And Not cartella.EndsWith("\") Then
            cartella &= IO.Path.DirectorySeparatorChar
        End If

        ' The files a format cannot do without, as frmCaricaFTP requires them.
        Dim richiesti As String() = {}
        Select Case formato
            Case SettingType.Enigma2
                richiesti = {"lamedb", "bouquets.tv", "bouquets.radio"}
            Case SettingType.Spark, SettingType.Spark2
                richiesti = {"sat.xml", "tv_prog.xml"}
            Case SettingType.NeutrinoHD, SettingType.NeutrinoAPI4
                ' Spelled as the readers open them.
                richiesti = {"services.xml", "bouquets.xml", "ubouquets.xml"}
            Case SettingType.ALi3612, SettingType.ALi3516
                If Not IO.File.Exists(percorso) Then
                    MessaggioFileErrato()
                    Return False
                End If
            Case Else
                Return False
        End Select
        For Each wFile As String In richiesti
            If Not IO.File.Exists(cartella & wFile) Then
                MessaggioFileErrato()
                Return False
            End If
        Next

        Cursor = Cursors.WaitCursor
        btSalva.Enabled = False
        tsProgressBar1.Value = 0
        Dim esito As Boolean = True

        ' The generic buffer lists as they stand, put back when the input is refused.
        Dim prima As Object() = {New List(Of ListaCanali)(w_tb_ListaCanaliGenerali), New List(Of ListaPreferiti)(w_tb_ListaPreferiti), New List(Of ListaSatelliti)(w_tb_ListaSatelliti)}
        PulisciTabelleBuffer()

        Try
            Select Case formato
                Case SettingType.Enigma2
                    tsProgressBar1.Maximum = 5
                    Passo("ReadSatellite")
                    ReadSatellitesXML(cartella)
                    Passo("ReadLameDB")
                    ReadLameDB(cartella)
                    Passo("ReadBlacklist")
                    ReadBlacklist(cartella)
                    Passo("ReadBouquets")
                    ReadBouquets(cartella)
                    Passo("Covert to generic")
                    E2_to_Generic()

                Case SettingType.Spark, SettingType.Spark2
                    tsProgressBar1.Maximum = 7
                    Passo("ReadSatXML")
                    ReadSatXML(FileSpark(cartella & "sat.xml"))
                    Passo("ReadSatTXML")
                    If IO.File.Exists(cartella & "sat_t.xml") Then ReadSatXML(FileSpark(cartella & "sat_t.xml"))
                    Passo("ReadTVProgXML")
                    ReadProgXML(FileSpark(cartella & "tv_prog.xml"), 0)
                    Passo("ReadRadioProgXML")
                    If IO.File.Exists(cartella & "radio_prog.xml") Then ReadProgXML(FileSpark(cartella & "radio_prog.xml"), 1)
                    Passo("ReadTVFavXML")
                    If IO.File.Exists(cartella & "tv_fav.xml") Then ReadFavXML(FileSpark(cartella & "tv_fav.xml"), 0)
                    Passo("ReadRadioFavXML")
                    If IO.File.Exists(cartella & "radio_fav.xml") Then ReadFavXML(FileSpark(cartella & "radio_fav.xml"), 1)
                    Passo("Covert to generic")
                    esito = Spark_to_Generic()

                Case SettingType.NeutrinoHD, SettingType.NeutrinoAPI4
                    tsProgressBar1.Maximum = 7
                    Passo("ReadSatellites")
                    ReadSatellitesNeutrino(cartella)
                    Passo("ReadTerrestrial")
                    ReadTerrestrialNeutrino(cartella)
                    Passo("ReadServices")
                    ReadServicesNeutrino(cartella)
                    Passo("ReaduBouquets")
                    ReaduBouquetsNeutrino(cartella)
                    Passo("ReadBouquets")
                    ReadBouquetsNeutrino(cartella)
                    Passo("ReadWebTV")
                    ReadWebTVNeutrino(cartella)
                    Passo("Covert to generic")
                    NeutrinoHD_to_Generic()

                Case SettingType.ALi3612, SettingType.ALi3516
                    tsProgressBar1.Maximum = 2
                    Passo("ReadALi")
                    ' readALi shows its own message (msg028, msg030, msg046) when the dump is
                    ' not of this receiver.
                    If Not readALi(percorso, formato) Then
                        Cursor = Cursors.Default
                        btSalva.Enabled = True
                        RipristinaBuffer(prima)
                        Return False
                    End If
                    Passo("Covert to generic")
                    esito = ALi3612_to_Generic()
            End Select
        Catch ex As Exception
            esito = False
        End Try

        Cursor = Cursors.Default
        btSalva.Enabled = True

        If Not esito Then
            RipristinaBuffer(prima)
            MessaggioFileErrato()
            Return False
        End If

        If Not typeSoloBuffer Then
            PulisciTabelleServizio()

            ' Each service table becomes a new list holding the elements of its w_ counterpart.
            Select Case formato
                Case SettingType.Enigma2
                    tb_E2_Satelliti = New List(Of E2_Satelliti)(w_tb_E2_Satelliti)
                    tb_E2_Trasponder = New List(Of E2_Trasponder)(w_tb_E2_Trasponder)
                    tb_E2_Preferiti = New List(Of E2_Preferiti)(w_tb_E2_preferiti)
                    tb_E2_Service = New List(Of E2_Service)(w_tb_E2_Service)
                Case SettingType.Spark, SettingType.Spark2
                    tb_spark_sat = New List(Of spark_Sat)(w_tb_spark_sat)
                    tb_spark_Tp = New List(Of spark_Tp)(w_tb_spark_Tp)
                    tb_spark_Ch = New List(Of Spark_Ch)(w_tb_spark_Ch)
                    tb_spark_Fav = New List(Of Spark_Fav)(w_tb_spark_Fav)
                Case SettingType.NeutrinoHD, SettingType.NeutrinoAPI4
                    tb_NeutrinoHD_Bouquets = New List(Of NeutrinoHD_Bouquets)(w_tb_NeutrinoHD_Bouquets)
                    tb_NeutrinoHD_Satellites = New List(Of NeutrinoHD_Satellites)(w_tb_NeutrinoHD_Satellites)
                    tb_NeutrinoHD_Services = New List(Of NeutrinoHD_Services)(w_tb_NeutrinoHD_Services)
                    tb_NeutrinoHD_uBouquets = New List(Of NeutrinoHD_uBouquets)(w_tb_NeutrinoHD_uBouquets)
                    tb_NeutrinoHD_webtv = New List(Of NeutrinoHD_webtv)(w_tb_NeutrinoHD_webtv)
                Case SettingType.ALi3612, SettingType.ALi3516
                    tb_ALi3612_sat = New List(Of ALi3612_SAT_node)(w_tb_ALi3612_Sat)
                    tb_ALi3612_Tp = New List(Of ALi3612_TP_node)(w_tb_ALi3612_Tp)
                    tb_ALi3612_Ch = New List(Of ALi3612_PROG_node)(w_tb_ALi3612_Ch)
                    tb_ALi3612_Grup = New List(Of ALi3612_GRUPPO_node)(w_tb_ALi3612_Grup)
                    tb_ALi3612_Fav = New List(Of ALi3612_PREF_channel)(w_tb_ALi3612_Fav)
            End Select
            tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
            tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
            tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)

            nomefileAperto = percorso

            ' Carica la griglia del Canali
            eSettings.CaricaGrigliaCanali()
        End If

        ' Tag tells the caller which format was loaded; it stays Nothing on cancel.
        Me.Tag = CType(formato, SettingType)
        Return True
    End Function

End Class
