' Stands in for the ObjectListView library (namespace BrightIdeasSoftware): model filters and the
' renderer objects the program assigns to lists and columns.
Imports System.Text.RegularExpressions
Imports RegexNet = System.Text.RegularExpressions.Regex

Namespace BrightIdeasSoftware

    Public Interface IModelFilter
        Function Filter(modelObject As Object) As Boolean
    End Interface

    Public Interface IRenderer
    End Interface

    ''' <summary>
    ''' Renderers here paint nothing: the list draws plain item text, and a FlagRenderer only
    ''' supplies image names for the cell text and the row image. The library's renderers draw the
    ''' cells themselves, highlighted matches included.
    ''' </summary>
    Public Class BaseRenderer
        Implements IRenderer
    End Class

    ''' <summary>Shows, for an integer aspect of flags, the images of the flags that are set.</summary>
    Public Class FlagRenderer
        Inherits BaseRenderer

        Private ReadOnly chiavi As New List(Of Integer)
        Private ReadOnly immagini As New List(Of Object)

        Public Sub Add(key As Object, imageSelector As Object)
            chiavi.Add(CInt(key))
            immagini.Add(imageSelector)
        End Sub

        ''' <summary>Image keys/indices of the flags set in value, in the order they were added.</summary>
        Public Function GetImages(value As Object) As List(Of Object)
            Dim risultato As New List(Of Object)
            Dim flag As Long
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse Not Long.TryParse(value.ToString(), flag) Then Return risultato
            For i As Integer = 0 To chiavi.Count - 1
                If (flag And chiavi(i)) = chiavi(i) AndAlso chiavi(i) <> 0 Then risultato.Add(immagini(i))
            Next
            Return risultato
        End Function
    End Class

    ''' <summary>Renderer that carries the text filter whose matches it highlights.</summary>
    Public Class HighlightTextRenderer
        Inherits BaseRenderer
        Public Sub New()
        End Sub
        Public Sub New(filter As TextMatchFilter)
            Me.Filter = filter
        End Sub
        Public Property Filter As TextMatchFilter
    End Class

    ''' <summary>Keeps the rows where the text of any visible column matches one of the texts.</summary>
    Public Class TextMatchFilter
        Implements IModelFilter

        Private Enum Modo
            Contiene
            Inizia
            Espressione
        End Enum

        Private ReadOnly modoRicerca As Modo
        Private ReadOnly espressioni As New List(Of RegexNet)

        Private Sub New(olv As ObjectListView, texts() As String, modo As Modo)
            ListView = olv
            Me.Texts = If(texts, New String() {}).Where(Function(t) Not String.IsNullOrEmpty(t)).ToArray()
            modoRicerca = modo
            If modo = Modo.Espressione Then
                For Each t As String In Me.Texts
                    Try
                        espressioni.Add(New RegexNet(t, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant))
                    Catch ex As ArgumentException
                        ' An unfinished pattern is matched as plain text.
                        espressioni.Add(New RegexNet(RegexNet.Escape(t), RegexOptions.IgnoreCase))
                    End Try
                Next
            End If
        End Sub

        Public ReadOnly Property ListView As ObjectListView
        Public ReadOnly Property Texts As String()

        Public Shared Function Contains(olv As ObjectListView, ParamArray texts() As String) As TextMatchFilter
            Return New TextMatchFilter(olv, texts, Modo.Contiene)
        End Function

        Public Shared Function Prefix(olv As ObjectListView, ParamArray texts() As String) As TextMatchFilter
            Return New TextMatchFilter(olv, texts, Modo.Inizia)
        End Function

        Public Shared Function Regex(olv As ObjectListView, ParamArray texts() As String) As TextMatchFilter
            Return New TextMatchFilter(olv, texts, Modo.Espressione)
        End Function

        Public Function Filter(modelObject As Object) As Boolean Implements IModelFilter.Filter
            If Texts.Length = 0 Then Return True
            For Each col As OLVColumn In ListView.ColonneVisibili()
                If TestoCorrisponde(col.GetStringValue(modelObject)) Then Return True
            Next
            Return False
        End Function

        Private Function TestoCorrisponde(testo As String) As Boolean
            Select Case modoRicerca
                Case Modo.Contiene
                    Return Texts.Any(Function(t) testo.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) >= 0)
                Case Modo.Inizia
                    Return Texts.Any(Function(t) testo.StartsWith(t, StringComparison.CurrentCultureIgnoreCase))
                Case Else
                    Return espressioni.Any(Function(r) r.IsMatch(testo))
            End Select
        End Function
    End Class

End Namespace
