' Filters the rows of an ObjectListView by a search string and highlights the matches. The match
' mode picks prefix, regex or substring matching, and the same filter is used both to hide rows
' and to highlight text.
Imports BrightIdeasSoftware
Imports System.Text.RegularExpressions
Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty or null txt, or a matchKind of 0, leaves filter1 as Nothing, which clears both the
    ''' filtering and the highlighting.
    ''' </summary>
    Private Sub TimedFilter(ByVal olv As ObjectListView, ByVal txt As String, ByVal matchKind As Integer)
        Dim filter1 As TextMatchFilter = Nothing
        If Not String.IsNullOrEmpty(txt) Then
            Select Case matchKind
                Case 0
                Case Else
                    ' Contains is built first, so any matchKind other than 0, 1 or 2 falls back to
                    ' substring matching.
                    filter1 = TextMatchFilter.Contains(olv, New String() {txt})
                    If matchKind = 1 Then
                        filter1 = TextMatchFilter.Prefix(olv, New String() {txt})
                    Else
                        If matchKind = 2 Then
                            filter1 = TextMatchFilter.Regex(olv, New String() {txt})
                        End If
                    End If
            End Select

        End If
        If filter1 Is Nothing Then
            olv.DefaultRenderer = Nothing
        Else
            olv.DefaultRenderer = New HighlightTextRenderer(filter1)
        End If
        ' Column 0's own renderer, when it is a HighlightTextRenderer, is given the same filter so
        ' its highlights match the rows that stay visible.
        Dim highlightingRenderer As HighlightTextRenderer = CType(olv.GetColumn(0).Renderer, HighlightTextRenderer)
        If Not highlightingRenderer Is Nothing Then
            highlightingRenderer.Filter = filter1
        End If
        ' Setting Nothing here removes the extra filter, so all rows show again.
        olv.AdditionalFilter = filter1

    End Sub

    
Private Sub MenuStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

End Sub
End Class
