Public Class frmModifcaSatellite

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.dgvSatelliti.Rows.Clear()

        ' One row per distinct position and name of the current list; the Tag keeps the pair as
        ' loaded, so Salva knows which satellite each edited row was.
        Dim querySat = From tbapp In tb_ListaSatelliti
                       Select tbapp.position, tbapp.SatName Distinct
                       Order By position
        For Each riga In querySat
            Dim i As Integer = Me.dgvSatelliti.Rows.Add(riga.position, riga.SatName)
            Me.dgvSatelliti.Rows(i).Tag = New DictionaryEntry(riga.SatName, riga.position)
        Next
    End Sub

    Private Sub btSalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click
        Me.dgvSatelliti.EndEdit()
        Me.Cursor = Cursors.WaitCursor

        For Each riga As DataGridViewRow In Me.dgvSatelliti.Rows
            ' Position is in tenths of a degree, West negative, as in the list (192 = 19.2 E).
            If Not IsNumeric(riga.Cells(0).Value) Then Continue For
            Dim vecchio As DictionaryEntry = riga.Tag
            Dim nuovaPos As Int32 = CInt(riga.Cells(0).Value)
            Dim nuovoNome As String = riga.Cells(1).Value & ""
            If nuovaPos <> vecchio.Value Or nuovoNome <> vecchio.Key Then
                Rinomina(vecchio.Value, vecchio.Key, nuovoNome, nuovaPos)
            End If
        Next

        ' Carica la griglia del Canali
        eSettings.CaricaGrigliaCanali()

        Me.Cursor = Cursors.Default
        Me.Tag = "ON"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives the satellite at pos named nomeVecchio the new name and position in the transponders,
    ''' the channels and the favourites that name it; position and name are matched together, as
    ''' frmCancellaSatellite does.
    ''' </summary>
    Public Sub Rinomina(pos As Int32, nomeVecchio As String, nomeNuovo As String, posNuova As Int32)
        For Each tb In tb_ListaSatelliti.Where(Function(f) f.position = pos And f.SatName = nomeVecchio)
            tb.SatName = nomeNuovo
            tb.position = posNuova
        Next
        For Each tb In tb_ListaCanaliGenerali.Where(Function(f) f.satPos = pos And f.NomeSatellite = nomeVecchio)
            tb.NomeSatellite = nomeNuovo
            tb.satPos = posNuova
            ' The Enigma2 writer derives the namespace of a moved channel from its new position.
            If posNuova <> pos Then tb.NameSpaces = ""
        Next
        For Each tb In tb_ListaPreferiti.Where(Function(f) f.satPos = pos And f.NomeSatellite = nomeVecchio)
            tb.NomeSatellite = nomeNuovo
            tb.satPos = posNuova
        Next
    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        ' Tag "OFF" marks that nothing was saved.
        Me.Tag = "OFF"
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer texts stay.
        If s_Lingua = "" Then Exit Sub

        Me.btSalva.Text = CercaTraduzione("salva", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.colNomeSatellite.HeaderText = CercaTraduzione("nomesatellite", s_Lingua)
        Me.Text = CercaTraduzione("gestionesatellite", s_Lingua)
    End Sub

End Class
