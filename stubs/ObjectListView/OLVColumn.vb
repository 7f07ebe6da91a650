' Stands in for the ObjectListView library (namespace BrightIdeasSoftware): the column that reads
' its cell value from the row object (AspectGetter or the member named by AspectName).
Imports System.Reflection

Namespace BrightIdeasSoftware

    Public Class OLVColumn
        Inherits ColumnHeader

        Private Const Ricerca As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase

        Public Sub New()
        End Sub

        Public Sub New(title As String, aspectName As String)
            Me.Text = title
            Me.AspectName = aspectName
        End Sub

        Public Property AspectName As String
        Public Property AspectGetter As AspectGetterDelegate
        Public Property ImageGetter As ImageGetterDelegate
        Public Property GroupFormatter As GroupFormatterDelegate
        Public Property Renderer As IRenderer
        Public Property IsEditable As Boolean = True
        Public Property IsVisible As Boolean = True
        Public Property Groupable As Boolean = True
        Public Property Sortable As Boolean = True
        Public Property HeaderCheckBox As Boolean
        Public Property HeaderTextAlign As HorizontalAlignment
        Public Property CellVerticalAlignment As StringAlignment?
        Public Property FillsFreeSpace As Boolean
        Public Property MinimumWidth As Integer = -1
        Public Property MaximumWidth As Integer = -1

        ''' <summary>The value shown in this column for a row object (Nothing when it cannot be read).</summary>
        Public Function GetValue(rowObject As Object) As Object
            If rowObject Is Nothing Then Return Nothing
            Try
                If AspectGetter IsNot Nothing Then Return AspectGetter(rowObject)
                If String.IsNullOrEmpty(AspectName) Then Return Nothing
                Dim valore As Object = rowObject
                ' Each dotted part is read only as a property or a field, whereas the library's
                ' aspect names may also name a parameterless method.
                For Each parte As String In AspectName.Split("."c)
                    If valore Is Nothing Then Return Nothing
                    Dim t As Type = valore.GetType()
                    Dim p As PropertyInfo = t.GetProperty(parte, Ricerca)
                    If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then
                        valore = p.GetValue(valore, Nothing)
                    Else
                        Dim f As FieldInfo = t.GetField(parte, Ricerca)
                        If f Is Nothing Then Return Nothing
                        valore = f.GetValue(valore)
                    End If
                Next
                Return valore
            Catch
                ' A getter that fails on this row leaves the cell empty.
                Return Nothing
            End Try
        End Function

        Public Function GetStringValue(rowObject As Object) As String
            Dim v As Object = GetValue(rowObject)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Return v.ToString()
        End Function

        Public Function GetImage(rowObject As Object) As Object
            If ImageGetter Is Nothing OrElse rowObject Is Nothing Then Return Nothing
            Try
                Return ImageGetter(rowObject)
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>Writes newValue into the member named by AspectName.</summary>
        Public Sub PutValue(rowObject As Object, newValue As Object)
            If rowObject Is Nothing OrElse String.IsNullOrEmpty(AspectName) Then Return
            Dim parti() As String = AspectName.Split("."c)
            Dim destinazione As Object = rowObject
            For i As Integer = 0 To parti.Length - 2
                Dim p As PropertyInfo = destinazione.GetType().GetProperty(parti(i), Ricerca)
                destinazione = If(p IsNot Nothing, p.GetValue(destinazione, Nothing), destinazione.GetType().GetField(parti(i), Ricerca)?.GetValue(destinazione))
                If destinazione Is Nothing Then Return
            Next
            Dim nome As String = parti(parti.Length - 1)
            Dim pr As PropertyInfo = destinazione.GetType().GetProperty(nome, Ricerca)
            If pr IsNot Nothing AndAlso pr.CanWrite Then
                pr.SetValue(destinazione, Converti(newValue, pr.PropertyType), Nothing)
                Return
            End If
            Dim fi As FieldInfo = destinazione.GetType().GetField(nome, Ricerca)
            If fi IsNot Nothing Then fi.SetValue(destinazione, Converti(newValue, fi.FieldType))
        End Sub

        Private Shared Function Converti(valore As Object, tipo As Type) As Object
            If valore Is Nothing OrElse tipo Is GetType(Object) OrElse tipo.IsInstanceOfType(valore) Then Return valore
            Dim base As Type = If(Nullable.GetUnderlyingType(tipo), tipo)
            Return Microsoft.VisualBasic.CompilerServices.Conversions.ChangeType(valore, base)
        End Function

    End Class

End Namespace
