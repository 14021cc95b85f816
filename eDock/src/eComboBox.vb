''' -----------------------------------------------------------------------------
''' Project	 : Eliminates the Accidental Combo Selection Problem
''' Class	 :eComboBox  
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This Override Prevents Combobox Users from
''' Accidentally Setting the Selected Index after
''' the User Clicks off of the Dropdown Box
''' </summary>
''' <remarks>
''' </remarks>
Public Class eComboBox
    Inherits System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Last index set by a committed pick or an index change. -1 means no selection.
    ''' </summary>
    Dim _CorrectSelectedIndex As Integer = -1
    Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As System.EventArgs)
        'Replaces SelectedIndexChanged
        'SelectionComitted is raised once user makes selection.
        _CorrectSelectedIndex = MyBase.SelectedIndex
        MyBase.OnSelectionChangeCommitted(e)
    End Sub
    ''' <summary>
    ''' Also records indexes set from code, so those are not reverted on close.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        If Not Me.DroppedDown Then
            _CorrectSelectedIndex = MyBase.SelectedIndex
        End If
        MyBase.OnSelectedIndexChanged(e)
    End Sub
    ''' <summary>
    ''' An index picked with the keys is kept, also in the open list, which raises no
    ''' SelectionChangeCommitted for it under Mono.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        _CorrectSelectedIndex = MyBase.SelectedIndex
    End Sub
    ''' <summary>
    ''' After the list closes, any index that differs from the recorded one is undone. With no
    ''' items, both are reset to -1.
    ''' </summary>
    Protected Overrides Sub OnDropDownClosed(ByVal e As System.EventArgs)
        MyBase.OnDropDownClosed(e)
        If MyBase.SelectedIndex <> _CorrectSelectedIndex Then
            If Me.Items.Count = 0 Then
                MyBase.SelectedIndex = -1
                _CorrectSelectedIndex = -1
            Else
                MyBase.SelectedIndex = _CorrectSelectedIndex
            End If
        End If
    End Sub

End Class
