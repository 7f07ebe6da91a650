' Loads readme.txt from the startup folder into the rich text box, with the title and close button
' translated into s_Lingua.
Imports System.Text

Public Class frmNoteVersione

    Public Sub New()
        InitializeComponent()
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("note", s_Lingua)
    End Sub

    Private Sub frmNoteVersione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim fi As String = ""
        Try
            Using sr = New IO.StreamReader(Application.StartupPath & "\readme.txt", Encoding.Default)
                fi = sr.ReadToEnd()
                rtbInfocorpo.AppendText(fi)
            End Using
        Catch
            ' A missing or unreadable file leaves fi empty, so the box stays blank instead of
            ' showing an error.
            rtbInfocorpo.AppendText(fi)
        End Try
        ' Appending leaves the view at the end, so the caret goes back to the top of the text.
        rtbInfocorpo.SelectionStart = 0
        rtbInfocorpo.ScrollToCaret()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Dispose()
    End Sub
End Class
