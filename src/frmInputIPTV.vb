''' <summary>
''' Collects a channel name and a URL and appends a new IPTV entry to the shared channel list
''' tb_ListaCanaliGenerali. If no satellite at position 9999 exists yet, it also adds one named
''' "IPTV". The apply button stays disabled until both text boxes hold text, rechecked after each
''' key release in either box. Both buttons set Tag to "OFF" before closing the form. The
''' constructor calls ImpostaLingua so captions are translated when a language is set.
''' </summary>
Public Class frmInputIPTV
    Private Sub frmInputIPTV_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        btApplica.Enabled = False
    End Sub

    Private Sub btApplica_Click(sender As System.Object, e As System.EventArgs) Handles btApplica.Click


        Dim auxCanale As New ListaCanali
        If tb_ListaCanaliGenerali.Count = 0 Then
            auxCanale.id = 1
        Else
            ' New id is one past the highest existing id; for example ids 1, 2 and 5 give 6.
            auxCanale.id = (From tb In tb_ListaCanaliGenerali Select tb.id).Max() + 1
        End If


        auxCanale.url = txtURLiptv.Text
        auxCanale.IPTV = True
        ' Position 9999 tags the channel as IPTV and matches the satellite position checked
        ' further down.
        auxCanale.satPos = 9999

        Dim sidIPTV = From tb2 In tb_ListaCanaliGenerali Where tb2.IPTV Select tb2.SID



        ' SIDs are numbered only among IPTV entries; existing IPTV SIDs 3 and 7 give 8, and none
        ' gives 1.
        auxCanale.SID = If(sidIPTV.Count > 0, sidIPTV.Max + 1, 1)

        auxCanale.NameSpaces = "00000000"
        auxCanale.NomeSatellite = "IPTV"
        ' 0 when the TV radio button is checked, 1 otherwise.
        auxCanale.typeCanale = If(rbTV.Checked = True, 0, 1)
        auxCanale.radio = False
        auxCanale.TV = True
        auxCanale.dati = False
        auxCanale.NomeCanale = txtNomeCanaleIPTV.Text
        auxCanale.Servicetype = 4097


        tb_ListaCanaliGenerali.Add(auxCanale)


        ' Adds the IPTV satellite only when none is at position 9999, so repeated channels share
        ' one entry.
        If (From tb1 In tb_ListaSatelliti Where tb1.position = 9999).Count = 0 Then
            Dim nuovoSat As New ListaSatelliti
            nuovoSat.id = CUInt((From tb In w_tb_ListaSatelliti Select tb.id).Max + 1)
            nuovoSat.SatName = "IPTV"
            nuovoSat.position = 9999
            tb_ListaSatelliti.Add(nuovoSat)
        End If
        btApplica.Enabled = False
        Tag = "OFF"
        Me.Close()
    End Sub

    Private Sub btChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btChiudi.Click
        Tag = "OFF"
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ImpostaLingua()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub txtNomeCanaleIPTV_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNomeCanaleIPTV.KeyUp
        If txtNomeCanaleIPTV.TextLength > 0 And txtURLiptv.TextLength > 0 Then
            btApplica.Enabled = True
        Else
            btApplica.Enabled = False
        End If
    End Sub

    Private Sub txtURLiptv_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtURLiptv.KeyUp
        If txtNomeCanaleIPTV.TextLength > 0 And txtURLiptv.TextLength > 0 Then
            btApplica.Enabled = True
        Else
            btApplica.Enabled = False
        End If
    End Sub
    Public Sub ImpostaLingua()
        ' An empty language keeps the designer captions.
        If s_Lingua = "" Then Exit Sub

        Me.Text = CercaTraduzione("inputiptv", s_Lingua)

        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        btApplica.Text = CercaTraduzione("applica", s_Lingua)
        rbTV.Text = CercaTraduzione("tv", s_Lingua)
        rbRadio.Text = CercaTraduzione("radio", s_Lingua)
        lblNomeCanale.Text = CercaTraduzione("nomecanale", s_Lingua)
        lblURL.Text = CercaTraduzione("url", s_Lingua)
    End Sub
End Class
