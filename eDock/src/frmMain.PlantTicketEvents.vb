' Event handlers on the main form for the plant receiving and plant shipping ticket screens,
' passing most work to the PlantReceiving, PlantShipping and Receiving modules with the form
' itself as argument. Numeric boxes filter keys through NumberMask, and item edits set ItemChanged
' and recalculate through CalcDetail. Header edits clear SavedReceive or SavedShip and restyle the
' save button through FormatSave. Scale buttons load a scale's settings with Scale_GetSettings and
' read a weight with Scale_GetWt. The grade combos split their tab-separated SelectedValue into
' the shared PPO_ID, Price and PriceUOM when bGradeFromPO is set, and the Contract and Grade
' buttons flip that flag and refill the grade list.
Imports System.Threading
Imports System.Data.SqlClient

Imports System.Deployment.Application
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Telerik.WinControls.UI

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches cmdRcvItemBack to another image-list entry while the pointer is over it, and the
    ''' MouseLeave handler below puts back the other entry.
    ''' </summary>
    Private Sub cmdRcvItemBack_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdRcvItemBack.ImageIndex = 20
    End Sub

    Private Sub cmdRcvItemBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdRcvItemBack.ImageIndex = 19
    End Sub

    ''' <summary>
    ''' IsBoxClick is set by the check-toggle handler, so a click that only toggles an item's check
    ''' box does not open the item properties dialog.
    ''' </summary>
    Private Sub lvwItems_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwItems.MouseUp
        If Not IsBoxClick Then
            Receiving.Item_Properties(Me, False, False)
        End If

        ' Cleared on every mouse-up so that the next plain click on an item opens its properties
        ' again.
        IsBoxClick = False
    End Sub

    Private Sub lvwItems_CheckBoxToggled(ByVal sender As Object, ByVal e As ListViewItemEventArgs) Handles lvwItems.ItemCheckedChanged
        IsBoxClick = True
    End Sub

    ''' <summary>
    ''' The flag mirrors the check box and is stored with SaveSetting as the text of the Boolean, so
    ''' it comes back as "True" or "False".
    ''' </summary>
    Private Sub chkPrintToPrinter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintToPrinter.CheckedChanged
        GPRINTDIRECTTOPRINTER = False

        If chkPrintToPrinter.Checked Then
            GPRINTDIRECTTOPRINTER = True
        End If

        SaveSetting("eDock", "Settings", "PrintToPrinter", CStr(GPRINTDIRECTTOPRINTER))
    End Sub

    ''' <summary>
    ''' No selection, for example while the list is being refilled, leaves the item fields and
    ''' pricing untouched.
    ''' </summary>
    Private Sub cboPRItemGrade_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRItemGrade.SelectedIndexChanged
        If cboPRItemGrade.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Unit type and alternate name may have been locked by an earlier contract grade, so every
        ' new grade unlocks them first.
        ItemChanged = True
        cboPRItemUnitType.Enabled = True
        txtPRItemAltName.Enabled = True

        'CLEAR UNOT
        cboPRItemEquip.SelectedIndex = 0
        ' Blanked after the equipment combo is moved to its first entry, because that move can run
        ' cboPRItemEquip_SelectedIndexChanged, which writes a tare weight into this box.
        txtPRItemEquipWt.Text = ""
        txtPRItemEquipUnit.Text = ""
        txtPRItemEquipAdjWt.Text = ""
        txtPRItemUnit.Text = "1"

        ' The second equipment row is reset in the same way, and the combined adjusted weight is
        ' cleared with it.
        cboPRItemEquip2.SelectedIndex = 0
        txtPRItemEquipWt2.Text = ""
        txtPRItemEquipUnit2.Text = ""
        txtPRItemEquipAdjWt2.Text = ""
        txtPRItemEquipAdjWtTotal.Text = ""

        txtPRItemAltName.Text = ""

        'IF WE HAVE A CONTRACT DEFAULT IN PRICING AND UOM FROM GRADE
        If bGradeFromPO = True Then
            'fill default description
            'fill grade description or default to entered item
            txtPRItemAltName.Text = GetField(cboPRItemGrade.SelectedValue, 6, vbTab)

            ' The contract grade value holds tab-separated fields: 2 is the contract line ID, 3
            ' the unit type code, 4 the price, 5 the price unit and 6 the description. For
            ' example, a value whose fields 2 and 4 are "12" and "0.35" gives PPO_ID 12 and Price
            ' 0.35.
            PPO_ID = CnvStgNum(GetField(cboPRItemGrade.SelectedValue, 2, vbTab))
            Price = CnvStgNum(GetField(cboPRItemGrade.SelectedValue, 4, vbTab))
            PriceUOM = GetField(cboPRItemGrade.SelectedValue, 5, vbTab)

            ' The unit type is matched on field 1 of the unit type combo's values, and no match
            ' leaves the index at -1.
            cboPRItemUnitType.SelectedIndex = Find_ComboValueField(cboPRItemUnitType, GetField(cboPRItemGrade.SelectedValue, 3, vbTab), 1)

            ' The unit type is locked only when the contract's unit type was found in the list.
            ' Otherwise the user must still choose one.
            If cboPRItemUnitType.SelectedIndex <> -1 Then
                cboPRItemUnitType.Enabled = False
            End If

            ' The name is locked only when the contract line carries a description, so an empty
            ' description stays editable.
            If txtPRItemAltName.Text <> "" Then
                txtPRItemAltName.Enabled = False
            End If
        Else
            'CLEAR THINGS OUT
            PPO_ID = 0
            Price = 0.0
            ' The price unit follows the first letter of the scale unit: "KG" gives "M", and "MT"
            ' gives "S".
            PriceUOM = IIf(GSCALEWTUOM.Substring(0, 1) = "K", "M", "S")
        End If
    End Sub

    ''' <summary>
    ''' Picking a unit type puts a count of 1 in the units box whenever it reads as zero, so the
    ''' detail never starts with zero units.
    ''' </summary>
    Private Sub cboPRItemUnitType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRItemUnitType.SelectedIndexChanged
        ItemChanged = True

        If CnvStgNum(txtPRItemUnit.Text) = 0 Then
            txtPRItemUnit.Text = "1"
        End If
    End Sub

    Private Sub cboPRItemEquip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRItemEquip.SelectedIndexChanged
        If cboPRItemEquip.SelectedIndex = -1 Then
            Exit Sub
        End If

        ItemChanged = True

        Dim code As String
        ' nWeight stays 0 when no equipment code is chosen or the tare lookup fails, so the tare
        ' shows 0. A fractional tare such as 12.6 from the lookup is kept as it is before formatting.
        Dim nWeight As Double

        Try
            ' Field 1 of the equipment value is the code that the tare lookup uses.
            code = GetField(cboPRItemEquip.SelectedValue, 1, vbTab)

            Try
                If code <> "" Then
                    ' The units count is defaulted to 1 only when it is blank or "0", so a count
                    ' already typed is kept.
                    If txtPRItemEquipUnit.Text = "" Or txtPRItemEquipUnit.Text = "0" Then
                        txtPRItemEquipUnit.Text = "1"
                    End If

                    nWeight = CDbl(GetUnitTypeTareWt(code))
                Else
                    ' With no equipment code the units box is emptied, and the tare shown becomes
                    ' 0.
                    txtPRItemEquipUnit.Text = ""
                End If
            Catch ex As Exception
                ' A failed tare lookup also empties the units box, but the tare text is still
                ' written below.
                txtPRItemEquipUnit.Text = ""
            End Try

            ' The tare is formatted by the scale unit. "KG" rounds to a whole number (1520.4 shows
            ' "1520"), "MT" keeps up to three decimals (1.25 shows "1.25"), and anything else adds
            ' thousands separators (1520.4 shows "1,520").
            If GSCALEWTUOM = "KG" Then
                txtPRItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                txtPRItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "##0.###")
            Else
                txtPRItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "#,##0")
            End If

            ' Writing the tare box already runs CalcDetail through its TextChanged handler when
            ' the text changes. This call covers the case where the formatted text is unchanged.
            PlantReceiving.CalcDetail(Me)
        Catch ex As Exception
            ' Failures outside the inner tare lookup, such as reading SelectedValue, are passed to
            ' ErrorHandler with the form and method name.
            ErrorHandler("frmMain", "cboPRItemEquip_SelectedIndexChanged", ex.Message, General.FileHandlerMode.wOutputFile, ex)
        End Try
    End Sub

    Private Sub txtPRItemAltName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemAltName.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtPRItemAlloc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRItemAlloc.KeyPress
        ' A True result from NumberMask marks the key as handled, so it never reaches the box. The
        ' same filter guards every numeric box in this file.
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPRItemAlloc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemAlloc.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtPRItemEquipAdjWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemEquipAdjWt.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtPRItemEquipUnit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRItemEquipUnit.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    ''' <summary>
    ''' Units, tare and item weight changes all recalculate the item detail at once. The units box
    ''' below only raises ItemChanged.
    ''' </summary>
    Private Sub txtPRItemEquipUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemEquipUnit.TextChanged
        ItemChanged = True

        PlantReceiving.CalcDetail(Me)
    End Sub

    Private Sub txtPRItemEquipWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRItemEquipWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPRItemEquipWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemEquipWt.TextChanged
        ItemChanged = True

        PlantReceiving.CalcDetail(Me)
    End Sub

    Private Sub txtPRItemUnit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRItemUnit.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPRItemUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemUnit.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtPRItemWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRItemWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPRItemWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPRItemWt.TextChanged
        ItemChanged = True

        PlantReceiving.CalcDetail(Me)
    End Sub

    ''' <summary>
    ''' One handler serves both the Contract and Grade buttons, and the button text decides which
    ''' one was pressed.
    ''' </summary>
    Private Sub cmdPRItemContract_Click(sender As Object, e As EventArgs) Handles cmdPRItemContract.Click, cmdPRItemGrade.Click
        Try
            ' A press on the button of the mode already active does nothing. Grade acts only in
            ' contract mode, and Contract acts only in plain grade mode.
            If CType(sender, Button).Text = "Grade" And bGradeFromPO = False Then Exit Sub
            If CType(sender, Button).Text = "Contract" And bGradeFromPO = True Then Exit Sub

            Dim sItem As String

            ' The current grade code is kept before the list is cleared, so the same grade can be
            ' selected again after the refill.
            sItem = GetField(cboPRItemGrade.SelectedValue, 1, vbTab)
            cboPRItemGrade.Items.Clear()
            cboPRItemUnitType.Enabled = True
            txtPRItemAltName.Enabled = True
            ' Gainsboro marks the button of the active mode and White marks the other. Leaving
            ' contract mode refills the combo with all grades.
            If bGradeFromPO = True Then
                Fill_Grades(cboPRItemGrade)
                cmdPRItemGrade.BackColor = Color.Gainsboro
                cmdPRItemContract.BackColor = Color.White
                bGradeFromPO = False
            Else
                cmdPRItemGrade.BackColor = Color.White
                cmdPRItemContract.BackColor = Color.Gainsboro
                bGradeFromPO = True
                'fill grades from PO 
                If Not Fill_ContractGrades(PONo, cboPRItemGrade) Then
                    MsgBox("No grades on contract.", MsgBoxStyle.Exclamation, "Contract")
                    Fill_Grades(cboPRItemGrade)
                    cmdPRItemGrade.BackColor = Color.Gainsboro
                    cmdPRItemContract.BackColor = Color.White
                    bGradeFromPO = False
                    cboPRItemGrade.SelectedIndex = Find_ComboValueField(cboPRItemGrade, GetField(sItem, 1, vbTab), 1)
                End If
            End If

            ' In plain mode the previous grade is selected again, and the first entry is used if
            ' that lookup throws. In contract mode the first contract grade is always selected.
            If cboPRItemGrade.Items.Count > 0 Then
                If bGradeFromPO = False Then
                    Try
                        cboPRItemGrade.SelectedIndex = Find_ComboValueField(cboPRItemGrade, GetField(sItem, 1, vbTab), 1)
                    Catch ex As Exception
                        cboPRItemGrade.SelectedIndex = 0
                    End Try
                Else
                    ' bGradeFromPO is already True when this selection runs
                    ' cboPRItemGrade_SelectedIndexChanged, so that handler copies the contract
                    ' line's price, unit and description.
                    cboPRItemGrade.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            ErrorHandler("frmMain", "cmdPRItemContract_Click", ex.Message, General.FileHandlerMode.wOutputFile, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The 0 converts to False, so Item_Insert receives False for both of its flags.
    ''' </summary>
    Private Sub cmdPRItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemSave.Click
        'SET FLAG FOR UPDATE
        Dim bUpdateMode As Boolean = 0
        PlantReceiving.Item_Insert(Me, bUpdateMode, False)
    End Sub

    'Update Ticket Properties
    Private Sub cmdPRRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRRefresh.Click
        ' Reloads the receiving ticket for the current ID, so any edits not yet saved on screen
        ' are replaced.
        PlantReceiving.Properties(Me, ID, True, True)
    End Sub

    Private Sub cmdPRTimestamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRTimestamp.Click
        ' Shows when the gross and tare weights were last captured, either by the scale buttons or
        ' by typing in the weight boxes.
        MsgBox("Gross Date: " & GrossDtRcv & vbNewLine & "Tare Date: " & TareDtRcv)
    End Sub

    ''' <summary>
    ''' One handler serves both the Tare and Gross buttons, and the button text picks which box and
    ''' timestamp are filled.
    ''' </summary>
    Private Sub cmdPRTare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRTare.Click, _
    cmdPRGross.Click
        ' A truck scale ID of 0 means no scale has been chosen in settings, so no reading is
        ' attempted.
        If GTRUCKSCALEID = 0 Then
            MsgBox("Please choose truck scale from settings.", MsgBoxStyle.Information, "Truck Scale")
            Exit Sub
        End If

        'setup correct weighing device
        Dim sSettings As String
        sSettings = Scale_GetSettings(Me, GTRUCKSCALEID)

        ' Empty settings end the handler before any weight box or timestamp changes.
        If String.IsNullOrWhiteSpace(sSettings) Then
            Exit Sub
        End If

        'Fill weight textbox
        If sender.text = "Gross" Then
            ' Each reading stamps its own time, which the Timestamp button shows later.
            txtPRGross.Text = Scale_GetWt(sSettings)
            GrossDtRcv = DateTime.Now
        Else
            txtPRTare.Text = Scale_GetWt(sSettings)
            TareDtRcv = DateTime.Now
        End If

        'Set value for savedReceive to False
        'to determine whether it is saved or not
        PlantReceiving.RecalcWt(Me)
        ' A new reading marks the ticket unsaved, and FormatSave restyles cmdPRSave with state 0.
        ' The header handlers below use the same pair of steps.
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub txtPRTare_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPRTare.KeyPress


        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)

        ' Only keys that NumberMask accepts mark the ticket unsaved, so a rejected key leaves the
        ' saved state alone.
        If e.Handled = False Then
            'Set value for savedReceive to False
            'to determine whether it is saved or not
            SavedReceive = False
            FormatSave(cmdPRSave, 0)
        End If
    End Sub

    ''' <summary>
    ''' KeyUp fires after the text has changed, so RecalcWt sees the new tare. Any key release, even
    ''' an arrow key, moves the tare timestamp to now.
    ''' </summary>
    Private Sub txtPRTare_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRTare.KeyUp
        'need keyup so got .text is updated before keypress
        TareDtRcv = DateTime.Now
        PlantReceiving.RecalcWt(Me)
    End Sub

    Private Sub txtPRGross_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPRGross.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)

        If e.Handled = False Then
            'Set value for savedReceive to False
            'to determine whether it is saved or not
            SavedReceive = False
            FormatSave(cmdPRSave, 0)
        End If
    End Sub

    ''' <summary>
    ''' As with tare, releasing any key in the gross box stamps the gross time and recomputes the
    ''' weights from the updated text.
    ''' </summary>
    Private Sub txtPRGross_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRGross.KeyUp
        'key press is check to fired so don't show key inside the ritext
        GrossDtRcv = DateTime.Now
        PlantReceiving.RecalcWt(Me)
    End Sub

    Private Sub cmdPRSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRSave.Click
        PlantReceiving.Save(Me, True)
    End Sub

    Private Sub cmdPRAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRAdd.Click
        PlantReceiving.Item_Add(Me)
    End Sub

    Private Sub cmdPRClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRClear.Click
        PlantReceiving.Item_Clear(Me)
    End Sub

    Private Sub cmdPRTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRTicket.Click
        ' The scale ticket is printed only for ticket type "1" with a non-blank buy/sell number.
        ' Other types do nothing here.
        If TicketType = "1" And BuySellNo.Trim() <> "" Then
            'transfer dont need to print scale ticket it is for internal
            PlantReceiving.PrintScaleTicket(BuySellNo.Trim(), "Receiving", False)
        End If
    End Sub

   
    Private Sub cmdPRItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemDelete.Click
        PlantReceiving.Item_Remove(Me)
    End Sub

    Private Sub cmdPRNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRNew.Click
        PlantReceiving.NewTicket(Me)
    End Sub

    Private Sub cmdPRItemRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemRead.Click
        'setup correct weighing device
        Dim sWt As String

        ' A floor scale ID of 0 means none has been chosen. The message offers OK and Cancel, but
        ' the handler exits whichever button is pressed.
        If GFLOORSCALEID = 0 Then
            'is scospd is selected
            MsgBox("Please choose a floor scale from settings.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Floor Scale")
            Exit Sub
        End If

        'Fill weight textbox
        Dim sSettings As String
        sSettings = Scale_GetSettings(Me, GFLOORSCALEID)

        If String.IsNullOrWhiteSpace(sSettings) Then
            Exit Sub
        End If

        sWt = Scale_GetWt(sSettings)

        ' Writing the weight box also runs CalcDetail through txtPRItemWt_TextChanged when the
        ' reading differs from the current text.
        txtPRItemWt.Text = sWt

        PlantReceiving.CalcDetail(Me)
    End Sub

    Private Sub cmdPRItemCalc_Click(sender As Object, e As EventArgs) Handles cmdPRItemCalc.Click
        ' The item weight is the allocation percent of the ticket net, rounded up. For example,
        ' 33.3 percent of 1001 is 333.333, which gives 334. Writing the box then triggers
        ' CalcDetail.
        txtPRItemWt.Text = Math.Ceiling(CnvStgNum(txtPRItemAlloc.Text) / 100 * CnvStgNum(txtPRNet.Text))
    End Sub

    Private Sub txtPRDispatchNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPRDispatchNo.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
        ' As with the weight boxes, only accepted digits mark the ticket unsaved.
        If e.Handled = False Then
            'Set value for savedReceive to False
            'to determine whether it is saved or not
            SavedReceive = False
            FormatSave(cmdPRSave, 0)
        End If
    End Sub

    ''' <summary>
    ''' Every key press marks the ticket unsaved, with no filter, so even keys that do not edit the
    ''' text count as a change.
    ''' </summary>
    Private Sub txtPRComments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    ''' <summary>
    ''' Choosing an equipment type reloads the equipment numbers for that type. The list of
    ''' suggestions for txtPREquipNo is then rebuilt from scratch, so numbers from the previous type
    ''' disappear.
    ''' </summary>
    Private Sub cboPREquipType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPREquipType.SelectedIndexChanged
        If Not IsNothing(cboPREquipType.SelectedItem) Then
            Fill_EquipNo(cboPREquipNo, cboPREquipType.SelectedItem.Text)

            Dim autoComplete As New AutoCompleteStringCollection()

            For Each Item In cboPREquipNo.Items
                autoComplete.Add(Item.Text)
            Next

            txtPREquipNo.AutoCompleteCustomSource = autoComplete
            ' Suggest mode only offers matches in a drop-down. The box still accepts numbers that
            ' are not in the list.
            txtPREquipNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
            txtPREquipNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        End If
    End Sub

    Private Sub cboPRDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRDriver.SelectedIndexChanged
    End Sub

    Private Sub txtPRRefNo_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRRefNo.KeyPress
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    ''' <summary>
    ''' Location and department, unlike the other header fields, also rerun
    ''' PlantReceiving.GetPriceContractNo after marking the ticket unsaved.
    ''' </summary>
    Private Sub cboPRLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRLocation.SelectedIndexChanged
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
        PlantReceiving.GetPriceContractNo(Me, False)
    End Sub

    Private Sub cboPRDept_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRDept.SelectedIndexChanged
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
        PlantReceiving.GetPriceContractNo(Me, False)
    End Sub

    Private Sub cboPRTradeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRTradeType.SelectedIndexChanged
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub cboPRStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRStatus.SelectedIndexChanged
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub txtPRReceiveDt_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRReceiveDt.KeyPress
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub cboPRCarrier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPRCarrier.SelectedIndexChanged
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub cboPREquipNo_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPREquipNo.KeyPress
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    Private Sub cboPRTruckNo_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPRTruckNo.KeyPress
        'Set value for savedReceive to False
        'to determine whether it is saved or not
        SavedReceive = False
        FormatSave(cmdPRSave, 0)
    End Sub

    ''' <summary>
    ''' The dispatch number is applied only when focus leaves the box, not on each keystroke.
    ''' </summary>
    Private Sub txtPRDispatchNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRDispatchNo.Leave
        PlantReceiving.DispatchNoChange(Me)
    End Sub

    Private Sub cmdPRItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPRItemCancel.Click
        PlantReceiving.Item_Cancel(Me)
    End Sub

    'PLANT SHIPPING
    Private Sub cmdPSRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSRefresh.Click
        ' Reloads the current shipment by ShipID with an empty release number.
        PlantShipping.Properties(Me, ShipID, "")
    End Sub

    Private Sub txtPSBuySellNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSBuySellNo.Leave
        ' Runs only while the shipping panel is shown and the box holds text, so leaving an empty
        ' box never triggers a load.
        If PanelPlantShip.Visible = False Then Exit Sub
        If String.IsNullOrWhiteSpace(txtPSBuySellNo.Text) Then Exit Sub

        'logic for SO loading.. we are opening up an shipments properties temporaly
        If SavedShip = True And ShipID.Trim() <> txtPSBuySellNo.Text.Trim() Then
            PlantShipping.Properties(Me, txtPSBuySellNo.Text.Trim, txtPSRelNo.Text.Trim)
        End If


    End Sub

    ''' <summary>
    ''' Works like the buy/sell handler but compares against ShipRelNo, and it does not check
    ''' whether the panel is visible.
    ''' </summary>
    Private Sub txtPSRelNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSRelNo.Leave
        If String.IsNullOrWhiteSpace(txtPSRelNo.Text) Then Exit Sub

        'logic for SO loading.. we are opening up an shipments properties temporaly
        If SavedShip = True And ShipRelNo <> txtPSRelNo.Text.Trim() Then
            PlantShipping.Properties(Me, txtPSBuySellNo.Text.Trim, txtPSRelNo.Text.Trim)
        End If

    End Sub

    Private Sub cmdPSItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemClose.Click
        ' After the item edit is cancelled, the shipment is reloaded so the item list matches what
        ' is stored.
        PlantShipping.Item_Cancel(Me)
        PlantShipping.Properties(Me, ShipID, "")
    End Sub

    Private Sub cmdPSItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemSave.Click
        'SET FLAG FOR UPDATE
        Dim bUpdateMode As Boolean = 0
        ' As in receiving, the 0 converts to False, so both Item_Insert flags are False.
        PlantShipping.Item_Insert(Me, bUpdateMode, False)
    End Sub

    Private Sub cmdPSItemScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemScale.Click
        'setup correct weighing device
        Dim sWt As String

        ' Same floor scale check as receiving. A zero ID stops the handler whichever message
        ' button is chosen.
        If GFLOORSCALEID = 0 Then
            'is scospd is selected
            MsgBox("Please choose a floor scale from settings.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Floor Scale")

            Exit Sub
        End If

        'Fill weight textbox
        Dim sSettings As String
        sSettings = Scale_GetSettings(Me, GFLOORSCALEID)

        If String.IsNullOrWhiteSpace(sSettings) Then
            Exit Sub
        End If

        sWt = Scale_GetWt(sSettings)

        ' The reading fills the shipping item weight, and CalcDetail then recalculates that item.
        txtPSItemWt.Text = sWt

        PlantShipping.CalcDetail(Me)
    End Sub

    Private Sub cboPSItemGrade_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPSItemGrade.SelectedIndexChanged
        ' ItemChanged is set before the empty-selection check, so even clearing the grade counts
        ' as an item change.
        ItemChanged = True

        If cboPSItemGrade.SelectedIndex = -1 Then
            Exit Sub
        End If

        ItemChanged = True
        cboPSItemUnittype.Enabled = True
        txtPSItemAltName.Enabled = True

        txtPSItemAltName.Text = ""
        'IF WE HAVE A CONTRACT ON PLANT SHIPMENT PUT OUR PRICING INFO AND GRADE DESCRIPTION
        If bGradeFromPO = True Then
            txtPSItemAltName.Text = GetField(cboPSItemGrade.SelectedValue, 6, vbTab)

            PPO_ID = CnvStgNum(GetField(cboPSItemGrade.SelectedValue, 2, vbTab))
            Price = CnvStgNum(GetField(cboPSItemGrade.SelectedValue, 4, vbTab))
            PriceUOM = GetField(cboPSItemGrade.SelectedValue, 5, vbTab)

            cboPSItemUnittype.SelectedIndex = Find_ComboValueField(cboPSItemUnittype, GetField(cboPSItemGrade.SelectedValue, 3, vbTab), 1)

            If cboPSItemUnittype.SelectedIndex <> -1 Then
                cboPSItemUnittype.Enabled = False
            End If

            If txtPSItemAltName.Text <> "" Then
                txtPSItemAltName.Enabled = False
            End If
        Else
            'CLEAR THINGS OUT
            PPO_ID = 0
            Price = 0.0
            ' Same rule as receiving: "KG" gives "M", and "MT" gives "S".
            PriceUOM = IIf(GSCALEWTUOM.Substring(0, 1) = "K", "M", "S")
        End If
    End Sub

    Private Sub txtPSItemAltName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSItemAltName.TextChanged
        ItemChanged = True
    End Sub

    ''' <summary>
    ''' In shipping, the tare comes from the unit type's code rather than from a separate equipment
    ''' combo.
    ''' </summary>
    Private Sub cboPSItemUnittype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPSItemUnittype.SelectedIndexChanged
        Try
            ItemChanged = True

            If CnvStgNum(txtPSItemUnits.Text) = 0 Then
                txtPSItemUnits.Text = "1"
            End If

            Dim code As String
            Dim nWeight As Integer

            code = GetField(cboPSItemUnittype.SelectedValue, 1, vbTab)
            ' CInt rounds the looked-up tare to a whole number before formatting; for instance,
            ' 12.6 becomes 13. A failed lookup jumps to the catch, so CalcDetail is skipped.
            nWeight = CInt(GetUnitTypeTareWt(code))

            If GSCALEWTUOM = "KG" Then
                txtPSItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                txtPSItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "##0.###")
            Else
                txtPSItemEquipWt.Text = Microsoft.VisualBasic.Format(nWeight, "#,##0")
            End If

            PlantShipping.CalcDetail(Me)
        Catch ex As Exception
            ErrorHandler("frmMain", "cboPSItemUnittype_SelectedIndexChanged", ex.Message, General.FileHandlerMode.wOutputFile, ex)
        End Try
    End Sub

    Private Sub txtPSItemUnits_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPSItemUnits.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    ''' <summary>
    ''' Units, item weight and tare changes each recalculate the shipping item detail at once.
    ''' </summary>
    Private Sub txtPSItemUnits_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSItemUnits.TextChanged
        ItemChanged = True

        PlantShipping.CalcDetail(Me)
    End Sub

    Private Sub txtPSItemWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPSItemWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPSItemWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSItemWt.TextChanged
        ItemChanged = True

        PlantShipping.CalcDetail(Me)
    End Sub

    Private Sub txtPSItemEquipWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtPSItemEquipWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtPSItemEquipWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSItemEquipWt.TextChanged
        ItemChanged = True

        PlantShipping.CalcDetail(Me)
    End Sub

    ''' <summary>
    ''' Shipping header edits clear SavedShip and restyle cmdPSSave, which also lets the buy/sell
    ''' and release handlers skip reloading over unsaved work.
    ''' </summary>
    Private Sub txtPSShipDt_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSShipDt.KeyPress
        'Set value for SavedShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub cboPSStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPSStatus.SelectedIndexChanged
        'Set value for SavedShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub cboPSCarrier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPSCarrier.SelectedIndexChanged
        ' The carrier text box is written only when it differs from the combo, so an unchanged
        ' value raises no extra text change.
        If txtPSCarrier.Text <> cboPSCarrier.Text Then
            txtPSCarrier.Text = cboPSCarrier.Text
        End If

        'Set value for SaveShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub txtPSEquipNo_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSEquipNo.KeyPress
        'Set value for SaveShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub txtPSBooking_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSBooking.KeyPress
        'Set value for SaveShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub txtPSSealNo_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSSealNo.KeyPress
        'Set value for SaveShip to False
        'to determine whether it is saved or not
        SavedShip = False
        FormatSave(cmdPSSave, 0)
    End Sub

    Private Sub cmdPSAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSAddItem.Click
        ' Add, clear and delete pass straight to PlantShipping with the form, and the current item
        ' fields are read there.
        PlantShipping.Item_Add(Me)
    End Sub

    Private Sub cmdPSClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSClear.Click
        PlantShipping.Item_Clear(Me)
    End Sub

    Private Sub cmdPSItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPSItemDelete.Click
        PlantShipping.Item_Remove(Me)
    End Sub

End Class
