' Mirrors the rows of the form's lvwItems list view as iListItem controls in a scrolling panel,
' and handles adding, deleting and clearing received items. Item_BuildRcvList rebuilds the panel
' from lvwItems and wires up the click, hover, mouse-down and mouse-move handlers. Clicking a list
' item syncs the list view selection and loads that row through Item_Properties. Mouse-down and
' mouse-move share m_PanStartPoint to drag-scroll the panel. Item_Add resets the entry controls
' for a new lot, while Item_Delete and Item_Clear remove rows and queue saved detail IDs in
' RcvItemsToDelete.
Partial Module Receiving

    ''' <summary>
    ''' Rebuilds the panel from scratch on each call and stacks items 61 pixels apart, so item k
    ''' gets Top = 61*(k-1); the third item, for example, sits at 122.
    ''' </summary>
    Public Sub Item_BuildRcvList(ByVal f As frmMain)

        Dim i As Integer, lvwCount As Integer
        Dim lvwItem As Telerik.WinControls.UI.ListViewDataItem
        Dim lstItem As iListItem
        Dim lstArray() As Control
        Try
            i = 0
            lvwCount = 0
            f.lblItemLoadNo.Text = f.ID.Trim
            f.lblItemNet.Text = "Net (" & GSCALEWTUOM & ")"
            f.lblItemTotalWtText.Text = "TOTAL (" & GSCALEWTUOM & ")"
            ' Takes the first space-delimited field of lblWeight, so "1234 LB" gives "1234"; text
            ' with no space gives an empty total.
            f.lblItemTotalWtVal.Text = IIf(InStr(f.lblWeight.Text, " ") > 0, GetField(f.lblWeight.Text, 1, " "), "")
            f.lblItemTotalItems.Text = f.lvwItems.Items.Count
            ' Controls are copied out before Clear because Clear only detaches them from the
            ' panel, and the copy lets them be disposed afterwards.
            Dim oldCtls(f.PanelItemsRcv.Controls.Count - 1) As Control
            f.PanelItemsRcv.Controls.CopyTo(oldCtls, 0)
            f.PanelItemsRcv.Controls.Clear()
            For Each oldCtl As Control In oldCtls
                ' Only iListItem controls are disposed; any other control type is just removed
                ' from the panel.
                If TypeOf oldCtl Is iListItem Then oldCtl.Dispose()
            Next
            For Each lvwItem In f.lvwItems.Items
                lvwCount += 1

                lstItem = New iListItem

                'Title bar content
                lstItem.col1 = GetField(lvwItem.Tag, 2, vbTab).Trim 'lblLotNo display
                lstItem.col2 = lvwItem.Item(1).ToString.Trim 'lblRollNo display
                ' The net weight column depends on GUSEROLLNORECEIVING: column 6 when it is set,
                ' otherwise column 5.
                If CBool(GUSEROLLNORECEIVING) Then
                    lstItem.col3 = lvwItem.Item(6).ToString.Trim & " " & GSCALEWTUOM 'lblNet dispaly
                Else
                    lstItem.col3 = lvwItem.Item(5).ToString.Trim & " " & GSCALEWTUOM 'lblNet dispaly
                End If


                'Item parameters for scrolling inquiry form
                lstItem.Name = "col" & lvwCount 'Name
                ' The whole tag is copied so the list item carries the same tab-delimited values
                ' as its list view row.
                lstItem.Tag = lvwItem.Tag 'Keep internal values stored in tag.
                ' The zero-based iIndex is what the click handler uses to select the matching
                ' lvwItems row, so it holds only while the list view order is unchanged since the
                ' build.
                lstItem.iIndex = lvwCount - 1
                AddHandler lstItem.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler lstItem.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler lstItem.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler lstItem.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent

                lstItem.Top = i

                ' The array grows by one per row and stays Nothing when lvwItems is empty, which
                ' is why both checks below are needed.
                ReDim Preserve lstArray(lvwCount - 1)
                lstArray(lvwCount - 1) = lstItem
                i = i + 61
            Next
            If Not (lstArray Is Nothing) Then
                If lstArray.Length > 0 Then
                    'Add items to scrolling window
                    f.PanelItemsRcv.Controls.AddRange(lstArray)
                End If
            End If
        Catch ex As Exception
            ' If an exception occurs after the Clear above, the panel is left empty or holding
            ' only some of the new items.
            ErrorHandler("Receiving", "Item_BuildRcvList", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clicking the item that is already selected does nothing. If the current item has unsaved
    ''' changes, the user is asked Yes/No/Cancel: Yes validates and saves through Item_Insert,
    ''' Cancel keeps the current item, and No discards the changes. The clicked row is then selected
    ''' and loaded.
    ''' </summary>
    Private Sub iLstItem_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iLstItem As iListItem
        Dim resp As Integer
        Dim pf As frmMain
        Dim ctl As iListItem
        iLstItem = DirectCast(sender, iListItem)
        If iLstItem.iSelected Then
            Exit Sub
        End If
        ' The cast assumes the list item is hosted on a frmMain.
        pf = iLstItem.FindForm()
        If pf.ItemChanged Then
            resp = MsgBox("Save change(s) to the current item?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Checking")
            Select Case resp
                Case vbYes
                    pf.PanelRcvItem.SuspendLayout()
                    If GREQUIRESERIAL Then
                        ' A True result from Check_SerialNo stops the save, and layout is resumed
                        ' before exiting so the panel is not left suspended.
                        If Check_SerialNo(pf.txtRollNo.Text, pf.lblLotNo.Tag, pf.lvwItems.Items, pf.BuySellNo) Then
                            'check for unique serial number
                            MsgBox("Must enter unique Serial No.", MsgBoxStyle.Information, "Checking")
                            pf.PanelRcvItem.ResumeLayout()
                            Exit Sub
                        End If
                    End If
                    Item_Insert(pf, False, False, False, True)
                Case vbCancel
                    Exit Sub
                Case Else

                    pf.PanelRcvItem.SuspendLayout()


            End Select
        End If
        pf.lvwItems.SelectedItem = Nothing
        pf.lvwItems.SelectedItem = pf.lvwItems.Items(iLstItem.iIndex)

        ' Every panel control is treated as an iListItem, and all are deselected first so only the
        ' clicked one stays highlighted.
        For Each ctl In pf.PanelItemsRcv.Controls
            ctl.iSelected = False
        Next

        iLstItem.iSelected = True

        ' Item_Properties loads the newly selected row into the edit panel; ResumeLayout pairs
        ' with the SuspendLayout calls in the Yes and No branches.
        Item_Properties(pf, False, True)
        pf.PanelRcvItem.ResumeLayout()

        pf.PanelItemsRcv.Focus()

    End Sub

    ''' <summary>
    ''' Hovering over any list item moves focus to the scroll panel, as a click does.
    ''' </summary>
    Private Sub iLstItem_HoverEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iLstItem As iListItem
        iLstItem = DirectCast(sender, iListItem)
        Dim pf As frmMain
        pf = iLstItem.FindForm()
        pf.PanelItemsRcv.Focus()
    End Sub


    ''' <summary>
    ''' Stores the press point in the item's own coordinates in m_PanStartPoint, the reference point
    ''' that iLstItem_MouseMoveEvent measures the drag from.
    ''' </summary>
    Private Sub iLstItem_MouseDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim iLstItem As iListItem

        If Not e.Button = MouseButtons.Left Then
            'Only enable the mouse move at Mouse down for left mouse button.
            Exit Sub
        End If

        m_PanStartPoint = New Point(e.X, e.Y)

    End Sub

    ''' <summary>
    ''' Drag-to-scroll: the delta is start minus current, so dragging up 20 px gives deltay = 20.
    ''' </summary>
    Private Sub iLstItem_MouseMoveEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim iLstItem As iListItem
        Dim pf As frmMain
        Dim startindex As Integer
        Dim scrollTop As Integer

        Dim deltax, deltay As Integer

        If Not e.Button = MouseButtons.Left Then
            'If Left mouse button is not pressed don't scroll
            Exit Sub
        End If

        iLstItem = DirectCast(sender, iListItem)
        pf = iLstItem.FindForm()

        'Scroll from current mouse position
        deltax = (m_PanStartPoint.X - e.X)
        deltay = (m_PanStartPoint.Y - e.Y)



        ' scroll the 
        'panel vertically
        pf.PanelItemsRcv.AutoScrollPosition = New Point(deltax - pf.PanelItemsRcv.AutoScrollPosition.X, deltay - pf.PanelItemsRcv.AutoScrollPosition.Y)

    End Sub

    ''' <summary>
    ''' Prepares the item panel for a new lot by resetting every entry field and pricing value, then
    ''' shows the item panel in place of the receiving and header panels.
    ''' </summary>
    Public Sub Item_Add(ByVal f As frmMain)
        Dim newLotNo As String
        Dim priceUom As String
        Dim WtUom As String
        Try

            SetSaveStatus(f, "NEW")

            f.lblItemNew.Visible = True
            WtUom = GSCALEWTUOM
            f.WeightUOM = WtUom

            'get new lot no
            newlotno = GetNewLotNo()
            f.lblLotNo.Text = "Lot No. " & newLotNo
            f.lblLotNo.Tag = newLotNo
            ' The label is set before this check, but an empty lot number throws here, so the
            ' catch block reports the error and the item panel is never shown.
            If newLotNo.Trim = "" Then
                Dim ex As Exception
                ex = New Exception("Error retrieving Lot No during item add.")
                Throw ex
            End If

            ' Each combo box must already hold at least one entry, otherwise setting index 0
            ' throws and the rest of the setup is skipped.
            f.cboBasisWtUOM.SelectedIndex = 0
            f.cboBWUOM.SelectedIndex = 0
            f.cboColor.SelectedIndex = 0
            f.cboColorDefault.SelectedIndex = 0
            f.cboColorRoll.SelectedIndex = 0
            f.cboCoreSizeUOM.SelectedIndex = 0
            f.cboDiameterUOM.SelectedIndex = 0
            f.cboDiaUom.SelectedIndex = 0
            f.cboFinish.SelectedIndex = 0
            f.cboInvClass.SelectedIndex = 0
            f.cboInvClassDefault.SelectedIndex = 0
            f.cboInvClassRoll.SelectedIndex = 0
            f.cboLCondition.SelectedIndex = 0
            f.cboConditionDefault.SelectedIndex = 0
            f.cboConditionRoll.SelectedIndex = 0
            f.cboLinearLengthUOM.SelectedIndex = 0
            f.cboPlasticsMelt.SelectedIndex = 0
            f.cboRollWidthUOM.SelectedIndex = 0
            f.cboRwUom.SelectedIndex = 0
            f.cboSheetGrain.SelectedIndex = 0
            f.cboSheetSize.SelectedIndex = 0
            f.cboSheetSizeUOM.SelectedIndex = 0
            f.cboUnitType.SelectedIndex = 0

            f.txtBasisWt.Text = ""
            f.txtCaliper.Text = ""
            f.txtComment.Text = ""
            f.txtCommentDefault.Text = ""
            f.txtCoreSize.Text = ""
            f.txtDiameter.Text = ""
            f.txtItemGross.Text = ""
            f.txtLinearLen1.Text = ""
            f.txtQty.Text = ""
            f.txtRollNo.Text = ""
            f.txtRollWidth.Text = ""
            f.txtSheets.Text = ""
            f.txtTarePer.Text = ""
            f.txtWhseLoc.Text = ""
            f.txtWt_Adj.Text = ""
            ' The unit count defaults to 1 rather than blank.
            f.txtUnits.Text = "1"

            f.bGradeFromPO = False

            f.PPO_ID = 0
            f.Price = 0.0
            ' The price UOM is "M" when the scale weight UOM is "K", and "S" for any other value.
            If GSCALEWTUOM = "K" Then
                f.PriceUOM = "M"
            Else
                f.PriceUOM = "S"
            End If
            f.Spec = ""
            f.DetailID = 0

            f.cboGrade.Items.Clear()

            ' With a PO number, grades are loaded from that PO's contract and bGradeFromPO is set;
            ' otherwise the full grade list is used. The two buttons swap white and gainsboro to
            ' match the source.
            If Trim(f.PONo) <> "" Then
                f.bGradeFromPO = True
                f.cmdItemGrade.BackColor = Color.White
                f.cmdItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(f.PONo, f.cboGrade)
            Else
                f.cmdItemGrade.BackColor = Color.Gainsboro
                f.cmdItemContract.BackColor = Color.White
                Fill_Grades(f.cboGrade)
            End If

            f.cmdRcvItemNew.Visible = False


            ' Rebuilding the list here keeps the scroll panel in step with lvwItems while the new
            ' item is entered.
            Item_BuildRcvList(f)

            f.PanelReceiving.Visible = False
            f.PanelHeader.Visible = False
            f.PanelRcvItem.Visible = True
            My.Forms.frmMain.frmMain_Resize(f, New System.EventArgs)

            ' This is cleared after all fields are reset, so the click handler does not prompt to
            ' save a new item the user never touched.
            f.ItemChanged = False
            f.cboGrade.Focus()

        Catch ex As Exception
            ErrorHandler("Receiving", "Item_Add", ex.Message, 1, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Runs only in EDIT mode, which is marked by the save/close button's tag. The selected rows
    ''' are copied to an array first because removing rows from lvwItems changes SelectedItems
    ''' during the loop.
    ''' </summary>
    Public Sub Item_Delete(ByVal pf As frmMain)
        Dim DetailID As Long
        Dim lotno As String, strPrinted As String
        Dim lvwItem As Telerik.WinControls.UI.ListViewDataItem
        Dim j As Integer
        Try
            If pf.cmdItemSaveClose.Tag <> "EDIT" Then Exit Sub
            Dim selRows(pf.lvwItems.SelectedItems.Count - 1) As Telerik.WinControls.UI.ListViewDataItem
            For j = 0 To selRows.Length - 1
                selRows(j) = pf.lvwItems.SelectedItems(j)
            Next
            For j = 0 To selRows.Length - 1
                lvwItem = selRows(j)
                ' Tag field 1 is the detail ID, field 2 is the lot number, and field 24 is "1"
                ' once a barcode label has been printed.
                DetailID = CInt(GetField(lvwItem.Tag, 1, vbTab))
                lotno = GetField(lvwItem.Tag, 2, vbTab).Trim
                strPrinted = GetField(lvwItem.Tag, 24, vbTab).Trim

                If strPrinted = "1" Then
                    ' Answering No to any prompt exits the whole method, so later rows stay and
                    ' the panels keep their current visibility.
                    If MsgBox("A barcode label has been printed for item no " & lotno & ". Are you sure you want to delete it?", vbQuestion + vbYesNo, "Delete") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    If MsgBox("Remove item?", vbQuestion + vbYesNo, "Delete") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' And binds tighter than Or, so a row is removed when its lot matches the current
                ' lot, or when its lot is blank and its detail ID equals pf.DetailID.
                If lotno = pf.lblLotNo.Tag.ToString.Trim Or lotno = "" And DetailID = pf.DetailID Then
                    ' Rows with detail ID 0 are only removed from the list; a nonzero ID is queued
                    ' in RcvItemsToDelete and the receive is marked unsaved.
                    If DetailID <> 0 Then
                        ' deleted from receive_item table on update
                        Dim rdt As Integer = RcvItemsToDelete.Length + 1
                        ReDim Preserve RcvItemsToDelete(rdt)
                        RcvItemsToDelete(rdt) = DetailID

                        'enable save button
                        FormatSave(pf.cmdSave, False)
                        pf.SavedReceive = False
                    End If
                    pf.lvwItems.Items.Remove(lvwItem)
                End If
            Next
            ' Totals are recalculated from the remaining rows before the view returns to the
            ' receiving and header panels.
            pf.RecalcWt()
            pf.PanelRcvItem.Visible = False
            pf.PanelReceiving.Visible = True
            pf.PanelHeader.Visible = True
            pf.lvwItems.Focus()
            pf.Activate()

        Catch ex As Exception
            pf.PanelRcvItem.ResumeLayout()
            ErrorHandler("Receiving", "Item_Delete", ex.Message, 1, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Removes every row after a single confirmation and resets pf.DetailID. It loops from the last
    ''' index down so that each removal never shifts a row not yet visited.
    ''' </summary>
    Public Sub Item_Clear(ByVal pf As frmMain)
        Dim DetailID As Long
        Dim lvwItem As Telerik.WinControls.UI.ListViewDataItem
        Dim j As Integer
        Try

            If MsgBox("Remove item(s)?", vbQuestion + vbYesNo, "Delete") = MsgBoxResult.No Then
                Exit Sub
            End If

            For j = pf.lvwItems.Items.Count - 1 To 0 Step -1
                lvwItem = pf.lvwItems.Items(j)
                DetailID = CInt(GetField(lvwItem.Tag, 1, vbTab))
                If DetailID <> 0 Then
                    ' deleted from receive_item table on update
                    Dim rdt As Integer = RcvItemsToDelete.Length + 1
                    ReDim Preserve RcvItemsToDelete(rdt)
                    RcvItemsToDelete(rdt) = DetailID

                    'enable save button
                    FormatSave(pf.cmdSave, False)
                    pf.SavedReceive = False
                End If
                pf.lvwItems.Items.Remove(lvwItem)
            Next
            ' Weight totals are recalculated once, after all rows are gone.
            pf.RecalcWt()
            pf.DetailID = 0
        Catch ex As Exception
            pf.PanelRcvItem.ResumeLayout()
            ErrorHandler("Receiving", "Item_Delete", ex.Message, 1, ex)
        End Try

    End Sub

End Module
