' Adds received items to the main form's item list, one at a time or in bulk. Item_Insert checks
' the item panel's entries, then adds or overwrites a list row and stores the full item as a
' tab-separated record in the row's Tag. It then either returns to the receiving list or resets
' the panel for the next item with a fresh lot number, and copies the row onto a panel control
' through Item_AddDynamicPanelItem. Item_AddBulk shows a dialog prefilled with the weight still
' unassigned and creates one row per unit, each with its own lot number and a share of the weight.
' Both rely on the globals GSCALEWTUOM and GUSEROLLNORECEIVING, and both finish by marking the
' receipt unsaved, recalculating weights and setting the started status.
Imports Telerik.WinControls.UI

Partial Module Receiving
#Region "Item"

    ''' <summary>
    ''' Returns True only when the whole save runs through; a failed check jumps to Item_Exit and an
    ''' exception goes to ErrorHandler, and both leave the result False. bCloseDetail chooses
    ''' between closing the item panel and staying on it, bNew forces the reset for a new item even
    ''' when editing, and clearSpec drops f.Spec so FillSpec rebuilds the spec from nothing.
    ''' </summary>
    Public Function Item_Insert(ByVal f As frmMain,
                       Optional ByVal bCloseDetail As Boolean = False,
                       Optional ByVal bNew As Boolean = False,
                       Optional ByVal PrintLabel As Boolean = False, Optional ByVal clearSpec As Boolean = True) As Boolean

        Dim cmdT As SqlClient.SqlParameter
        Dim s As String
        Dim itmx As ListViewDataItem

        Try

            ' When serial numbers are required, a True result from Check_SerialNo means the roll
            ' number is already in use, and the save stops.
            If GREQUIRESERIAL Then
                If Check_SerialNo(f.txtRollNo.Text, f.lblLotNo.Tag, f.lvwItems.Items, f.BuySellNo) Then
                    MsgBox("Must enter unique Serial No.", MsgBoxStyle.Information, "Checking")
                    GoTo Item_Exit
                End If
            End If


            Dim GradeID As String = ""
            Dim GradeName As String = ""
            Dim Grade As String = ""

            ' SelectedIndex is -1 when no grade is chosen, so a grade is required before anything
            ' is stored.
            If (f.cboGrade.SelectedIndex < 0) Then
                MsgBox("Product required in order to save item.", MsgBoxStyle.Information, "Checking")
                GoTo Item_Exit
            Else

            End If


            If PublicFunctions.CnvStgNum(f.txtQty.Text) < 0.0 Then
                ' This allows for zero net weight
                ' For a combined product item the net can be zero
                MsgBox("Net weight must be zero or greater.", MsgBoxStyle.Information, "Checking")
                GoTo Item_Exit

            End If

            ' These settings are written before the lot number check, so they are stored even when
            ' the save stops there.
            SaveSetting("eDock", "Detail", "Grade", Grade)
            SaveSetting("eDock", "Detail", "UnitType", f.cboUnitType.SelectedIndex)

            ' The detail ID is read here, before the new-item reset sets f.DetailID to 0, so the
            ' row being saved keeps the ID it was loaded with.
            Dim iDetDetailID As Long = f.DetailID
            Dim strPalletSerial As String = f.lblLotNo.Tag

            ' The lot number is taken from the label's Tag, not its display text; an empty Tag, or
            ' one that CnvStgNum turns into 0, stops the save.
            If PublicFunctions.CnvStgNum(strPalletSerial) = 0 Then
                MsgBox("Item No. required!", MsgBoxStyle.Critical, "Error")
                GoTo Item_Exit
            Else

            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' SelectedValue is tab-separated: field 1 is the unit type key stored in the Tag, and
            ' field 2 is the unit property used below. Field 1 of the display text is the short
            ' code shown in the units column.
            Dim strUnitType As String = PublicFunctions.GetField(f.cboUnitType.SelectedValue, 1, vbTab).Trim
            Dim strUnitCode As String = PublicFunctions.GetField(f.cboUnitType.Text, 1, vbTab).Trim

            Dim strUnits As String = f.txtUnits.Text
            Dim strSpec As String = f.Spec

            ' With clearSpec False, the form's current spec is passed to FillSpec as the starting
            ' value instead of an empty string.
            If clearSpec Then
                strSpec = "" ' will get filled next
            End If


            Dim dblItemNetWeight As Decimal = PublicFunctions.CnvStgNum(f.txtQty.Text)
            ' The net weight unit always comes from the global scale unit and never from the form.
            Dim strItemNetUnitOfMeasure As String = GSCALEWTUOM
            Dim decReceivingAdjustment As Decimal = PublicFunctions.CnvStgNum(f.txtWt_Adj.Text)
            Dim decItemGrossWeight As Decimal = PublicFunctions.CnvStgNum(f.txtItemGross.Text)
            Dim strWhse As String
            Dim strComment As String
            Dim strInvClass As String
            Dim strColor As String
            Dim strCondition As String
            Dim strFinish As String
            Dim strMelt As String

            strWhse = f.txtWhseLoc.Text


            ' Field 2 of the unit type decides which set of controls feeds the spec fields.
            ' Sheet reads the Roll controls, and an unrecognised type falls back to the
            ' Default set. strMelt always comes from cboPlasticsMelt.
            If PublicFunctions.GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Plastic" Then
                strComment = f.txtComment.Text
                strInvClass = f.cboInvClass.Text
                strColor = f.cboColor.Text
                strCondition = f.cboLCondition.Text
                strFinish = f.cboFinish.Text
            ElseIf PublicFunctions.GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Roll" Then
                strComment = f.txtComment.Text
                strInvClass = f.cboInvClassRoll.Text
                strColor = f.cboColorRoll.Text
                strCondition = f.cboConditionRoll.Text
                strFinish = f.cboFinishRoll.Text
            ElseIf PublicFunctions.GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Default" Then
                strComment = f.txtCommentDefault.Text
                strInvClass = f.cboInvClassDefault.Text
                strColor = f.cboColorDefault.Text
                strCondition = f.cboConditionDefault.Text
                strFinish = f.cboFinish.Text
            ElseIf PublicFunctions.GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Sheet" Then
                strComment = f.txtComment.Text
                strInvClass = f.cboInvClassRoll.Text
                strColor = f.cboColorRoll.Text
                strCondition = f.cboConditionRoll.Text
                strFinish = f.cboFinishRoll.Text
            Else
                strComment = f.txtCommentDefault.Text
                strInvClass = f.cboInvClassDefault.Text
                strColor = f.cboColorDefault.Text
                strCondition = f.cboConditionDefault.Text
                strFinish = f.cboFinish.Text
            End If

            strMelt = f.cboPlasticsMelt.Text

            Dim strPONo As String = f.PONo
            Dim strPPO_ID As String = f.PPO_ID
            Dim strPrice As String = f.Price
            Dim strPriceUOM As String = f.PriceUOM
            Dim strRollNo As String = f.txtRollNo.Text

            Dim decBasisWt As Decimal = PublicFunctions.CnvStgNum(f.txtBasisWt.Text)
            Dim strBasisWtUOM As String = f.cboBasisWtUOM.Text
            Dim decCaliper As Decimal = PublicFunctions.CnvStgNum(f.txtCaliper.Text)
            Dim decDiameter0 As Decimal = PublicFunctions.CnvStgNum(f.txtDiameter.Text)
            Dim strDiameterUOM As String = f.cboDiameterUOM.Text
            Dim decRollWidth0 As Decimal = PublicFunctions.CnvStgNum(f.txtRollWidth.Text)
            Dim strRollWidthUOM As String = f.cboRollWidthUOM.Text
            Dim decCoreSize0 As Decimal = PublicFunctions.CnvStgNum(f.txtCoreSize.Text)
            Dim strCoreSizeUOM As String = f.cboCoreSizeUOM.Text
            Dim decLinearLen1 As Decimal = PublicFunctions.CnvStgNum(f.txtLinearLen1.Text)
            Dim strLinearLenUOM As String = f.cboLinearLengthUOM.Text
            Dim strSheetSize0 As String = f.cboSheetSize.Text
            Dim strSheetSizeUOM As String = f.cboSheetSizeUOM.Text
            Dim strGrade1ID As String = ""
            ' Grades from a purchase order arrive as "name|id" text. GradeName keeps both parts
            ' joined by "|", GradeID comes from the first tab field of the value, and strGrade1ID
            ' takes the second part and is stored in Tag field 36. Grades not from an order leave
            ' strGrade1ID empty.
            If Not f.bGradeFromPO Then
                GradeName = PublicFunctions.GetField(f.cboGrade.Text, 1, vbTab).Trim
                GradeID = f.cboGrade.SelectedValue.Trim
            Else
                GradeName = PublicFunctions.GetField(f.cboGrade.Text, 1, "|").Trim & "|" & PublicFunctions.GetField(f.cboGrade.Text, 2, "|").Trim
                GradeID = PublicFunctions.GetField(f.cboGrade.SelectedValue, 1, vbTab).Trim
                strGrade1ID = PublicFunctions.GetField(f.cboGrade.Text, 2, "|").Trim
            End If

            ' The same field 2 that picked the control set above is passed to FillSpec, and an
            ' empty value is replaced by "Default" first.
            Dim strUnitProperty As String = PublicFunctions.GetField(f.cboUnitType.SelectedValue, 2, vbTab).Trim
            If strUnitProperty = "" Then strUnitProperty = "Default"

            ' fetch the spec
            strSpec = General.FillSpec(strSpec, strUnitProperty, False, f)

            ' A blank price unit becomes "M" only when the scale unit is exactly "K". A scale unit
            ' of "KG" gives "S".
            If (Trim(strPriceUOM) = "") Then strPriceUOM = IIf(GSCALEWTUOM = "K", "M", "S")
            ' The units column joins the unit code and the count, so code PLT with 3 units shows
            ' "PLT-3".
            Dim sScaledItemUnits As String = strUnitCode & "-" & strUnits

            ' add or edit tray in listbox
            If f.cmdItemSaveClose.Tag = "NEW" Then
                ' The row text and the first subitem both hold the lot number. The roll number
                ' column exists only when the session option is on, so every later column moves
                ' right by one.
                itmx = New ListViewDataItem(strPalletSerial)
                itmx.SubItems.Add(strPalletSerial)
                itmx.SubItems.Add(GradeName)
                itmx.SubItems.Add(sScaledItemUnits)
                itmx.SubItems.Add(strSpec)
                ' Add roll no (if specified in session option)
                If CBool(GUSEROLLNORECEIVING) Then
                    itmx.SubItems.Add(strRollNo)
                End If
                itmx.SubItems.Add(strWhse)
                ' With "KG" the weight is rounded to a whole number, with "MT" it shows three
                ' decimals, and otherwise up to two. For example, 1234.7 shows as "1235",
                ' "1,234.700" or "1,234.7".
                If (GSCALEWTUOM = "KG") Then
                    itmx.SubItems.Add(Format(dblItemNetWeight, "##0"))
                ElseIf (GSCALEWTUOM = "MT") Then
                    itmx.SubItems.Add(Format(dblItemNetWeight, "#,##0.000"))
                Else
                    itmx.SubItems.Add(Format(dblItemNetWeight, "#,##0.##"))
                End If
                f.lvwItems.Items.Add(itmx)
            Else
                ' Editing overwrites the selected row by column index, and the indexes depend on
                ' the roll option: with it, 4 is the roll number, 5 the warehouse and 6 the
                ' weight; without it, 4 is the warehouse and 5 the weight.
                itmx = f.lvwItems.SelectedItem
                itmx(0) = strPalletSerial
                itmx(1) = GradeName
                itmx(2) = sScaledItemUnits
                itmx(3) = strSpec
                ' Add roll no (if specified in session option)
                If CBool(GUSEROLLNORECEIVING) Then
                    itmx(4) = strRollNo
                    itmx(5) = strWhse
                    If (GSCALEWTUOM = "KG") Then
                        itmx(6) = Format(dblItemNetWeight, "##0")
                    ElseIf (GSCALEWTUOM = "MT") Then
                        itmx(6) = Format(dblItemNetWeight, "##0.000")
                    Else
                        itmx(6) = Format(dblItemNetWeight, "#,##0.##")
                    End If
                Else
                    itmx(4) = strWhse
                    If (GSCALEWTUOM = "KG") Then
                        itmx(5) = Format(dblItemNetWeight, "##0")
                    ElseIf (GSCALEWTUOM = "MT") Then
                        itmx(5) = Format(dblItemNetWeight, "##0.000")
                    Else
                        itmx(5) = Format(dblItemNetWeight, "#,##0.##")
                    End If
                End If

            End If

            ' The Tag is a tab-separated record read by position elsewhere. Field 1 is the
            ' detail ID, 9 is net weight and 12 is the receiving adjustment, which
            ' Item_AddBulk sums. Class, condition, finish, color and melt go into 14-18. Fields
            ' 8, 24 and 37-41 are empty here, and sheet size and its unit are 42 and 43.
            ' Adding or removing a field moves every later position.
            itmx.Tag = iDetDetailID & vbTab _
             & strPalletSerial & vbTab _
             & GradeID & vbTab _
             & strUnitType & vbTab _
             & strUnits & vbTab _
             & strSpec & vbTab _
             & strWhse & vbTab _
             & s & vbTab _
             & dblItemNetWeight & vbTab _
             & strItemNetUnitOfMeasure & vbTab _
             & strComment & vbTab _
             & decReceivingAdjustment & vbTab _
             & decItemGrossWeight & vbTab _
             & strInvClass & vbTab _
             & strCondition & vbTab _
             & strFinish & vbTab _
             & strColor & vbTab _
             & strMelt & vbTab _
             & strPONo & vbTab _
             & strPPO_ID & vbTab _
             & strPrice & vbTab _
             & strPriceUOM & vbTab _
             & strRollNo & vbTab _
             & vbTab _
             & decBasisWt & vbTab _
             & strBasisWtUOM & vbTab _
             & decCaliper & vbTab _
             & decDiameter0 & vbTab _
             & strDiameterUOM & vbTab _
             & decRollWidth0 & vbTab _
             & strRollWidthUOM & vbTab _
             & decCoreSize0 & vbTab _
             & strCoreSizeUOM & vbTab _
             & decLinearLen1 & vbTab _
             & strLinearLenUOM & vbTab _
             & strGrade1ID & vbTab _
             & vbTab _
             & vbTab _
             & vbTab _
             & vbTab _
             & vbTab _
             & strSheetSize0 & vbTab _
             & strSheetSizeUOM


            ' The receipt is marked unsaved and totals are recalculated from the rows, which
            ' includes the row just written.
            f.SavedReceive = False
            FormatSave(f.cmdSave, False)

            f.RecalcWt()
            ' leave pallet screen

            SetStatusStarted(f)

            ' The call names the module explicitly because the PrintLabel parameter hides the
            ' Receiving.PrintLabel procedure inside this function.
            If PrintLabel Then Receiving.PrintLabel(f, False, False)

            ' Closing hides the item panel and shows the receiving list and header again;
            ' otherwise the item panel stays open for the next entry.
            If (bCloseDetail) Then
                f.PanelRcvItem.Visible = False
                f.PanelReceiving.Visible = True
                f.PanelHeader.Visible = True
                f.lvwItems.Focus()
                f.Activate()
            Else
                ' go to new item screen, clear fields
                f.PanelRcvItem.SuspendLayout()
                ' Per-item fields are cleared, tare is reloaded from the unit type, and a new lot
                ' number goes into both the label text and its Tag. The Tag is what the next save
                ' checks. A blank lot number throws to the Catch below, so the function returns
                ' False even though the row has already been written.
                If f.cmdItemSaveClose.Tag = "NEW" Or bNew Then
                    SetSaveStatus(f, "NEW")
                    f.txtComment.Text = ""
                    f.txtItemGross.Text = ""
                    f.txtRollNo.Text = ""
                    f.txtTarePer.Text = PublicFunctions.GetUnitTypeAdj(PublicFunctions.GetField(f.cboUnitType.SelectedValue, 1, vbTab))

                    f.RecalcItemWt()

                    f.lblItemNew.Visible = True
                    Dim strNewLotNo As String = GetNewLotNo()
                    f.lblLotNo.Text = "ITEM NO." & vbCrLf & strNewLotNo
                    f.lblLotNo.Tag = strNewLotNo
                    If strNewLotNo.Trim = "" Then
                        Dim expNewItemLotNo As New Exception("Error retrieving Lot No during item add.")
                        Throw expNewItemLotNo
                    End If
                    ' Zeroing DetailID marks the next save as a new record; the row just saved
                    ' already holds the previous ID in its Tag.
                    f.DetailID = 0
                End If


                ' A new item's panel control is left unselected, while an edited one stays
                ' selected, so the next edit reuses that control.
                Item_AddDynamicPanelItem(f, itmx, IIf(f.cmdItemSaveClose.Tag = "NEW", True, False))

                ' Calls the form's resize handler directly so the panels are laid out again after
                ' the item control is added.
                Call My.Forms.frmMain.frmMain_Resize(f, New EventArgs)

                f.PanelRcvItem.ResumeLayout()
                ' ItemChanged is raised around the focus moves and cleared once the save
                ' completes.
                f.ItemChanged = True

                ' must set the focus on screen with no focus events
                ' time gets updated, resets screen, bad if saved
                f.cboGrade.Focus()
                f.txtItemGross.Focus()

            End If

            Item_Insert = True
            f.ItemChanged = False

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex1 As Exception
            ' Resuming layout here balances the SuspendLayout call if the exception was thrown
            ' after it.
            f.PanelRcvItem.ResumeLayout()
            ErrorHandler("Receiving", "Item_Insert", ex1.Message, 1, ex1)
        End Try

