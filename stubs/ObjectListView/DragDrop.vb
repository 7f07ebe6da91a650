' Stands in for the ObjectListView library (namespace BrightIdeasSoftware): drag sources, drop
' sinks and the drop event arguments.

Namespace BrightIdeasSoftware

    Public Interface IDragSource
        Function StartDrag(olv As ObjectListView, button As MouseButtons, item As OLVListItem) As Object
        Function GetAllowedEffects(dragObject As Object) As DragDropEffects
        Sub EndDrag(dragObject As Object, effect As DragDropEffects)
    End Interface

    Public Interface IDropSink
        Property ListView As ObjectListView
        Sub Enter(args As DragEventArgs)
        Sub Over(args As DragEventArgs)
        Sub Drop(args As DragEventArgs)
        Sub Leave()
    End Interface

    ''' <summary>What a drag out of an ObjectListView carries: the source list and its selected rows.</summary>
    Public Class OLVDataObject
        Inherits DataObject
        Public Sub New(olv As ObjectListView, models As IList)
            ListView = olv
            Me.ModelObjects = models
            ' Only this one private format is stored, so a drop onto another program receives
            ' nothing. The library's data object also carries the selected rows as text and HTML.
            SetData(GetType(OLVDataObject).FullName, Me)
        End Sub
        Public ReadOnly Property ListView As ObjectListView
        Public ReadOnly Property ModelObjects As IList

        Public Shared Function Da(data As IDataObject) As OLVDataObject
            If data Is Nothing Then Return Nothing
            If TypeOf data Is OLVDataObject Then Return DirectCast(data, OLVDataObject)
            Try
                Return TryCast(data.GetData(GetType(OLVDataObject).FullName), OLVDataObject)
            Catch
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>Drags the selected rows of the list.</summary>
    Public Class SimpleDragSource
        Implements IDragSource

        Public Function StartDrag(olv As ObjectListView, button As MouseButtons, item As OLVListItem) As Object Implements IDragSource.StartDrag
            If button <> MouseButtons.Left Then Return Nothing
            Dim modelli As IList = olv.SelectedObjects
            If modelli.Count = 0 Then Return Nothing
            Return New OLVDataObject(olv, modelli)
        End Function

        Public Function GetAllowedEffects(dragObject As Object) As DragDropEffects Implements IDragSource.GetAllowedEffects
            Return DragDropEffects.All Or DragDropEffects.Link
        End Function

        Public Sub EndDrag(dragObject As Object, effect As DragDropEffects) Implements IDragSource.EndDrag
        End Sub
    End Class

    Public Class OlvDropEventArgs
        Inherits EventArgs
        Public Property ListView As ObjectListView
        Public Property DataObject As Object
        Public Property DropTargetLocation As DropTargetLocation
        Public Property DropTargetIndex As Integer = -1
        Public Property DropTargetItem As OLVListItem
        Public Property MouseLocation As Point
        Public Property Effect As DragDropEffects
        Public Property Handled As Boolean
        Public Property InfoMessage As String
    End Class

    Public Class ModelDropEventArgs
        Inherits OlvDropEventArgs
        Public Sub New()
        End Sub
        Public Property SourceListView As ObjectListView
        Public Property SourceModels As IList
        Public Property TargetModel As Object
    End Class

    ''' <summary>Works out where over the list a drop would land and raises ModelCanDrop / ModelDropped.</summary>
    Public Class SimpleDropSink
        Implements IDropSink

        Private ultimo As ModelDropEventArgs

        Public Property ListView As ObjectListView Implements IDropSink.ListView
        Public Property AcceptExternal As Boolean = True
        Public Property CanDropOnItem As Boolean = True
        Public Property CanDropOnBackground As Boolean
        Public Property CanDropBetween As Boolean
        Public Property Billboard As New BillboardOverlay

        Public Sub Enter(args As DragEventArgs) Implements IDropSink.Enter
            Over(args)
        End Sub

        ''' <summary>
        ''' No drop feedback is drawn, and the list does not scroll near its edges while dragging.
        ''' The library's sink highlights the target or draws an insertion line, and it scrolls on a
        ''' timer.
        ''' </summary>
        Public Sub Over(args As DragEventArgs) Implements IDropSink.Over
            ultimo = CalcolaDestinazione(args)
            args.Effect = If(ultimo Is Nothing, DragDropEffects.None, ultimo.Effect And args.AllowedEffect)
            ListView.MostraMessaggioDrop(If(ultimo Is Nothing, Nothing, ultimo.InfoMessage), Billboard)
        End Sub

        Public Sub Drop(args As DragEventArgs) Implements IDropSink.Drop
            ListView.MostraMessaggioDrop(Nothing, Billboard)
            Dim e As ModelDropEventArgs = CalcolaDestinazione(args)
            ultimo = Nothing
            If e Is Nothing OrElse e.Effect = DragDropEffects.None Then Return
            e.Handled = False
            ListView.OnModelDropped(e)
            If Not e.Handled Then SpostamentoPredefinito(e)
        End Sub

        Public Sub Leave() Implements IDropSink.Leave
            ultimo = Nothing
            ListView.MostraMessaggioDrop(Nothing, Billboard)
        End Sub

        ''' <summary>What happens to a drop that no ModelDropped handler took.</summary>
        Protected Overridable Sub SpostamentoPredefinito(e As ModelDropEventArgs)
        End Sub

        Private Function CalcolaDestinazione(args As DragEventArgs) As ModelDropEventArgs
            Dim dati As OLVDataObject = OLVDataObject.Da(args.Data)
            If dati Is Nothing Then Return Nothing
            Dim e As New ModelDropEventArgs With {
                .ListView = ListView, .DataObject = dati, .SourceListView = dati.ListView,
                .SourceModels = dati.ModelObjects, .MouseLocation = ListView.PointToClient(New Point(args.X, args.Y))}
            PosizioneDrop(e)
            If e.DropTargetLocation = DropTargetLocation.None Then
                e.Effect = DragDropEffects.None
            ElseIf dati.ListView IsNot ListView AndAlso Not AcceptExternal Then
                e.Effect = DragDropEffects.None
            Else
                e.Effect = If(dati.ListView Is ListView, DragDropEffects.Move, DragDropEffects.Copy)
                ListView.OnModelCanDrop(e)
            End If
            Return e
        End Function

        ''' <summary>Fills DropTargetIndex / DropTargetLocation / TargetModel from the mouse position.</summary>
        Private Sub PosizioneDrop(e As ModelDropEventArgs)
            Dim p As Point = e.MouseLocation
            Dim tra As Boolean = CanDropBetween OrElse Not CanDropOnItem
            Dim riga As OLVListItem = Nothing
            For Each it As ListViewItem In ListView.Items
                Dim b As Rectangle = it.Bounds
                If p.Y >= b.Top AndAlso p.Y < b.Bottom Then riga = CType(it, OLVListItem) : Exit For
            Next
            Dim n As Integer = ListView.Items.Count
            If riga Is Nothing Then
                If n > 0 AndAlso p.Y >= ListView.Items(n - 1).Bounds.Bottom AndAlso tra AndAlso Not CanDropOnBackground Then
                    riga = CType(ListView.Items(n - 1), OLVListItem)
                    e.DropTargetLocation = DropTargetLocation.BelowItem
                Else
                    e.DropTargetLocation = If(CanDropOnBackground, DropTargetLocation.Background, DropTargetLocation.None)
                End If
            Else
                Dim b As Rectangle = riga.Bounds
                Dim terzo As Integer = Math.Max(1, b.Height \ 3)
                If CanDropOnItem AndAlso (Not tra OrElse (p.Y >= b.Top + terzo AndAlso p.Y < b.Bottom - terzo)) Then
                    e.DropTargetLocation = DropTargetLocation.Item
                ElseIf p.Y < b.Top + b.Height \ 2 Then
                    e.DropTargetLocation = DropTargetLocation.AboveItem
                Else
                    e.DropTargetLocation = DropTargetLocation.BelowItem
                End If
            End If
            If riga IsNot Nothing Then
                e.DropTargetItem = riga
                e.DropTargetIndex = riga.Index
                e.TargetModel = riga.RowObject
            End If
        End Sub
    End Class

    ''' <summary>A drop sink that, when no handler takes a drop within the same list, moves the dragged rows there.</summary>
    Public Class RearrangingDropSink
        Inherits SimpleDropSink

        Public Sub New()
            ' The library's sink also turns CanDropOnBackground on here. With it off, a drop below
            ' the last row lands below that row.
            CanDropBetween = True
            CanDropOnItem = False
            AcceptExternal = False
        End Sub

        Public Sub New(acceptDropsFromOtherLists As Boolean)
            Me.New()
            AcceptExternal = acceptDropsFromOtherLists
        End Sub

        Protected Overrides Sub SpostamentoPredefinito(e As ModelDropEventArgs)
            ' A drop from another list is left as it is, even with AcceptExternal on. The
            ' library's sink moves such rows in and removes them from the source list.
            If e.SourceListView IsNot ListView OrElse e.SourceModels Is Nothing Then Return
            ListView.SpostaOggetti(e.SourceModels, e.TargetModel, e.DropTargetLocation)
        End Sub
    End Class

End Namespace
