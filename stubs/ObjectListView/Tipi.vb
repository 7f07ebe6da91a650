' Stands in for the ObjectListView library (namespace BrightIdeasSoftware): delegates, enums,
' event argument classes and small helper types that the program's code uses.
Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Delegate Function AspectGetterDelegate(rowObject As Object) As Object
    Public Delegate Function ImageGetterDelegate(rowObject As Object) As Object
    Public Delegate Sub GroupFormatterDelegate(group As OLVGroup, parms As GroupingParameters)
    Public Delegate Sub CellEditEventHandler(sender As Object, e As CellEditEventArgs)

    Public Enum DropTargetLocation
        None = 0
        Background = 1
        Item = 2
        AboveItem = 4
        BelowItem = 8
        AboveSubItem = 16
        BelowSubItem = 32
        LeftOfItem = 64
        RightOfItem = 128
    End Enum

    Public Class OLVListItem
        Inherits ListViewItem
        Public Sub New(model As Object)
            RowObject = model
        End Sub
        Public Property RowObject As Object
    End Class

    Public Class OLVGroup
        Public Sub New(header As String)
            Me.Header = header
        End Sub
        Public Property Key As Object
        Public Property Header As String
        Public Property TitleImage As Object
        Public Property Items As New List(Of OLVListItem)
        Public Property Contents As New ArrayList
        Public Property ListViewGroup As ListViewGroup
    End Class

    Public Class GroupingParameters
        Public Property ListView As ObjectListView
        Public Property GroupByColumn As OLVColumn
        Public Property GroupByOrder As SortOrder = SortOrder.Ascending
        Public Property PrimarySort As OLVColumn
        Public Property PrimarySortOrder As SortOrder
    End Class

    Public Class CreateGroupsEventArgs
        Inherits EventArgs
        Public Sub New(parms As GroupingParameters)
            Parameters = parms
        End Sub
        Public Property Parameters As GroupingParameters
        Public Property Canceled As Boolean
    End Class

    Public Class FormatRowEventArgs
        Inherits EventArgs
        Public Property ListView As ObjectListView
        Public Property Item As OLVListItem
        Public Property RowIndex As Integer
        Public ReadOnly Property Model As Object
            Get
                Return If(Item Is Nothing, Nothing, Item.RowObject)
            End Get
        End Property
        Public Property UseCellFormatEvents As Boolean
    End Class

    Public Class CellEditEventArgs
        Inherits EventArgs
        Public Sub New()
        End Sub
        Public Sub New(column As OLVColumn, control As Control, cellBounds As Rectangle, item As OLVListItem, subItemIndex As Integer)
            Me.Column = column
            Me.Control = control
            Me.CellBounds = cellBounds
            Me.ListViewItem = item
            Me.SubItemIndex = subItemIndex
            If item IsNot Nothing Then
                RowObject = item.RowObject
                If column IsNot Nothing Then Value = column.GetValue(item.RowObject)
            End If
            NewValue = Value
        End Sub
        Public Property ListView As ObjectListView
        Public Property Column As OLVColumn
        Public Property Control As Control
        Public Property CellBounds As Rectangle
        Public Property ListViewItem As OLVListItem
        Public Property SubItemIndex As Integer
        Public Property RowObject As Object
        Public Property Value As Object
        Public Property NewValue As Object
        Public Property Cancel As Boolean
    End Class

    Public Class CellRightClickEventArgs
        Inherits EventArgs
        Public Property ListView As ObjectListView
        Public Property Item As OLVListItem
        Public Property Model As Object
        Public Property RowIndex As Integer = -1
        Public Property ColumnIndex As Integer = -1
        Public Property Column As OLVColumn
        Public Property Location As Point
        Public Property Handled As Boolean
        Public Property MenuStrip As ContextMenuStrip
    End Class

    ''' <summary>
    ''' Only the icon enumeration exists here, while ObjectListView's ToolTipControl wraps a live
    ''' native tooltip window with settings of its own, none of which this stub provides.
    ''' </summary>
    Public Class ToolTipControl
        Public Enum StandardIcons
            None = 0
            Info = 1
            Warning = 2
            [Error] = 3
            InfoLarge = 4
            WarningLarge = 5
            ErrorLarge = 6
        End Enum
    End Class

    Public Class ToolTipShowingEventArgs
        Inherits EventArgs
        Public Property ListView As ObjectListView
        Public Property Item As OLVListItem
        Public Property Model As Object
        Public Property Column As OLVColumn
        Public Property RowIndex As Integer = -1
        Public Property ColumnIndex As Integer = -1
        Public Property Text As String
        Public Property Title As String
        Public Property Font As Font
        Public Property IsBalloon As Boolean?
        Public Property StandardIcon As ToolTipControl.StandardIcons?
        Public Property Handled As Boolean
    End Class

    ''' <summary>Holds the colours of a drop sink's feedback message.</summary>
    Public Class BillboardOverlay
        Public Property BackColor As Color = Color.LightYellow
        Public Property TextColor As Color = Color.Black
        Public Property BorderColor As Color = Color.Black
        Public Property BorderWidth As Single = 1
        Public Property Text As String
    End Class

    ''' <summary>Header look shared by lists; kept as settings only.</summary>
    Public Class HeaderFormatStyle
        Inherits Component
        ''' <summary>
        ''' Unlike ObjectListView, whose HeaderFormatStyle carries Normal, Hot and Pressed state
        ''' styles and methods to set their font and colours, this stub holds no styles at all; only
        ''' the constructor that registers it with a designer container is kept.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace
