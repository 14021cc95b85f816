' Validates the plant-receiving item detail fields, prices the item and writes it into the items
' list, either as a new row or over the selected row. Each row keeps its full record in its Tag as
' a tab-delimited string of 46 fields, counted from 1 as built below; field 28 holds the buy/sell
' number that groups rows, and field 33 holds the order number. On "M" tickets, a customer or
' location change is pushed to every row in the same group, and old worksheet and bin IDs are
' queued for deletion when a row leaves a group that then has no rows left. After the list
' changes, the weights are recalculated, the receive list and item panels are rebuilt and
' reselected by position, and the header and item list are saved.
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI
Imports eDock.General
Imports eDock.PublicFunctions


Partial Module PlantReceiving

#Region "Form: Plant Receiving Items"

    ''' <summary>
    ''' Returns True once the item has been written, and False when a check fails. bCloseDetail
    ''' returns to the list view, and otherwise the detail panel stays open. bNew resets the panel
    ''' for another entry even after an edit. Without a selected row, an edit fails in the Catch
    ''' block.
    ''' </summary>
    Public Function Item_Insert(f As frmMain, Optional ByVal bCloseDetail As Boolean = False, Optional ByVal bNew As Boolean = False) As Boolean
        Dim lvi As ListViewDataItem
        Dim sKey As String = ""
        Dim sText As String = ""
        Dim nIndex As Integer = 0
        Dim nValue As Double
        Dim nSelIndex As Integer
        Dim sCpID, sCpLocation As String
        Dim bValue As Boolean = False

        Try
            ' Each check below shows a message and returns False before any row or form state is
            ' touched.
            If (f.cboPRItemGrade.SelectedIndex < 0) Then
                MsgBox("Product required in order to save item.", vbInformation, "Checking")
                Return bValue
            End If
            If (CnvStgNum(f.txtPRItemNetWt.Text) < 0.0R) Then
                MsgBox("Net weight must be zero or greater.", vbInformation, "Checking")
                Return bValue
            End If

            ' The unit type choice is stored before the "M" ticket checks, so it persists even
            ' when those checks reject the save.
            SaveSetting("eDock", "Detail", "UnitType", CStr(f.cboPRItemUnitType.SelectedIndex))

            If (f.TicketType = "M" And f.cboPRItemCustomer.SelectedIndex = -1) Then
                MsgBox("Customer required in order to save item.", vbInformation, "Checking")
                Return bValue
            End If
            If (f.TicketType = "M" And f.cboPRItemLocation.Text.Trim = "") Then
                MsgBox("Location required in order to save item.", vbInformation, "Checking")
                Return bValue
            End If

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim bPOFound As Boolean = False
            Dim sOldRcvWksID As String
            Dim sRcvWksID As String
            Dim sOldRcvLocID As String
            Dim CpLocation As String
            ' These start as the form's current values and can be replaced below by defaults taken
            ' from the product entry.
            Dim DetailID As Long = f.DetailID
            Dim PONo As String = f.PONo
            Dim PPO_ID As String = f.PPO_ID
            Dim nPrice As Double = f.Price
            Dim PriceUOM As String = f.PriceUOM
            Dim Unit As String = GetField(f.cboPRItemUnitType.SelectedValue, 1, vbTab)
            Dim UnitName As String = GetField(f.cboPRItemUnitType.Text, 1, vbTab).Trim
            ' "(na)" means no unit name, so it is cleared, and a zero unit count then shows as a
            ' blank column.
            If UnitName = "(na)" Then UnitName = ""
            Dim nUnit As Integer
            ' Net weight and unit count are held as whole numbers, so they are whole values before
            ' pricing and display.
            Dim nNetWt As Integer
            Dim AltName As String = f.txtPRItemAltName.Text
            Dim buySellNo As String = ""
            Dim sRcvBuySellNo As String
            Dim bTkDel As Boolean

            Dim CpID As String
            Dim CpName As String
            CpID = f.cboPRItemCustomer.SelectedValue
            CpName = f.cboPRItemCustomer.Text
            CpLocation = f.cboPRItemLocation.Text

            ' A product value with at least five tab fields carries a default price (field 4), a
            ' price UOM (field 5) and a PPO ID (field 2). The price and UOM are used only when the
            ' form price is zero and the product price is not. The PPO ID is used only when the
            ' form's is "0".
            If GetFieldCount(f.cboPRItemGrade.SelectedValue, vbTab) >= 5 Then
                If Convert.ToDouble(nPrice) = 0 And Convert.ToDouble(GetField(f.cboPRItemGrade.SelectedValue, 4, vbTab)) <> 0 Then
                    nPrice = CDbl(GetField(f.cboPRItemGrade.SelectedValue, 4, vbTab))
                    PriceUOM = GetField(f.cboPRItemGrade.SelectedValue, 5, vbTab)
                End If
                If PPO_ID = "0" Then PPO_ID = GetField(f.cboPRItemGrade.SelectedValue, 2, vbTab)
            End If

            nUnit = CnvStgNum(f.txtPRItemUnit.Text)
            nNetWt = CnvStgNum(f.txtPRItemNetWt.Text)

            If f.TicketType = "M" Then

                ' This finds another row with the same customer and location as entered. The
                ' edited row then takes that row's buy/sell number (field 28), which moves it into
                ' that group.
                For a As Long = 0 To f.lvwPRItems.Items.Count - 1
                    sCpID = GetField(f.lvwPRItems.Items(a).Tag, 2, vbTab)
                    sCpLocation = GetField(f.lvwPRItems.Items(a).Tag, 3, vbTab)

                    If Trim(sCpID) = Trim(CpID) And Trim(sCpLocation) = Trim(CpLocation) Then
                        If a <> f.lvwPRItems.SelectedIndex Then
                            ' This applies only when the edited row already had a buy/sell number.
                            ' If no other row shares its old worksheet ID (field 28), the old
                            ' worksheet ID and bin location ID (field 44) go on the form's delete
                            ' lists for later removal.
                            If Trim(f.ItemBuySellNo) <> "" Then
                                bTkDel = True
                                sOldRcvWksID = GetField(f.lvwPRItems.SelectedItem.Tag, 28, vbTab)
                                sOldRcvLocID = CnvStgNum(GetField(f.lvwPRItems.SelectedItem.Tag, 44, vbTab))

                                For b As Integer = 0 To f.lvwPRItems.Items.Count - 1
                                    sRcvWksID = GetField(f.lvwPRItems.Items.Item(b).Tag, 28, vbTab)
                                    If sOldRcvWksID = sRcvWksID And b <> f.lvwPRItems.SelectedIndex Then
                                        bTkDel = False
                                        Exit For
                                    End If
                                Next
                                If bTkDel = True Then
                                    f.PlantWksDeleteList.Add(sOldRcvWksID)
                                    f.PlantBinDeleteList.Add(sOldRcvLocID)
                                End If
                            End If
                            buySellNo = GetField(f.lvwPRItems.Items(a).Tag, 28, vbTab)
                        End If
                    End If
                Next
                ' If no other group matched, the row keeps the buy/sell number it was loaded with.
                If Trim(buySellNo) = "" And Trim(f.ItemBuySellNo) <> "" Then
                    buySellNo = f.ItemBuySellNo
                End If
                ' With no buy/sell number, rows whose field 12 is "2" and that still carry the
                ' row's previous customer and location are renamed to the new values in the Tag
                ' and the visible columns.
                If buySellNo = "" Then
                    For a As Long = 0 To f.lvwPRItems.Items.Count - 1
                        If GetField(f.lvwPRItems.Items(a).Tag, 12, vbTab) = "2" Then
                            sCpID = GetField(f.lvwPRItems.Items(a).Tag, 2, vbTab)
                            sCpLocation = GetField(f.lvwPRItems.Items(a).Tag, 3, vbTab)
                            If sCpID = f.ItemCpID And sCpLocation = f.ItemLocation Then
                                f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 1, f.cboPRItemCustomer.Text.Trim, vbTab)
                                f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 2, f.cboPRItemCustomer.SelectedValue.ToString.Trim, vbTab)
                                f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 3, f.cboPRItemLocation.Text.Trim, vbTab)
                                f.lvwPRItems.Items(a).Text = f.cboPRItemCustomer.Text.Trim
                                f.lvwPRItems.Items(a).SubItems(1) = f.cboPRItemLocation.Text.Trim
                            End If
                        End If
                    Next
                Else
                    ' Otherwise every row in the group gets the new customer and location in its
                    ' Tag. Only rows whose field 12 is "0" or "2" also get their visible text
                    ' updated.
                    For a As Long = 0 To f.lvwPRItems.Items.Count - 1
                        sRcvBuySellNo = GetField(f.lvwPRItems.Items(a).Tag, 28, vbTab)
                        If sRcvBuySellNo = buySellNo Then
                            f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 1, f.cboPRItemCustomer.Text.Trim, vbTab)
                            f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 2, f.cboPRItemCustomer.SelectedValue.ToString.Trim, vbTab)
                            f.lvwPRItems.Items(a).Tag = ReplaceField(f.lvwPRItems.Items(a).Tag, 3, f.cboPRItemLocation.Text.Trim, vbTab)
                            If GetField(f.lvwPRItems.Items(a).Tag, 12, vbTab) = "0" Or GetField(f.lvwPRItems.Items(a).Tag, 12, vbTab) = "2" Then
                                f.lvwPRItems.Items(a).Text = f.cboPRItemCustomer.Text.Trim
                                f.lvwPRItems.Items(a).SubItems(1) = f.cboPRItemLocation.Text.Trim
                            End If
                        End If
                    Next
                End If
            Else
                ' For tickets other than "M", the buy/sell number comes from the form and no
                ' grouping is done.
                buySellNo = f.BuySellNo
            End If

            ' Each piece of equipment's code and name is the first tab field of its combo value or
            ' text.
            Dim sEquip1 As String = GetField(f.cboPRItemEquip.SelectedValue, 1, vbTab)
            Dim nEquip1Wt As Integer = CnvStgNum(f.txtPRItemEquipWt.Text)
            Dim nEquip1Unit As Integer = CnvStgNum(f.txtPRItemEquipUnit.Text)
            Dim nEquip1AdjWt As Integer = CnvStgNum(f.txtPRItemEquipAdjWt.Text)
            Dim sEquip1Name As String = GetField(f.cboPRItemEquip.Text, 1, vbTab).Trim
            Dim sEquip2 As String = GetField(f.cboPRItemEquip2.SelectedValue, 1, vbTab)
            Dim nEquip2Wt As Integer = CnvStgNum(f.txtPRItemEquipWt2.Text)
            Dim nEquip2Unit As Integer = CnvStgNum(f.txtPRItemEquipUnit2.Text)
            Dim nEquip2AdjWt As Integer = CnvStgNum(f.txtPRItemEquipAdjWt2.Text)
            Dim sEquip2Name As String = GetField(f.cboPRItemEquip2.Text, 1, vbTab).Trim

            Dim sWtUnit As String = f.WeightUOM

            ' For a product picked from the general list, the key is the whole selected value. For
            ' a product from the order, the key is only its first tab field, and the display text
            ' is cut at "|" when present.
            If f.bGradeFromPO = False Then
                sText = GetField(f.cboPRItemGrade.Text, 1, vbTab).Trim
                sKey = f.cboPRItemGrade.SelectedValue.ToString.Trim
            Else

                If InStr(f.cboPRItemGrade.Text, "|") = 0 Then
                    sText = GetField(f.cboPRItemGrade.Text, 1, vbTab).Trim
                Else
                    sText = GetField(f.cboPRItemGrade.Text, 1, "|").Trim
                End If
                sKey = GetField(f.cboPRItemGrade.SelectedValue, 1, vbTab).Trim
            End If
            ' An alternate name replaces the display text. Otherwise the display text is stored as
            ' the alternate name, so field 13 is filled from the product text either way.
            If AltName.Trim <> "" Then
                sText = AltName.Trim
            Else
                AltName = sText.Trim
            End If
            'product unit
            Dim sProdUnit As String = GetField(f.cboPRItemUnitType.SelectedValue, 2, vbTab).Trim

            ' A blank price UOM defaults from the scale unit: "K" and "M" give "M", and "L" gives
            ' "S". This is an exact match, so a scale unit such as "KG" leaves it blank, and the
            ' "K" branch below then prices it per thousand.
            If Trim(PriceUOM) = "" Then
                If Declarations.GSCALEWTUOM = "K" Then
                    PriceUOM = "M"
                ElseIf Declarations.GSCALEWTUOM = "L" Then
                    PriceUOM = "S"
                ElseIf Declarations.GSCALEWTUOM = "M" Then
                    PriceUOM = "M"
                End If

            End If

            ' This is the item value. "E" is price × units rounded to a whole number, so 2.5 × 40
            ' gives 100. "ME" is per thousand units, so 12 × 2500 / 1000 gives 30.
            If PriceUOM = "E" Then
                nValue = Math.Round(nPrice * nUnit)
            ElseIf PriceUOM = "ME" Then
                nValue = Math.Round(nPrice * nUnit / 1000)
            ElseIf Declarations.GSCALEWTUOM.Substring(0, 1) = "K" Then
                If PriceUOM = "K" Then
                    nValue = Math.Round(nPrice * nNetWt, 2)
                Else
                    nValue = Math.Round(nPrice * (nNetWt / 1000), 2)
                End If
            ElseIf Declarations.GSCALEWTUOM.Substring(0, 1) = "L" Then
                If PriceUOM = "L" Then
                    nValue = Math.Round(nPrice * nNetWt, 2)
                ElseIf PriceUOM = "W" Then
                    nValue = Math.Round(nPrice * nNetWt / 100, 2)
                Else
                    nValue = Math.Round(nPrice * (nNetWt / 2000), 2)
                End If
            ElseIf Declarations.GSCALEWTUOM.Substring(0, 1) = "M" Then
                If PriceUOM = "M" Then
                    nValue = Math.Round(nPrice * nNetWt, 2)
                Else
                    nValue = Math.Round(nPrice * (nNetWt / 2000), 2)
                End If
            End If

            ' The save button's Tag "NEW" separates adding a row from overwriting the selected
            ' one.
            If f.cmdPRItemSave.Tag = "NEW" Then
                lvi = New ListViewDataItem()

                ' "M" tickets show five columns: customer, location, product, weight and units.
                ' Other tickets show three: product, weight and units. A "KG" scale omits
                ' thousands separators, so 12500 shows as "12500" rather than "12,500".
                If f.TicketType = "M" Then
                    lvi.SubItems.Add(CpName.Trim)
                    lvi.SubItems.Add(CpLocation.Trim)
                    lvi.SubItems.Add(sText.Trim)
                    If Declarations.GSCALEWTUOM = "KG" Then
                        lvi.SubItems.Add(Format(nNetWt, "##0") & " " & CnvUOM_Name(sWtUnit))
                    Else
                        lvi.SubItems.Add(Format(nNetWt, "#,##0") & " " & CnvUOM_Name(sWtUnit))
                    End If
                    If nUnit = 0 And UnitName.Trim = "" Then
                        lvi.SubItems.Add(" ")
                    Else
                        If Declarations.GSCALEWTUOM = "KG" Then
                            lvi.SubItems.Add(Format(nUnit, "##0") & " " & UnitName)
                        Else
                            lvi.SubItems.Add(Format(nUnit, "#,##0") & " " & UnitName)
                        End If
                    End If
                Else
                    lvi.SubItems.Add(sText.Trim)
                    If Declarations.GSCALEWTUOM = "KG" Then
                        lvi.SubItems.Add(Format(nNetWt, "##0") & " " & CnvUOM_Name(sWtUnit))
                    Else
                        lvi.SubItems.Add(Format(nNetWt, "#,##0") & " " & CnvUOM_Name(sWtUnit))
                    End If
                    If nUnit = 0 And UnitName.Trim = "" Then
                        lvi.SubItems.Add(" ")
                    Else
                        If Declarations.GSCALEWTUOM = "KG" Then
                            lvi.SubItems.Add(Format(nUnit, "##0") & " " & UnitName)
                        Else
                            lvi.SubItems.Add(Format(nUnit, "#,##0") & " " & UnitName)
                        End If
                    End If
                End If

                ' The field order here sets the positions that every GetField and ReplaceField
                ' index in this module reads. Field 12 is nIndex (0 here), field 26 is DetailID
                ' and field 34 is bPOFound, which is never set True in this method.
                lvi.Tag = CpName & vbTab &
                          CpID & vbTab &
                          CpLocation & vbTab &
                          sKey & vbTab &
                          nNetWt & vbTab &
                          sWtUnit & vbTab &
                          nUnit & vbTab &
                          Unit & vbTab &
                          nPrice & vbTab &
                          PriceUOM & vbTab &
                          nValue & vbTab &
                          nIndex & vbTab &
                          AltName & vbTab &
                          nEquip1Wt & vbTab &
                          PPO_ID & vbTab &
                          "0" & vbTab &
                          Declarations.GSCALEWTUOM & vbTab &
                          "0" & vbTab &
                          Declarations.GSCALEWTUOM & vbTab &
                          "0" & vbTab &
                          "0" & vbTab &
                          "0" & vbTab &
                          Declarations.GSCALEWTUOM & vbTab &
                          "0" & vbTab &
                          "0" & vbTab &
                          DetailID & vbTab &
                          "0" & vbTab &
                          buySellNo & vbTab &
                          nEquip1AdjWt & vbTab &
                          sEquip1Name & vbTab &
                          "0" & vbTab &
                          "0" & vbTab &
                          PONo & vbTab &
                          IIf(bPOFound, "1", "0") & vbTab &
                          nEquip1Unit & vbTab &
                          sEquip1 & vbTab &
                          sEquip1Name & vbTab &
                          "" & vbTab &
                          nEquip2AdjWt & vbTab &
                          nEquip2Unit & vbTab &
                          sEquip2 & vbTab &
                          sEquip2Name & vbTab &
                          nEquip2Wt & vbTab &
                          "" & vbTab &
                          "" & vbTab &
                          ""
                f.lvwPRItems.Items.Add(lvi)
                ' The new line is the selected one that the list text below is written to.
                f.lvwPRItems.SelectedItem = lvi
            Else
                ' On an edit, only the fields rewritten below change. Fields such as 12, 16–27,
                ' 31, 32, 34, 37, 38 and 44–46 keep the values the row already had.
                lvi = f.lvwPRItems.SelectedItems(0)


                ' These columns match the layout used for new rows, so the column indexes differ
                ' between "M" tickets and other tickets.
                If f.TicketType = "M" Then
                    lvi(0) = CpName.Trim
                    lvi(1) = CpLocation.Trim
                    lvi(2) = sText.Trim
                    If Declarations.GSCALEWTUOM = "KG" Then
                        lvi(3) = Format(nNetWt, "##0") & " " & CnvUOM_Name(sWtUnit)
                    Else
                        lvi(3) = Format(nNetWt, "#,##0") & " " & CnvUOM_Name(sWtUnit)
                    End If
                    If nUnit = 0 And UnitName.Trim = "" Then
                        lvi(4) = " "
                    Else
                        If Declarations.GSCALEWTUOM = "KG" Then
                            lvi(4) = Format(nUnit, "##0") & " " & UnitName
                        Else
                            lvi(4) = Format(nUnit, "#,##0") & " " & UnitName
                        End If
                    End If
                Else
                    lvi(0) = sText.Trim
                    If Declarations.GSCALEWTUOM = "KG" Then
                        lvi(1) = Format(nNetWt, "##0") & " " & CnvUOM_Name(sWtUnit)
                    Else
                        lvi(1) = Format(nNetWt, "#,##0") & " " & CnvUOM_Name(sWtUnit)
                    End If
                    If nUnit = 0 And UnitName.Trim = "" Then
                        lvi(2) = " "
                    Else
                        If Declarations.GSCALEWTUOM = "KG" Then
                            lvi(2) = Format(nUnit, "##0") & " " & UnitName
                        Else
                            lvi(2) = Format(nUnit, "#,##0") & " " & UnitName
                        End If
                    End If
                End If

                lvi.Tag = ReplaceField(lvi.Tag, 1, CpName, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 2, CpID, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 3, CpLocation, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 4, sKey, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 5, CStr(nNetWt), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 6, sWtUnit, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 7, CStr(nUnit), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 8, Unit, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 9, CStr(nPrice), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 10, PriceUOM, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 11, CStr(nValue), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 13, AltName, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 14, CStr(nEquip1Wt), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 15, PPO_ID, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 28, buySellNo, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 29, CStr(nEquip1AdjWt), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 30, sEquip1Name, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 33, PONo, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 35, CStr(nEquip1Unit), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 36, sEquip1, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 39, CStr(nEquip2AdjWt), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 40, CStr(nEquip2Unit), vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 41, sEquip2, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 42, sEquip2Name, vbTab)
                lvi.Tag = ReplaceField(lvi.Tag, 43, CStr(nEquip2Wt), vbTab)
            End If

            ' This marks the receive as unsaved and recalculates the totals before the lists are
            ' rebuilt.
            f.SavedReceive = False
            FormatSave(f.cmdPRSave, False)
            RecalcWt(f)
            ' The selected position is read before Item_BuildRcvList and restored after it. The
            ' panel control at the same position is then flagged selected, which relies on panel
            ' controls being in the same order as list rows.
            If Not f.cmdPRItemSave.Tag = "NEW" Then
                nSelIndex = f.lvwPRItems.SelectedIndex
            End If
            ' For tickets other than "M", the first two columns are overwritten with the untrimmed
            ' product text and the bare net weight followed by the scale unit, replacing the
            ' formatted weight set above.
            If f.TicketType <> "M" Then
                lvi.SubItems(0) = sText
                lvi.SubItems(1) = CStr(nNetWt) & " " & Declarations.GSCALEWTUOM
            End If
            Item_BuildRcvList(f)
            If Not f.cmdPRItemSave.Tag = "NEW" Then
                f.lvwPRItems.SelectedItem = f.lvwPRItems.Items(nSelIndex)
                nIndex = 0
                For Each iLI As iListItem In f.PanelItemsPR.Controls
                    If nIndex = nSelIndex Then
                        iLI.iSelected = True
                    End If
                    nIndex = nIndex + 1
                Next
                lvi = f.lvwPRItems.SelectedItems(0)
            End If

            ' For a new entry on an "M" ticket, the order number stored in field 33 becomes the
            ' form's current order and is shown in both labels.
            If (f.cmdPRItemSave.Tag = "NEW" Or bNew = True) And f.TicketType = "M" Then
                f.PONo = GetField(lvi.Tag, 33, vbTab)
                f.lblPRItemOrderNo.Text = GetField(lvi.Tag, 33, vbTab)
                f.lblPROrder.Text = GetField(lvi.Tag, 33, vbTab)
            End If
            ' Closing the detail view returns to the list and header panels and puts focus on the
            ' list.
            If (bCloseDetail = True) Then
                f.PanelPRItem.Visible = False
                f.PanelPlantRcv.Visible = True
                f.PanelHeader.Visible = True
                f.lvwPRItems.Focus()
                f.Activate()
            Else
                ' Layout is suspended while the panel is reset and rebuilt, and resumed at the end
                ' of this branch or in the Catch block.
                f.PanelPRItem.SuspendLayout()
                f.PanelPlantRcv.Visible = False
                ' This prepares a blank entry: it clears the weight, sets DetailID to 0 and
                ' empties the stored buy/sell number, customer and location. The next save then
                ' treats the row as having no previous group.
                If (f.cmdPRItemSave.Tag = "NEW" Or bNew = True) Then
                    f.lblPRItemNew.Visible = True
                    f.lblPRItemTicketNo.Visible = False
                    f.cmdPRItemSave.Tag = "NEW"
                    f.txtPRItemWt.Text = ""
                    f.lblPRItemDetailID.Left = 59
                    CalcDetail(f)
                    f.lblPRItemNew.Visible = True
                    f.lblPRItemDetailID.Text = "Detail"
                    f.DetailID = 0
                    f.ItemBuySellNo = ""
                    f.ItemCpID = ""
                    f.ItemLocation = ""
                    f.cboPRItemGrade.Focus()
                End If
                ' The panel item is added as new only when the button Tag is "NEW", which is also
                ' the case after a bNew reset.
                Item_AddDynamicPanelItem(f, lvi, IIf(f.cmdPRItemSave.Tag = "NEW", True, False))
                Item_BuildRcvList(f)
                nIndex = f.lvwPRItems.SelectedIndex
                Dim a As Integer = 0

                ' This selects and scrolls to the panel item at the list's selected position. On
                ' "M" tickets it also takes that item's order number (field 33) into the form.
                For Each iLI As iListItem In f.PanelItemsPR.Controls
                    If a = nIndex Then
                        iLI.iSelected = True
                        f.PanelItemsPR.ScrollControlIntoView(iLI)
                        If f.TicketType = "M" Then
                            f.PONo = GetField(iLI.Tag, 33, vbTab)
                            f.lblPRItemOrderNo.Text = GetField(iLI.Tag, 33, vbTab)
                            f.lblPROrder.Text = GetField(iLI.Tag, 33, vbTab)
                        End If
                        Exit For
                    End If
                    a = a + 1
                Next

                ' The resize handler is run to lay out the rebuilt panel items.
                My.Forms.frmMain.frmMain_Resize(f, New EventArgs())
                f.PanelPRItem.ResumeLayout()
                f.ItemChanged = False
            End If

            ' The header and item list are saved only on this path, after the list and panels are
            ' updated.
            bValue = True
            SaveHeader(f)
            SaveItemList(f)
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Layout is resumed in case the error happened after SuspendLayout. The error is
            ' passed to ErrorHandler, and the function returns False unless the error came after
            ' bValue was set.
            f.PanelPRItem.ResumeLayout()
            ErrorHandler("PlantReceiving", "Item_Insert", ex.Message, 1, ex)
        End Try
        Return bValue
    End Function

#End Region
End Module
