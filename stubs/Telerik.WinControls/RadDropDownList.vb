' Stands in for Telerik's RadDropDownList, RadListDataItem and RadListDataItemCollection.
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls, built on the WinForms ComboBox: the combo shows the RadListDataItem objects themselves.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI

    ''' <summary>One entry of a drop-down list. Value falls back to Text when never set.</summary>
    Public Class RadListDataItem
        Friend Owner As RadListDataItemCollection
        Private _text As String = ""
        Private _value As Object

        Public Sub New(text As String)
            _text = text
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.Refresh(Me)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return If(_value, _text)
            End Get
            Set(value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>Same as Value (the name eDock's late-bound helpers read).</summary>
        Public Property DataValue As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = value
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.IndexOf(Me))
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

    ''' <summary>Items of a RadDropDownList, kept in step with the combo box's own item list.</summary>
    Public Class RadListDataItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadListDataItem)
        Private ReadOnly owner As RadDropDownList

        Friend Sub New(owner As RadDropDownList)
            Me.owner = owner
        End Sub

        Public Overloads Sub Add(text As String)
            Add(New RadListDataItem(text))
        End Sub

        Friend Sub Refresh(item As RadListDataItem)
            owner.RefreshAt(IndexOf(item))
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RadListDataItem)
            MyBase.InsertItem(index, item)
            item.Owner = Me
            owner.BaseItems.Insert(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As RadListDataItem)
            Me(index).Owner = Nothing
            MyBase.SetItem(index, item)
            item.Owner = Me
            owner.BaseItems(index) = item
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            owner.BaseItems.RemoveAt(index)
        End Sub

        Protected Overrides Sub ClearItems()
            ' Clearing reports the lost selection as position -1 first.
            owner.SelectedIndex = -1
            For Each it In Me
                it.Owner = Nothing
            Next
            MyBase.ClearItems()
            owner.BaseItems.Clear()
        End Sub
    End Class

    ''' <summary>Drop-down list on a WinForms ComboBox with Telerik-shaped items, events and elements.</summary>
    Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly _items As RadListDataItemCollection
        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        Private _dropDownMinSize As Size
        Private closingRaised As Boolean

        Public Shadows Event SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs)
        Public Event PopupOpening(sender As Object, e As CancelEventArgs)
        Public Event PopupClosing(sender As Object, e As RadPopupClosingEventArgs)
        Public Event PopupClosed(sender As Object, e As RadPopupClosedEventArgs)
        ' Rows are drawn by the native list, so no visual item is formatted.
        Public Event VisualListItemFormatting(sender As Object, e As VisualItemFormattingEventArgs)

        Public Sub New()
            _items = New RadListDataItemCollection(Me)
            DropDownListElement = New RadDropDownListElement(Me)
            ' Lets AutoCompleteMode work with the DropDownList style.
            AutoCompleteSource = AutoCompleteSource.ListItems
        End Sub

        Public Shadows ReadOnly Property Items As RadListDataItemCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Items(i) directly: late-bound c.Items(j) (PublicFunctions.Find_ComboDataField) fails to
        ''' index through the shadowed Items property alone.
        ''' </summary>
        Public Shadows ReadOnly Property Items(index As Integer) As RadListDataItem
            Get
                Return _items(index)
            End Get
        End Property

        Friend ReadOnly Property BaseItems As ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Friend Sub RefreshAt(index As Integer)
            If index >= 0 Then RefreshItem(index)
        End Sub

        Public Shadows Property SelectedItem As RadListDataItem
            Get
                Return TryCast(MyBase.SelectedItem, RadListDataItem)
            End Get
            Set(value As RadListDataItem)
                SelectedIndex = _items.IndexOf(value)
            End Set
        End Property

        ''' <summary>Value of the selected item; setting it selects the first item with that value (or none).</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return If(SelectedItem Is Nothing, Nothing, SelectedItem.Value)
            End Get
            Set(value As Object)
                Dim found = -1
                For i = 0 To _items.Count - 1
                    If String.Equals(Convert.ToString(_items(i).Value), Convert.ToString(value)) Then found = i : Exit For
                Next
                SelectedIndex = found
            End Set
        End Property

        Public Shadows Property DropDownStyle As RadDropDownStyle
            Get
                Return RadDropDownStyle.DropDownList
            End Get
            Set(value As RadDropDownStyle)
                ' The value given is ignored: the combo always becomes a non-editable list, and
                ' the getter always reports DropDownList. Telerik's control also takes DropDown,
                ' which lets the user type.
                MyBase.DropDownStyle = ComboBoxStyle.DropDownList
            End Set
        End Property

        ' ---- data binding: one item per row, Text from DisplayMember and Value from ValueMember ----

        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Rebind()
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        Private Sub Rebind()
            BeginUpdate()
            _items.Clear()
            If _dataSource IsNot Nothing Then
                Dim props = ListBindingHelper.GetListItemProperties(_dataSource)
                Dim display = props.Find(_displayMember, True)
                Dim val = props.Find(_valueMember, True)
                For Each row In CType(ListBindingHelper.GetList(_dataSource), IEnumerable)
                    Dim it As New RadListDataItem(Convert.ToString(If(display Is Nothing, row, display.GetValue(row))))
                    it.Value = If(val Is Nothing, row, val.GetValue(row))
                    _items.Add(it)
                Next
            End If
            EndUpdate()
        End Sub

        ' ---- events ----

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(SelectedIndex))
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            MyBase.OnDropDown(e)
            Dim args As New RadPopupOpeningEventArgs()
            RaiseEvent PopupOpening(Me, args)
            ' The native list has already opened, so a cancel closes it on the next pass of the
            ' message loop. In Telerik a cancelled PopupOpening keeps the popup from showing at
            ' all.
            If args.Cancel Then BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
        End Sub

        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            ' A close made by the native list (a pick or a click outside) can not be held back.
            If Not closingRaised Then RaiseEvent PopupClosing(Me, New RadPopupClosingEventArgs())
            closingRaised = False
            MyBase.OnDropDownClosed(e)
            RaiseEvent PopupClosed(Me, New RadPopupClosedEventArgs())
        End Sub

        Public ReadOnly Property IsPopupVisible As Boolean
            Get
                Return DroppedDown
            End Get
        End Property

        ''' <summary>Closes the list unless a PopupClosing handler cancels.</summary>
        Public Sub CloseDropDown()
            If Not DroppedDown Then Return
            Dim args As New RadPopupClosingEventArgs()
            RaiseEvent PopupClosing(Me, args)
            If args.Cancel Then Return
            closingRaised = True
            DroppedDown = False
        End Sub

        ' ---- elements and styling ----

        Public ReadOnly Property DropDownListElement As RadDropDownListElement

        Public ReadOnly Property ListElement As RadListElement
            Get
                Return DropDownListElement.ListElement
            End Get
        End Property

        Public Property DefaultItemsCountInDropDown As Integer
            Get
                Return DropDownListElement.DefaultItemsCountInDropDown
            End Get
            Set(value As Integer)
                DropDownListElement.DefaultItemsCountInDropDown = value
            End Set
        End Property

        ''' <summary>Least size of the drop-down; its width widens the list.</summary>
        Public Property DropDownMinSize As Size
            Get
                Return _dropDownMinSize
            End Get
            Set(value As Size)
                ' Only the width is used, and only to widen the list; the stored height has no
                ' effect. In Telerik both dimensions bound the popup.
                _dropDownMinSize = value
                If value.Width > DropDownWidth Then DropDownWidth = value.Width
            End Set
        End Property

        ''' <summary>
        ''' ThemeName is only stored and no theme is applied, unlike Telerik, where setting it
        ''' restyles the control.
        ''' </summary>
        Public Property ThemeName As String
        Public Property AllowShowFocusCues As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
