''' <summary>
''' Shows per-satellite channel statistics in an ObjectListView. On load, a LINQ query groups
''' tb_ListaCanaliGenerali by position and satellite name and counts each channel kind per group.
''' The grid is then configured and bound to that result. An image getter chooses each row's icon
''' from its satellite name, and FormatRow restyles any row whose second column reads "Tot canali".
''' The constructor applies translated captions once the designer controls exist.
''' </summary>
Public Class frmStatistiche
    Private tb_stat As New List(Of Statistiche)

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The group key pairs satPos with NomeSatellite, so two names at one position give two
        ' rows. Position 8888 is shown as "DVB-T". Encrypted counts need both flags: a group with
        ' two TV channels (one criptato) and one radio gives TV=2, TVcod=1, RADIO=1, total=3.
        Dim StatData = From tb1 In tb_ListaCanaliGenerali
                       Order By tb1.satPos
                       Group tb1 By gr1 = tb1.satPos, tb1.NomeSatellite Into CanaliSatellite = Group
                       Select NomeSatellite = If(CanaliSatellite(0).satPos = 8888, "DVB-T", CanaliSatellite(0).NomeSatellite),
                              tot_canaleTV = CanaliSatellite.Count(Function(f) f.TV),
                              tot_canaleTVcod = CanaliSatellite.Count(Function(f) f.TV And f.criptato),
                              tot_canaleTVhd = CanaliSatellite.Count(Function(f) f.HD),
                              tot_canaleRADIO = CanaliSatellite.Count(Function(f) f.radio),
                              tot_canaleRADIOcod = CanaliSatellite.Count(Function(f) f.radio And f.criptato),
                              tot_canaleDATI = CanaliSatellite.Count(Function(f) f.dati),
                              tot_canale = CanaliSatellite.Count()

        ObjectListView1.FullRowSelect = True
        ObjectListView1.UseCustomSelectionColors = True
        ObjectListView1.HideSelection = False
        ObjectListView1.ShowItemToolTips = True
        ObjectListView1.ShowImagesOnSubItems = True
        ObjectListView1.ShowGroups = False
        ObjectListView1.UseFiltering = True
        ObjectListView1.HeaderWordWrap = True
        ObjectListView1.DragSource = New BrightIdeasSoftware.SimpleDragSource

        ObjectListView1.HighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        ObjectListView1.HighlightForegroundColor = Color.Black

        ObjectListView1.UnfocusedHighlightBackgroundColor = Color.FromArgb(180, 230, 255)
        ObjectListView1.UnfocusedHighlightForegroundColor = Color.Black


        ' The getter is set before binding, so the first rendering already has icons.
        OlvNomeSatellite.ImageGetter = AddressOf Me.olvTipoDelegate

        ' The query is deferred and is only evaluated when SetObjects enumerates it.
        ObjectListView1.SetObjects(StatData)
        ObjectListView1.Refresh()

    End Sub

    Private Sub btChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btChiudi.Click
        Me.Cursor = Cursors.Default
        ' Tag is set to "OFF" before closing so the caller can read it after the form shuts.
        Me.Tag = "OFF"
        Me.Close()
    End Sub
    ''' <summary>
    ''' rowObject is typed Object, so NomeSatellite is resolved late-bound at run time. The result
    ''' is an image index: 4 for DVB-T, 5 for IPTV, 2 otherwise. A missing row returns an empty
    ''' string.
    ''' </summary>
    Private Function olvTipoDelegate(rowObject As Object) As Object
        If (rowObject Is Nothing) Then
            Return ""
        ElseIf rowObject.NomeSatellite = "DVB-T" Then
            Return 4
        ElseIf rowObject.NomeSatellite = "IPTV" Then
            Return 5
        Else
            Return 2
        End If
    End Function

    Private Sub ObjectListView1_BeforeCreatingGroups(sender As Object, e As BrightIdeasSoftware.CreateGroupsEventArgs) Handles ObjectListView1.BeforeCreatingGroups
        ' Clears the primary sort order on the late-bound sender before groups are built.
        sender.PrimarySortOrder = Nothing
    End Sub

    Private Sub ObjectListView1_FormatRow(sender As Object, e As BrightIdeasSoftware.FormatRowEventArgs) Handles ObjectListView1.FormatRow
        ' Matches on the second column's text. The leading spaces added below stop the same text
        ' from matching again.
        If e.Item.SubItems(1).Text = "Tot canali" Then
            e.Item.ForeColor = Color.Red
            e.Item.Font = New Font("Microsoft Sans Serif", 9)
            e.Item.SubItems(1).Text = "                  " + e.Item.SubItems(1).Text
        End If
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Must follow InitializeComponent, because it writes to the controls that call creates.
        ImpostaLingua()

    End Sub

    Sub ImpostaLingua()
        ' With no language chosen, the designer captions stay unchanged.
        If s_Lingua = "" Then Exit Sub
        ' TRADUZIONE ===============================
        Me.Text = CercaTraduzione("statistica", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.OlvNomeSatellite.Text = CercaTraduzione("nomesatellite", s_Lingua)
        Me.OlvTot_canaleTV.Text = CercaTraduzione("totcanaletv", s_Lingua)
        Me.OlvTot_CanaleTVcod.Text = CercaTraduzione("totcanaletvcod", s_Lingua)
        Me.OlvTot_CanaleTVHD.Text = CercaTraduzione("totcanaletvhd", s_Lingua)
        Me.OlvTot_CanaleRADIO.Text = CercaTraduzione("totcanaleradio", s_Lingua)
        Me.OlvTot_canaleRADIOcod.Text = CercaTraduzione("totcanaleradiocod", s_Lingua)
        Me.OlvTot_CanaleDATI.Text = CercaTraduzione("totcanaledati", s_Lingua)
        Me.OlvTot_canale.Text = CercaTraduzione("totcanale", s_Lingua)
    End Sub

End Class
