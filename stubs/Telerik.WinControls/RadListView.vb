' Stands in for Telerik's RadListView and its data items, columns and collections.
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls, built on the WinForms ListView in Details view: each ListViewDataItem owns the
' ListViewItem that shows it and each ListViewDetailColumn the ColumnHeader.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    ''' <summary>A details-view column: Name identifies it, HeaderText (default Name) is shown.</summary>
    Public Class ListViewDetailColumn
        Friend ReadOnly Header As New ColumnHeader()

        Public Sub New(name As String)
            Me.New(name, name)
        End Sub

        Public Sub New(name As String, headerText As String)
            Header.Name = name
            Header.Text = headerText
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Header.Name
            End Get
        End Property

        Public Property HeaderText As String
            Get
                Return Header.Text
            End Get
            Set(value As String)
                Header.Text = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Header.Width
            End Get
            Set(value As Integer)
                Header.Width = value
            End Set
        End Property
    End Class

    Public Class ListViewColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of ListViewDetailColumn)
        Private ReadOnly owner As RadListView

        Friend Sub New(owner As RadListView)
            Me.owner = owner
        End Sub

        Friend Function IndexOfName(name As String) As Integer
            For i = 0 To Count - 1
                If Me(i).Name = name Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDetailColumn)
            MyBase.InsertItem(index, item)
            owner.BaseColumns.Insert(index, item.Header)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As ListViewDetailColumn)
            MyBase.SetItem(index, item)
            owner.BaseColumns.RemoveAt(index)
            owner.BaseColumns.Insert(index, item.Header)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner.BaseColumns.RemoveAt(index)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.BaseColumns.Clear()
        End Sub
    End Class

    ''' <summary>Cell values of a data item, column by column (column 0 first).</summary>
    Public Class ListViewSubDataItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of Object)
        Private ReadOnly owner As ListViewDataItem

        Friend Sub New(owner As ListViewDataItem)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            owner.UpdateView()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Object)
            MyBase.SetItem(index, item)
            owner.UpdateView()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner.UpdateView()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.UpdateView()
        End Sub
    End Class

    ''' <summary>
    ''' A row of a RadListView. Column i shows SubItems(i) (or Text in column 0 while there are no
    ''' sub-items); Item(i) / Item(columnName) read and write those cells.
    ''' </summary>
    Public Class ListViewDataItem
        Friend ReadOnly View As New ListViewItem()
        Friend Owner As RadListView
        Private _text As String = ""
        Private _checkState As ToggleState
        Private _imageIndex As Integer = -1

        Public Sub New()
            View.Tag = Me
            SubItems = New ListViewSubDataItemCollection(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public ReadOnly Property SubItems As ListViewSubDataItemCollection
        Public Property Tag As Object
        ''' <summary>
        ''' Image is only stored and never drawn in this stub, unlike Telerik, where a data item's
        ''' Image is shown on its row.
        ''' </summary>
        Public Property Image As Image

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                UpdateView()
            End Set
        End Property

        Default Public Property Item(index As Integer) As Object
            Get
                Return If(index < SubItems.Count, SubItems(index), Nothing)
            End Get
            Set(value As Object)
                While SubItems.Count <= index
                    SubItems.Add("")
                End While
                SubItems(index) = value
            End Set
        End Property

        Default Public Property Item(columnName As String) As Object
            Get
                Return Item(ColumnIndex(columnName))
            End Get
            Set(value As Object)
                Item(ColumnIndex(columnName)) = value
            End Set
        End Property

        Private Function ColumnIndex(columnName As String) As Integer
            Dim i = If(Owner Is Nothing, -1, Owner.Columns.IndexOfName(columnName))
            If i < 0 Then Throw New ArgumentException("No column named " & columnName)
            Return i
        End Function

        ''' <summary>Check state; any value other than Off (e.g. True or 1) means On.</summary>
        Public Property CheckState As ToggleState
            Get
                Return _checkState
            End Get
            Set(value As ToggleState)
                If value <> ToggleState.Off Then value = ToggleState.On
                If value = _checkState Then Return
                _checkState = value
                UpdateView()
                If Owner IsNot Nothing Then Owner.RaiseItemCheckedChanged(Me)
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return _imageIndex
            End Get
            Set(value As Integer)
                _imageIndex = value
                View.ImageIndex = value
            End Set
        End Property

        ''' <summary>Copies text, cells and check state to the shown ListViewItem.</summary>
        Friend Sub UpdateView()
            View.Text = If(SubItems.Count > 0, Convert.ToString(SubItems(0)), _text)
            Dim cells = Math.Max(1, SubItems.Count)
            While View.SubItems.Count > cells
                View.SubItems.RemoveAt(View.SubItems.Count - 1)
            End While
            For i = 1 To SubItems.Count - 1
                If i < View.SubItems.Count Then
                    View.SubItems(i).Text = Convert.ToString(SubItems(i))
                Else
                    View.SubItems.Add(Convert.ToString(SubItems(i)))
                End If
            Next
            View.Checked = (_checkState = ToggleState.On)
        End Sub
    End Class

    ''' <summary>Rows of a RadListView, kept in step with the ListView's own items.</summary>
    Public Class ListViewDataItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ListViewDataItem)
        Private ReadOnly owner As RadListView

        Friend Sub New(owner As RadListView)
            Me.owner = owner
        End Sub

        Public Sub AddRange(items As ListViewDataItem())
            owner.BeginUpdate()
            For Each it In items
                Add(it)
            Next
            owner.EndUpdate()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDataItem)
            MyBase.InsertItem(index, item)
            item.Owner = owner
            owner.BaseItems.Insert(index, item.View)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As ListViewDataItem)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            owner.BaseItems.RemoveAt(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each it In Me
                it.Owner = Nothing
            Next
            MyBase.ClearItems()
            owner.BaseItems.Clear()
        End Sub
    End Class

    ''' <summary>List view on a WinForms ListView in Details view with Telerik-shaped items, columns and events.</summary>
    Public Class RadListView
        Inherits ListView
        Implements ISupportInitialize

        Private ReadOnly _items As ListViewDataItemCollection
        Private ReadOnly _columns As ListViewColumnCollection
        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""

        Public Event ItemMouseClick(sender As Object, e As ListViewItemEventArgs)
        Public Event ItemCheckedChanged(sender As Object, e As ListViewItemEventArgs)
        ' Cells and rows are drawn by the ListView itself, so no element is formatted.
        Public Event CellFormatting(sender As Object, e As ListViewCellFormattingEventArgs)
        Public Event VisualItemFormatting(sender As Object, e As ListViewVisualItemEventArgs)

        Public Sub New()
            _items = New ListViewDataItemCollection(Me)
            _columns = New ListViewColumnCollection(Me)
            View = View.Details
        End Sub

        Public Shadows ReadOnly Property Items As ListViewDataItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Shadows ReadOnly Property Columns As ListViewColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Friend ReadOnly Property BaseItems As ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Friend ReadOnly Property BaseColumns As ColumnHeaderCollection
            Get
                Return MyBase.Columns
            End Get
        End Property

        Private Shared Function DataOf(lvi As ListViewItem) As ListViewDataItem
            Return If(lvi Is Nothing, Nothing, TryCast(lvi.Tag, ListViewDataItem))
        End Function

        ' ---- selection and check state ----

        Public Shadows ReadOnly Property SelectedItems As List(Of ListViewDataItem)
            Get
                Dim list As New List(Of ListViewDataItem)
                For Each lvi As ListViewItem In MyBase.SelectedItems
                    list.Add(DataOf(lvi))
                Next
                Return list
            End Get
        End Property

        Public Shadows ReadOnly Property CheckedItems As List(Of ListViewDataItem)
            Get
                Return _items.Where(Function(it) it.CheckState = ToggleState.On).ToList()
            End Get
        End Property

        ''' <summary>First selected row; setting selects only that row (Nothing clears the selection).</summary>
        Public Property SelectedItem As ListViewDataItem
            Get
                Return If(MyBase.SelectedItems.Count = 0, Nothing, DataOf(MyBase.SelectedItems(0)))
            End Get
            Set(value As ListViewDataItem)
                SelectedIndex = _items.IndexOf(value)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return If(MyBase.SelectedIndices.Count = 0, -1, MyBase.SelectedIndices(0))
            End Get
            Set(value As Integer)
                MyBase.SelectedItems.Clear()
                If value >= 0 AndAlso value < _items.Count Then
                    _items(value).View.Selected = True
                    _items(value).View.Focused = True
                    _items(value).View.EnsureVisible()
                End If
            End Set
        End Property

        ''' <summary>Focused row; setting Nothing also clears the selection.</summary>
        Public Property CurrentItem As ListViewDataItem
            Get
                Return DataOf(FocusedItem)
            End Get
            Set(value As ListViewDataItem)
                If value Is Nothing Then FocusedItem = Nothing
                SelectedItem = value
            End Set
        End Property

        Friend Sub RaiseItemCheckedChanged(item As ListViewDataItem)
            RaiseEvent ItemCheckedChanged(Me, New ListViewItemEventArgs(item))
        End Sub

        Protected Overrides Sub OnItemChecked(e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            ' A click on a check box: the data item takes the new state (and raises ItemCheckedChanged).
            Dim data = DataOf(e.Item)
            If data IsNot Nothing Then data.CheckState = If(e.Item.Checked, ToggleState.On, ToggleState.Off)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim data = DataOf(GetItemAt(e.X, e.Y))
            If data IsNot Nothing Then RaiseEvent ItemMouseClick(Me, New ListViewItemEventArgs(data))
        End Sub

        ' ---- data binding: a column per field when none exist, a row per record ----

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Rebind()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                ' ValueMember is stored and triggers a rebind, but Rebind never reads it, so rows
                ' take no value from this field. In Telerik, ValueMember fills each data item's
                ' Value.
                _valueMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        Private Sub Rebind()
            BeginUpdate()
            _items.Clear()
            If _dataSource IsNot Nothing Then
                Dim props = ListBindingHelper.GetListItemProperties(_dataSource)
                If _columns.Count = 0 Then
                    For Each p As PropertyDescriptor In props
                        _columns.Add(New ListViewDetailColumn(p.Name))
                    Next
                End If
                Dim display = props.Find(_displayMember, True)
                For Each row In CType(ListBindingHelper.GetList(_dataSource), IEnumerable)
                    Dim it As New ListViewDataItem(Convert.ToString(If(display Is Nothing, row, display.GetValue(row))))
                    For Each col In _columns
                        Dim p = props.Find(col.Name, True)
                        it.SubItems.Add(If(p Is Nothing, Nothing, p.GetValue(row)))
                    Next
                    _items.Add(it)
                Next
            End If
            EndUpdate()
        End Sub

        ' ---- view settings ----

        Public Property ViewType As ListViewType
            Get
                ' The getter always returns DetailsView and the setter ignores its value, unlike
                ' Telerik, where setting ViewType also switches to the list or icons view.
                Return ListViewType.DetailsView
            End Get
            Set(value As ListViewType)
                View = View.Details
            End Set
        End Property

        Public Property ShowCheckBoxes As Boolean
            Get
                Return CheckBoxes
            End Get
            Set(value As Boolean)
                CheckBoxes = value
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return HeaderStyle <> ColumnHeaderStyle.None
            End Get
            Set(value As Boolean)
                HeaderStyle = If(value, ColumnHeaderStyle.Clickable, ColumnHeaderStyle.None)
            End Set
        End Property

        Public Property ShowGridLines As Boolean
            Get
                Return GridLines
            End Get
            Set(value As Boolean)
                GridLines = value
            End Set
        End Property

        Public Property AllowEdit As Boolean
            Get
                Return LabelEdit
            End Get
            Set(value As Boolean)
                LabelEdit = value
            End Set
        End Property

        Public Property ImageList As ImageList
            Get
                Return SmallImageList
            End Get
            Set(value As ImageList)
                SmallImageList = value
            End Set
        End Property

        ''' <summary>Kept only: the WinForms HotTracking would select rows on hover.</summary>
        Public Shadows Property HotTracking As Boolean

        ' Kept only (look and feel of the Telerik view).
        Public Property AllowRemove As Boolean
        Public Property EnableSorting As Boolean
        Public Property EnableColumnSort As Boolean
        Public Property EnableKineticScrolling As Boolean
        Public Property ItemSize As Size
        Public Property ItemSpacing As Integer
        Public Property GroupItemSize As Size
        Public Property HorizontalScrollState As ScrollState
        Public Property CheckBoxesPosition As CheckBoxesPosition
        Public Property ThemeName As String
        Public ReadOnly Property ListViewElement As New RadListViewElement()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
