''' <summary>
''' Prompts for one line of text: the caller sets Testo (the label) and Lunghezza (the length
''' limit), shows the form, then reads Tag after it closes. Tag holds the text on save and Nothing
''' on cancel.
''' </summary>
Public Class frmInputBox


    Private Sub btSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalva.Click
        ' Saving with no text is ignored and the form stays open.
        If txtInput.Text = "" Then
            Exit Sub
        End If
        Me.Tag = txtInput.Text
        Me.Close()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        ' Nothing in Tag tells the caller the input was cancelled.
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Sub ImpostaLingua()
        ' With no language set, the designer captions stay.
        If s_Lingua = "" Then Exit Sub
        btSalva.Text = CercaTraduzione("salva", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Text = CercaTraduzione("input", s_Lingua)

    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ImpostaLingua()

    End Sub
    Public Testo As String
    Public Lunghezza As Int32


    Private Sub frmInputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Testo and Lunghezza are read only here, so set them before showing the form.
        lblInput.Text = Testo
        ' Zero or a negative value keeps the TextBox's default limit.
        If Lunghezza > 0 Then txtInput.MaxLength = Lunghezza
    End Sub
End Class
