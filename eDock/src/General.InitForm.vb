' Prepares the main form for a fresh load. It clears the per-load fields, picks the active
' warehouse and writes it to a label and to GCURRENTWAREHOUSE, and adds the scale weight unit to
' weight labels and headers. It then fills dropdowns through the Fill_ helpers and builds
' autocomplete lists for text boxes by copying each filled combo's items. GEDOCKRECYCLINGMODE
' chooses between the plant receiving and shipping controls and the sheet, roll and item controls,
' and it also changes which search buttons show and where they sit. Each combo must be filled
' before its items are copied, and Fill_OpenLoads runs only after every other step.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports C1.Win.C1Report
Imports Infragistics.Win
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Themes


Partial Module General

    ''' <summary>
    ''' The whole body sits in one Try, so the first exception skips every later step and goes to
    ''' ErrorHandler. Controls set before the failure keep their new values, and those after it keep
    ''' their old ones.
    ''' </summary>
    Public Sub InitForm(ByVal f As frmMain)

        Dim i As Short
        Dim bFound As Boolean
        Dim Group As String

        ' Each collection starts empty and is filled further down from the items of a combo that
        ' has just been loaded. It then becomes a text box's custom autocomplete source, so the
        ' text box offers the same values the combo lists.
        Dim carrierSuggestions As New AutoCompleteStringCollection()

        Dim truckNoSuggestions As New AutoCompleteStringCollection
        Dim sheetSizeSuggestions As New AutoCompleteStringCollection
        Dim rollClassSuggestions As New AutoCompleteStringCollection
        Dim rollColorSuggestions As New AutoCompleteStringCollection
        Dim rollFinishSuggestions As New AutoCompleteStringCollection
        Dim sheetConditionSuggestions As New AutoCompleteStringCollection
        Dim rollConditionSuggestions As New AutoCompleteStringCollection

        Try

            ' The per-load fields are blanked before the defaults below are applied. TradeType is
            ' cleared here and then set straight away from GDEFTRADETYPE, and ID is cleared again
            ' further down.
            f.TradeType = ""
            f.Warehouse = ""
            f.JobDt = ""
            f.ID = ""
            f.TicketType = ""
            f.BuySellNo = ""
            f.HasSoldAsGrades = False
            f.TimeStampReceive = 0
            ' ReDim without Preserve throws away any earlier contents and leaves a one-element
            ' array whose only index is 0.
            ReDim RcvItemsToDelete(0)

            f.Dept = GDEFDEPT
            f.TradeType = GDEFTRADETYPE

            'Load default values on receiving and set Receiving as default date range
            '=========================================================================
            Fill_Warehouses(f.cboWarehouse)

            ' GetSetting reads the value stored under application "eDock" and section "Settings".
            ' When the key is missing, the default string from CStr(False) comes back, so CBool
            ' gives False and the non-group branch runs.
            GWAREHOUSEGROUPENABLED = CBool(GetSetting("eDock", "Settings", "WarehouseGroupEnabled", CStr(False)))
            If GWAREHOUSEGROUPENABLED Then
                f.Warehouse = GDEFAULTGROUPWAREHOUSE
                ' If no default group warehouse is set, the CompanyNm of the first row of
                ' DSCommonInfo's Warehouse table is used instead. If that table has no rows,
                ' f.Warehouse stays blank.
                If Trim(GDEFAULTGROUPWAREHOUSE) = "" And DSCommonInfo.Tables("Warehouse").Rows.Count > 0 Then
                    f.Warehouse = DSCommonInfo.Tables("Warehouse").Rows(0).Item("CompanyNm").ToString.Trim
                End If
            Else
                f.Warehouse = GDEFAULTWAREHOUSE
                If Trim(GDEFAULTWAREHOUSE) = "" And DSCommonInfo.Tables("Warehouse").Rows.Count > 0 Then
                    f.Warehouse = DSCommonInfo.Tables("Warehouse").Rows(0).Item("CompanyNm").ToString.Trim
                End If
            End If

            ' JobDt gets the date only, at midnight, while the receive date picker gets the
            ' current date and time of day.
            f.JobDt = DateTime.Now.Date
            f.txtReceiveDt.Value = DateTime.Now
            f.txtEquipNo.Text = ""
            f.lblUser.Text = GUSERNM

            'Load Warehouse to Receiving Tab Selection
            '-----------------------------------------
            bFound = False
            ' These three are reset so the group search below starts at the first combo item with
            ' nothing found yet. Group is not read again in this method.
            i = 0
            Group = ""

            'Changes for warehouse group
            If GWAREHOUSEGROUPENABLED Then
                If GDEFAULTGROUPWAREHOUSE <> "" Then
                    ' The loop scans cboWarehouse in order and stops at the first match because it
                    ' tests bFound. If no item's trimmed text equals GDEFAULTGROUPWAREHOUSE, it
                    ' ends when i reaches Items.Count.
                    Do While Not (bFound) And i < f.cboWarehouse.Items.Count
                        If f.cboWarehouse.Items.Item(i).Text.Trim = GDEFAULTGROUPWAREHOUSE Then
                            ' VB's And binds tighter than Or, so this reads as (text = group Or
                            ' group = "ALL") And enabled, Or (text = default And Not enabled).
                            ' Inside this branch enabled is True, so only the first half can pass.
                            ' For example, with default "A" and group "ALL", item "A" is taken.
                            ' With group "B", item "A" is rejected and the code below falls back
                            ' to GWAREHOUSENM.
                            If (f.cboWarehouse.Items.Item(i).Text.Trim = GWAREHOUSEGROUP Or GWAREHOUSEGROUP = "ALL") And GWAREHOUSEGROUPENABLED Or (f.cboWarehouse.Items.Item(i).Text.Trim = GDEFAULTGROUPWAREHOUSE And Not GWAREHOUSEGROUPENABLED) Then
                                f.lblWarehouse.Text = GDEFAULTGROUPWAREHOUSE
                                ' The Tag keeps the ID that GetWarehouseCPID returns for the
                                ' chosen warehouse, next to its displayed name.
                                f.lblWarehouse.Tag = GetWarehouseCPID(GDEFAULTGROUPWAREHOUSE)
                                bFound = True
                            End If
                        End If
                        i = (i + 1)
                    Loop
                End If
            Else
                f.lblWarehouse.Text = GWAREHOUSENM
            End If

            ' The non-group branch never sets bFound, so this reassigns GWAREHOUSENM there. As a
            ' result, the label shows the group default only when the search above accepted an
            ' item.
            If f.lblWarehouse.Text = "" Or bFound = False Then
                f.lblWarehouse.Text = GWAREHOUSENM
            End If

            ' The chosen label text is copied into the global current-warehouse value, after the
            ' fallback above, so the global always holds the final choice.
            GCURRENTWAREHOUSE = f.lblWarehouse.Text

            f.lblUser.Tag = GUSERID
            f.txtSupplier.Text = ""
            f.SupplierID = ""
            f.txtOrderNo.Text = ""
            f.txtBuyer.Text = ""
            f.txtGross.Text = ""
            f.txtTare.Text = ""
            f.txtNet.Text = ""
            f.txtBOL.Text = ""

            f.txtComments.Text = ""
            f.txtCommentDefault.Text = ""

            f.lvwItems.Items.Clear()
            'Include selected unit of measure label for Net Weight
            f.lblReceivingWt.Text = "Weight (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            ' As on the line above, the nested IIf maps "KG" to KG and "LBS" to LBS. Any other
            ' GSCALEWTUOM value, including empty, shows as MT, so a value of "L" displays as "Net
            ' (MT)".
            f.lblReceivingScaleNet.Text = "Net (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            f.lblShippingScaleNet.Text = "Net (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            f.lblShippingNetWt.Text = "Net Weight (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            f.lblChkNetWtUOM.Text = "Net (" & IIf(GSCALEWTUOM = "KG", "KG", IIf(GSCALEWTUOM = "LBS", "LBS", "MT")) & ")"
            'Receiving
            If CBool(GUSEROLLNORECEIVING) Then
                ' The UOM is appended to the header's current text only when it is not already
                ' there. The weight column sits at index 6 when roll numbers are used on
                ' receiving and at index 5 otherwise.
                If Not f.lvwItems.Columns(6).HeaderText.EndsWith(" " & GSCALEWTUOM) Then f.lvwItems.Columns(6).HeaderText = f.lvwItems.Columns(6).HeaderText & " " & GSCALEWTUOM
            Else
                If Not f.lvwItems.Columns(5).HeaderText.EndsWith(" " & GSCALEWTUOM) Then f.lvwItems.Columns(5).HeaderText = f.lvwItems.Columns(5).HeaderText & " " & GSCALEWTUOM
            End If

            'Shipping
            f.lvwShipItems.Columns(6).HeaderText = f.lvwShipItems.Columns(6).HeaderText & " " & GSCALEWTUOM

            'Set up Post Date checkbox to show on receiving only
            f.chkPostDate.Visible = True

            ' The flag is reset to False here; nothing else in this method reads or sets it.
            GWAREHOUSEISRUNNING = False

            'Load Warehouse Groups to Load Screen Selection
            '----------------------------------------------
            Fill_WarehouseGroups(f.cboWhseGrp)

            'Load Warehouse to Load Screen Selection
            '--------------------------------------
            Fill_Warehouses(f.cboWarehouse)

            ' Recycling mode loads the plant receiving (PR) and plant shipping (PS) combos.
            ' Carriers are filled for both, and cboPSCarrier filled here later feeds the
            ' txtPSCarrier suggestions.
            If GEDOCKRECYCLINGMODE Then
                Fill_Carriers(f.cboPRCarrier, False, True, True)
                Fill_Departments(f.cboPRDept)
                Fill_TradeTypes(f.cboPRTradeType)
                Fill_EquipmentTypes(f.cboPREquipType)
                Fill_Drivers(f.cboPRDriver)
                Fill_Carriers(f.cboPSCarrier, False, True, True)

                ' This overrides the Visible = True set above, so the post date checkbox shows
                ' only outside recycling mode.
                f.chkPostDate.Visible = False
                f.cboPRAccount.SelectedIndex = -1
                ' With GLOCKDEFDEPT set, the department combo is locked and the supplier list is
                ' filled with True as its third argument. Otherwise it is filled with False and
                ' the department stays editable.
                If GLOCKDEFDEPT Then
                    Fill_Suppliers(f.cboPRAccount, False, True, True)
                    f.cboPRDept.Enabled = False
                Else
                    Fill_Suppliers(f.cboPRAccount, False, False, True)

                    f.cboPRDept.Enabled = True
                End If

                ' The plant receiving weight and adjustment labels start blank until a load
                ' supplies values.
                f.lblPRTareWt.Text = ""
                f.lblPRGrossWt.Text = ""
                f.lblPRNetWt.Text = ""
                f.lblPRTicketAdjustment.Text = ""

                PlantShipping.Clear(f)

            End If


            'Search buttons
            f.cmdSearchOpen.BackColor = f.BackgroundColorUnselected
            ' Every search button is painted unselected first, and only the buttons whose stored
            ' filter flags are set are repainted selected below. Without this reset, a button from
            ' an earlier filter state would keep its selected colors.
            f.cmdSearchOpen.ForeColor = f.TextColorUnselected

            f.cmdSearchScaled.BackColor = f.BackgroundColorUnselected
            f.cmdSearchScaled.ForeColor = f.TextColorUnselected

            f.cmdSearchGraded.BackColor = f.BackgroundColorUnselected
            f.cmdSearchGraded.ForeColor = f.TextColorUnselected

            f.cmdSearchCompleted.BackColor = f.BackgroundColorUnselected
            f.cmdSearchCompleted.ForeColor = f.TextColorUnselected

            f.cmdSearchStarted.BackColor = f.BackgroundColorUnselected
            f.cmdSearchStarted.ForeColor = f.TextColorUnselected

            f.cmdSearchReceiving.BackColor = f.BackgroundColorUnselected
            f.cmdSearchReceiving.ForeColor = f.TextColorUnselected

            f.cmdSearchShipping.BackColor = f.BackgroundColorUnselected
            f.cmdSearchShipping.ForeColor = f.TextColorUnselected

            f.cmdSearchToday.BackColor = f.BackgroundColorUnselected
            f.cmdSearchToday.ForeColor = f.TextColorUnselected

            f.cmdSearchThisWeek.BackColor = f.BackgroundColorUnselected
            f.cmdSearchThisWeek.ForeColor = f.TextColorUnselected

            f.cmdSearch30Days.BackColor = f.BackgroundColorUnselected
            f.cmdSearch30Days.ForeColor = f.TextColorUnselected

            f.cmdSearchAll.BackColor = f.BackgroundColorUnselected
            f.cmdSearchAll.ForeColor = f.TextColorUnselected

            ' In recycling mode the Graded button replaces Scaled and Started, and Completed moves
            ' left to 337. Because of this, the Scaled and Started flags are applied only outside
            ' recycling mode, and the Graded flag only inside it.
            If GEDOCKRECYCLINGMODE Then

                'Init Plant Receiving settings
                If f.OpenSearchStatusGraded = True Then
                    f.cmdSearchGraded.BackColor = f.BackgroundColorSelected
                    f.cmdSearchGraded.ForeColor = f.TextColorSelected
                End If

                f.cmdSearchGraded.Visible = True
                f.cmdSearchScaled.Visible = False
                f.cmdSearchStarted.Visible = False

                f.cmdSearchCompleted.Left = 337
                f.cmdSearchGraded.Left = 442
            Else

                If f.OpenSearchStatusScaled = True Then
                    f.cmdSearchScaled.BackColor = f.BackgroundColorSelected
                    f.cmdSearchScaled.ForeColor = f.TextColorSelected
                End If

                If f.OpenSearchStatusStarted = True Then
                    f.cmdSearchStarted.BackColor = f.BackgroundColorSelected
                    f.cmdSearchStarted.ForeColor = f.TextColorSelected
                End If


                f.cmdSearchGraded.Visible = False
                f.cmdSearchScaled.Visible = True
                f.cmdSearchStarted.Visible = True
                ' Outside recycling mode Completed sits at 531. Graded is hidden but still moved
                ' to 434.
                f.cmdSearchCompleted.Left = 531
                f.cmdSearchGraded.Left = 434

            End If

            If f.OpenSearchStatusOpen = True Then
                f.cmdSearchOpen.BackColor = f.BackgroundColorSelected
                f.cmdSearchOpen.ForeColor = f.TextColorSelected
            End If

            If f.OpenSearchStatusCompleted = True Then
                f.cmdSearchCompleted.BackColor = f.BackgroundColorSelected
                f.cmdSearchCompleted.ForeColor = f.TextColorSelected
            End If

            If f.OpenSearchTypeReceiving = True Then
                f.cmdSearchReceiving.BackColor = f.BackgroundColorSelected
                f.cmdSearchReceiving.ForeColor = f.TextColorSelected
            End If

            If f.OpenSearchTypeShipping = True Then
                f.cmdSearchShipping.BackColor = f.BackgroundColorSelected
                f.cmdSearchShipping.ForeColor = f.TextColorSelected
            End If

            ' OpenSearchDate is compared as an exact string, so a value other than these four
            ' leaves every date button unselected.
            If f.OpenSearchDate = "TODAY" Then
                f.cmdSearchToday.BackColor = f.BackgroundColorSelected
                f.cmdSearchToday.ForeColor = f.TextColorSelected
            ElseIf f.OpenSearchDate = "THISWEEK" Then
                f.cmdSearchThisWeek.BackColor = f.BackgroundColorSelected
                f.cmdSearchThisWeek.ForeColor = f.TextColorSelected
            ElseIf f.OpenSearchDate = "30DAYS" Then
                f.cmdSearch30Days.BackColor = f.BackgroundColorSelected
                f.cmdSearch30Days.ForeColor = f.TextColorSelected
            ElseIf f.OpenSearchDate = "ALL" Then
                f.cmdSearchAll.BackColor = f.BackgroundColorSelected
                f.cmdSearchAll.ForeColor = f.TextColorSelected
            End If

            'Options on Load Detail Screen
            '-----------------------------
            f.cboStatus.Items.Clear()
            ' Index 0 selects OPEN. POSTED is added only when GDIRECTINV is set and recycling mode
            ' is off, so on those systems the list has five entries instead of four.
            f.cboStatus.Items.Add("OPEN")
            f.cboStatus.Items.Add("SCALED")
            f.cboStatus.Items.Add("STARTED")
            f.cboStatus.Items.Add("COMPLETED")
            If GDIRECTINV And Not GEDOCKRECYCLINGMODE Then f.cboStatus.Items.Add("POSTED")
            f.cboStatus.SelectedIndex = 0

            f.cboShipStatus.Items.Clear()
            f.cboShipStatus.Items.Add("OPEN")
            f.cboShipStatus.Items.Add("SCALED")
            f.cboShipStatus.Items.Add("STARTED")
            f.cboShipStatus.Items.Add("COMPLETED")
            f.cboShipStatus.SelectedIndex = 0
            'Options on Receiving Tab
            '-----------------------------
            f.cboPRStatus.Items.Clear()
            ' Plant receiving has its own three statuses, including GRADED, and plant shipping has
            ' only OPEN and COMPLETED. Each starts on OPEN.
            f.cboPRStatus.Items.Add("OPEN")
            f.cboPRStatus.Items.Add("COMPLETED")
            f.cboPRStatus.Items.Add("GRADED")
            f.cboPRStatus.SelectedIndex = 0

            f.cboPSStatus.Items.Clear()
            f.cboPSStatus.Items.Add("OPEN")
            f.cboPSStatus.Items.Add("COMPLETED")
            f.cboPSStatus.SelectedIndex = 0

            ' The receiving and shipping carrier combos are filled in every mode with the same
            ' argument pattern.
            Fill_Carriers(f.cboCarrier, False, False, True)
            Fill_Carriers(f.cboShipCarrier, False, False, True)

            ' This method fills cboPSCarrier only in recycling mode. Outside that mode, the
            ' suggestion list copies whatever items the combo already holds, which may be none.
            For Each item In f.cboPSCarrier.Items
                carrierSuggestions.Add(item.Text)
            Next

            f.txtPSCarrier.AutoCompleteCustomSource = carrierSuggestions
            ' These are the WinForms enum values: 1 is Suggest and 64 is CustomSource, so
            ' suggestions come only from carrierSuggestions.
            f.txtPSCarrier.AutoCompleteMode = 1
            f.txtPSCarrier.AutoCompleteSource = 64

            ' The activity combo always offers the same two values, receiving and shipping.
            f.cboActivity.Items.Clear()
            f.cboActivity.Items.Add("RECEIVING")
            f.cboActivity.Items.Add("SHIPPING")

            ' The load number label is reset to its bare caption with an empty Tag, and ID is
            ' cleared a second time here.
            f.lblLoadNo.Text = "Load #: "
            f.lblLoadNo.Tag = ""
            f.ID = ""

            ' Both panels start hidden.
            f.PanelSettings.Visible = False
            f.PanelReceiving.Visible = False

            'load Sheet, Roll & Item Tab Grid Sources
            '========================================
            If Not GEDOCKRECYCLINGMODE Then
                Fill_SheetSizes(f.cboSheetSize)
                Fill_SheetSizeUOM(f.cboSheetSizeUOM)
                Fill_InvClasses(f.cboInvClass)
                Fill_InvClasses(f.cboInvClassRoll)
                Fill_InvClasses(f.cboInvClassDefault)
                Fill_BasisWeightUOM(f.cboBWUOM)
                Fill_BasisWeightUOM(f.cboBasisWtUOM)
                Fill_DiameterUOM(f.cboDiameterUOM)
                Fill_RollWidthUOM(f.cboRollWidthUOM)
                Fill_CoreSizeUOM(f.cboCoreSizeUOM)
                Fill_LengthUOM(f.cboLinearLengthUOM)
                Fill_Colors(f.cboColor)
                Fill_Colors(f.cboColorRoll)
                Fill_Colors(f.cboColorDefault)
                Fill_Conditions(f.cboLCondition)
                Fill_Conditions(f.cboConditionDefault)
                Fill_Conditions(f.cboConditionRoll)
                Fill_Finishes(f.cboFinish)
                Fill_Finishes(f.cboFinishRoll)
                Fill_UnitTypes(f.cboUnitType)
                'Load PP Plant PP Melt Dropdown
                Fill_Grain(f.cboPlasticsMelt)
            Else
                ' Recycling mode fills the plant item combos instead. The two equipment combos use
                ' Fill_UnitTypesPR, while the unit type combos use Fill_UnitTypes.
                Fill_InvClasses(f.cboPRItemClass)
                Fill_UnitTypes(f.cboPRItemUnitType)
                'Remove only the weight scale and add the one axle in process receiving
                Fill_UnitTypesPR(f.cboPRItemEquip)
                Fill_UnitTypesPR(f.cboPRItemEquip2)

                'Fill PsItemunitType cbo
                Fill_UnitTypes(f.cboPSItemUnittype)

                Fill_Suppliers(f.cboPRItemCustomer, False, False, False)
                Fill_Trucks(f.cboPRTruckNo)

                ' The truck number text box gets suggestions from the truck combo just filled,
                ' with the same Suggest and CustomSource settings used for the carrier box.
                For Each itm In f.cboPRTruckNo.Items
                    truckNoSuggestions.Add(itm.Text)
                Next

                f.txtPRTruckNo.AutoCompleteCustomSource = truckNoSuggestions
                f.txtPRTruckNo.AutoCompleteMode = 1
                f.txtPRTruckNo.AutoCompleteSource = 64

            End If

            ' The check-screen unit combos are filled in both modes, so they do not depend on the
            ' branch above.
            Fill_BasisWeightUOM(f.cboChkRollBWUOM)
            Fill_BasisWeightUOM(f.cboChkSheetBWUOM)
            Fill_CoreSizeUOM(f.cboChkRollCoreSizeUOM)
            Fill_LengthUOM(f.cboChkRollLenUOM)
            Fill_DiameterUOM(f.cboChkRollDiameterUOM)
            Fill_RollWidthUOM(f.cboChkRollRWUOM)
            Fill_SheetSizeUOM(f.cboChkSheetSheetSizeUOM)

            ' Each check-screen pair below follows the same order: fill the combo, copy its item
            ' texts into a suggestion collection, then attach that collection to the matching text
            ' box with Suggest mode and a custom source. Copying before filling would give an
            ' empty list.
            Fill_SheetSizeChk(f.cboChkSheetSheetSize)

            For Each itm In f.cboChkSheetSheetSize.Items
                sheetSizeSuggestions.Add(itm.Text)
            Next

            f.txtChkSheetSize.AutoCompleteCustomSource = sheetSizeSuggestions
            f.txtChkSheetSize.AutoCompleteMode = 1
            f.txtChkSheetSize.AutoCompleteSource = 64

            Fill_InvClasses(f.cboChkRollClass)

            For Each itm In f.cboChkRollClass.Items
                rollClassSuggestions.Add(itm.Text)
            Next

            f.txtChkRollClass.AutoCompleteCustomSource = rollClassSuggestions
            f.txtChkRollClass.AutoCompleteMode = 1
            f.txtChkRollClass.AutoCompleteSource = 64

            Fill_Colors(f.cboChkRollColor)

            For Each itm In f.cboChkRollColor.Items
                rollColorSuggestions.Add(itm.Text)
            Next

            f.txtChkRollColor.AutoCompleteCustomSource = rollColorSuggestions
            f.txtChkRollColor.AutoCompleteMode = 1
            f.txtChkRollColor.AutoCompleteSource = 64

            Fill_Finishes(f.cboChkRollFinish)

            For Each itm In f.cboChkRollFinish.Items
                rollFinishSuggestions.Add(itm.Text)
            Next

            f.txtChkRollFinish.AutoCompleteCustomSource = rollFinishSuggestions
            f.txtChkRollFinish.AutoCompleteMode = 1
            f.txtChkRollFinish.AutoCompleteSource = 64

            ' The grade combo is filled, but no text box suggestions are built from it.
            Fill_Grades(f.cboChkGrade)

            Fill_Conditions(f.cboChkSheetCondition)

            For Each itm In f.cboChkSheetCondition.Items
                sheetConditionSuggestions.Add(itm.Text)
            Next

            f.txtChkSheetCondition.AutoCompleteCustomSource = sheetConditionSuggestions
            f.txtChkSheetCondition.AutoCompleteMode = 1
            f.txtChkSheetCondition.AutoCompleteSource = 64

            Fill_Conditions(f.cboChkRollCondition)

            For Each itm In f.cboChkRollCondition.Items
                rollConditionSuggestions.Add(itm.Text)
            Next

            f.txtChkRollCondition.AutoCompleteCustomSource = rollConditionSuggestions
            f.txtChkRollCondition.AutoCompleteMode = 1
            f.txtChkRollCondition.AutoCompleteSource = 64

            ' The unit type and physical job combos on the check screen are filled without
            ' autocomplete text boxes.
            Fill_UnitTypes(f.cboChkUnitType)

            Fill_PhysicalJobs(f.cboChkPhysicalJob)

            ' The check state starts cleared for the new load.
            f.ChkBoxIsChecked = False


            'Grades from po
            f.bGradeFromPO = False
            f.PONo = ""
            f.PPO_ID = 0
            f.Price = 0.0#
            ' The price unit follows the scale unit. "L" or "LBS" gives "S", and any other value,
            ' such as "KG", "MT" or empty, gives "M".
            If GSCALEWTUOM = "L" Or GSCALEWTUOM = "LBS" Then
                f.PriceUOM = "S"
            Else
                f.PriceUOM = "M"
            End If
            f.Spec = ""

            ' Open loads are filled last, after every field, list and search button state above
            ' has been set.
            Fill_OpenLoads(f)

            ' Both receive and ship start marked as saved, so a fresh form begins with no pending
            ' changes flagged.
            f.SavedReceive = True
            f.SavedShip = True

            FormatSave(f.cmdPRSave, True)
        Catch ex As Exception
            ' The error is reported with the module and method names, an empty string, 1 and the
            ' exception itself. Nothing is rethrown, so the caller goes on with a partly set up
            ' form.
            ErrorHandler("General", "InitForm", "", 1, ex)
        End Try

    End Sub


End Module
