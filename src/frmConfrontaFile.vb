Public Class frmConfrontaFile

    Private Sub btConfronta_Click(sender As Object, e As EventArgs) Handles btConfronta.Click

        ' The second list goes only into the buffer tables; the current list stays as it is.
        Dim Frm As New frmCaricaFile()
        Frm.typeSoloBuffer = True
        Frm.ShowDialog()

        ' A Tag of Nothing means the load was cancelled.
        If Frm.Tag Is Nothing Then Exit Sub
        Frm = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.lvConfronto.Items.Clear()
        Me.lvConfronto.Items.AddRange(Confronta().ToArray)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Compares the current channels (tb_) with the loaded ones (w_). Channels are matched by
    ''' position, SID, TID and NID, as the .dsc import matches them. One row per channel found only
    ''' in the current list, only in the other, or in both under another name.
    ''' </summary>
    Public Function Confronta() As List(Of ListViewItem)
        Dim righe As New List(Of ListViewItem)
        Dim altri = w_tb_ListaCanaliGenerali.ToLookup(Function(c) New With {Key c.satPos, Key c.SID, Key c.TID, Key c.NID})
        Dim correnti = tb_ListaCanaliGenerali.ToLookup(Function(c) New With {Key c.satPos, Key c.SID, Key c.TID, Key c.NID})

        For Each ch In tb_ListaCanaliGenerali
            Dim altro = altri(New With {Key ch.satPos, Key ch.SID, Key ch.TID, Key ch.NID}).FirstOrDefault
            If altro Is Nothing Then
                righe.Add(RigaConfronto("Solo lista corrente", ch, ch.NomeCanale, ""))
            ElseIf altro.NomeCanale <> ch.NomeCanale Then
                righe.Add(RigaConfronto("Nome diverso", ch, ch.NomeCanale, altro.NomeCanale))
            End If
        Next
        For Each ch In w_tb_ListaCanaliGenerali
            If Not correnti.Contains(New With {Key ch.satPos, Key ch.SID, Key ch.TID, Key ch.NID}) Then
                righe.Add(RigaConfronto("Solo altra lista", ch, "", ch.NomeCanale))
            End If
        Next
        Return righe
    End Function

    Private Function RigaConfronto(stato As String, ch As ListaCanali, nome As String, nomeAltro As String) As ListViewItem
        Return New ListViewItem(New String() {stato, ch.NomeSatellite, nome, nomeAltro, ch.SID.ToString, ch.TID.ToString, ch.NID.ToString})
    End Function

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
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

        Me.btConfronta.Text = CercaTraduzione("confronta", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.colSatellite.Text = CercaTraduzione("satellite", s_Lingua)
        Me.Text = CercaTraduzione("confronta", s_Lingua)
    End Sub

End Class
