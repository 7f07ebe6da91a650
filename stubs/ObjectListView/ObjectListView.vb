' Stands in for the ObjectListView library (namespace BrightIdeasSoftware): a ListView that shows
' a list of model objects, one row per object, with filtering, grouping, cell editing, tooltips
' and drag and drop of the selected rows.
Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        Public Enum CellEditActivateMode
            None = 0
            SingleClick = 1
            DoubleClick = 2
            F2Only = 3
            SingleClickAlways = 4
        End Enum

        Private oggetti As New ArrayList
        Private ReadOnly disabilitati As New ArrayList
        Private ReadOnly colonne As New List(Of OLVColumn)
        Private inCostruzione As Integer
        Private selezioneInAttesa As Boolean
        Private ReadOnly suggerimento As New ToolTip
        Private cellaSuggerimento As New Point(-1, -1)
        Private modifica As CellEditEventArgs
        Private premuta As OLVListItem
        Private colonnaPremuta As Integer = -1
        Private _modelFilter As IModelFilter
        Private _additionalFilter As IModelFilter
        Private _dragSource As IDragSource
        Private _dropSink As IDropSink

        Public Event SelectionChanged As EventHandler
        Public Event FormatRow As EventHandler(Of FormatRowEventArgs)
        Public Event BeforeCreatingGroups As EventHandler(Of CreateGroupsEventArgs)
        Public Event CellEditStarting As CellEditEventHandler
        Public Event CellEditFinishing As CellEditEventHandler
        Public Event CellToolTipShowing As EventHandler(Of ToolTipShowingEventArgs)
        Public Event CellRightClick As EventHandler(Of CellRightClickEventArgs)
        Public Event ModelCanDrop As EventHandler(Of ModelDropEventArgs)
        Public Event ModelDropped As EventHandler(Of ModelDropEventArgs)

        Public Sub New()
            View = View.Details
        End Sub

#Region " Plain settings "
        ''' <summary>
        ''' Some of these settings are only stored and change nothing here: the highlight and
        ''' unfocused colours, UseCustomSelectionColors, SortGroupItemsByPrimaryColumn,
        ''' ShowSortIndicators, IsSearchOnSortColumn, HeaderWordWrap, GroupImageList,
        ''' HasCollapsibleGroups, DefaultRenderer and HeaderFormatStyle. The library paints and
        ''' behaves by them.
        ''' </summary>
        Public Property AlternateRowBackColor As Color = Color.Empty
        Public Property UseAlternatingBackColors As Boolean
        Public Property HighlightBackgroundColor As Color = Color.Empty
        Public Property HighlightForegroundColor As Color = Color.Empty
        Public Property UnfocusedHighlightBackgroundColor As Color = Color.Empty
        Public Property UnfocusedHighlightForegroundColor As Color = Color.Empty
        Public Property UseCustomSelectionColors As Boolean
        Public Property SortGroupItemsByPrimaryColumn As Boolean = True
        Public Property ShowSortIndicators As Boolean = True
        Public Property IsSearchOnSortColumn As Boolean = True
        Public Property HeaderWordWrap As Boolean
        Public Property GroupImageList As ImageList
        Public Property HasCollapsibleGroups As Boolean = True
        Public Property ShowImagesOnSubItems As Boolean
        Public Property UseCellFormatEvents As Boolean
        Public Property UseFiltering As Boolean
        Public Property DefaultRenderer As IRenderer
        Public Property CellEditActivation As CellEditActivateMode = CellEditActivateMode.None
        Public Property PrimarySortColumn As OLVColumn
        Public Property PrimarySortOrder As SortOrder = SortOrder.None
        Public Property AlwaysGroupByColumn As OLVColumn
        Public Property HeaderFormatStyle As HeaderFormatStyle
#End Region

        Public ReadOnly Property AllColumns As List(Of OLVColumn)
            Get
                Return colonne
            End Get
        End Property

        Public Function GetColumn(index As Integer) As OLVColumn
            Return TryCast(Columns(index), OLVColumn)
        End Function

        Public Function GetItem(index As Integer) As OLVListItem
            Return TryCast(Items(index), OLVListItem)
        End Function

        ''' <summary>The shown columns whose IsVisible is True.</summary>
        Friend Function ColonneVisibili() As List(Of OLVColumn)
            Return Columns.OfType(Of OLVColumn)().Where(Function(c) c.IsVisible).ToList()
        End Function

