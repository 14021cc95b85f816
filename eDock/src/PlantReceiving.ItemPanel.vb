' Shows order lines as a stack of clickable panel items beside the items list view and keeps one
' item selected. Item_AddDynamicPanelItem creates an item, or reuses the selected one, and copies
' a list row's values into it. The handlers it attaches do the rest: a click may prompt to save
' edits, then moves the selection in both the list and the panel. A left-button drag scrolls the
' panel, using a start point shared between the mouse-down and mouse-move handlers.
Imports eDock.Declarations
Imports Telerik.WinControls
Imports System.IO.Ports
Imports Telerik.WinControls.UI

Partial Module PlantReceiving

#Region "Adding items dynamically"

    Public Sub Item_AddDynamicPanelItem(ByVal f As frmMain, ByVal itmx As ListViewDataItem, Optional ByVal bSaveNew As Boolean = True)
        Try

            Dim intCount As Integer = f.PanelItemsPR.Controls.Count + 1
            Dim iLstItem As iListItem
            Dim bNew As Boolean

            f.lblPRItemOrderNo.Text = f.lblPROrder.Text
            ' The unit label is KG or LBS when GSCALEWTUOM matches, otherwise MT.
            f.lblPRItemTotalWtText.Text = "Total Wt (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            ' Takes the first space-separated field of the net weight text, or leaves it blank if
            ' there is no space.
            f.lblPRItemTotalWtVal.Text = IIf(InStr(f.lblPRTotalNetWt.Text, " ") > 0, GetField(f.lblPRTotalNetWt.Text, 1, " "), "")

            '
            '   Check if control (panel item) already exists
            '
            bNew = True
            ' If an item is already selected, its content is overwritten instead of a new item
            ' being added.
            For Each objPanelItem As iListItem In f.PanelItemsPR.Controls
                If objPanelItem.iSelected = True Then
                    iLstItem = objPanelItem
                    bNew = False
                    Exit For
                End If
            Next

            If bNew Then

                ' Assign handlers to all new items created
                iLstItem = New iListItem
                AddHandler iLstItem.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler iLstItem.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler iLstItem.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler iLstItem.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent

                ' Items are stacked 61 pixels apart. For example, with 3 existing items the new
                ' one gets Top 183 and iIndex 3.
                iLstItem.Top = 61 * f.PanelItemsPR.Controls.Count
                ' iIndex is the zero-based row in lvwPRItems that the click handler selects, so
                ' panel order must match list order.
                iLstItem.iIndex = intCount - 1

                f.PanelItemsPR.Controls.Add(iLstItem)
            End If

            iLstItem.col1 = itmx.SubItems(0).Trim
            iLstItem.col2 = itmx.SubItems(1).Trim
            If bNew Then
                iLstItem.col3 = intCount
                iLstItem.Label3.Size = New Size(37, 15)
                iLstItem.Label3.Location = New Point(164, 13)
            Else
                iLstItem.Label3.Visible = False
            End If

            ' The name comes from the current count even when an existing item is reused.
            iLstItem.Name = "col" & intCount
            iLstItem.Tag = itmx.Tag
            ' bSaveNew = False leaves the item marked as selected.
            If bSaveNew = True Then
                iLstItem.iSelected = False
            Else
                iLstItem.iSelected = True
            End If
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_AddDynamicPanelItem", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub iLstItem_ClickEvent(sender As Object, e As EventArgs)
        Dim iItemNo As Integer = 0
        Dim iLstItem As iListItem

        iLstItem = sender

        ' Clicking the already-selected item does nothing.
        If iLstItem.iSelected = True Then Exit Sub
        Dim frm As frmMain = iLstItem.FindForm()

        ' With unsaved edits, the prompt names the selected item's 1-based number, or no number if
        ' none is selected.
        If frm.ItemChanged = True Then
            For Each objPanelItem As iListItem In frm.PanelItemsPR.Controls
                If objPanelItem.iSelected = True Then
                    iItemNo = objPanelItem.iIndex + 1
                    Exit For
                End If
            Next

            Select Case MsgBox("Save change(s) to item " & IIf(iItemNo <> 0, CStr(iItemNo), "") & "?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Checking")
                Case MsgBoxResult.Yes
                    frm.PanelPRItem.SuspendLayout()
                    Item_Insert(frm, False, False)
                ' Cancel leaves both the selection and the edits as they are.
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case Else
                    frm.PanelPRItem.SuspendLayout()
            End Select
        End If

        ' Clears the list selection, then selects the row that matches the clicked item.
        frm.lvwPRItems.SelectedItem = Nothing
        frm.lvwPRItems.SelectedItem = frm.lvwPRItems.Items(iLstItem.iIndex)

        ' Keeps exactly one panel item selected.
        For Each objPanelItem As iListItem In frm.PanelItemsPR.Controls
            objPanelItem.iSelected = False
        Next

        iLstItem.iSelected = True

        Item_Properties(frm, True)

        ' Pairs with SuspendLayout in the prompt branches.
        frm.PanelPRItem.ResumeLayout()
        frm.PanelItemsPR.Focus()
    End Sub

    Private Sub iLstItem_HoverEvent(sender As Object, e As EventArgs)
        Dim iLstItem As iListItem
        iLstItem = sender
        Dim frm As frmMain = iLstItem.FindForm()
        frm.PanelItemsPR.Focus()
    End Sub

    Private Sub iLstItem_MouseDownEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' The drag origin is kept in shared module state for the mouse-move handler.
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub

    Private Sub iLstItem_MouseMoveEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub

        Dim iLstItem As iListItem = sender
        Dim frm As frmMain = iLstItem.FindForm()

        ' AutoScrollPosition reads as negative offsets but is set with positive ones. For example,
        ' when scrolled 100 down with the drag starting at Y 50 and the mouse now at Y 20, DeltaY
        ' is 30 and the new position is 30 - (-100) = 130.
        Dim DeltaX As Integer = m_PanStartPoint.X - e.X
        Dim DeltaY As Integer = m_PanStartPoint.Y - e.Y
        frm.PanelItemsPR.AutoScrollPosition = New Point(DeltaX - frm.PanelItemsPR.AutoScrollPosition.X,
                                                            DeltaY - frm.PanelItemsPR.AutoScrollPosition.Y)
    End Sub
#End Region


End Module
