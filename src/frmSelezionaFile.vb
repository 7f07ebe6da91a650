' Lets the user pick one file from a list of paths: the caller sets lista before showing the form,
' Load fills the list box with bare file names, and selecting an item stores that name in
' fileSelect. Each button sets Risposta and closes the form, so the caller reads Risposta and
' fileSelect afterwards.
Imports System.IO
Public Class frmSelezionaFile
    Private m_Icona As Int32
    Property Icona() As Int32
        Get
            Return m_Icona
        End Get
        Set(ByVal Value As Int32)
            m_Icona = Value
        End Set
    End Property

    Private m_lista As Array
    Property lista() As Array
        Get
            Return m_lista
        End Get
        Set(ByVal Value As Array)
            m_lista = Value
        End Set
    End Property

    Private m_Risposta   As Boolean
    Property Risposta() As Boolean
        Get
            Return m_Risposta
        End Get
        Set(ByVal Value As Boolean)
            m_Risposta = Value
        End Set
    End Property

    Private m_fileSelect   As String
    Property fileSelect() As String
        Get
            Return m_fileSelect
        End Get
        Set(ByVal Value As String)
            m_fileSelect = Value
        End Set
    End Property

    Private Sub frmSelezionaFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' lista must be assigned before the form loads, because For Each over Nothing throws.
        For Each s As Object In lista
            ListBox1.Items.Add(Path.GetFileName(s))
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' This holds only the name shown, without the folder; for example, C:\dati\a.txt gives
        ' a.txt.
        fileSelect = ListBox1.SelectedItem
    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Risposta = False
        Me.Close()
    End Sub

    Private Sub btSalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click
        ' True tells the caller to use fileSelect; closing without a selection leaves fileSelect
        ' unset.
        Risposta = True
        Me.Close()
    End Sub

    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali inizializzazioni dopo la chiamata InitializeComponent().

        Me.ControlBox = False

        ' This must run after InitializeComponent, which creates the buttons it relabels.
        ImpostaLingua()

        btSalva.Visible = True
        btChiudi.Visible = True

    End Sub
    Sub ImpostaLingua()

        ' When no language is set, the captions from the designer are kept.
        If s_Lingua = "" Then Exit Sub

        btSalva.Text = CercaTraduzione("carica", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("selezionafile", s_Lingua)

    End Sub

End Class
