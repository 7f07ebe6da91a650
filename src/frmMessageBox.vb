''' <summary>
''' Shows Testo beside an icon with one or two buttons and reports which button closed it through
''' Risposta. The constructor stores Tipo, Icona and Testo and runs ImpostaLingua, and Tipo then
''' overrides those captions: DISPLAY, in any letter case, shows only btChiudi, while any other
''' value shows btSalva and btChiudi with the SI and NO keys. Icona indexes ImageList1. The panel
''' takes the label's size but at least 200 by 60, so a 150 by 100 label gives 200 by 100, and the
''' form adds 40 and 80 plus the panel's offset. btSalva sets Risposta True and btChiudi sets it
''' False; closing any other way leaves it False.
''' </summary>
Public Class frmMessageBox
    Public Property Tipo As String
    Public Property Icona As Integer
    Public Property Testo As String
    Public Property Risposta As Boolean

    Private Sub frmMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalva.Click
        Me.Risposta = True
        Me.Close()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Risposta = False
        Me.Close()
    End Sub

    Public Sub New(wTipo As String, wIcona As Integer, wTesto As String)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Tipo = wTipo
        Me.Icona = wIcona
        Me.Testo = wTesto

        ImpostaLingua()

        If Me.Tipo.ToUpper() = "DISPLAY" Then
            Me.btSalva.Visible = False
            Me.btChiudi.Visible = True
            Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
            Me.lblInfo.Text = Me.Testo
        Else
            Me.btSalva.Visible = True
            Me.btChiudi.Visible = True
            Me.btChiudi.Text = CercaTraduzione("NO", s_Lingua)
            Me.btSalva.Text = CercaTraduzione("SI", s_Lingua)
            Me.lblInfo.Text = Me.Testo
        End If

        Me.PictureBox1.Image = Me.ImageList1.Images(Me.Icona)

        Me.FlowLayoutPanel1.Width = If(Me.lblInfo.Width < 200, 200, Me.lblInfo.Width)
        Me.FlowLayoutPanel1.Height = If(Me.lblInfo.Height < 60, 60, Me.lblInfo.Height)

        Me.Width = Me.FlowLayoutPanel1.Width + 40 + Me.FlowLayoutPanel1.Location.X
        Me.Height = Me.FlowLayoutPanel1.Height + 80 + Me.FlowLayoutPanel1.Location.Y
    End Sub

    Public Sub ImpostaLingua()
        Me.btSalva.Text = CercaTraduzione("salva", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)

        Me.Text = CercaTraduzione("info", s_Lingua)
    End Sub

End Class
