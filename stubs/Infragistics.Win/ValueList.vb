' Stand-in for Infragistics' Appearance, editor enums and value-list items (Infragistics.Win).
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls. The items live in the owning ComboBox's own item list, so they show and select there.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win

    ''' <summary>Look of an editor; only BackColor is used (copied to the editor when assigned).</summary>
    Public Class Appearance
        Public Property BackColor As Color = Color.Empty
    End Class

    Public Enum DropDownStyle
        DropDown
        DropDownList
    End Enum

    Public Enum AutoCompleteMode
        None
        Append
    End Enum

    ''' <summary>One list entry: the stored value and the text shown for it.</summary>
    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Sub New(dataValue As Object, displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        ' The ComboBox shows items through ToString, and eDock reads Items(i).ToString as the text.
        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>Items of an UltraComboEditor, kept in the underlying ComboBox's item list.</summary>
    Public Class ValueListItemsCollection
        Private ReadOnly mList As ComboBox.ObjectCollection

        Friend Sub New(list As ComboBox.ObjectCollection)
            mList = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ValueListItem
            Get
                Return DirectCast(mList(index), ValueListItem)
            End Get
        End Property

        ''' <summary>Adds an item; without displayText the value's text is shown.</summary>
        Public Function Add(dataValue As Object, Optional displayText As String = Nothing) As ValueListItem
            Dim it As New ValueListItem(dataValue, If(displayText, If(dataValue Is Nothing, "", dataValue.ToString())))
            mList.Add(it)
            Return it
        End Function

        Public Sub Insert(index As Integer, item As ValueListItem)
            mList.Insert(index, item)
        End Sub

        Public Sub Remove(index As Integer)
            mList.RemoveAt(index)
        End Sub

        Public Sub Clear()
            mList.Clear()
        End Sub
    End Class

End Namespace

' eDock's files import these namespaces but use no type from them; one public type each lets the
' Imports resolve.
Namespace Infragistics.Win.UltraWinGrid
    Public NotInheritable Class ImportAnchor
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinToolTip
    Public NotInheritable Class ImportAnchor
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit
    Public NotInheritable Class ImportAnchor
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinDataSource
    Public NotInheritable Class ImportAnchor
    End Class
End Namespace

Namespace Infragistics.Win.Misc
    Public NotInheritable Class ImportAnchor
    End Class
End Namespace
