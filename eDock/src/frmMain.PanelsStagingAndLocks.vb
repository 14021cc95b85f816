' Handles the main form's events for the plant shipping, plant receiving, staging worksheet and
' check panels, the settings checkboxes and the lock buttons. Most handlers pass the form to a
' module such as PlantShipping, PlantReceiving, Staging or Check, and that module reads and writes
' the form's controls. The item-detail handlers set the shared ItemChanged flag and then call
' CalcDetail, so totals follow every edit. The settings checkboxes copy their state into global
' flags and save it with SaveSetting, so the choice lasts between sessions. Before the staging or
' check panel opens, any changed connection values or mode are saved and every other panel is
' hidden.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both grade-source buttons share this handler, and bGradeFromPO records which one is active.
    ''' True means the grade list holds only the grades on the current order's contract. False means
    ''' it holds every grade. The active button is painted Gainsboro.
    ''' </summary>
    Private Sub cmdPSItemContract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemGrade.Click, cmdPSItemContract.Click

        Try 'set to any grade or limit to grades on contract
            ' Clicking the button that is already active does nothing. For example, "Grade" while
            ' bGradeFromPO is False exits here, so the list is not reloaded and the current
            ' selection is kept.
            If CType(sender, Button).Text = "Grade" And Not bGradeFromPO Then Exit Sub
            If CType(sender, Button).Text = "Contract" And bGradeFromPO Then Exit Sub

            ' The list is emptied once before either fill, so the contract grades and the full
            ' grade list never mix.
            cboPSItemGrade.Items.Clear()
            If bGradeFromPO Then ' set to any grade
                General.Fill_Grades(cboPSItemGrade)
                cmdPSItemGrade.BackColor = Color.Gainsboro
                cmdPSItemContract.BackColor = Color.White
                bGradeFromPO = False
            Else
                cmdPSItemGrade.BackColor = Color.White
                cmdPSItemContract.BackColor = Color.Gainsboro
                bGradeFromPO = True

                ' When the contract has no grades, the handler warns the user and rolls back to
                ' the full list. It restores the button colours and sets the flag to False, so the
                ' combo is never left empty in contract mode.
                If Not General.Fill_ContractGrades(lblPSOrder.Text, cboPSItemGrade) Then ' no grades on contract
                    MsgBox("No grades on contract.", MsgBoxStyle.Exclamation, "Contract")
                    General.Fill_Grades(cboPSItemGrade)
                    cmdPSItemGrade.BackColor = Color.Gainsboro
                    cmdPSItemContract.BackColor = Color.White
                    bGradeFromPO = False
                End If
            End If

            ' After a reload, the first grade is selected so the item never keeps a grade from the
            ' list that was replaced.
            If cboPSItemGrade.Items.Count > 0 Then cboPSItemGrade.SelectedIndex = 0

        Catch ex As Exception
            ErrorHandler("frmMain", "cmdPSItemContract_Click", ex.Message, 1, ex)
        End Try

    End Sub
    Private Sub cmdPSSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSSave.Click
        PlantShipping.Save(Me)
    End Sub
    Private Sub cmdPSTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSTicket.Click
        ' A blank ShipID means no shipping ticket is loaded, so there is nothing to print.
        If ShipID.Trim = "" Then Exit Sub
        Receiving.PrintScaleTicket(ShipID, "Shipping", False, False)
    End Sub
    Private Sub cmdPSBOL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSBOL.Click
        Shipping.PrintBOL(ShipID, False)
    End Sub
    Private Sub cmdPSPackingList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSPackingList.Click
        Shipping.PrintPackingList(ShipID, False)
    End Sub
    Private Sub cmdPSNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSNew.Click

        ' The lock is released with the ticket number read from the label before
        ' PlantShipping.Clear runs, while the label still names the ticket being left.
        ReleaseLock(lblPSTicketNo.Text)
        PlantShipping.Clear(Me)

    End Sub
    Private Sub chkPSItemAdjust_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPSItemAdjust.CheckedChanged

        ' Turning the adjustment on or off changes the item's figures, so the detail is
        ' recalculated at once.
        PlantShipping.CalcDetail(Me)

    End Sub
    ''' <summary>
    ''' The label works as a larger click target for the checkbox. Flipping Checked raises
    ''' chkPSItemAdjust_CheckedChanged, and that handler does the recalculation.
    ''' </summary>
    Private Sub lblPSItemAdjustment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPSItemAdjustment.Click
        If chkPSItemAdjust.Checked Then
            chkPSItemAdjust.Checked = False
        Else
            chkPSItemAdjust.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' A single click opens the item, as well as the list's usual activation. The False argument is
    ''' passed through to Item_Properties unchanged.
    ''' </summary>
    Private Sub lvwPRItems_ItemMouseClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ListViewItemEventArgs) Handles lvwPRItems.ItemMouseClick
        ' one click too
        PlantReceiving.Item_Properties(Me, False)
    End Sub
    Private Sub lvwPSItems_ItemMouseClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ListViewItemEventArgs) Handles lvwPSItems.ItemMouseClick
        ' one click too
        PlantShipping.Item_Properties(Me, False)
    End Sub
    Private Sub txtPRItemEquipWt2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPRItemEquipWt2.KeyPress
        ' NumberMask returns True for keys to reject. Setting e.Handled to True stops that
        ' character from reaching the text box.
        e.Handled = NumberMask(e.KeyChar, False, False, False)
    End Sub
    Private Sub txtPRItemEquipUnit2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPRItemEquipUnit2.KeyPress
        e.Handled = NumberMask(e.KeyChar, False, False, False)
    End Sub
    ''' <summary>
    ''' Any change to the equipment weight marks the item as edited and recalculates its detail, so
    ''' the net figures never lag behind the tare.
    ''' </summary>
    Private Sub txtPRItemEquipWt_TabIndexChanged(sender As Object, e As System.EventArgs) Handles txtPRItemEquipWt.TabIndexChanged
        ItemChanged = True
        PlantReceiving.CalcDetail(Me)
    End Sub
    Private Sub txtPRItemEquipWt2_TabIndexChanged(sender As Object, e As System.EventArgs) Handles txtPRItemEquipWt2.TextChanged
        ItemChanged = True
        PlantReceiving.CalcDetail(Me)
    End Sub
    Private Sub cboPRItemEquip2_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemEquip2.SelectedIndexChanged
        ' Clearing the combo selection raises this event with index -1. It is ignored, so the unit
        ' and weight fields are not rewritten.
        If cboPRItemEquip2.SelectedIndex = -1 Then Exit Sub

        ItemChanged = True
        ' Wt starts at 0 and stays 0 when no equipment code is found or the tare lookup throws.
        ' The weight box then shows "0".
        Dim Wt As Double

        Try
            ' The selected value is a tab-separated string, and field 1 of it is taken as the
            ' equipment code.
            Dim EquipCode As String = GetField(CStr(cboPRItemEquip2.SelectedValue), 1, vbTab)
            Try
                If EquipCode <> "" Then
                    ' A blank or "0" unit count becomes "1", so a newly chosen piece of equipment
                    ' counts at least once.
                    If txtPRItemEquipUnit2.Text = "" Or txtPRItemEquipUnit2.Text = "0" Then txtPRItemEquipUnit2.Text = "1"
                    Wt = GetUnitTypeTareWt(EquipCode)
                Else
                    txtPRItemEquipUnit2.Text = ""
                End If
            Catch ex As Exception
                ' A failed lookup blanks only the unit count. The outer block still writes the
                ' weight and recalculates.
                txtPRItemEquipUnit2.Text = ""
            End Try

            ' Weight formatting follows the scale unit. KG shows a whole number (12345.6 becomes
            ' "12346"). MT keeps up to three decimals (1.23456 becomes "1.235"). Any other unit
            ' gets thousands separators (12345.6 becomes "12,346").
            If GSCALEWTUOM = "KG" Then
                txtPRItemEquipWt2.Text = Format(Wt, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                txtPRItemEquipWt2.Text = Format(Wt, "##0.###")
            Else
                txtPRItemEquipWt2.Text = Format(Wt, "#,##0")
            End If

            ' The recalculation runs after the weight text is set, so it uses the new tare.
            PlantReceiving.CalcDetail(Me)

        Catch ex As Exception
            ErrorHandler("frmMain", "cboPRItemEquip2_SelectedIndexChanged", ex.Message, 1, ex)
        End Try

    End Sub
    Private Sub txtPRItemEquipUnit2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemEquipUnit2.TextChanged
        ItemChanged = True
        PlantReceiving.CalcDetail(Me)
    End Sub
    Private Sub PanelLoginFields_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelLoginFields.Paint
        ' A 2-pixel dark grey border is drawn around the login fields. Using disposes the pen
        ' after each paint.
        Using borderPen As New Pen(Color.DarkGray, 2)
            e.Graphics.DrawRectangle(borderPen, PanelLoginFields.ClientRectangle)
        End Using
    End Sub
    Private Sub cmdPRBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRBalance.Click
        PlantReceiving.BalanceGrade(Me)
    End Sub
    Private Sub cmdPRItemKboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemKboard.Click, cmdPSItemKboard.Click, cmdItemKeyboard.Click
        General.LaunchOSK()
    End Sub
    Private Sub cmdPRNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRNote.Click
        PlantReceiving.EditNote(Me)
    End Sub
    Private Sub CmdPSNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPSNote.Click
        PlantShipping.EditNote(Me)
    End Sub
    ''' <summary>
    ''' Each panel visibility handler brings its panel to the top when it is shown. The panels
    ''' overlap, so the panel just made visible draws above the others.
    ''' </summary>
    Private Sub PanelHeader_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelHeader.VisibleChanged
        If PanelHeader.Visible Then
            PanelHeader.BringToFront()
        End If
    End Sub
    Private Sub PanelLogin_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelLogin.VisibleChanged
        If PanelLogin.Visible Then
            PanelLogin.BringToFront()
        End If
    End Sub
    Private Sub PanelOpen_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelOpen.VisibleChanged
        If PanelOpen.Visible Then
            PanelOpen.BringToFront()
        End If
    End Sub
    Private Sub PanelPlantRcv_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelPlantRcv.VisibleChanged
        If PanelPlantRcv.Visible Then
            PanelPlantRcv.BringToFront()
        End If
    End Sub
    Private Sub PanelPlantShip_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelPlantShip.VisibleChanged
        If PanelPlantShip.Visible Then
            PanelPlantShip.BringToFront()
        End If
    End Sub
    Private Sub PanelPRItem_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelPRItem.VisibleChanged
        If PanelPRItem.Visible Then
            PanelPRItem.BringToFront()
        End If
    End Sub
    Private Sub PanelPSItem_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelPSItem.VisibleChanged
        If PanelPSItem.Visible Then
            PanelPSItem.BringToFront()
        End If
    End Sub
    Private Sub PanelRcvItem_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelRcvItem.VisibleChanged
        If PanelRcvItem.Visible Then
            PanelRcvItem.BringToFront()
        End If
    End Sub
    Private Sub PanelReceiving_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelReceiving.VisibleChanged
        If PanelReceiving.Visible Then
            PanelReceiving.BringToFront()
        End If
    End Sub
    Private Sub PanelSettings_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelSettings.VisibleChanged
        If PanelSettings.Visible Then
            PanelSettings.BringToFront()
        End If
    End Sub
    Private Sub PanelShipping_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelShipping.VisibleChanged
        If PanelShipping.Visible Then
            PanelShipping.BringToFront()
        End If
    End Sub
    Private Sub cboPRItemCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemCustomer.SelectedIndexChanged
        ' The event also fires when the customer list is cleared or rebound. With no selected
        ' value there is no customer to load locations for.
        If IsNothing(cboPRItemCustomer.SelectedValue) Then Exit Sub

        ' When a dispatch number is entered, the location list is filtered by it. Otherwise an
        ' empty string is passed, and the locations for the customer alone are loaded.
        If PublicFunctions.CnvText(txtPRDispatchNo.Text.ToString) <> "" Then General.Fill_Locations(cboPRItemCustomer.SelectedValue.ToString.Trim, cboPRItemLocation, txtPRDispatchNo.Text) Else General.Fill_Locations(cboPRItemCustomer.SelectedValue.ToString.Trim, cboPRItemLocation, "")

        ItemChanged = True

    End Sub
    Private Sub cmdPRItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemNew.Click
        PlantReceiving.Item_Insert(Me, False, True)
    End Sub
    Private Sub cmdPSItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemNew.Click
        PlantShipping.Item_Insert(Me, False, True)
    End Sub
    Private Sub cmdRcvItemNew_Click(sender As Object, e As EventArgs) Handles cmdRcvItemNew.Click
        Receiving.Item_Insert(Me, False, True, False, True)

    End Sub
    Private Sub cboPRItemLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemLocation.SelectedIndexChanged

        ItemChanged = True

        ' Only tickets of type "M" look up a new price and contract when the location changes.
        If TicketType = "M" Then PlantReceiving.GetPriceContractNoRoute(Me, True)

    End Sub
    Private Sub cboPRItemLocation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPRItemLocation.Enter
        ' GPRLOCATIONUSERACTION is True only while the location combo has focus. Leave resets it.
        GPRLOCATIONUSERACTION = True
    End Sub
    Private Sub cboPRItemLocation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPRItemLocation.Leave
        GPRLOCATIONUSERACTION = False
    End Sub
    Private Sub chkDirectInventory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDirectInventory.CheckedChanged
        ' The flag is reset first, so the saved value always matches the checkbox state. Direct
        ' inventory forces the post-date option on and locks it, and unchecking unlocks it again.
        GDIRECTINV = False
        chkPostDate.Enabled = True
        If chkDirectInventory.Checked = True Then
            chkPostDate.Enabled = False
            If chkPostDate.Checked = False Then
                chkPostDate.Checked = True
            End If
            GDIRECTINV = True
        End If
        ' CStr of a Boolean stores "True" or "False" under the Settings section.
        SaveSetting("eDock", "Settings", "DirectInventory", CStr(GDIRECTINV))
        ' set status list
        Dim idx As Integer = cboStatus.SelectedIndex
        ' The status list is rebuilt because "POSTED" is offered only when direct inventory is on
        ' and recycling mode is off.
        cboStatus.Items.Clear()

        cboStatus.Items.Add("OPEN")
        cboStatus.Items.Add("SCALED")
        cboStatus.Items.Add("STARTED")
        cboStatus.Items.Add("COMPLETED")
        If GDIRECTINV And Not GEDOCKRECYCLINGMODE Then cboStatus.Items.Add("POSTED")
        ' OPEN through COMPLETED are indexes 0 to 3 and are always present, so any of them, or -1
        ' for no selection, is restored. If POSTED (index 4) was selected, it may no longer exist,
        ' so selection falls back to 0, OPEN.
        If idx < 4 Then
            cboStatus.SelectedIndex = idx
        Else
            cboStatus.SelectedIndex = 0
        End If

    End Sub
    Private Sub chkMasterTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMasterTag.CheckedChanged
        ' The global is reset, then set from the checkbox, so the stored value always follows the
        ' control.
        GMASTERTAG = False
        If chkMasterTag.Checked = True Then GMASTERTAG = True
        SaveSetting("eDock", "Settings", "MasterTag", CStr(GMASTERTAG))
    End Sub
    Private Sub txtLabelCopies_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabelCopies.TextChanged
        ' Non-numeric text is ignored, so the global and the saved setting keep their last numeric
        ' value while the user is typing.
        If Not IsNumeric(txtLabelCopies.Text) Then Exit Sub
        GLABELCOPIES = txtLabelCopies.Text
        SaveSetting("eDock", "Settings", "LabelCopies", CStr(GLABELCOPIES))
    End Sub
    Private Sub cmdPRItemBreakdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemBreakdown.Click
        PlantReceiving.Breakdown(Me)
    End Sub
    ''' <summary>
    ''' This handler and the other empty handlers below are wired to their events but run no code.
    ''' </summary>
    Private Sub cboPRItemUnitType_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemUnitType.SelectedIndexChanged

    End Sub
    Private Sub cmdSetLoc_Click(sender As Object, e As EventArgs) Handles cmdSetLoc.Click
        ' The location dialog gets the ticket type as the string "RECEIVING" and a reference to
        ' this form. It is disposed after ShowDialog because a form shown modally is not disposed
        ' when it closes.
        Dim SetLoc As New frmSetLocation
        SetLoc.TicketType = "RECEIVING"
        SetLoc.ParentForm = Me
        SetLoc.ShowDialog()
        SetLoc.Dispose()
    End Sub
    Private Sub cmdSetLocShip_Click(sender As Object, e As EventArgs) Handles cmdSetLocShip.Click
        Dim SetLoc As New frmSetLocation
        SetLoc.TicketType = "SHIPPING"
        SetLoc.ParentForm = Me
        SetLoc.ShowDialog()
        SetLoc.Dispose()
    End Sub
    Private Sub lvwOpen_Click(sender As Object, e As Telerik.WinControls.UI.ListViewItemEventArgs) Handles lvwOpen.ItemMouseClick

    End Sub
    Private Sub cboPSStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPSStatus.SelectedIndexChanged

    End Sub
    Private Sub cboPSItemGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPSItemGrade.SelectedIndexChanged

    End Sub
    Private Sub cboPSItemUnittype_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPSItemUnittype.SelectedIndexChanged

    End Sub
    Private Sub cboPRAccount_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRAccount.SelectedIndexChanged
        ' Choosing "(Route)" disables the account combo, so the user cannot pick a different
        ' account from it afterwards.
        If cboPRAccount.Text = "(Route)" Then
            cboPRAccount.Enabled = False
        Else
            cboPRAccount.Enabled = True
        End If
    End Sub
    Private Sub cboPRLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRLocation.SelectedIndexChanged

    End Sub
    Private Sub cboPRCarrier_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRCarrier.SelectedIndexChanged

    End Sub
    Private Sub cboPRDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRDriver.SelectedIndexChanged

    End Sub
    Private Sub cboPRStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRStatus.SelectedIndexChanged

    End Sub
    Private Sub cboPRDept_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRDept.SelectedIndexChanged

    End Sub
    Private Sub cboPRTradeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRTradeType.SelectedIndexChanged

    End Sub
    Private Sub cboPRItemEquip_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemEquip.SelectedIndexChanged

    End Sub
    Private Sub txtShipGross_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipGross.KeyUp

    End Sub
    Private Sub txtShipTare_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShipTare.KeyUp

    End Sub
    Private Sub cboShipStatus_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboShipStatus.SelectedIndexChanged

    End Sub
    Private Sub cboShipCarrier_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboShipCarrier.SelectedIndexChanged

    End Sub
    Private Sub txtUnits_KeyUp1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnits.KeyUp

    End Sub
    Private Sub txtTarePer_KeyUp1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarePer.KeyUp

    End Sub
    Private Sub txtItemGross_KeyUp1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemGross.KeyUp

    End Sub
    Private Sub cboGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboGrade.SelectedIndexChanged

    End Sub
    Private Sub cboUnitType_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboUnitType.SelectedIndexChanged

    End Sub
    Private Sub cbo_ValueChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboInvClass.SelectedIndexChanged, cboPlasticsMelt.SelectedIndexChanged, cboColor.SelectedIndexChanged, cboFinish.SelectedIndexChanged, cboLCondition.SelectedIndexChanged, cboCoreSizeUOM.SelectedIndexChanged, cboRollWidthUOM.SelectedIndexChanged, cboDiameterUOM.SelectedIndexChanged, cboBasisWtUOM.SelectedIndexChanged, cboInvClassRoll.SelectedIndexChanged, cboColorRoll.SelectedIndexChanged, cboConditionDefault.SelectedIndexChanged, cboInvClassDefault.SelectedIndexChanged, cboColorDefault.SelectedIndexChanged, cboConditionRoll.SelectedIndexChanged, cboFinishRoll.SelectedIndexChanged

    End Sub
    Private Sub txtGross_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGross.KeyUp

    End Sub
    Private Sub txtTare_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTare.KeyUp

    End Sub
    Private Sub cboStatus_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboStatus.SelectedIndexChanged

    End Sub
    Private Sub chkCreateWks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCreateWks.CheckedChanged
        ' The staging button's position depends on whether the check button is shown. With both
        ' buttons, staging sits at x 528 after check, and check takes tab index 55 and staging 56.
        ' With staging alone, it takes x 402 and tab index 55.
        GCREATEWKSTAB = False
        If chkCreateWks.Checked = True Then
            GCREATEWKSTAB = True
            cmdStaging.TabStop = True
            If GCHECKTAB Then
                cmdStaging.Left = 528
                cmdCheck.TabIndex = 55
                cmdStaging.TabIndex = 56
            Else
                cmdStaging.Left = 402
                cmdStaging.TabIndex = 55
            End If
            cmdStaging.Visible = True
        Else
            ' When staging is hidden and the check button is shown, check moves to x 402 so there
            ' is no gap. It keeps tab index 55, and staging leaves the tab order.
            If GCHECKTAB Then
                cmdCheck.Left = 402
                cmdCheck.TabIndex = 55
            End If
            cmdStaging.Visible = False
            cmdCheck.TabIndex = 55
            cmdStaging.TabStop = False
        End If
        ' The tab choice is saved whether the box was checked or unchecked.
        SaveSetting("eDock", "Settings", "CreateWks", CStr(GCREATEWKSTAB))
    End Sub
    Private Sub chkRecyclingMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRecyclingMode.CheckedChanged
        ' This only persists the recycling choice. It does not change the current recycling mode
        ' flag.
        GSETRECYCLINGONSTART = False
        If chkRecyclingMode.Checked = True Then GSETRECYCLINGONSTART = True
        SaveSetting("eDock", "Settings", "GSETRECYCLINGONSTART", CStr(GSETRECYCLINGONSTART))
    End Sub
    Private Sub cmdStaging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaging.Click
        ' The handler can still be called while the tab is switched off, so it returns early
        ' unless the staging tab is enabled.
        If Not GCREATEWKSTAB Then Exit Sub ' tab button not visible

        General.CheckNewTab(Me)

        ' hidden variables
        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            ' Edited connection fields are saved and copied into the form's connection values
            ' before the tab changes, so later database calls use the values shown.
            General.SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If
        ' A pending mode change is saved once, and the flag is cleared so the next tab switch does
        ' not save it again.
        If GCHANGEDMODE = True Then
            General.SaveMode(Me)
            GCHANGEDMODE = False
        End If

        Try
            ' The tabs are restyled with tab number 4 as the current tab. Every other panel is
            ' hidden, so only the worksheet panel is shown.
            General.FormatTabs(Me, 4)
            dtWksRcvDt.BackColor = Color.White
            PanelOpen.Visible = False
            PanelShipping.Visible = False
            PanelLogin.Visible = False
            PanelSettings.Visible = False
            pnlNewWks.Visible = True
            PanelPlantShip.Visible = False
            PanelPlantRcv.Visible = False
            PanelReceiving.Visible = False
            pnlCheck.Visible = False
            ' Staging.Setup runs after the panel is visible. DoEvents then lets the form repaint
            ' before control returns.
            Staging.Setup(Me)
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ErrorHandler("frmMain", "cmdnewwks_Click", ex.Message, 1, ex)
        Finally

        End Try

    End Sub
    Private Sub cmdCreateWks_Click(sender As Object, e As EventArgs) Handles cmdCreateWks.Click
        ' The button has two states. "CREATE" validates the input and saves a new worksheet. Any
        ' other text, "NEW" after a save, unlocks the fields for the next worksheet.
        If cmdCreateWks.Text = "CREATE" Then

            ' An order number is required unless the activity is RECEIVING. Receiving worksheets
            ' can be created with no order selected.
            If cboOrderNo.SelectedIndex = -1 AndAlso (cboActivity.SelectedItem Is Nothing OrElse cboActivity.SelectedItem.Text <> "RECEIVING") Then
                MsgBox("Select an order number.", MsgBoxStyle.Information, "Staging")
                Exit Sub
            End If
            If cboWksAccount.SelectedIndex < 0 Then
                MsgBox("Select an account.", MsgBoxStyle.Information, "Staging")
                Exit Sub
            End If
            If cboWksLocation.SelectedIndex < 0 Then
                MsgBox("Select a location.", MsgBoxStyle.Information, "Staging")
                Exit Sub
            End If

            Dim TicketNo As String
            Try
                ' Staging.Save returns the new ticket number. If it throws, the handler exits here
                ' with the fields still editable and the button still reading "CREATE", so the
                ' user can try again.
                TicketNo = Staging.Save(Me) ' creates ticket
            Catch ex As Exception
                MsgBox("Error saving worksheet.", MsgBoxStyle.Information, "Open")
                Exit Sub
            End Try

            ' After the save, the header fields are locked and the date is greyed, so the
            ' worksheet just created can't be edited from this panel.
            cmdCreateWks.Text = "NEW"
            cboWksAccount.Enabled = False
            cboActivity.Enabled = False
            cboWksLocation.Enabled = False

            cboOrderNo.Enabled = False
            dtWksRcvDt.Enabled = False
            dtWksRcvDt.BackColor = Color.Gainsboro

            ' The new ticket opens in the receiving or shipping panel that matches the activity.
            ' Only receiving warns when permission is missing. Without shipping permission, the
            ' ticket is simply not opened.
            If cboActivity.Text = "RECEIVING" Then
                Text = "EDOCK - RECEIVING"
                If GCANUSERECEIVING Then
                    Receiving.Properties(Me, TicketNo)
                Else
                    MsgBox("Cannot open receiving tickets with current permissions.", MsgBoxStyle.Information, "Open")
                End If
            ElseIf cboActivity.Text = "SHIPPING" Then
                Text = "EDOCK - SHIPPING"
                If GCANUSESHIPPING Then Shipping.Properties(Me, TicketNo)
            End If

            ' The selections are cleared and the data sources are detached, so the lists start
            ' empty. Clearing raises the SelectedIndexChanged handlers with -1, and their guards
            ' stop any reload.
            cboWksAccount.SelectedIndex = -1
            cboActivity.SelectedIndex = -1
            cboWksLocation.SelectedIndex = -1
            cboOrderNo.SelectedIndex = -1

            cboWksAccount.DataSource = Nothing
            cboWksLocation.DataSource = Nothing
            cboOrderNo.DataSource = Nothing


        Else
            ' Back to create mode. All header fields are unlocked, and the receiving date is reset
            ' to today.
            cmdCreateWks.Text = "CREATE"
            cboWksAccount.SelectedIndex = -1
            cboActivity.SelectedIndex = -1
            cboWksLocation.SelectedIndex = -1
            cboOrderNo.SelectedIndex = -1
            dtWksRcvDt.Value = Today
            cboWksAccount.Enabled = True
            cboWksLocation.Enabled = True
            cboOrderNo.Enabled = True
            cboActivity.Enabled = True
            dtWksRcvDt.Enabled = True
            dtWksRcvDt.BackColor = Color.White
        End If
    End Sub
    Private Sub cboWksAccount_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboWksAccount.SelectedIndexChanged
        ' Clearing the selection raises this event with -1. The guard stops a location lookup for
        ' no account.
        If cboWksAccount.SelectedIndex = -1 Then Exit Sub

        General.Fill_Locations(cboWksAccount.SelectedValue.ToString.Trim, cboWksLocation, "")     ' get locations for customer 
    End Sub
    Private Sub dtWksRcvDt_ValueChanged(sender As Object, e As EventArgs) Handles dtWksRcvDt.ValueChanged


    End Sub
    Private Sub cboWksLocation_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboWksLocation.SelectedIndexChanged
        If cboWksLocation.SelectedIndex = -1 Then Exit Sub
        ' The order list depends on the chosen location, so it is refilled each time a location is
        ' picked.
        Staging.Fill_Orders(Me)

    End Sub
    Private Sub chkLimitAccounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkLimitAccounts.CheckedChanged

        ' The global follows the checkbox and is saved as "True" or "False".
        If chkLimitAccounts.Checked Then
            GLIMITACCOUNTS = True
        Else
            GLIMITACCOUNTS = False
        End If
        SaveSetting("eDock", "Settings", "LimitAccounts", CStr(GLIMITACCOUNTS))

    End Sub
    Private Sub cmdClearLocks_Click(sender As Object, e As EventArgs) Handles cmdClearLocks.Click
        ' This releases only the current user's locks. The message names the user so it is clear
        ' whose locks were removed.
        ReleaseUserLocks()
        MsgBox(String.Format("All eDock locks removed for user {0}.", GUSERNM), MsgBoxStyle.Information, "Release User Locks")
    End Sub
    Private Sub cmdClearAllLocks_Click(sender As Object, e As EventArgs) Handles cmdClearAllLocks.Click
        ' This removes every lock, not just the current user's, which is why the message differs
        ' from the per-user button.
        ClearAllLocks()
        MsgBox("All eDock locks removed.", MsgBoxStyle.Information, "Release User Locks")
    End Sub
    Private Sub cmdSelectScale_Click(sender As Object, e As EventArgs) Handles cmdSelectScale.Click, cmdPSItemScale.Click, cmdPRItemScale.Click
        ' All three scale buttons open the same modal selector with this form as the argument.
        ' Using disposes it after it closes.
        Using scale As New FrmScaleSelect(Me)
            scale.ShowDialog()
        End Using
    End Sub
    Private Sub cmdPRItemImages_Click(sender As Object, e As EventArgs) Handles cmdPRItemImages.Click
        ' The four image buttons share one pattern. Receiving and plant receiving check ID,
        ' shipping and plant shipping check ShipID, and a mode code tells the picture form which
        ' kind of ticket it is. The form opens without blocking this one.
        If PublicFunctions.CnvText(ID) <> "" Then
            Dim frmPictureHome As New frmPictureHomevb(Me, "PR")
            frmPictureHome.Show()
        Else
            MsgBox("Select a ticket.", MsgBoxStyle.Information, "Shipping Images")
            Exit Sub
        End If
    End Sub
    Private Sub cmdPSItemImages_Click(sender As Object, e As EventArgs) Handles cmdPSItemImages.Click
        If PublicFunctions.CnvText(ShipID) <> "" Then
            Dim frmPictureHome As New frmPictureHomevb(Me, "PS")
            frmPictureHome.Show()
        Else
            MsgBox("Select a ticket.", MsgBoxStyle.Information, "Shipping Images")
            Exit Sub
        End If
    End Sub
    Private Sub cmdImages_Click(sender As Object, e As EventArgs) Handles cmdImages.Click
        If PublicFunctions.CnvText(ID) <> "" Then
            Dim frmPictureHome As New frmPictureHomevb(Me, "R")
            frmPictureHome.Show()
        Else
            MsgBox("Select a ticket.", MsgBoxStyle.Information, "Shipping Images")
            Exit Sub
        End If
    End Sub
    Private Sub cmdShipImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipImages.Click
        If PublicFunctions.CnvText(ShipID) <> "" Then
            Dim frmPictureHome As New frmPictureHomevb(Me, "S")
            frmPictureHome.Show()
        Else
            MsgBox("Select a ticket.", MsgBoxStyle.Information, "Shipping Images")
            Exit Sub
        End If
    End Sub
    Private Sub ClearLocksOnClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' Locks are released on close only when GPESSLOCKING is set. Otherwise closing leaves them
        ' in place.
        If GPESSLOCKING Then General.ReleaseUserLocks()
    End Sub
    Private Sub txtConnServer_Load(sender As Object, e As EventArgs) Handles txtConnServer.TextChanged

    End Sub
    Private Sub txtConnDB_Load(sender As Object, e As EventArgs) Handles txtConnDB.TextChanged

    End Sub
    Private Sub cboWebcamList_Load(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        ' The check tab repeats the staging tab's steps: the new-tab check, then saving the
        ' connection and mode, then showing a single panel.
        General.CheckNewTab(Me)

        ' hidden variables
        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            General.SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If
        If GCHANGEDMODE = True Then
            General.SaveMode(Me)
            GCHANGEDMODE = False
        End If

        Try
            ' Tab number 5 is styled as current, and pnlCheck is the only panel left visible.
            General.FormatTabs(Me, 5)
            dtWksRcvDt.BackColor = Color.White
            PanelOpen.Visible = False
            PanelLogin.Visible = False
            PanelSettings.Visible = False
            pnlNewWks.Visible = False
            PanelShipping.Visible = False
            PanelReceiving.Visible = False
            PanelPlantShip.Visible = False
            PanelPlantRcv.Visible = False
            pnlCheck.Visible = True

            ' When the connection string contains this literal server address, the units box on
            ' the check panel is disabled.
            If cn.ConnectionString.Contains("203.0.113.10") Then txtChkUnits.Enabled = False

            ' Setup runs before focus moves to the roll number box, so the box is ready for input
            ' when the panel appears.
            Check.Setup(Me)
            txtChkRollNo.Focus()
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ErrorHandler("frmMain", "cmdCheck_Click", ex.Message, 1, ex)
        Finally

        End Try
    End Sub
End Class
