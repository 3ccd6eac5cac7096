' Stand-in for the third-party ObjectListView library (namespace BrightIdeasSoftware), which no
' package registry serves. Written from the program's callers: a ListView that is given a list of
' objects and shows one row per object, each cell read through its column's aspect. It sorts on a
' column click, keeps checks and selection across rebuilds, raises FormatRow, FormatCell and
' CellToolTipShowing, and draws cell images and decorations itself.
Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Delegate Function BooleanCheckStateGetterDelegate(ByVal rowObject As Object) As Boolean
    Public Delegate Function BooleanCheckStatePutterDelegate(ByVal rowObject As Object, ByVal newValue As Boolean) As Boolean

    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        Private ReadOnly _AllColumns As New List(Of OLVColumn)
        Private ReadOnly _Objects As New ArrayList
        Private ReadOnly _ItemOfModel As New Dictionary(Of Object, OLVListItem)
        Private ReadOnly _ToolTip As New ToolTip
        Private _ToolTipItem As ListViewItem
        Private _ToolTipColumn As Integer = -1
        Private _Building As Boolean

        Public Event FormatRow As EventHandler(Of FormatRowEventArgs)
        Public Event FormatCell As EventHandler(Of FormatCellEventArgs)
        Public Event CellToolTipShowing As EventHandler(Of ToolTipShowingEventArgs)

        Public Property BooleanCheckStateGetter As BooleanCheckStateGetterDelegate
        Public Property BooleanCheckStatePutter As BooleanCheckStatePutterDelegate
        Public Property UseCellFormatEvents As Boolean
        Public Property ShowImagesOnSubItems As Boolean
        Public Property HeaderUsesThemes As Boolean
        ''' <summary>
        ''' This stub keeps the value but never reads it, so the row under the mouse gets no
        ''' hot-item highlight, as it does in ObjectListView when this is set.
        ''' </summary>
        Public Property UseHotItem As Boolean
        Public Property LastSortColumn As OLVColumn
        Public Property LastSortOrder As SortOrder = SortOrder.None

        Public Sub New()
            OwnerDraw = True
            View = View.Details
            FullRowSelect = True
        End Sub

        ''' <summary>Every column, shown or not. RebuildColumns shows those whose IsVisible is set.</summary>
        Public ReadOnly Property AllColumns As List(Of OLVColumn)
            Get
                Return _AllColumns
            End Get
        End Property

        ''' <summary>The row objects, in display order.</summary>
        Public ReadOnly Property Objects As IEnumerable
            Get
                Return _Objects
            End Get
        End Property

        Public ReadOnly Property SelectedItem As OLVListItem
            Get
                If SelectedItems.Count = 0 Then Return Nothing
                Return CType(SelectedItems(0), OLVListItem)
            End Get
        End Property

        Public Property SelectedObjects As IList
            Get
                Dim rtn As New ArrayList
                For Each li As OLVListItem In Items
                    If li.Selected Then rtn.Add(li.RowObject)
                Next
                Return rtn
            End Get
            Set(value As IList)
                For Each li As OLVListItem In Items
                    li.Selected = value IsNot Nothing AndAlso value.Contains(li.RowObject)
                Next
            End Set
        End Property

        Public ReadOnly Property CheckedObjects As IList
            Get
                Dim rtn As New ArrayList
                For Each li As OLVListItem In Items
                    If li.Checked Then rtn.Add(li.RowObject)
                Next
                Return rtn
            End Get
        End Property

        Public Sub SetObjects(ByVal collection As IEnumerable)
            _Objects.Clear()
            If collection IsNot Nothing Then
                For Each o As Object In collection
                    _Objects.Add(o)
                Next
            End If
            If LastSortColumn IsNot Nothing Then SortObjects(LastSortColumn, LastSortOrder)
            BuildList()
        End Sub

        Public Sub ClearObjects()
            SetObjects(Nothing)
        End Sub

        ''' <summary>Adds one row where the current sort puts it.</summary>
        Public Sub AddObject(ByVal modelObject As Object)
            Dim i As Integer = _Objects.Count
            If LastSortColumn IsNot Nothing AndAlso LastSortOrder <> SortOrder.None Then
                Dim cmp As New ModelComparer(LastSortColumn, LastSortOrder)
                i = 0
                While i < _Objects.Count AndAlso cmp.Compare(_Objects(i), modelObject) <= 0
                    i += 1
                End While
            End If
            _Objects.Insert(i, modelObject)
            Dim li As OLVListItem = MakeItem(modelObject)
            _Building = True
            Items.Insert(i, li)
            _Building = False
            FormatItem(li)
        End Sub

        Public Sub RemoveObject(ByVal modelObject As Object)
            Dim li As OLVListItem = ModelToItem(modelObject)
            _Objects.Remove(modelObject)
            If li Is Nothing Then Exit Sub
            _ItemOfModel.Remove(modelObject)
            Items.Remove(li)
        End Sub

        Public Function ModelToItem(ByVal modelObject As Object) As OLVListItem
            Dim li As OLVListItem = Nothing
            If modelObject IsNot Nothing Then _ItemOfModel.TryGetValue(modelObject, li)
            Return li
        End Function

        ''' <summary>Reads every cell of the row of this object again.</summary>
        Public Sub RefreshObject(ByVal modelObject As Object)
            Dim li As OLVListItem = ModelToItem(modelObject)
            If li IsNot Nothing Then RefreshItem(li)
        End Sub

        Public Sub RefreshItem(ByVal olvi As OLVListItem)
            FillItem(olvi)
            FormatItem(olvi)
            Invalidate(olvi.Bounds)
        End Sub

        ''' <summary>Shows the columns of AllColumns whose IsVisible is set, and rebuilds the rows.</summary>
        Public Sub RebuildColumns()
            BeginUpdate()
            Try
                Columns.Clear()
                For Each c As OLVColumn In _AllColumns
                    If c.IsVisible Then Columns.Add(c)
                Next
                BuildList()
                FillFreeSpace()
            Finally
                EndUpdate()
            End Try
        End Sub

        ''' <summary>Makes the rows again from the objects, keeping checks and selection.</summary>
        Public Sub BuildList()
            Dim checkedModels As New HashSet(Of Object)
            Dim selectedModels As New HashSet(Of Object)
            For Each li As OLVListItem In Items
                If li.Checked Then checkedModels.Add(li.RowObject)
                If li.Selected Then selectedModels.Add(li.RowObject)
            Next
            BeginUpdate()
            _Building = True
            Try
                Items.Clear()
                _ItemOfModel.Clear()
                Dim rows As New List(Of ListViewItem)
                For Each o As Object In _Objects
                    Dim li As OLVListItem = MakeItem(o)
                    If BooleanCheckStateGetter Is Nothing Then li.Checked = checkedModels.Contains(o)
                    rows.Add(li)
                Next
                Items.AddRange(rows.ToArray())
                For Each li As OLVListItem In rows
                    FormatItem(li)
                    If selectedModels.Contains(li.RowObject) Then li.Selected = True
                Next
            Finally
                _Building = False
                EndUpdate()
            End Try
        End Sub

        Public Overloads Sub Sort(ByVal columnIndex As Integer)
            If columnIndex < 0 OrElse columnIndex >= Columns.Count Then Exit Sub
            Sort(CType(Columns(columnIndex), OLVColumn), If(LastSortOrder = SortOrder.None, SortOrder.Ascending, LastSortOrder))
        End Sub

        Public Overloads Sub Sort(ByVal column As OLVColumn, ByVal order As SortOrder)
            LastSortColumn = column
            LastSortOrder = order
            SortObjects(column, order)
            BuildList()
        End Sub

        Private Sub SortObjects(ByVal column As OLVColumn, ByVal order As SortOrder)
            If order = SortOrder.None Then Exit Sub
            ' OrderBy is a stable sort, so rows with equal values keep their order.
            Dim sorted As List(Of Object) = _Objects.Cast(Of Object).OrderBy(Function(o) o, New ModelComparer(column, order)).ToList()
            _Objects.Clear()
            _Objects.AddRange(sorted)
        End Sub

        Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
            Dim col As OLVColumn = TryCast(Columns(e.Column), OLVColumn)
            If col IsNot Nothing Then
                If col Is LastSortColumn AndAlso LastSortOrder = SortOrder.Ascending Then
                    Sort(col, SortOrder.Descending)
                Else
                    Sort(col, SortOrder.Ascending)
                End If
            End If
            MyBase.OnColumnClick(e)
        End Sub

        Private Function MakeItem(ByVal modelObject As Object) As OLVListItem
            Dim li As New OLVListItem(modelObject)
            li.UseItemStyleForSubItems = False
            FillItem(li)
            If BooleanCheckStateGetter IsNot Nothing Then li.Checked = BooleanCheckStateGetter(modelObject)
            If modelObject IsNot Nothing Then _ItemOfModel(modelObject) = li
            Return li
        End Function

        Private Sub FillItem(ByVal li As OLVListItem)
            li.SubItems.Clear()
            For i As Integer = 0 To Columns.Count - 1
                Dim col As OLVColumn = CType(Columns(i), OLVColumn)
                Dim si As New OLVListSubItem With {.Text = col.GetStringValue(li.RowObject)}
                If i = 0 Then
                    li.SubItems(0) = si
                Else
                    li.SubItems.Add(si)
                End If
            Next
            If Columns.Count > 0 Then
                Dim img As Object = CType(Columns(0), OLVColumn).GetImage(li.RowObject)
                If TypeOf img Is Integer Then li.ImageIndex = CInt(img)
                If TypeOf img Is String Then li.ImageKey = CStr(img)
            End If
        End Sub

        Private Sub FormatItem(ByVal li As OLVListItem)
            Dim rowArgs As New FormatRowEventArgs With {.ListView = Me, .Item = li, .RowIndex = li.Index, .UseCellFormatEvents = UseCellFormatEvents}
            RaiseEvent FormatRow(Me, rowArgs)
            If Not rowArgs.UseCellFormatEvents Then Exit Sub
            For i As Integer = 0 To Math.Min(Columns.Count, li.SubItems.Count) - 1
                Dim cellArgs As New FormatCellEventArgs With {.ListView = Me, .Item = li, .RowIndex = li.Index, .UseCellFormatEvents = True,
                    .ColumnIndex = i, .Column = CType(Columns(i), OLVColumn), .SubItem = TryCast(li.SubItems(i), OLVListSubItem)}
                RaiseEvent FormatCell(Me, cellArgs)
            Next
        End Sub

        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            If _Building Then Exit Sub
            Dim li As OLVListItem = TryCast(Items(ice.Index), OLVListItem)
            If li IsNot Nothing AndAlso BooleanCheckStatePutter IsNot Nothing Then
                Dim newValue As Boolean = BooleanCheckStatePutter(li.RowObject, ice.NewValue = CheckState.Checked)
                ice.NewValue = If(newValue, CheckState.Checked, CheckState.Unchecked)
            End If
            MyBase.OnItemCheck(ice)
        End Sub

        Protected Overrides Sub OnItemChecked(ByVal e As ItemCheckedEventArgs)
            If _Building Then Exit Sub
            MyBase.OnItemChecked(e)
        End Sub

        Protected Overrides Sub OnItemSelectionChanged(ByVal e As ListViewItemSelectionChangedEventArgs)
            If _Building Then Exit Sub
            MyBase.OnItemSelectionChanged(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If _Building Then Exit Sub
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnColumnWidthChanging(ByVal e As ColumnWidthChangingEventArgs)
            Dim col As OLVColumn = TryCast(Columns(e.ColumnIndex), OLVColumn)
            If col IsNot Nothing Then
                If col.MinimumWidth > 0 AndAlso e.NewWidth < col.MinimumWidth Then e.NewWidth = col.MinimumWidth
                If col.MaximumWidth > 0 AndAlso e.NewWidth > col.MaximumWidth Then e.NewWidth = col.MaximumWidth
            End If
            MyBase.OnColumnWidthChanging(e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            FillFreeSpace()
        End Sub

        ''' <summary>Widens the columns marked FillsFreeSpace to take up the room left by the others.</summary>
        Private Sub FillFreeSpace()
            Dim fillers As New List(Of OLVColumn)
            Dim used As Integer = 0
            For Each c As OLVColumn In Columns
                If c.FillsFreeSpace Then fillers.Add(c) Else used += c.Width
            Next
            If fillers.Count = 0 Then Exit Sub
            Dim share As Integer = (ClientSize.Width - used) \ fillers.Count
            For Each c As OLVColumn In fillers
                c.Width = Math.Max(share, Math.Max(c.MinimumWidth, 20))
            Next
        End Sub

#Region "drawing"

        Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
            Dim col As OLVColumn = TryCast(e.Header, OLVColumn)
            If col Is Nothing Then
                e.DrawDefault = True
                Exit Sub
            End If
            e.DrawBackground()
            If col.ShowTextInHeader Then
                TextRenderer.DrawText(e.Graphics, col.Text, e.Font, Rectangle.Inflate(e.Bounds, -3, 0), ForeColor,
                    AlignFlags(col.HeaderTextAlign) Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            End If
            MyBase.OnDrawColumnHeader(e)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
            ' In Details view the cells are drawn one by one in OnDrawSubItem.
            e.DrawDefault = (View <> View.Details)
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
            Dim li As OLVListItem = TryCast(e.Item, OLVListItem)
            Dim col As OLVColumn = Nothing
            If e.ColumnIndex >= 0 AndAlso e.ColumnIndex < Columns.Count Then col = TryCast(Columns(e.ColumnIndex), OLVColumn)
            If li Is Nothing OrElse col Is Nothing Then
                e.DrawDefault = True
                Exit Sub
            End If
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = e.Bounds
            r.Width = col.Width
            Dim selected As Boolean = li.Selected AndAlso (Focused OrElse Not HideSelection)
            Dim fore As Color = If(selected, SystemColors.HighlightText, e.SubItem.ForeColor)
            Using b As New SolidBrush(If(selected, SystemColors.Highlight, e.SubItem.BackColor))
                g.FillRectangle(b, r)
            End Using
            Dim x As Integer = r.X + 2
            ' Only the left side of CellPadding is used here; ObjectListView pads every side of
            ' the cell from CellPadding.
            If col.CellPadding.HasValue Then x += col.CellPadding.Value.X
            If e.ColumnIndex = 0 AndAlso CheckBoxes Then
                CheckBoxRenderer.DrawCheckBox(g, New Point(x, r.Y + (r.Height - 13) \ 2),
                    If(li.Checked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
                x += 16
            End If
            If e.ColumnIndex = 0 OrElse ShowImagesOnSubItems Then
                Dim img As Image = ImageOf(col.GetImage(li.RowObject))
                If img IsNot Nothing Then
                    Dim h As Integer = Math.Min(img.Height, r.Height)
                    g.DrawImage(img, x, r.Y + (r.Height - h) \ 2, img.Width * h \ Math.Max(img.Height, 1), h)
                    x += img.Width + 2
                End If
            End If
            Dim tr As New Rectangle(x, r.Y, Math.Max(r.Right - x - 2, 0), r.Height)
            TextRenderer.DrawText(g, e.SubItem.Text, e.SubItem.Font, tr, fore,
                AlignFlags(col.TextAlign) Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
            Dim si As OLVListSubItem = TryCast(e.SubItem, OLVListSubItem)
            If si IsNot Nothing AndAlso si.Decoration IsNot Nothing Then
                si.Decoration.ListItem = li
                si.Decoration.SubItem = si
                si.Decoration.CellBounds = r
                si.Decoration.Draw(Me, g, r)
            End If
            MyBase.OnDrawSubItem(e)
        End Sub

        Private Function ImageOf(ByVal selector As Object) As Image
            If TypeOf selector Is Image Then Return CType(selector, Image)
            If SmallImageList Is Nothing Then Return Nothing
            If TypeOf selector Is Integer Then
                Dim i As Integer = CInt(selector)
                If i >= 0 AndAlso i < SmallImageList.Images.Count Then Return SmallImageList.Images(i)
            ElseIf TypeOf selector Is String AndAlso SmallImageList.Images.ContainsKey(CStr(selector)) Then
                Return SmallImageList.Images(CStr(selector))
            End If
            Return Nothing
        End Function

        Private Shared Function AlignFlags(ByVal a As HorizontalAlignment) As TextFormatFlags
            Select Case a
                Case HorizontalAlignment.Right : Return TextFormatFlags.Right
                Case HorizontalAlignment.Center : Return TextFormatFlags.HorizontalCenter
            End Select
            Return TextFormatFlags.Left
        End Function

#End Region

        ''' <summary>Raises CellToolTipShowing when the mouse comes to another cell, and shows its answer.</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit As ListViewHitTestInfo = HitTest(e.Location)
            Dim col As Integer = If(hit.Item Is Nothing OrElse hit.SubItem Is Nothing, -1, hit.Item.SubItems.IndexOf(hit.SubItem))
            If hit.Item Is _ToolTipItem AndAlso col = _ToolTipColumn Then Exit Sub
            _ToolTipItem = hit.Item
            _ToolTipColumn = col
            _ToolTip.Hide(Me)
            Dim li As OLVListItem = TryCast(hit.Item, OLVListItem)
            If li Is Nothing OrElse col < 0 OrElse col >= Columns.Count Then Exit Sub
            Dim args As New ToolTipShowingEventArgs With {.ListView = Me, .Item = li, .Model = li.RowObject,
                .ColumnIndex = col, .Column = TryCast(Columns(col), OLVColumn)}
            RaiseEvent CellToolTipShowing(Me, args)
            If String.IsNullOrEmpty(args.Text) Then Exit Sub
            _ToolTip.ToolTipTitle = If(args.Title, "")
            _ToolTip.Show(args.Text, Me, e.X + 12, e.Y + 20, 5000)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _ToolTipItem = Nothing
            _ToolTipColumn = -1
            _ToolTip.Hide(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Orders row objects by the value of one column; text ignores case, Nothing comes first.</summary>
        Private Class ModelComparer
            Implements IComparer(Of Object)

            Private ReadOnly _Column As OLVColumn
            Private ReadOnly _Sign As Integer

            Public Sub New(ByVal column As OLVColumn, ByVal order As SortOrder)
                _Column = column
                _Sign = If(order = SortOrder.Descending, -1, 1)
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim a As Object = _Column.GetValue(x)
                Dim b As Object = _Column.GetValue(y)
                Dim rtn As Integer
                If a Is Nothing OrElse b Is Nothing Then
                    rtn = If(a Is Nothing, 0, 1) - If(b Is Nothing, 0, 1)
                ElseIf TypeOf a Is String OrElse a.GetType() IsNot b.GetType() OrElse Not TypeOf a Is IComparable Then
                    rtn = String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
                Else
                    rtn = CType(a, IComparable).CompareTo(b)
                End If
                Return rtn * _Sign
            End Function
        End Class

    End Class

End Namespace
