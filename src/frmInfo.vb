Public Class frmInfo

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        lblTitolo.Text = My.Application.Info.Title
        lblVersione.Text = "ver. " & My.Application.Info.Version.ToString
        ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer texts stay.
        If s_Lingua = "" Then Exit Sub
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("info", s_Lingua)
    End Sub

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Close()
    End Sub
End Class
