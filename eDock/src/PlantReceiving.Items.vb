' Drives the plant-receiving item editor on frmMain: it loads a selected item into the edit
' fields, prepares a blank entry, removes one or all items, and rebuilds the side panel of
' clickable item tiles. Each item's data is a tab-delimited string in the Tag of a row in
' lvwPRItems, and fields are read by position with GetField. Item_Properties, Item_Add and
' Item_Remove all call Item_BuildRcvList so that PanelItemsPR mirrors lvwPRItems row for row.
' Item_Properties depends on that order to highlight the tile at the selected index. The removal
' paths queue keys in PlantWksDeleteList and PlantBinDeleteList for "M" tickets, mark the receive
' unsaved and recalculate weights.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module PlantReceiving
#Region "Item Section"

    ''' <summary>
    ''' Fills the item panel from the selected row's Tag and switches the screen from the header to
    ''' the item editor. When bFromRcvPanel is true the tile list is not rebuilt, so the existing
    ''' tiles stay and the matching one is highlighted further down.
    ''' </summary>
    Public Sub Item_Properties(ByVal f As frmMain, Optional bFromRcvPanel As Boolean = False)
        Dim sItem As String
        Dim iTotalWt As Integer
        Dim lDetailID As Long
        Dim sItemNo As String
        Dim sGrade As String
        Dim sWtUOM As String
        Dim sBinNo As String
        Dim dItemNetWt As Decimal
        Dim sCustomerID As String
        Dim sLocation As String
        Dim sPONo As String
        Dim sPrice As String
        Dim sPriceUOM As String
        Dim sUOM As String
        Dim sEquip As String
        Dim iEquipWt As Integer
        Dim iEquipUnit As Integer
        Dim sEquipUnit As String
        Dim iEquipAdjWt As Integer
        Dim sAltName As String
        Dim sEquip2 As String
        Dim iEquip2Wt As Integer
        Dim iEquip2Unit As Integer
        Dim sEquip2Unit As String
        Dim iEquip2AdjWt As Integer
        Dim sBuySellNo As String
        Dim lGradeLU As Long

        Try
            If f.lvwPRItems.SelectedItems.Count < 1 Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            sItem = f.lvwPRItems.SelectedItems.Item(0).Tag
            iTotalWt = 0

            f.lblPRItemNew.Visible = False
            f.lblPRItemTicketNo.Visible = True
            ' A route account shows the route panel, and the field panel is moved down from y=66
            ' to y=140 to leave room for it.
            If f.cboPRAccount.SelectedValue = "(Route)" Then
                f.PanelPRItemRoute.Visible = True
                f.PanelPRItemFields.Location = New Point(14, 140)
            Else
                f.PanelPRItemRoute.Visible = False
                f.PanelPRItemFields.Location = New Point(14, 66)
            End If
            ' Tag "EDIT" puts the form in edit mode; Item_Remove does nothing unless the Tag has
            ' this value.
            f.cmdPRItemSave.Tag = "EDIT"
            f.cmdPRItemSave.Text = "Save"
            f.cmdPRItemNew.Visible = True

            ' The fields converted with CInt or CDec raise an exception on non-numeric text, which
            ' sends control to the Catch and stops the load partway. The remaining numeric fields
            ' go through CnvStgNum instead.
            lDetailID = CInt(GetField(sItem, 26, vbTab))
            sItemNo = GetField(sItem, 4, vbTab)
            sGrade = GetField(sItem, 8, vbTab)
            sBinNo = ""
            sUOM = GetField(sItem, 7, vbTab)
            dItemNetWt = CDec(GetField(sItem, 5, vbTab))
            sWtUOM = GetField(sItem, 6, vbTab)
            sPONo = GetField(sItem, 33, vbTab)
            sEquip = GetField(sItem, 15, vbTab)
            sPrice = GetField(sItem, 9, vbTab)
            sPriceUOM = GetField(sItem, 10, vbTab)
            iEquipAdjWt = CInt(GetField(sItem, 29, vbTab))
            iEquipUnit = CInt(GetField(sItem, 35, vbTab))
            sEquipUnit = GetField(sItem, 36, vbTab)
            iEquipWt = CnvStgNum(GetField(sItem, 14, vbTab))
            sAltName = GetField(sItem, 13, vbTab)
            iEquip2AdjWt = CnvStgNum(GetField(sItem, 39, vbTab))
            iEquip2Unit = CInt(CnvStgNum(GetField(sItem, 40, vbTab)))
            sEquip2 = GetField(sItem, 41, vbTab)
            iEquip2Wt = CnvStgNum(GetField(sItem, 43, vbTab))
            sBuySellNo = GetField(sItem, 28, vbTab)

            ' The total is the net weight plus both equipment adjustments. For example, net 1000,
            ' first adjustment 50 and second 25 give 1075. CInt rounds half to even, so a net of
            ' 1000.5 with no adjustments becomes 1000.
            iTotalWt = CInt(dItemNetWt + CDec(iEquipAdjWt) + CDec(iEquip2AdjWt))

            sCustomerID = GetField(sItem, 2, vbTab)
            sLocation = GetField(sItem, 3, vbTab)
            f.ItemCpID = sCustomerID
            f.ItemLocation = sLocation
            If f.TicketType = "M" Then f.ItemBuySellNo = sBuySellNo

            ' For M tickets the customer is cleared first, so the assignment that follows is
            ' always a change from -1, even when the row has the same customer as before.
            If f.TicketType = "M" Then f.cboPRItemCustomer.SelectedIndex = -1
            f.cboPRItemCustomer.SelectedIndex =
                Find_ComboValueField(f.cboPRItemCustomer, sCustomerID, 1)
            f.cboPRItemLocation.Text = sLocation
            If f.TicketType = "M" Then GetPriceContractNoRoute(f, True)
            ' An item with no PO of its own takes the header PO. The value is then written back,
            ' so f.PONo always matches the item being shown.
            If Trim(sPONo) = "" Then sPONo = f.PONo
            f.PONo = sPONo
            f.bGradeFromPO = False
            ' Field 15 decides where the grade list comes from. With no item number, a zero field
            ' 15 and a route, only the button colours change and the grade list is left as it is.
            ' A nonzero value without a route loads contract grades. A nonzero value with a route
            ' tries contract grades and falls back to the full list. Any other case loads the full
            ' list. The white button marks the active source.
            If sItemNo = "" And CnvStgNum(sEquip) = 0 And PRROUTEID <> 0 Then
                f.cmdPRItemGrade.BackColor = Color.White
                f.cmdPRItemContract.BackColor = Color.Gainsboro
            Else
                f.cboPRItemGrade.Items.Clear()
                If CnvStgNum(sEquip) <> 0 And PRROUTEID = 0 Then
                    f.bGradeFromPO = True
                    f.cmdPRItemGrade.BackColor = Color.White
                    f.cmdPRItemContract.BackColor = Color.Gainsboro
                    Fill_ContractGrades(f.PONo, f.cboPRItemGrade)
                ElseIf CnvStgNum(sEquip) <> 0 And PRROUTEID <> 0 Then
                    Try
                        ' The selection index is captured before the clear so that it can be
                        ' restored when the code falls back to the full grade list.
                        Dim iNewIndex As Integer = f.cboPRItemGrade.SelectedIndex
                        f.cboPRItemGrade.Items.Clear()
                        f.cboPRItemUnitType.Enabled = True
                        f.txtPRItemAltName.Enabled = True

                        If Not Fill_ContractGrades(f.PONo, f.cboPRItemGrade) Then
                            Fill_Grades(f.cboPRItemGrade)
                            f.cmdPRItemGrade.BackColor = Color.Gainsboro
                            f.cmdPRItemContract.BackColor = Color.White
                            f.bGradeFromPO = False
                            f.cboPRItemGrade.SelectedIndex = iNewIndex
                        Else
                            f.bGradeFromPO = True
                            f.cmdPRItemGrade.BackColor = Color.White
                            f.cmdPRItemContract.BackColor = Color.Gainsboro
                        End If

                        If f.cboPRItemGrade.Items.Count > 0 Then
                            f.cboPRItemGrade.SelectedIndex = 0
                        End If
                    Catch ex As Exception
                        ' A failure here is logged, and loading continues with whatever the grade
                        ' combo holds.
                        ErrorHandler("frmMain", "cmdPRItemContract_Click", ex.Message, 1, ex)
                    End Try
                Else
                    f.cmdPRItemGrade.BackColor = Color.Gainsboro
                    f.cmdPRItemContract.BackColor = Color.White
                    Fill_Grades(f.cboPRItemGrade)
                End If
            End If
            If Not bFromRcvPanel Then Item_BuildRcvList(f)
            f.txtPRItemUnit.Text = sUOM

            ' The label shows the 1-based position in the list, while DetailID keeps the stored id
            ' from field 26.
            f.lblPRItemDetailID.Text = "Detail# " & f.lvwPRItems.SelectedIndex + 1
            f.DetailID = lDetailID
            f.PPO_ID = CnvStgNum(sEquip)

            f.lblPRItemDetailID.Left = 9
            f.cboPRItemUnitType.Enabled = True
            f.txtPRItemAltName.Enabled = True
            ' The unit type is matched on field 8 against column 1 of the combo; if nothing
            ' matches, the first entry is used.
            f.cboPRItemUnitType.SelectedIndex = Find_ComboValueField(f.cboPRItemUnitType, sGrade, 1)
            If f.cboPRItemUnitType.SelectedIndex = -1 Then f.cboPRItemUnitType.SelectedIndex = 0

            f.txtPRItemUOM.Text = GSCALEWTUOM
            ' KG weights are shown without thousands separators, so 12345 appears as "12345";
            ' other units show "12,345".
            If GSCALEWTUOM = "KG" Then
                f.txtPRItemWt.Text = Format(iTotalWt, "##0")
                f.txtPRItemNetWt.Text = Format(dItemNetWt, "##0")
            Else
                f.txtPRItemWt.Text = Format(iTotalWt, "#,##0")
                f.txtPRItemNetWt.Text = Format(dItemNetWt, "#,##0")
            End If
            f.txtPRItemAlloc.Text = ""
            ' Allocation is this item's total as a percentage of the ticket net, rounded to four
            ' places before scaling. For example, 1000 / 3000 = 0.33333, which rounds to 0.3333
            ' and shows as 33.33. The guard skips the calculation when the net is zero.
            If CnvStgNum(f.txtPRNet.Text) > 0 Then f.txtPRItemAlloc.Text = Math.Round(iTotalWt / CnvStgNum(f.txtPRNet.Text), 4) * 100
            ' The grade is matched by item number in column 1 unless grades came from the PO
            ' without a route. In that case field 15 is matched against column 2.
            If (Not f.bGradeFromPO Or PRROUTEID <> 0) And sItemNo <> "" Then
                f.cboPRItemGrade.SelectedIndex = Find_ComboValueField(f.cboPRItemGrade, sItemNo, 1)
            Else
                f.cboPRItemGrade.SelectedIndex = Find_ComboValueField(f.cboPRItemGrade, sEquip, 2)
            End If
            ' On a route, a grade that cannot be found falls back to the first entry and is
            ' treated as coming from the PO.
            If f.cboPRItemGrade.SelectedIndex = -1 And PRROUTEID <> 0 Then
                f.bGradeFromPO = True
                f.cboPRItemGrade.SelectedIndex = 0
            End If

            Dim sGradeText As String = f.cboPRItemGrade.Text
            ' An alternate name equal to the grade text is blanked, so the same name is not shown
            ' twice.
            If sAltName.Trim = sGradeText.Trim Then sAltName = ""
            f.txtPRItemAltName.Text = sAltName
            f.txtPRItemUnit.Text = sUOM

            f.cboPRItemEquip.SelectedIndex = Find_ComboValueField(f.cboPRItemEquip, sEquipUnit, 1)
            If GSCALEWTUOM = "KG" Then
                f.txtPRItemEquipWt.Text = Format(iEquipWt, "##0")
                f.txtPRItemEquipUnit.Text = iEquipUnit
                f.txtPRItemEquipAdjWt.Text = Format(iEquipAdjWt, "##0")
            Else
                f.txtPRItemEquipWt.Text = Format(iEquipWt, "#,##0")
                f.txtPRItemEquipUnit.Text = iEquipUnit
                f.txtPRItemEquipAdjWt.Text = Format(iEquipAdjWt, "#,##0")
            End If

            f.cboPRItemEquip2.SelectedIndex = Find_ComboValueField(f.cboPRItemEquip, sEquip2, 1)
            If GSCALEWTUOM = "KG" Then
                f.txtPRItemEquipWt2.Text = Format(iEquip2Wt, "##0")
                f.txtPRItemEquipUnit2.Text = iEquip2Unit
                f.txtPRItemEquipAdjWt2.Text = Format(iEquip2AdjWt, "##0")
                f.txtPRItemEquipAdjWtTotal.Text = Format(iEquipAdjWt + iEquip2AdjWt, "##0")
            Else
                f.txtPRItemEquipWt2.Text = Format(iEquip2Wt, "#,##0")
                f.txtPRItemEquipUnit2.Text = iEquip2Unit
                f.txtPRItemEquipAdjWt2.Text = Format(iEquip2AdjWt, "#,##0")
                f.txtPRItemEquipAdjWtTotal.Text = Format(iEquipAdjWt + iEquip2AdjWt, "#,##0")
            End If

            f.lblPRItemOrderNo.Text = sPONo
            ' A zero or empty ticket ID means the ticket has not been saved yet.
            If CnvStgNum(f.ID) = 0 Then
                f.lblPRItemTicketNo.Text = "New"
            Else
                f.lblPRItemTicketNo.Text = "Ticket " & f.ID
            End If
            f.WeightUOM = sWtUOM
            ' The layout is recalculated after visibility and positions have changed above.
            frmMain.frmMain_Resize(f, New EventArgs())
            f.Price = sPrice
            f.PriceUOM = sPriceUOM
            ' An item with a nonzero field 15 and a matched unit type has its unit type and
            ' alternate name locked against editing.
            If Not CnvStgNum(sEquip) = 0 Then
                If Not f.cboPRItemUnitType.SelectedIndex = -1 Then f.cboPRItemUnitType.Enabled = False
                If Not f.cboPRItemUnitType.SelectedIndex = -1 Then f.txtPRItemAltName.Enabled = False
            End If

            ' The tile whose position equals the selected index is highlighted. This only works
            ' because Item_BuildRcvList adds tiles in list order. The loop's cast fails if the
            ' panel holds any control that is not an iListItem.
            Dim i As Integer = f.lvwPRItems.SelectedIndex
            Dim iCount As Integer = 0
            For Each cn As iListItem In f.PanelItemsPR.Controls
                If iCount = i Then
                    cn.iSelected = True
                    f.PanelItemsPR.ScrollControlIntoView(cn)
                    Exit For
                End If
                iCount += 1
            Next

            f.lvwPRItems.Enabled = False
            f.PanelPlantRcv.Visible = False
            f.PanelHeader.Visible = False
            f.PanelPRItem.Visible = True
            f.lvwPRItems.Enabled = True
            ' ItemChanged is reset last, after every field above has been filled.
            f.ItemChanged = False
            f.cboPRItemGrade.Focus()
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_Properties", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Resets the item editor to a blank entry in "NEW" mode and shows it in place of the header.
    ''' The save button then reads "SAVE &amp; NEW".
    ''' </summary>
    Public Sub Item_Add(ByVal f As frmMain)

        Dim sPONo As String

        Try
            Cursor.Current = Cursors.WaitCursor

            f.cmdPRItemSave.Tag = "NEW"
            f.cmdPRItemSave.Text = "SAVE & NEW"

            f.cboPRItemCustomer.SelectedIndex = -1
            If f.cboPRAccount.SelectedValue = "(Route)" Then
                f.PanelPRItemRoute.Visible = True
                f.PanelPRItemFields.Location = New Point(14, 140)
            Else
                f.PanelPRItemRoute.Visible = False
                f.PanelPRItemFields.Location = New Point(14, 66)
            End If
            f.cboPRItemCustomer.SelectedIndex = -1
            f.cboPRItemLocation.DataSource = Nothing
            sPONo = f.PONo
            f.bGradeFromPO = False
            f.ItemCpID = ""
            f.ItemLocation = ""
            f.ItemBuySellNo = ""
            f.cboPRItemGrade.Items.Clear()
            ' When the header has a PO, contract grades are tried first, and an empty result falls
            ' back to the full grade list.
            If Not sPONo.Trim = "" Then
                f.bGradeFromPO = True
                f.cmdPRItemGrade.BackColor = Color.White
                f.cmdPRItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(f.PONo, f.cboPRItemGrade)
                If f.cboPRItemGrade.Items.Count < 1 Then
                    f.bGradeFromPO = False
                    f.cmdPRItemGrade.BackColor = Color.Gainsboro
                    f.cmdPRItemContract.BackColor = Color.White
                    Fill_Grades(f.cboPRItemGrade)
                End If
            Else
                f.cmdPRItemGrade.BackColor = Color.Gainsboro
                f.cmdPRItemContract.BackColor = Color.White
                Fill_Grades(f.cboPRItemGrade)
            End If
            Item_BuildRcvList(f)
            f.lblPRItemDetailID.Text = "Detail"
            f.DetailID = 0
            f.PPO_ID = 0

            f.Price = 0
            ' The default price unit is "S" for L or LBS scales and "M" for any other scale unit.
            f.PriceUOM = IIf(GSCALEWTUOM = "L" Or GSCALEWTUOM = "LBS", "S", "M")
            ' Left 59 is the label position for a new entry; edit mode uses 9.
            f.lblPRItemDetailID.Left = 59
            f.cboPRItemUnitType.Enabled = True
            f.cboPRItemUnitType.SelectedIndex = 0
            f.txtPRItemAltName.Enabled = True
            f.txtPRItemUnit.Text = ""
            f.txtPRItemUOM.Text = GSCALEWTUOM
            f.txtPRItemWt.Text = ""
            f.txtPRItemNetWt.Text = ""
            f.txtPRItemAltName.Text = ""
            f.txtPRItemAlloc.Text = ""
            ' Both equipment combos go back to their first entry, which requires each combo to
            ' hold at least one item.
            f.cboPRItemEquip.SelectedIndex = 0
            f.txtPRItemEquipWt.Text = ""
            f.txtPRItemEquipUnit.Text = ""
            f.txtPRItemEquipAdjWt.Text = ""
            f.cboPRItemEquip2.SelectedIndex = 0
            f.txtPRItemEquipWt2.Text = ""
            f.txtPRItemEquipUnit2.Text = ""
            f.txtPRItemEquipAdjWt2.Text = ""
            f.txtPRItemEquipAdjWtTotal.Text = ""
            f.lblPRItemOrderNo.Text = sPONo
            If CnvStgNum(f.ID) = 0 Then
                f.lblPRItemTicketNo.Text = "New"
            Else
                f.lblPRItemTicketNo.Text = "Ticket " & f.ID
            End If
            f.WeightUOM = GSCALEWTUOM
            f.cmdPRItemNew.Visible = False

            f.PanelPRItem.Visible = True
            f.PanelPlantRcv.Visible = False
            f.PanelHeader.Visible = False
            frmMain.frmMain_Resize(f, New EventArgs())
            f.ItemChanged = False

            f.cboPRItemGrade.Focus()
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_Add", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected item after confirmation, but only in edit mode, and leaves the editor
    ''' open in new-entry mode.
    ''' </summary>
    Public Sub Item_Remove(ByVal f As frmMain)

        Dim sWksNo As String
        Dim iTmp As Integer
        Dim sTmpWks As String

        Try
            If f.cmdPRItemSave.Tag <> "EDIT" Then Exit Sub
            If MsgBox("Remove item?", vbQuestion + vbYesNo, "Delete") = vbNo Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            ' A "1" ticket queues nothing; only "M" tickets record keys for later deletion.
            If f.TicketType = "1" Then
            ElseIf f.TicketType = "M" Then
                Dim bDelete As Boolean = True
                ' This counts the rows that share the removed row's field 28, including the
                ' removed row itself. The key and bin are queued only when the count is below 2.
                ' For example, with three rows sharing a key nothing is queued; removing the last
                ' one of them (count 1) queues it.
                sWksNo = GetField(f.lvwPRItems.SelectedItem.Tag, 28, vbTab)
                Dim sBinNo As String = CnvStgNum(GetField(f.lvwPRItems.SelectedItem.Tag, 44, vbTab))
                iTmp = 0
                For Each lvwsub As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                    sTmpWks = GetField(lvwsub.Tag, 28, vbTab)
                    If sWksNo = sTmpWks Then iTmp += 1
                Next lvwsub
                If iTmp < 2 Then
                    f.PlantWksDeleteList.Add(sWksNo)
                    f.PlantBinDeleteList.Add(sBinNo)
                End If
            End If

            ' The row is removed only after counting, which is why the count includes the row
            ' itself.
            f.lvwPRItems.Items.Remove(f.lvwPRItems.SelectedItem)

            ' Marking the receive unsaved and recalculating weights keeps the header totals in
            ' step with the shorter list.
            f.SavedReceive = False
            FormatSave(f.cmdPRSave, False)
            RecalcWt(f)

            ' Layout is suspended while several controls change and resumed once, after the
            ' rebuild.
            f.PanelPRItem.SuspendLayout()

            f.cmdPRItemSave.Tag = "NEW"
            f.txtPRItemWt.Text = ""
            f.lblPRItemDetailID.Left = 59
            ' CalcDetail runs before the tiles are rebuilt, with the weight already cleared.
            CalcDetail(f)
            f.lblPRItemNew.Visible = True
            f.lblPRItemDetailID.Text = "Detail"
            f.DetailID = 0
            Item_BuildRcvList(f)
            frmMain.frmMain_Resize(f, New EventArgs())

            f.PanelPRItem.ResumeLayout()

            f.ItemChanged = False
            f.cboPRItemGrade.Focus()
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_Remove", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Empties the whole item list after confirmation. An empty list exits before any prompt.
    ''' </summary>
    Public Sub Item_Clear(ByVal f As frmMain)

        Dim sWksNo As String
        Dim sBinNo As String

        Try
            If Not f.lvwPRItems.Items.Count > 0 Then Exit Sub
            If MsgBox("Remove item(s)?", vbQuestion + vbYesNo, "Clear Items") = vbNo Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            'populate wks to delete list
            If f.TicketType = "M" Then
                ' Every row's field 28 and bin are queued without removing duplicates, so a key
                ' shared by several rows is added once per row.
                For Each lvwsub As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                    sWksNo = GetField(lvwsub.Tag, 28, vbTab)
                    sBinNo = CnvStgNum(GetField(lvwsub.Tag, 44, vbTab))
                    f.PlantWksDeleteList.Add(sWksNo)
                    f.PlantBinDeleteList.Add(sBinNo)
                Next lvwsub
            End If
            f.lvwPRItems.Items.Clear()

            f.SavedReceive = False
            FormatSave(f.cmdPRSave, False)
            RecalcWt(f)
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_Remove", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Replaces every tile in PanelItemsPR with one iListItem per row of lvwPRItems and refreshes
    ''' the total-weight caption.
    ''' </summary>
    Public Sub Item_BuildRcvList(ByVal f As frmMain)

        Dim panelItem As iListItem
        Dim iHt As Integer
        Dim iCount As Integer
        Dim ItemCtl() As Control

        Try
            iHt = 0
            iCount = 0
            f.lblPRItemOrderNo.Text = f.lblPROrder.Text
            ' The nested IIf gives KG or LBS when the scale unit is one of those, and MT for
            ' anything else.
            f.lblPRItemTotalWtText.Text = "Total Wt (" & IIf(GSCALEWTUOM = "KG", "KG",
                                                          IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            ' Takes the text before the first space of the ticket total label, or an empty string
            ' when the label contains no space.
            f.lblPRItemTotalWtVal.Text = IIf(InStr(f.lblPRTotalNetWt.Text, " ") > 0, GetField(f.lblPRTotalNetWt.Text, 1, " "), "")

            ' Disposing a control removes it from its parent's collection, so the loop runs
            ' backwards to keep the indexes valid. Clear then empties the collection.
            For iOld As Integer = f.PanelItemsPR.Controls.Count - 1 To 0 Step -1
                f.PanelItemsPR.Controls(iOld).Dispose()
            Next
            f.PanelItemsPR.Controls.Clear()
            ' Tiles are stacked 61 pixels apart. col3 shows the 1-based number, and iIndex holds
            ' the 0-based position that the selection code relies on.
            For Each lvwsub As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                iCount += 1
                panelItem = New iListItem
                panelItem.col1 = lvwsub.SubItems(0).Trim
                panelItem.col2 = lvwsub.SubItems(1).Trim
                panelItem.col3 = iCount
                panelItem.Label3.Size = New Size(37, 15)
                panelItem.Label3.Location = New Point(164, 13)
                panelItem.Name = "col" & iCount
                panelItem.Tag = lvwsub.Tag
                panelItem.iIndex = iCount - 1
                panelItem.iSelected = False
                ' Each new tile is wired to the shared click, hover and mouse handlers; the
                ' disposed tiles take their handlers with them.
                AddHandler panelItem.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler panelItem.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler panelItem.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler panelItem.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent
                panelItem.Top = iHt
                ' The array grows by one element per row and stays Nothing when the list is empty,
                ' which the check below handles.
                ReDim Preserve ItemCtl(iCount - 1)
                ItemCtl(iCount - 1) = DirectCast(panelItem, Control)
                iHt += 61

            Next lvwsub

            If ItemCtl IsNot Nothing Then
                If ItemCtl.Length > 0 Then
                    ' The panel scroll position is reset to the top, and all tiles are added in a
                    ' single AddRange call.
                    f.PanelItemsPR.Top = 0
                    f.PanelItemsPR.Controls.AddRange(ItemCtl)
                End If
            End If

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_BuildRcvList", ex.Message, 1, ex)
        End Try
    End Sub
#End Region



End Module
