Public Class frmImportInternet

    ''' <summary>
    ''' The service frmAggiornaPID reads: listaSat_NEW.xml lists the satellites (FileImport rows,
    ''' serialised as a List(Of FileImport)), backupdatiSat_NEW&lt;position&gt;.xml holds the
    ''' channels of each (importDati rows, read by deserializeXML).
    ''' </summary>
    Public host As String = "http://channels.example/channel/"

    Private elenco As New List(Of FileImport)

    Private Sub frmImportInternet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        elenco = CaricaElenco()
        dgvSatelliti.DataSource = elenco
        Me.Cursor = Cursors.Default

        ' An empty list means the service could not be reached.
        If elenco.Count = 0 Then
            Dim fd As New frmMessageBox("Display", 4, msg024)
            fd.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Reads the satellites that can be downloaded; an empty list when the file cannot be had.
    ''' </summary>
    Public Function CaricaElenco() As List(Of FileImport)
        Return ScaricaListaXML(Of FileImport)(host & "listaSat_NEW.xml")
    End Function

    Private Sub btApplica_Click(sender As Object, e As EventArgs) Handles btApplica.Click
        dgvSatelliti.EndEdit()

        Me.Cursor = Cursors.WaitCursor
        ' With no satellite checked, or none downloaded, the current list stays as it is.
        If Not Importa(elenco.Where(Function(f) f.Selezionato).ToList) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Carica la griglia del Canali
        eSettings.CaricaGrigliaCanali()

        Me.Cursor = Cursors.Default
        Me.Tag = "ON"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Downloads the channels of the given satellites and makes them the current list: buffer
    ''' tables first, then the service tables, as the loaders do. The favourites are left empty.
    ''' Transponders are one per position, frequency, TID and NID; a channel without video PID is
    ''' a radio channel; Codifica other than empty or "FTA" marks it encrypted.
    ''' </summary>
    Public Function Importa(lista As List(Of FileImport)) As Boolean
        Dim scaricati As New List(Of KeyValuePair(Of FileImport, List(Of importDati)))
        For Each sat In lista
            Dim tbD_PID As List(Of importDati) = deserializeXML(host & "backupdatiSat_NEW" & sat.position & ".xml")
            If tbD_PID.Count <> 0 Then scaricati.Add(New KeyValuePair(Of FileImport, List(Of importDati))(sat, tbD_PID))
        Next
        If scaricati.Count = 0 Then Return False

        PulisciTabelleBuffer()
        PulisciTabelleServizio()

        For Each sat In scaricati
            Dim pos As Int32 = CInt(sat.Key.position)
            For Each d In sat.Value
                If w_tb_ListaSatelliti.FindIndex(Function(t) t.position = pos AndAlso t.frequency = d.freq AndAlso t.TID = d.TID AndAlso t.NID = d.NID) = -1 Then
                    w_tb_ListaSatelliti.Add(New ListaSatelliti With {.id = w_tb_ListaSatelliti.Count, .SatName = sat.Key.NomeSat, .flags = 0,
                        .position = pos, .frequency = d.freq, .symbol_rate = d.sr, .polarization = d.pol, .fec_inner = d.fec,
                        .modulation = d.modulation, .system = d.formato, .TID = d.TID, .NID = d.NID})
                End If

                Dim radio As Boolean = d.V_PID < 1
                Dim audio As String = If(d.A_PID = "", "0;", d.A_PID)
                w_tb_ListaCanaliGenerali.Add(New ListaCanali With {.id = w_tb_ListaCanaliGenerali.Count + 1, .typeCanale = If(radio, 1, 0),
                    .NomeCanale = d.channel, .NomeSatellite = sat.Key.NomeSat, .TID = d.TID, .NID = d.NID, .SID = d.SID,
                    .frequency = d.freq, .SymRate = d.sr, .Polarization = d.pol, .FEC = d.fec, .satPos = pos,
                    .StandardTrasm = d.formato, .Modulation = d.modulation, .VPID = d.V_PID, .PCRPID = d.PCR, .PMTPID = d.PMT,
                    .VType = d.compress, .Servicetype = If(radio, 2, 1), .Audio_pid = audio, .Audio_num = Split(audio, ";").Length - 1,
                    .Audio_type = d.A_type, .Audio_Lang = d.A_Lang, .criptato = d.Codifica <> "" And UCase(d.Codifica) <> "FTA",
                    .radio = radio, .TV = Not radio})
            Next
        Next

        tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
        tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
        tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)
        Return True
    End Function

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Me.Tag = "OFF"
        Me.Close()
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, since it writes to the controls.
        Call ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer texts stay as they are.
        If s_Lingua = "" Then Exit Sub

        Me.Text = CercaTraduzione("importa", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        btApplica.Text = CercaTraduzione("applica", s_Lingua)
        colNomeSat.HeaderText = CercaTraduzione("nomesatellite", s_Lingua)
    End Sub
End Class
