' Stand-in for Infragistics' UltraComboEditor and UltraTextEditor (Infragistics.Win.UltraWinEditors).
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls, built on the WinForms ComboBox and TextBox.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>ComboBox whose items are ValueListItems (DataValue + DisplayText).</summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly mItems As ValueListItemsCollection
        Private mAutoComplete As Global.Infragistics.Win.AutoCompleteMode = Global.Infragistics.Win.AutoCompleteMode.None

        ''' <summary>Raised whenever the selected item changes.</summary>
        Public Event SelectionChanged As EventHandler

        Public Sub New()
            mItems = New ValueListItemsCollection(MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As ValueListItemsCollection
            Get
                Return mItems
            End Get
        End Property

        Public Shadows Property SelectedItem As ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, ValueListItem)
            End Get
            Set(value As ValueListItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        ''' <summary>DataValue of the selected item (typed text when none); setting selects the matching item.</summary>
        Public Property Value As Object
            Get
                If SelectedItem IsNot Nothing Then Return SelectedItem.DataValue
                If Text = "" Then Return Nothing
                Return Text
            End Get
            Set(value As Object)
                For i As Integer = 0 To mItems.Count - 1
                    If Object.Equals(mItems(i).DataValue, value) Then
                        SelectedIndex = i
                        Exit Property
                    End If
                Next
                SelectedIndex = -1
                If MyBase.DropDownStyle = ComboBoxStyle.DropDown Then Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        ''' <summary>An index outside the list (such as 0 on an empty list) selects nothing instead of throwing.</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                MyBase.SelectedIndex = If(value >= 0 AndAlso value < MyBase.Items.Count, value, -1)
            End Set
        End Property

        Public Shadows Property DropDownStyle As Global.Infragistics.Win.DropDownStyle
            Get
                If MyBase.DropDownStyle = ComboBoxStyle.DropDownList Then Return Global.Infragistics.Win.DropDownStyle.DropDownList
                Return Global.Infragistics.Win.DropDownStyle.DropDown
            End Get
            Set(value As Global.Infragistics.Win.DropDownStyle)
                MyBase.DropDownStyle = If(value = Global.Infragistics.Win.DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>Append completes typed text from the list items.</summary>
        Public Shadows Property AutoCompleteMode As Global.Infragistics.Win.AutoCompleteMode
            Get
                Return mAutoComplete
            End Get
            Set(value As Global.Infragistics.Win.AutoCompleteMode)
                mAutoComplete = value
                If value = Global.Infragistics.Win.AutoCompleteMode.Append Then
                    AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                    MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
                Else
                    MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                End If
            End Set
        End Property

        ''' <summary>Empties the list.</summary>
        Public Sub Clear()
            mItems.Clear()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectionChanged(Me, e)
        End Sub

        ' The designers bracket the settings with BeginInit/EndInit; nothing here needs deferring.
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>TextBox with an Appearance and a ValueChanged event (raised on every text change).</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private mAppearance As New Global.Infragistics.Win.Appearance

        Public Event ValueChanged As EventHandler

        ''' <summary>Assigning an appearance applies its BackColor to the box.</summary>
        Public Property Appearance As Global.Infragistics.Win.Appearance
            Get
                Return mAppearance
            End Get
            Set(value As Global.Infragistics.Win.Appearance)
                mAppearance = If(value, New Global.Infragistics.Win.Appearance)
                If Not mAppearance.BackColor.IsEmpty Then BackColor = mAppearance.BackColor
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ' The designers bracket the settings with BeginInit/EndInit; nothing here needs deferring.
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
