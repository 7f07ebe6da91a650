''' <summary>
''' Edits a semicolon-separated list as one entry per line. On load, valore is split into the text
''' box lines. Saving joins the non-empty lines back into valore with semicolons and closes the
''' form. When Tipo is 10, a non-numeric entry shows a message and leaves the form open.
''' </summary>
Public Class frmInputMultiBox
    Public Testo As String
    Public valore As String
    Public valore_new As String
    Public Tipo As Integer
    Public Lunghezza As Integer

    Private Sub btSalva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalva.Click
        Dim arr As String()
        valore_new = ""
        If txtInput.Text = "" Then Exit Sub
        ' The added ";" makes Split end with an empty element, which the loop skips by stopping at
        ' Length - 2; "1\r\n2" gives "1;2;" and {"1","2",""}.
        valore = Replace(txtInput.Text, vbNewLine, ";") & ";"
        arr = Split(valore, ";")
        For i As Integer = 0 To arr.Length - 2
            If arr(i) = "" Then Continue For
            If Not IsNumeric(arr(i)) And Tipo = 10 Then
                Dim m As New frmMessageBox("Display", 5, msg002)
                m.ShowDialog()
                Exit Sub
            Else
                valore_new += arr(i) & ";"
            End If
        Next
        If valore_new Is Nothing Then
            valore = arr(0) & ";"
        Else
            valore = valore_new
        End If
        Me.Close()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btChiudi.Click
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Public Sub ImpostaLingua()
        If s_Lingua = "" Then Exit Sub
        btSalva.Text = CercaTraduzione("salva", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        lblInput.Text = msg001
        Me.Text = CercaTraduzione("input", s_Lingua)
    End Sub

    Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it sets text on the controls that call creates.
        ImpostaLingua()
    End Sub

    Private Sub frmInputMultiBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim arr As String()
        arr = Split(valore, ";")
        ' Expects valore to end with ";", so that its last Split element is the empty piece after
        ' it.
        For i As Integer = 0 To arr.Length - 2
            txtInput.Text &= arr(i) & vbNewLine
        Next
    End Sub
End Class