' Every failed check jumps here, skipping the cursor reset and the True result.
Item_Exit:
    End Function

    ''' <summary>
    ''' Copies a list row onto an iListItem control in PanelItemsRcv and refreshes the item panel's
    ''' header labels. The first control marked selected is reused and overwritten; if none is
    ''' selected, a new control is created, wired to the click, hover and mouse handlers, and
    ''' stacked below the others.
    ''' </summary>
    Public Sub Item_AddDynamicPanelItem(ByVal f As frmMain,
           ByVal itmx As ListViewDataItem,
           Optional ByVal bSaveNew As Boolean = True)

        Dim itemNo As Integer
        Dim dynItem As iListItem

        Try

            ' itemNo is one more than the current number of controls. It sets a new control's
            ' index and the "col" name, and the name is set on both paths.
            itemNo = f.PanelItemsRcv.Controls.Count + 1

            f.lblItemLoadNo.Text = f.ID.Trim

            ' set net unit weight
            f.lblItemNet.Text = "Net (" & GSCALEWTUOM & ")"

            ' set totals when adjusting in detail Weights & Qty screen
            f.lblItemTotalWtText.Text = "TOTAL (" & GSCALEWTUOM & ")"
            ' The total shows the first space-separated part of lblWeight, so "1,250 KG" gives
            ' "1,250". Text with no space gives an empty total.
            f.lblItemTotalWtVal.Text = IIf(InStr(f.lblWeight.Text, " ") > 0, PublicFunctions.GetField(f.lblWeight.Text, 1, " "), "")

            ' set pallet units
            f.lblItemTotalItems.Text = f.lvwItems.Items.Count

            ' set to create new tray / add new tray to dynamic list
            Dim newItem As Boolean = True

            ' set pallet dynamic panel item and add new one to dynamic list, 
            ' or just select one already on the dynamic list

            For Each pItem As iListItem In f.PanelItemsRcv.Controls
                ' Only the first selected control is taken; any others stay as they are.
                If pItem.iSelected = True Then
                    dynItem = pItem
                    newItem = False
                    Exit For
                End If
            Next

            If newItem Then

                dynItem = New iListItem()

                AddHandler dynItem.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler dynItem.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler dynItem.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler dynItem.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent

                ' add pallet dynamic panel item
                ' 11/21/2013
                dynItem.Top = 61 * f.PanelItemsRcv.Controls.Count

                ' Each new control is placed 61 pixels below the previous one using the count
                ' before it is added, so the third control sits at Top 122 with index 2.
                dynItem.iIndex = itemNo - 1
                f.PanelItemsRcv.Controls.Add(dynItem)

            End If


            ' set pallet info on dynamic item
            ' UPDATE - 11/21/2013
            dynItem.col1 = PublicFunctions.GetField(itmx.Tag, 2, vbTab).Trim
            ' col1 is the lot number (Tag field 2), col2 is the grade name from subitem 1, and
            ' col3 is the net weight (Tag field 9) with the scale unit, such as "500 KG".
            dynItem.col2 = itmx(1).ToString.Trim
            dynItem.col3 = PublicFunctions.GetField(itmx.Tag, 9, vbTab).Trim & " " & GSCALEWTUOM

            dynItem.Name = "col" & itemNo
            dynItem.Tag = itmx.Tag

            ' When the flag is True the control is left unselected, so the next call creates a new
            ' one instead of overwriting it.
            dynItem.iSelected = False
            If bSaveNew Then
                dynItem.iSelected = False
            Else
                dynItem.iSelected = True
            End If

        Catch ex As Exception
            ErrorHandler("Receiving", "Item_AddDynamicPanelItem", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmAddBulk as a modal dialog, then adds one list row per unit entered. Each row gets a
    ''' new lot number, detail ID 0, a unit count of 1 and the same grade, spec and tare.
    ''' </summary>
    Public Sub Item_AddBulk(ByVal pf As frmMain)
        Dim oParam As SqlClient.SqlParameter
        Dim itmx As ListViewDataItem, strGrade1ID As String = "", strGrade1 As String = ""
        Dim ctlItemsCt As Decimal = 0

        Try

            Dim F2 As New frmAddBulk()
            PublicFunctions.Fill_UnitTypes(F2.cboUnitType)
            F2.PONo = pf.txtOrderNo.Text

            Dim ctlNetWt As Decimal = 0
            ' Sums Tag fields 12 (adjustment) and 9 (net) over the rows already listed. Both the
            ' receipt net and the remainder are Integers, so fractions are rounded away: a net of
            ' 10000 with existing rows of 4000 net and 50 adjustment leaves 5950.
            For Each itmx In pf.lvwItems.Items
                ctlItemsCt += PublicFunctions.CnvStgNum(PublicFunctions.GetField(itmx.Tag, 12, vbTab))
                ctlNetWt += PublicFunctions.CnvStgNum(PublicFunctions.GetField(itmx.Tag, 9, vbTab))
            Next

            Dim decNetQty As Integer = PublicFunctions.CnvStgNum(pf.txtNet.Text)

            Dim decNetQtyMinusItems As Integer

            decNetQtyMinusItems = CInt(decNetQty - ctlNetWt - ctlItemsCt)

            ' The dialog opens with the remaining weight as both the total and the quantity.
            F2.txtTotWt.Text = decNetQtyMinusItems
            F2.txtQty.Text = F2.txtTotWt.Text

            F2.bGradeFromPO = False

            ' With no order number, all grades are listed and the Grade button is highlighted.
            ' With an order, the contract's grades are listed instead, and a contract with no
            ' grades falls back to the full list after a warning.
            If Trim(pf.txtOrderNo.Text) = "" Then
                General.Fill_Grades(F2.cboGrade)
                F2.cmdItemGrade.BackColor = Color.Gainsboro
                F2.cmdItemContract.BackColor = Color.White
            Else
                F2.bGradeFromPO = True
                General.Fill_ContractGrades(Trim(pf.txtOrderNo.Text), F2.cboGrade)
                F2.cmdItemGrade.BackColor = Color.White
                F2.cmdItemContract.BackColor = Color.Gainsboro
                If F2.cboGrade.Items.Count = 0 Then
                    MsgBox("No grades on contract.", MsgBoxStyle.Exclamation, "Contract")
                    F2.bGradeFromPO = False
                    General.Fill_Grades(F2.cboGrade)
                    F2.cmdItemGrade.BackColor = Color.Gainsboro
                    F2.cmdItemContract.BackColor = Color.White
                End If
            End If
            If F2.cboGrade.Items.Count > 0 Then F2.cboGrade.SelectedIndex = 0

            PublicFunctions.Fill_Colors(F2.cboColor)
            PublicFunctions.Fill_Conditions(F2.cboLCondition)
            PublicFunctions.Fill_Finishes(F2.cboFinish)
            PublicFunctions.Fill_Grain(F2.cboPlasticsMelt)

            F2.ShowDialog()

            Cursor.Current = Cursors.WaitCursor

            ' The dialog reports its result through its Tag. Anything other than Ok closes it and
            ' adds nothing.
            If F2.Tag <> MsgBoxResult.Ok Then
                Cursor.Current = Cursors.Default
                pf.Activate()
                F2.Dispose()
                Exit Sub
            End If

            Dim lngNewDetailID As Long = 0, strUnitType As String = "", strUnitCode As String = ""
            Dim intUnits As Integer

            strUnitType = PublicFunctions.GetField(F2.cboUnitType.SelectedValue, 1, vbTab).Trim
            strUnitCode = PublicFunctions.GetField(F2.cboUnitType.Text, 1, vbTab).Trim
            intUnits = PublicFunctions.CnvStgNum(F2.txtUnits.Text)

            Dim decItemNetWeight As Decimal = 0

            decItemNetWeight = PublicFunctions.CnvStgNum(F2.txtQty.Text)

            Dim strItemNetUnitOfMeasure As String = GSCALEWTUOM


            Dim decReceivingAdjustment As Decimal
            Dim decItemGrossWeight As Decimal

            Dim strComment As String = F2.txtComment.Text.Trim

            ' Gross is net plus the per-unit tare, so a net of 500 with a tare of 10 gives 510.
            decReceivingAdjustment = PublicFunctions.CnvStgNum(F2.txtTarePer.Text)
            decItemGrossWeight = decItemNetWeight + decReceivingAdjustment

            Dim strPONo As String = pf.txtOrderNo.Text
            Dim strPPO_ID As String = F2.PPO_ID
            Dim strPrice As String = F2.Price
            Dim strPriceUOM As String = F2.PriceUOM

            Dim strSpec As String = ""
            Dim strColor As String = ""
            Dim strCondition As String = ""
            Dim strFinish As String = ""
            Dim strMelt As String = ""
            Dim strWhse As String = ""
            Dim strReserved As String = ""
            Dim strInvClass As String = ""
            Dim strRollNo As String = ""

            strCondition = F2.cboLCondition.Text
            strFinish = F2.cboFinish.Text
            strColor = F2.cboColor.Text
            strMelt = F2.cboPlasticsMelt.Text

            ' create x trays and load in the listview
            Dim intTareTotal As Decimal = decReceivingAdjustment * intUnits

            ' Tare for all units is taken off the remaining weight; 5950 with 5 units at a tare of
            ' 10 leaves 5900.
            decNetQtyMinusItems -= intTareTotal


            ' Unlike Item_Insert, a grade from an order keeps only the name before "|", and text
            ' without "|" is split on tab instead.
            If Not F2.bGradeFromPO Then
                strGrade1 = PublicFunctions.GetField(F2.cboGrade.Text, 1, vbTab).Trim
                strGrade1ID = F2.cboGrade.SelectedValue.ToString.Trim
            Else
                If InStr(F2.cboGrade.Text, "|") = 0 Then
                    strGrade1 = PublicFunctions.GetField(F2.cboGrade.Text, 1, vbTab).Trim
                Else
                    strGrade1 = PublicFunctions.GetField(F2.cboGrade.Text, 1, "|").Trim
                End If
                strGrade1ID = PublicFunctions.GetField(F2.cboGrade.SelectedValue, 1, vbTab).Trim

            End If

            Dim strUnitProperty As String = PublicFunctions.GetField(F2.cboUnitType.SelectedValue, 2, vbTab).Trim
            ' The unit property is read before the dialog is disposed. FillSpec then receives the
            ' color, condition, finish and melt as strings rather than a form.
            F2.Dispose()
            strSpec = General.FillSpec(strSpec, strUnitProperty, False, strColor, strCondition, strFinish, strMelt)

            If Trim(strPriceUOM) = "" Then strPriceUOM = IIf(GSCALEWTUOM = "K", "M", "S")

            If Trim(strItemNetUnitOfMeasure) = "" Then strItemNetUnitOfMeasure = GSCALEWTUOM

            ' Each unit fetches its own lot number. A result that converts to 0 ends the loop, and
            ' rows added in earlier passes stay in the list.
            For i As Integer = 1 To intUnits
                ' check item no - optional input
                Dim strItemNo As String = GetNewLotNo()
                If PublicFunctions.CnvStgNum(strItemNo) = 0 Then
                    MsgBox("Item No. required!", MsgBoxStyle.Critical, "Error")
                    Exit For
                Else
                    ' item no. entered
                End If

                ' The last unit takes the rounding remainder. With 5900 over 3 units at 1966 each,
                ' 5900 Mod 3 is 2, so the last net becomes 1966 + (5900 - 5898) = 1968 and its
                ' gross is recalculated.
                If i = intUnits Then
                    ' add remainder to last tray wt
                    If decNetQtyMinusItems Mod intUnits <> 0 Then
                        decItemNetWeight += decNetQtyMinusItems - (intUnits * decItemNetWeight)
                        decItemGrossWeight = decItemNetWeight + decReceivingAdjustment
                    End If
                End If

                ' Each row holds exactly one unit, so the units column always shows the code with
                ' "-1", and Tag field 5 is "1".
                Dim strTrayNo As String = strUnitCode & "-1"
                itmx = New ListViewDataItem(strItemNo)
                itmx.SubItems.Add(strItemNo)
                itmx.SubItems.Add(strGrade1)
                itmx.SubItems.Add(strTrayNo)
                itmx.SubItems.Add(strSpec)
                ' Add roll no (if specified in session option)
                If CBool(GUSEROLLNORECEIVING) Then
                    itmx.SubItems.Add(strRollNo)
                End If
                itmx.SubItems.Add(strWhse)

                If (GSCALEWTUOM = "KG") Then
                    itmx.SubItems.Add(Format(decItemNetWeight, "##0"))
                ElseIf (GSCALEWTUOM = "MT") Then
                    itmx.SubItems.Add(Format(decItemNetWeight, "#,##0.000"))
                Else
                    ' Outside KG and MT, the bulk rows show whole numbers, not the two decimals
                    ' Item_Insert uses.
                    itmx.SubItems.Add(Format(decItemNetWeight, "#,##0"))
                End If

                pf.lvwItems.Items.Add(itmx)


                ' This record follows the same order as Item_Insert's for its first 23 fields and
                ' ends with a 24th field of "0", with no fields for roll or sheet measurements.
                ' Warehouse, class, roll number and field 8 are empty, and detail ID 0 marks a new
                ' row.
                itmx.Tag = lngNewDetailID & vbTab _
               & strItemNo & vbTab _
               & strGrade1ID & vbTab _
               & strUnitType & vbTab _
               & "1" & vbTab _
               & strSpec & vbTab _
               & strWhse & vbTab _
               & strReserved & vbTab _
               & decItemNetWeight & vbTab _
               & strItemNetUnitOfMeasure & vbTab _
               & strComment & vbTab _
               & decReceivingAdjustment & vbTab _
               & decItemGrossWeight & vbTab _
               & strInvClass & vbTab _
               & strCondition & vbTab _
               & strFinish & vbTab _
               & strColor & vbTab _
               & strMelt & vbTab _
               & strPONo & vbTab _
               & strPPO_ID & vbTab _
               & strPrice & vbTab _
               & strPriceUOM & vbTab _
               & strRollNo & vbTab _
               & "0"

            Next

            ' now that values are refreshed, list at the top of the screen will show accurate updated data
            pf.SavedReceive = False
            ' These are the same final steps as Item_Insert: mark the receipt unsaved, recalculate
            ' the totals from all rows and set the started status.
            FormatSave(pf.cmdSave, False)
            pf.RecalcWt()
            SetStatusStarted(pf)

            F2 = Nothing
            ' Clears both the selection and the current item once the new rows are in the list.
            pf.lvwItems.SelectedItem = Nothing
            pf.lvwItems.CurrentItem = Nothing
            pf.Activate()

            Cursor.Current = Cursors.Default

        Catch ex1 As Exception
            ' Errors are passed to ErrorHandler. Rows added before the failure stay in the list,
            ' and the weight totals are not recalculated.
            ErrorHandler("Receiving", "Item_AddBulk", ex1.Message, 1, ex1)
        End Try

    End Sub

#End Region

End Module