#Region " Objects "
        Public Property Objects As IEnumerable
            Get
                Return oggetti
            End Get
            Set(value As IEnumerable)
                SetObjects(value)
            End Set
        End Property

        Public Sub SetObjects(collection As IEnumerable)
            ChiudiModifica(True)
            Dim nuovi As New ArrayList
            If collection IsNot Nothing Then
                For Each o As Object In collection
                    nuovi.Add(o)
                Next
            End If
            oggetti = nuovi
            CostruisciRighe()
        End Sub

        Public Sub DisableObjects(models As IEnumerable)
            ' Each call replaces the whole disabled set. The library's DisableObjects adds to the
            ' set already disabled and also deselects the given rows.
            disabilitati.Clear()
            If models IsNot Nothing Then
                For Each o As Object In models
                    disabilitati.Add(o)
                Next
            End If
            For Each it As OLVListItem In Items
                If disabilitati.Contains(it.RowObject) Then it.ForeColor = SystemColors.GrayText
            Next
        End Sub

        Public Property ModelFilter As IModelFilter
            Get
                Return _modelFilter
            End Get
            Set(value As IModelFilter)
                _modelFilter = value
                CostruisciRighe()
            End Set
        End Property

        Public Property AdditionalFilter As IModelFilter
            Get
                Return _additionalFilter
            End Get
            Set(value As IModelFilter)
                _additionalFilter = value
                CostruisciRighe()
            End Set
        End Property

        Private Function PassaFiltri(o As Object) As Boolean
            If Not UseFiltering Then Return True
            If _modelFilter IsNot Nothing AndAlso Not _modelFilter.Filter(o) Then Return False
            If _additionalFilter IsNot Nothing AndAlso Not _additionalFilter.Filter(o) Then Return False
            Return True
        End Function

        ''' <summary>Rebuilds every row from the objects, applying filters, sorting and groups.</summary>
        Private Sub CostruisciRighe()
            ChiudiModifica(True)
            CreaHandle()
            If Columns.Count = 0 AndAlso colonne.Count > 0 Then
                Columns.AddRange(colonne.Where(Function(c) c.IsVisible).ToArray())
            End If
            For Each c As OLVColumn In Columns.OfType(Of OLVColumn)()
                ' A column made invisible after the columns were added stays in Columns at width
                ' 0. The library instead drops it from Columns when RebuildColumns runs.
                If Not c.IsVisible AndAlso c.Width <> 0 Then c.Width = 0
            Next
            Dim cols As List(Of OLVColumn) = Columns.Cast(Of ColumnHeader)().Select(Function(c) TryCast(c, OLVColumn)).ToList()
            Dim visibili As List(Of Object) = oggetti.Cast(Of Object)().Where(AddressOf PassaFiltri).ToList()

            Dim parametri As GroupingParameters = Nothing
            ' Rows are grouped only when AlwaysGroupByColumn is set. With ShowGroups on, the
            ' library otherwise groups by the sort column.
            If ShowGroups AndAlso AlwaysGroupByColumn IsNot Nothing Then
                parametri = New GroupingParameters With {.ListView = Me, .GroupByColumn = AlwaysGroupByColumn,
                    .PrimarySort = PrimarySortColumn, .PrimarySortOrder = PrimarySortOrder}
                Dim ce As New CreateGroupsEventArgs(parametri)
                RaiseEvent BeforeCreatingGroups(Me, ce)
                If ce.Canceled Then parametri = Nothing
            End If
            Dim colOrdine As OLVColumn = If(parametri Is Nothing, PrimarySortColumn, parametri.PrimarySort)
            Dim ordine As SortOrder = If(parametri Is Nothing, PrimarySortOrder, parametri.PrimarySortOrder)
            If colOrdine IsNot Nothing AndAlso ordine <> SortOrder.None Then
                Dim confronto As New ConfrontoValori
                If ordine = SortOrder.Ascending Then
                    visibili = visibili.OrderBy(Function(o) colOrdine.GetValue(o), confronto).ToList()
                Else
                    visibili = visibili.OrderByDescending(Function(o) colOrdine.GetValue(o), confronto).ToList()
                End If
            End If

            Dim gruppi As New List(Of OLVGroup)
            If parametri IsNot Nothing Then
                Dim colGruppo As OLVColumn = parametri.GroupByColumn
                Dim perChiave As New Dictionary(Of String, OLVGroup)
                For Each o As Object In visibili
                    Dim testo As String = colGruppo.GetStringValue(o)
                    Dim g As OLVGroup = Nothing
                    If Not perChiave.TryGetValue(testo, g) Then
                        g = New OLVGroup(testo) With {.Key = colGruppo.GetValue(o)}
                        perChiave.Add(testo, g)
                        gruppi.Add(g)
                    End If
                    g.Contents.Add(o)
                Next
                If parametri.GroupByOrder = SortOrder.Ascending Then
                    gruppi = gruppi.OrderBy(Function(g) g.Key, New ConfrontoValori).ToList()
                ElseIf parametri.GroupByOrder = SortOrder.Descending Then
                    gruppi = gruppi.OrderByDescending(Function(g) g.Key, New ConfrontoValori).ToList()
                End If
                visibili = gruppi.SelectMany(Function(g) g.Contents.Cast(Of Object)()).ToList()
            End If

            Dim avevaSelezione As Boolean = SelectedIndices.Count > 0
            inCostruzione += 1
            BeginUpdate()
            Try
                Items.Clear()
                Groups.Clear()
                Dim righe(visibili.Count - 1) As ListViewItem
                For i As Integer = 0 To visibili.Count - 1
                    righe(i) = CreaRiga(visibili(i), cols)
                Next
                Items.AddRange(righe)
                For i As Integer = 0 To righe.Length - 1
                    Dim it As OLVListItem = CType(righe(i), OLVListItem)
                    ' With AlternateRowBackColor left empty no row is tinted, whereas the library
                    ' then falls back to a default alternate colour.
                    If UseAlternatingBackColors AndAlso i Mod 2 = 1 AndAlso Not AlternateRowBackColor.IsEmpty Then it.BackColor = AlternateRowBackColor
                    RaiseEvent FormatRow(Me, New FormatRowEventArgs With {.ListView = Me, .Item = it, .RowIndex = i, .UseCellFormatEvents = UseCellFormatEvents})
                Next
                Dim inizio As Integer = 0
                For Each g As OLVGroup In gruppi
                    For k As Integer = 0 To g.Contents.Count - 1
                        g.Items.Add(CType(righe(inizio + k), OLVListItem))
                    Next
                    inizio += g.Contents.Count
                    If parametri.GroupByColumn.GroupFormatter IsNot Nothing Then parametri.GroupByColumn.GroupFormatter.Invoke(g, parametri)
                    g.ListViewGroup = New ListViewGroup(g.Header)
                    Groups.Add(g.ListViewGroup)
                    For Each it As OLVListItem In g.Items
                        it.Group = g.ListViewGroup
                    Next
                Next
            Finally
                EndUpdate()
                inCostruzione -= 1
            End Try
            If avevaSelezione Then SegnalaSelezione()
        End Sub

        Private Function CreaRiga(o As Object, cols As List(Of OLVColumn)) As OLVListItem
            Dim it As New OLVListItem(o)
            RiempiRiga(it, cols)
            If disabilitati.Contains(o) Then it.ForeColor = SystemColors.GrayText
            Return it
        End Function

        ''' <summary>Writes the cell texts and the image of a row from its object.</summary>
        Private Sub RiempiRiga(it As OLVListItem, cols As List(Of OLVColumn))
            Dim o As Object = it.RowObject
            For c As Integer = 0 To Math.Max(cols.Count, 1) - 1
                Dim testo As String = If(c < cols.Count AndAlso cols(c) IsNot Nothing, cols(c).GetStringValue(o), "")
                ' A cell holds no more than one image here, so a flag column names its set flags' images.
                If c < cols.Count AndAlso cols(c) IsNot Nothing AndAlso TypeOf cols(c).Renderer Is FlagRenderer Then testo = String.Join(" ", DirectCast(cols(c).Renderer, FlagRenderer).GetImages(cols(c).GetValue(o)))
                If c = 0 Then
                    it.Text = testo
                ElseIf c < it.SubItems.Count Then
                    it.SubItems(c).Text = testo
                Else
                    it.SubItems.Add(testo)
                End If
            Next
            ' A ListView row has one image: the first column that gives one supplies it.
            For c As Integer = 0 To cols.Count - 1
                If cols(c) Is Nothing OrElse (c > 0 AndAlso Not ShowImagesOnSubItems) Then Continue For
                Dim immagine As Object = cols(c).GetImage(o)
                If immagine Is Nothing AndAlso TypeOf cols(c).Renderer Is FlagRenderer Then
                    immagine = DirectCast(cols(c).Renderer, FlagRenderer).GetImages(cols(c).GetValue(o)).FirstOrDefault()
                End If
                If TypeOf immagine Is String AndAlso immagine <> "" AndAlso (SmallImageList Is Nothing OrElse SmallImageList.Images.ContainsKey(immagine)) Then
                    it.ImageKey = immagine
                    Exit For
                ElseIf immagine IsNot Nothing AndAlso TypeOf immagine IsNot String AndAlso IsNumeric(immagine) AndAlso CInt(immagine) >= 0 Then
                    it.ImageIndex = CInt(immagine)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>Rewrites one row from its object.</summary>
        Public Sub RefreshItem(it As OLVListItem)
            If it Is Nothing Then Return
            RiempiRiga(it, Columns.Cast(Of ColumnHeader)().Select(Function(c) TryCast(c, OLVColumn)).ToList())
            RaiseEvent FormatRow(Me, New FormatRowEventArgs With {.ListView = Me, .Item = it, .RowIndex = it.Index, .UseCellFormatEvents = UseCellFormatEvents})
        End Sub

        Private Class ConfrontoValori
            Implements IComparer(Of Object)
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
                If x Is Nothing OrElse TypeOf x Is DBNull Then Return If(y Is Nothing OrElse TypeOf y Is DBNull, 0, -1)
                If y Is Nothing OrElse TypeOf y Is DBNull Then Return 1
                If x.GetType() Is y.GetType() AndAlso TypeOf x Is IComparable Then Return DirectCast(x, IComparable).CompareTo(y)
                Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End Function
        End Class

        Protected Overrides Sub OnColumnClick(e As ColumnClickEventArgs)
            MyBase.OnColumnClick(e)
            Dim col As OLVColumn = GetColumn(e.Column)
            If col Is Nothing OrElse Not col.Sortable OrElse HeaderStyle <> ColumnHeaderStyle.Clickable Then Return
            PrimarySortOrder = If(PrimarySortColumn Is col AndAlso PrimarySortOrder = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
            PrimarySortColumn = col
            CostruisciRighe()
        End Sub
#End Region

#Region " Selection and check boxes "
        Public Property SelectedIndex As Integer
            Get
                Return If(SelectedIndices.Count = 1, SelectedIndices(0), -1)
            End Get
            Set(value As Integer)
                CreaHandle()
                inCostruzione += 1
                Try
                    For Each it As ListViewItem In SelectedItems.Cast(Of ListViewItem)().ToList()
                        it.Selected = False
                    Next
                    If value >= 0 AndAlso value < Items.Count Then
                        Items(value).Selected = True
                        Items(value).Focused = True
                    End If
                Finally
                    inCostruzione -= 1
                End Try
                SegnalaSelezione()
            End Set
        End Property

        Public ReadOnly Property SelectedItem As OLVListItem
            Get
                Return If(SelectedIndices.Count = 1, GetItem(SelectedIndices(0)), Nothing)
            End Get
        End Property

        Public Property SelectedObject As Object
            Get
                Dim it As OLVListItem = SelectedItem
                Return If(it Is Nothing, Nothing, it.RowObject)
            End Get
            Set(value As Object)
                SelectedIndex = IndiceDi(value)
            End Set
        End Property

        ''' <summary>A new list of the selected rows' objects, in row order.</summary>
        Public ReadOnly Property SelectedObjects As IList
            Get
                Dim l As New ArrayList
                For Each i As Integer In SelectedIndices.Cast(Of Integer)().OrderBy(Function(x) x)
                    l.Add(GetItem(i).RowObject)
                Next
                Return l
            End Get
        End Property

        Public ReadOnly Property CheckedObjects As IList
            Get
                Dim l As New ArrayList
                For Each it As OLVListItem In Items
                    If it.Checked Then l.Add(it.RowObject)
                Next
                Return l
            End Get
        End Property

        Public Sub CheckAll()
            For Each it As ListViewItem In Items
                it.Checked = True
            Next
        End Sub

        Public Sub UncheckAll()
            For Each it As ListViewItem In Items
                it.Checked = False
            Next
        End Sub

        Private Function IndiceDi(model As Object) As Integer
            For i As Integer = 0 To Items.Count - 1
                If Object.Equals(GetItem(i).RowObject, model) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If inCostruzione = 0 Then SegnalaSelezione()
        End Sub

        ''' <summary>SelectionChanged comes once per burst of changes: after the pending messages when
        ''' the list is on screen, at once otherwise.</summary>
        Private Sub SegnalaSelezione()
            Dim f As Form = FindForm()
            If IsHandleCreated AndAlso f IsNot Nothing AndAlso f.Visible Then
                If selezioneInAttesa Then Return
                selezioneInAttesa = True
                BeginInvoke(New MethodInvoker(AddressOf SelezioneDifferita))
            Else
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub SelezioneDifferita()
            selezioneInAttesa = False
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Index of the next row, from start going down or up, whose text in the sort
        ''' column (column 0 when none) starts with text; -1 when none.</summary>
        Public Function FindMatchingRow(text As String, start As Integer, direction As SearchDirectionHint) As Integer
            ' The sort column is searched even when IsSearchOnSortColumn is False, whereas the
            ' library then searches column 0.
            Dim col As Integer = If(PrimarySortColumn IsNot Nothing, Math.Max(0, Columns.IndexOf(PrimarySortColumn)), 0)
            If text Is Nothing Then text = ""
            Dim passo As Integer = If(direction = SearchDirectionHint.Up, -1, 1)
            ' From start to the end in the given direction, then round from the other end.
            For n As Integer = 0 To Items.Count - 1
                Dim i As Integer = ((start + n * passo) Mod Items.Count + Items.Count) Mod Items.Count
                Dim it As ListViewItem = Items(i)
                If col < it.SubItems.Count AndAlso it.SubItems(col).Text.StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Return -1
        End Function
#End Region

#Region " Cells under the mouse: right click, tooltips, editing "
        ''' <summary>The row and column (index in Columns) at a point of the client area.</summary>
        Friend Function CellaIn(p As Point, ByRef colonna As Integer) As OLVListItem
            colonna = -1
            Dim riga As OLVListItem = Nothing
            For Each it As ListViewItem In Items
                Dim b As Rectangle = it.Bounds
                If p.Y >= b.Top AndAlso p.Y < b.Bottom Then riga = CType(it, OLVListItem) : Exit For
            Next
            If riga Is Nothing Then Return Nothing
            For c As Integer = 0 To Columns.Count - 1
                Dim b As Rectangle = LimitiCella(riga, c)
                If b.Width > 0 AndAlso p.X >= b.Left AndAlso p.X < b.Right Then colonna = c : Exit For
            Next
            Return riga
        End Function

        ''' <summary>Bounds of a cell, from the row's bounds and the columns' widths in display order.</summary>
        Public Function LimitiCella(it As ListViewItem, colonna As Integer) As Rectangle
            Dim riga As Rectangle = it.Bounds
            Dim x As Integer = riga.Left
            For Each c As ColumnHeader In Columns.Cast(Of ColumnHeader)().OrderBy(Function(h) h.DisplayIndex)
                If c.Index = colonna Then Return New Rectangle(x, riga.Top, c.Width, riga.Height)
                x += c.Width
            Next
            Return Rectangle.Empty
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If modifica IsNot Nothing Then ChiudiModifica(False)
            MyBase.OnMouseDown(e)
            premuta = CellaIn(e.Location, colonnaPremuta)
            If e.Button = MouseButtons.Right Then
                RaiseEvent CellRightClick(Me, New CellRightClickEventArgs With {
                    .ListView = Me, .Item = premuta, .Model = If(premuta Is Nothing, Nothing, premuta.RowObject),
                    .RowIndex = If(premuta Is Nothing, -1, premuta.Index), .ColumnIndex = colonnaPremuta,
                    .Column = If(colonnaPremuta >= 0, GetColumn(colonnaPremuta), Nothing), .Location = e.Location, .MenuStrip = ContextMenuStrip})
            End If
        End Sub

        ''' <summary>
        ''' A single click is a press and a release on one cell: Mono's ListView raises no MouseClick
        ''' for a row in a group.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' SingleClick and SingleClickAlways act alike here. In the library, SingleClick edits
            ' only a cell of a row that was already selected.
            If e.Button = MouseButtons.Left AndAlso (CellEditActivation = CellEditActivateMode.SingleClick OrElse CellEditActivation = CellEditActivateMode.SingleClickAlways) Then
                Dim c As Integer
                Dim it As OLVListItem = CellaIn(e.Location, c)
                If it IsNot Nothing AndAlso it Is premuta AndAlso c = colonnaPremuta Then StartCellEdit(it, c)
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button = MouseButtons.Left AndAlso CellEditActivation = CellEditActivateMode.DoubleClick Then ModificaCellaIn(e.Location)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.F2 AndAlso CellEditActivation <> CellEditActivateMode.None AndAlso SelectedItem IsNot Nothing Then
                Dim c As Integer = Columns.Cast(Of ColumnHeader)().Select(Function(h) h.Index).Where(Function(i) GetColumn(i) IsNot Nothing AndAlso GetColumn(i).IsEditable AndAlso GetColumn(i).IsVisible).DefaultIfEmpty(-1).First()
                If c >= 0 Then StartCellEdit(SelectedItem, c)
            End If
        End Sub

        Private Sub ModificaCellaIn(p As Point)
            Dim c As Integer
            Dim it As OLVListItem = CellaIn(p, c)
            If it IsNot Nothing AndAlso c >= 0 Then StartCellEdit(it, c)
        End Sub

        ''' <summary>Opens an editor on a cell of an editable column, raising CellEditStarting.</summary>
        Public Sub StartCellEdit(item As OLVListItem, subItemIndex As Integer)
            ChiudiModifica(False)
            Dim col As OLVColumn = GetColumn(subItemIndex)
            If item Is Nothing OrElse col Is Nothing OrElse Not col.IsEditable OrElse Not col.IsVisible OrElse disabilitati.Contains(item.RowObject) Then Return
            Dim limiti As Rectangle = LimitiCella(item, subItemIndex)
            ' The editor is always a TextBox unless a CellEditStarting handler swaps it. The
            ' library picks one by the type of the cell value, such as a check box for a Boolean
            ' or a numeric box for a number.
            Dim casella As New TextBox With {.Bounds = limiti, .Font = Font, .Text = col.GetStringValue(item.RowObject)}
            Dim e As New CellEditEventArgs(col, casella, limiti, item, subItemIndex) With {.ListView = Me}
            RaiseEvent CellEditStarting(Me, e)
            If e.Control IsNot casella Then casella.Dispose()
            If e.Cancel OrElse e.Control Is Nothing Then
                If e.Control IsNot Nothing AndAlso e.Control IsNot casella Then e.Control.Dispose()
                Return
            End If
            modifica = e
            Controls.Add(e.Control)
            e.Control.BringToFront()
            AddHandler e.Control.Leave, AddressOf Editore_Leave
            AddHandler e.Control.KeyDown, AddressOf Editore_KeyDown
            e.Control.Select()
        End Sub

        Public ReadOnly Property IsCellEditing As Boolean
            Get
                Return modifica IsNot Nothing
            End Get
        End Property

        Private Sub Editore_Leave(sender As Object, e As EventArgs)
            ChiudiModifica(False)
        End Sub

        ''' <summary>
        ''' Only Enter and Escape are handled. The library also moves the editor to the next or
        ''' previous editable cell on Tab and Shift+Tab.
        ''' </summary>
        Private Sub Editore_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                ChiudiModifica(False)
            ElseIf e.KeyCode = Keys.Escape Then
                e.Handled = True
                ChiudiModifica(True)
            End If
        End Sub

        ''' <summary>Ends the current edit: raises CellEditFinishing and, unless cancelled, writes the
        ''' value into the object and refreshes its row.</summary>
        Public Sub FinishCellEdit()
            ChiudiModifica(False)
        End Sub

        Private Sub ChiudiModifica(annulla As Boolean)
            Dim e As CellEditEventArgs = modifica
            If e Is Nothing Then Return
            modifica = Nothing
            Dim ctl As Control = e.Control
            RemoveHandler ctl.Leave, AddressOf Editore_Leave
            RemoveHandler ctl.KeyDown, AddressOf Editore_KeyDown
            e.NewValue = ValoreDa(ctl, e.NewValue)
            e.Cancel = annulla
            RaiseEvent CellEditFinishing(Me, e)
            If Not e.Cancel Then
                e.Column.PutValue(e.RowObject, e.NewValue)
                RefreshItem(e.ListViewItem)
            End If
            Dim ctlFinale As Control = If(e.Control, ctl)
            Controls.Remove(ctl)
            If ctlFinale IsNot ctl Then Controls.Remove(ctlFinale)
            ctl.Dispose()
            If CanFocus Then Focus()
        End Sub

        Private Shared Function ValoreDa(ctl As Control, predefinito As Object) As Object
            If TypeOf ctl Is NumericUpDown Then
                Dim n As NumericUpDown = DirectCast(ctl, NumericUpDown)
                Dim d As Decimal
                If Decimal.TryParse(n.Text, d) Then Return d
                Return n.Value
            End If
            If TypeOf ctl Is CheckBox Then Return DirectCast(ctl, CheckBox).Checked
            If TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = DirectCast(ctl, ComboBox)
                If cb.DropDownStyle = ComboBoxStyle.DropDownList AndAlso cb.SelectedItem IsNot Nothing AndAlso cb.SelectedValue IsNot Nothing Then Return cb.SelectedValue
                Return cb.Text
            End If
            If TypeOf ctl Is TextBoxBase OrElse TypeOf ctl Is Label Then Return ctl.Text
            Return predefinito
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim c As Integer
            Dim it As OLVListItem = CellaIn(e.Location, c)
            Dim cella As New Point(c, If(it Is Nothing, -1, it.Index))
            If cella = cellaSuggerimento Then Return
            cellaSuggerimento = cella
            suggerimento.Hide(Me)
            If it Is Nothing OrElse c < 0 Then Return
            Dim args As New ToolTipShowingEventArgs With {.ListView = Me, .Item = it, .Model = it.RowObject,
                .RowIndex = it.Index, .ColumnIndex = c, .Column = GetColumn(c)}
            RaiseEvent CellToolTipShowing(Me, args)
            If String.IsNullOrEmpty(args.Text) Then Return
            ' A standard WinForms ToolTip takes the place of the library's own tooltip control, so
            ' the large icons fall back to the small ones.
            suggerimento.IsBalloon = args.IsBalloon.GetValueOrDefault()
            suggerimento.ToolTipTitle = If(args.Title, "")
            Select Case args.StandardIcon.GetValueOrDefault()
                Case ToolTipControl.StandardIcons.Info, ToolTipControl.StandardIcons.InfoLarge
                    suggerimento.ToolTipIcon = ToolTipIcon.Info
                Case ToolTipControl.StandardIcons.Warning, ToolTipControl.StandardIcons.WarningLarge
                    suggerimento.ToolTipIcon = ToolTipIcon.Warning
                Case ToolTipControl.StandardIcons.Error, ToolTipControl.StandardIcons.ErrorLarge
                    suggerimento.ToolTipIcon = ToolTipIcon.Error
                Case Else
                    suggerimento.ToolTipIcon = ToolTipIcon.None
            End Select
            suggerimento.Show(args.Text, Me, e.X + 12, e.Y + 18, 15000)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            cellaSuggerimento = New Point(-1, -1)
            suggerimento.Hide(Me)
        End Sub
#End Region

#Region " Drag and drop "
        Public Property DragSource As IDragSource
            Get
                Return _dragSource
            End Get
            Set(value As IDragSource)
                _dragSource = value
            End Set
        End Property

        Public Property DropSink As IDropSink
            Get
                Return _dropSink
            End Get
            Set(value As IDropSink)
                If _dropSink IsNot Nothing Then _dropSink.ListView = Nothing
                _dropSink = value
                If value IsNot Nothing Then value.ListView = Me
                AllowDrop = value IsNot Nothing
            End Set
        End Property

        Public Property IsSimpleDragSource As Boolean
            Get
                Return TypeOf _dragSource Is SimpleDragSource
            End Get
            Set(value As Boolean)
                DragSource = If(value, New SimpleDragSource, Nothing)
            End Set
        End Property

        Public Property IsSimpleDropSink As Boolean
            Get
                Return TypeOf _dropSink Is SimpleDropSink
            End Get
            Set(value As Boolean)
                DropSink = If(value, New SimpleDropSink, Nothing)
            End Set
        End Property

        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            If _dragSource Is Nothing Then Return
            Dim dati As Object = _dragSource.StartDrag(Me, e.Button, TryCast(e.Item, OLVListItem))
            If dati Is Nothing Then Return
            Dim effetto As DragDropEffects = DoDragDrop(dati, _dragSource.GetAllowedEffects(dati))
            _dragSource.EndDrag(dati, effetto)
        End Sub

        Protected Overrides Sub OnDragEnter(e As DragEventArgs)
            MyBase.OnDragEnter(e)
            If _dropSink IsNot Nothing Then _dropSink.Enter(e)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            If _dropSink IsNot Nothing Then _dropSink.Over(e)
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            If _dropSink IsNot Nothing Then _dropSink.Drop(e)
        End Sub

        Protected Overrides Sub OnDragLeave(e As EventArgs)
            MyBase.OnDragLeave(e)
            If _dropSink IsNot Nothing Then _dropSink.Leave()
        End Sub

        ''' <summary>Raises ModelCanDrop (also for callers that build the arguments themselves).</summary>
        Public Overridable Sub OnModelCanDrop(e As ModelDropEventArgs)
            RaiseEvent ModelCanDrop(Me, e)
        End Sub

        ''' <summary>Raises ModelDropped (also for callers that build the arguments themselves).</summary>
        Public Overridable Sub OnModelDropped(e As ModelDropEventArgs)
            RaiseEvent ModelDropped(Me, e)
        End Sub

        Friend Sub MostraMessaggioDrop(testo As String, billboard As BillboardOverlay)
            ' The billboard only keeps the text, and the message is shown as a short-lived tooltip
            ' near the cursor. The library draws the billboard overlay inside the list.
            billboard.Text = testo
            If String.IsNullOrEmpty(testo) Then
                suggerimento.Hide(Me)
            Else
                Dim p As Point = PointToClient(Cursor.Position)
                suggerimento.IsBalloon = False
                suggerimento.ToolTipTitle = ""
                suggerimento.ToolTipIcon = ToolTipIcon.None
                suggerimento.Show(testo.Trim(), Me, p.X + 16, p.Y + 16, 3000)
            End If
        End Sub

        ''' <summary>Moves the given objects before (or after) the target object, keeping their order,
        ''' rebuilds the rows and selects the moved ones.</summary>
        Friend Sub SpostaOggetti(modelli As IList, destinazione As Object, dove As DropTargetLocation)
            Dim spostati As List(Of Object) = modelli.Cast(Of Object)().Where(Function(m) oggetti.Contains(m)).ToList()
            If spostati.Count = 0 OrElse spostati.Contains(destinazione) Then Return
            For Each m As Object In spostati
                oggetti.Remove(m)
            Next
            Dim pos As Integer = If(destinazione Is Nothing, oggetti.Count, oggetti.IndexOf(destinazione))
            If pos < 0 Then pos = oggetti.Count
            If dove = DropTargetLocation.BelowItem AndAlso destinazione IsNot Nothing Then pos += 1
            oggetti.InsertRange(pos, spostati)
            CostruisciRighe()
            inCostruzione += 1
            Try
                For Each it As OLVListItem In Items
                    it.Selected = spostati.Contains(it.RowObject)
                Next
            Finally
                inCostruzione -= 1
            End Try
            SegnalaSelezione()
        End Sub
#End Region

        ''' <summary>The list keeps its selection only once it has a window handle, so the handle is
        ''' made as soon as rows or a selection are set, also before the form is shown.</summary>
        Private Sub CreaHandle()
            If Not IsHandleCreated AndAlso Not IsDisposed AndAlso Not Disposing Then CreateHandle()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then suggerimento.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>The same list; the library's fast variant needs nothing more here.</summary>
    Public Class FastObjectListView
        Inherits ObjectListView
    End Class

End Namespace
