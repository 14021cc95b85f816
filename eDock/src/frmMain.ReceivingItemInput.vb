' Event handlers for the main form's receiving-item entry screen, with some shipping, check-item
' and settings screens sharing the same class. Key masks limit input boxes to numbers. Key-up and
' scale events recompute tare adjustment and net weight from units, tare per unit and gross. The
' Grade and Contract buttons switch where cboGrade gets its list, and that choice decides whether
' picking a grade pulls price and item details from purchase order detail. Change handlers set the
' form's dirty flags (ItemChanged, ItemChkChanged, SavedShip, SavedReceive), which the back and
' ticket buttons read before saving. Device, printer, scale and display choices go into
' Declarations globals and are stored with SaveSetting.
Imports System.Data.SqlClient
Imports AForge.Video.DirectShow

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes the tare adjustment as units times tare per unit, then net quantity as gross minus
    ''' that adjustment, formatted by the scale's weight unit: MT to three decimals, KG to whole
    ''' numbers, anything else to two decimals. The net reads back the already formatted adjustment
    ''' text, so rounding in the tare carries into the net. Example under KG: units 3, tare 2.4,
    ''' gross 100 gives an adjustment of 7.2, shown as "7", and a net of 100 - 7 = "93". Under any
    ''' other unit, units 10, tare 2.5 and gross 1000 give "25.00" and "975.00".
    ''' </summary>
    Public Sub RecalcItemWt()
        If Declarations.GSCALEWTUOM = "MT" Then
            txtWt_Adj.Text = Format(PublicFunctions.CnvStgNum(txtUnits.Text) * PublicFunctions.CnvStgNum(txtTarePer.Text), "#,##0.000")
            txtQty.Text = Format(PublicFunctions.CnvStgNum(txtItemGross.Text) - PublicFunctions.CnvStgNum(txtWt_Adj.Text), "#,##0.000")
        ElseIf Declarations.GSCALEWTUOM = "KG" Then
            txtWt_Adj.Text = Format(PublicFunctions.CnvStgNum(txtUnits.Text) * PublicFunctions.CnvStgNum(txtTarePer.Text), "##0")
            txtQty.Text = Format(PublicFunctions.CnvStgNum(txtItemGross.Text) - PublicFunctions.CnvStgNum(txtWt_Adj.Text), "##0")
        Else
            txtWt_Adj.Text = Format(PublicFunctions.CnvStgNum(txtUnits.Text) * PublicFunctions.CnvStgNum(txtTarePer.Text), "#,##0.00")
            txtQty.Text = Format(PublicFunctions.CnvStgNum(txtItemGross.Text) - PublicFunctions.CnvStgNum(txtWt_Adj.Text), "#,##0.00")
        End If
    End Sub

    Public Sub RecalcChkItemWt()
    End Sub

    ''' <summary>
    ''' Turns the net quantity into the unit the price is quoted in, using pounds as the common
    ''' step: scale unit to pounds, then pounds to the price unit. Cost is price times that
    ''' converted quantity, rounded to cents. The Price parameter hides the form-level Price that
    ''' cboGrade sets, so the caller must pass the rate it wants.
    ''' </summary>
    Private Sub RECALC(ByVal Price As Double)
        Dim dblQty As Double = PublicFunctions.CnvStgNum(txtQty.Text)
        Dim strWtUom As String = Declarations.GSCALEWTUOM
        Dim strPriceUom As String = PriceUOM
        Dim dblLbs As Double = PublicFunctions.CnvToLbs(dblQty, strWtUom)
        Dim dblPriceQty As Double = CDbl(PublicFunctions.CnvFromLbs(dblLbs, strPriceUom))
        Cost = Math.Round(Price * dblPriceQty, 2)
    End Sub

    ''' <summary>
    ''' NumberMask returns True for keys to reject, and setting e.Handled to True drops the key
    ''' before it reaches the box.
    ''' </summary>
    Private Sub txtUnits_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtUnits.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    ''' <summary>
    ''' Runs on KeyUp rather than KeyPress because Text only holds the new character after the key
    ''' is processed. Recalculating in KeyPress would use the value from before the keystroke.
    ''' </summary>
    Private Sub txtUnits_KeyUp1(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtUnits.KeyUp
        RecalcItemWt()
    End Sub

    Private Sub txtChkMWeight_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtChkMWeight.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtTarePer_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTarePer.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtTarePer_KeyUp1(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtTarePer.KeyUp
        RecalcItemWt()
    End Sub

    Private Sub txtRollWidth_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtRollWidth.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    ''' <summary>
    ''' txtQty passes False as the second mask argument, while the other numeric boxes pass True, so
    ''' it follows a different input rule. RecalcItemWt also overwrites this box.
    ''' </summary>
    Private Sub txtQty_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtQty.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    Private Sub txtLinearLen1_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLinearLen1.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtItemGross_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtItemGross.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtItemGross_KeyUp1(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtItemGross.KeyUp
        RecalcItemWt()
    End Sub

    Private Sub txtDiameter_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDiameter.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtCoreSize_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCoreSize.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtCaliper_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCaliper.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    Private Sub txtBasisWt_KeyPress1(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtBasisWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    ''' <summary>
    ''' One mask handler shared by the check-item screen's numeric boxes, using the same arguments
    ''' as the receiving boxes.
    ''' </summary>
    Private Sub NumsOnly(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtChkRollRW.KeyPress, txtChkRollDiameter.KeyPress, txtChkRollCaliper.KeyPress, txtChkRollBW.KeyPress, txtChkUnits.KeyPress, txtChkSheetCaliper.KeyPress, txtChkSheetBW.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, True, False, False)
    End Sub

    ''' <summary>
    ''' Wired to the Save-and-Close button. When serial numbers are required, Check_SerialNo gets
    ''' the lot, the items already listed and the buy/sell number. A True result blocks the save.
    ''' </summary>
    Private Sub cmdItemSaveNew_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles cmdItemSaveClose.Click
        Dim bUpdate As Boolean = False
        If Declarations.GREQUIRESERIAL Then
            If Receiving.Check_SerialNo(txtRollNo.Text, CStr(lblLotNo.Tag), lvwItems.Items, BuySellNo) Then
                MsgBox("Must enter unique Serial No.", MsgBoxStyle.Information, "Checking")
                Return
            End If
        End If
        ' The argument pattern (False, False, False, True) is what sets this save apart from the
        ' print button (False, False, True, True) and the back button's save (True, False, False,
        ' True).
        Receiving.Item_Insert(Me, bUpdate, False, False, True)
    End Sub

    ''' <summary>
    ''' Fills in a default linear-length unit only when none has been chosen yet: "IN" width gives
    ''' "FT", and any other width unit gives "M". A user's existing choice is never overwritten.
    ''' </summary>
    Private Sub cboRwUom_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboRwUom.SelectionChanged
        If Not (cboRwUom.SelectedIndex = -1) Then
            If Trim(cboLinearLengthUOM.Text) = "" Then
                If cboRwUom.Text = "IN" Then
                    cboLinearLengthUOM.SelectedIndex = CInt(PublicFunctions.Find_ComboItem(cboLinearLengthUOM, "FT"))
                Else
                    cboLinearLengthUOM.SelectedIndex = CInt(PublicFunctions.Find_ComboItem(cboLinearLengthUOM, "M"))
                End If
            End If
        End If
    End Sub

    Private Sub cmdItemPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdItemPrint.Click
        Receiving.Item_Insert(Me, False, False, True, True)
    End Sub

    ''' <summary>
    ''' Grade and Contract act as a two-way toggle sharing bGradeFromPO. Clicking the button whose
    ''' mode is already active returns at once. The button shaded Gainsboro marks the active source.
    ''' </summary>
    Private Sub cmdContractGrade_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdItemGrade.Click, cmdItemContract.Click
        Try
            If CType(sender, Button).Text = "Grade" And Not bGradeFromPO Then Return
            If CType(sender, Button).Text = "Contract" And bGradeFromPO Then Return

            cboPRItemUnitType.Enabled = True
            txtPRItemAltName.Enabled = True

            ' Leaving contract mode reloads the general grade list. Entering it loads only the
            ' grades on contract PONo.
            If bGradeFromPO Then
                cmdItemGrade.BackColor = Color.Gainsboro
                cmdItemContract.BackColor = Color.White
                bGradeFromPO = False
                cboGrade.Items.Clear()
                General.Fill_Grades(cboGrade)
            Else
                cmdItemGrade.BackColor = Color.White
                cmdItemContract.BackColor = Color.Gainsboro
                bGradeFromPO = True
                cboGrade.Items.Clear()
                ' If the contract has no grades, the code reverts to the general list and mode so
                ' the user is never left with an empty grade combo.
                If Not General.Fill_ContractGrades(PONo, cboGrade) Then
                    MsgBox("No grades on contract.", MsgBoxStyle.Exclamation, "Contract")
                    cmdItemGrade.BackColor = Color.Gainsboro
                    cmdItemContract.BackColor = Color.White
                    cboGrade.Items.Clear()
                    General.Fill_Grades(cboGrade)
                    bGradeFromPO = False
                End If
            End If

            ' bGradeFromPO is set before this selection because selecting an item raises
            ' cboGrade_SelectedIndexChanged, and that handler reads the flag to choose between
            ' contract pricing and clearing the price.
            If cboGrade.Items.Count > 0 Then cboGrade.SelectedIndex = 0
        Catch ex As Exception
            General.ErrorHandler("frmMain", "cmdItemGrade_Click", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub cmdItemGross_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdItemGross.Click
        ' A floor scale ID of 0 means none has been picked in settings (see cboFloorScale). The
        ' OK/Cancel result is not used.
        If Declarations.GFLOORSCALEID = 0 Then
            MsgBox("Please choose a floor scale from settings.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Floor Scale")
        Else
            Dim strSettings As String = General.Scale_GetSettings(Me, CStr(Declarations.GFLOORSCALEID))
            ' A blank settings string ends the read and leaves the current gross untouched.
            If String.IsNullOrWhiteSpace(strSettings) Then Return
            txtItemGross.Text = General.Scale_GetWt(strSettings)
            ' Setting Text in code raises no KeyUp, so the net must be recalculated here.
            RecalcItemWt()
        End If
    End Sub

    ''' <summary>
    ''' These ship-field handlers mark the shipping ticket unsaved. cmdShipTicket_Click1 checks
    ''' SavedShip and asks to save before printing.
    ''' </summary>
    Private Sub cboShipCarrier_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboShipCarrier.SelectedIndexChanged
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    Private Sub cboShipStatus_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboShipStatus.SelectedIndexChanged
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    Private Sub cmdLoadList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLoadList.Click
        Shipping.PrintWHLoadList(ShipID, False)
    End Sub

    Private Sub txtShipBOL_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipBOL.TextChanged
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    Private Sub txtShipComments_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipComments.TextChanged
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    Private Sub txtShipDt_KeyPress(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipDt.KeyPress
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    Private Sub txtShipEquipNo_KeyPress(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipEquipNo.KeyPress
        SavedShip = False
        General.FormatSave(cmdShipSave, False)
    End Sub

    ''' <summary>
    ''' Comment edits mark the receiving header unsaved, separately from the shipping flag.
    ''' </summary>
    Private Sub txtComments_KeyPress(ByVal sender As Object, ByVal e As EventArgs) Handles txtComments.KeyPress
        SavedReceive = False
        General.FormatSave(cmdSave, False)
    End Sub

    Private Sub cmdClearList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClearList.Click
        Receiving.Item_Clear(Me)
    End Sub

    ''' <summary>
    ''' Checked means borderless and maximized. Unchecked restores a sizable window at a fixed 1167
    ''' x 761.
    ''' </summary>
    Private Sub chkWindowMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkWindowMode.Click
        If Not chkWindowMode.Checked Then
            ' WindowState is set back to Normal before Width and Height because size changes do
            ' not take effect on the restored window while it is maximized.
            WindowState = FormWindowState.Normal
            FormBorderStyle = FormBorderStyle.Sizable
            MaximizeBox = True
            MinimizeBox = True
            Me.Width = 1167
            Me.Height = 761
        Else
            WindowState = FormWindowState.Maximized
            FormBorderStyle = FormBorderStyle.None
            MaximizeBox = False
            MinimizeBox = False
        End If
        ' SaveSetting stores the choice in the per-user Visual Basic registry area under the
        ' "eDock" application key.
        SaveSetting("eDock", "Settings", "FullScreen", CStr(chkWindowMode.Checked))
    End Sub

    ''' <summary>
    ''' Image list indices used for button states: 16 pressed, 18 hovered, 17 normal. Mouse-up
    ''' returns to normal, not hover.
    ''' </summary>
    Private Sub cmdOpenRefresh_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdOpenRefresh.MouseDown
        cmdOpenRefresh.ImageIndex = 16
    End Sub

    Private Sub cmdOpenRefresh_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenRefresh.MouseEnter
        cmdOpenRefresh.ImageIndex = 18
    End Sub

    Private Sub cmdOpenRefresh_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenRefresh.MouseLeave
        cmdOpenRefresh.ImageIndex = 17
    End Sub

    Private Sub cmdOpenRefresh_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdOpenRefresh.MouseUp
        cmdOpenRefresh.ImageIndex = 17
    End Sub

    ''' <summary>
    ''' ItemChanged is read by cmdRcvItemBack_Click, which offers to save before leaving the item
    ''' panel. cboGrade's handler also sets it.
    ''' </summary>
    Private Sub cbo_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboInvClass.SelectedIndexChanged, cboPlasticsMelt.SelectedIndexChanged, cboColor.SelectedIndexChanged, cboFinish.SelectedIndexChanged, cboLCondition.SelectedIndexChanged, cboCoreSizeUOM.SelectedIndexChanged, cboRollWidthUOM.SelectedIndexChanged, cboDiameterUOM.SelectedIndexChanged, cboBasisWtUOM.SelectedIndexChanged, cboInvClassRoll.SelectedIndexChanged, cboColorRoll.SelectedIndexChanged, cboConditionDefault.SelectedIndexChanged, cboInvClassDefault.SelectedIndexChanged, cboColorDefault.SelectedIndexChanged, cboConditionRoll.SelectedIndexChanged, cboFinishRoll.SelectedIndexChanged
        ItemChanged = True
    End Sub

    ''' <summary>
    ''' txtQty and txtWt_Adj are not in this list, so RecalcItemWt's writes do not set the flag by
    ''' themselves. The input boxes that trigger it already do.
    ''' </summary>
    Private Sub txt_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnits.TextChanged, txtTarePer.TextChanged, txtWhseLoc.TextChanged, txtComment.TextChanged, txtRollNo.TextChanged, txtBasisWt.TextChanged, txtLinearLen1.TextChanged, txtCaliper.TextChanged, txtItemGross.TextChanged, txtCoreSize.TextChanged, txtCommentDefault.TextChanged
        ItemChanged = True
    End Sub

    ''' <summary>
    ''' Check-screen edits count as changes only while the search button is disabled. Values filled
    ''' in while search is still enabled do not mark the item dirty.
    ''' </summary>
    Private Sub cbo_ChkValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboChkRollRWUOM.SelectedIndexChanged, cboChkRollDiameterUOM.SelectedIndexChanged, cboChkRollBWUOM.SelectedIndexChanged, cboChkSheetCondition.SelectedIndexChanged, cboChkSheetSheetSizeUOM.SelectedIndexChanged, cboChkSheetBWUOM.SelectedIndexChanged, cboChkRollCondition.SelectedIndexChanged, cboChkSheetSheetSize.SelectedIndexChanged, cboChkRollCoreSizeUOM.SelectedIndexChanged, cboChkRollClass.SelectedIndexChanged, cboChkRollFinish.SelectedIndexChanged, cboChkRollLenUOM.SelectedIndexChanged, cboChkRollColor.SelectedIndexChanged
        If Not cmdChkSearch.Enabled Then ItemChkChanged = True
    End Sub

    Private Sub txt_ChkValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtChkRollRW.TextChanged, txtChkRollDiameter.TextChanged, txtChkLoc.TextChanged, txtChkRollCaliper.TextChanged, txtChkRollBW.TextChanged, txtChkNet.TextChanged, txtChkUnits.TextChanged, txtChkRollNo.TextChanged, txtChkComments.TextChanged, txtChkSheetCaliper.TextChanged, txtChkSheetBW.TextChanged, cboChkPhysicalJob.TextChanged, txtChkItemId.TextChanged, txtChkTarePer.TextChanged, txtChkWt_Adj.TextChanged, txtChkItemGross.TextChanged
        If Not cmdChkSearch.Enabled Then ItemChkChanged = True
    End Sub

    ''' <summary>
    ''' Stores both the webcam flag and the current list index, so the chosen camera is saved even
    ''' when it was picked before the box was checked.
    ''' </summary>
    Private Sub chkWebcam_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkWebcam.CheckedChanged
        If chkWebcam.Checked Then
            Declarations.GWEBCAM = True
        Else
            Declarations.GWEBCAM = False
        End If
        cboWebcamList.Enabled = Declarations.GWEBCAM
        SaveSetting("eDock", "Settings", "Webcam", CStr(Declarations.GWEBCAM))
        SaveSetting("eDock", "Settings", "WebcamIndex", CStr(cboWebcamList.SelectedIndex))
        cboWebcamList.Enabled = Declarations.GWEBCAM
    End Sub

    ''' <summary>
    ''' The combo's index is used directly as an index into videoDevices, so the list must be filled
    ''' in the same order as that collection. The device and its capabilities are only rebuilt when
    ''' at least one camera exists.
    ''' </summary>
    Private Sub cboWebcamList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboWebcamList.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "WebcamIndex", CStr(cboWebcamList.SelectedIndex))
        If Declarations.videoDevices.Count > 0 Then
            Declarations.videoDevice = New VideoCaptureDevice(Declarations.videoDevices(cboWebcamList.SelectedIndex).MonikerString)
            Declarations.videoCapabilities = Declarations.videoDevice.VideoCapabilities
        End If
    End Sub

    ''' <summary>
    ''' The index is saved so the selection can be restored later, while the printer name itself
    ''' goes into the global used for printing. The two printer handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub cboSTPrinterList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSTPrinterList.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "STPrinter", CStr(cboSTPrinterList.SelectedIndex))
        Declarations.GSTPRINTER = cboSTPrinterList.SelectedItem.ToString()
    End Sub

    Private Sub cboRPrinterList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboRPrinterList.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "RPrinter", CStr(cboRPrinterList.SelectedIndex))
        Declarations.GRPRINTER = cboRPrinterList.SelectedItem.ToString()
    End Sub

    Private Sub cboReportPrinterList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboReportPrinterList.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "ReportPrinter", CStr(cboReportPrinterList.SelectedIndex))
        Declarations.GREPORTPRINTER = cboReportPrinterList.SelectedItem.ToString()
    End Sub

    Private Sub cmdShipRefresh_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdShipRefresh.MouseDown
        cmdShipRefresh.ImageIndex = 16
    End Sub

    Private Sub cmdShipRefresh_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShipRefresh.MouseEnter
        cmdShipRefresh.ImageIndex = 18
    End Sub

    Private Sub cmdShipRefresh_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShipRefresh.MouseLeave
        cmdShipRefresh.ImageIndex = 17
    End Sub

    Private Sub cmdShipRefresh_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdShipRefresh.MouseUp
        cmdShipRefresh.ImageIndex = 17
    End Sub

    Private Sub PanelItemsRcv_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PanelItemsRcv.Paint
        ControlPaint.DrawBorder(e.Graphics, PanelItemsRcv.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    Private Sub PanelItemsPR_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PanelItemsPR.Paint
        ControlPaint.DrawBorder(e.Graphics, PanelItemsPR.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    Private Sub panelitemsps_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PanelItemsPS.Paint
        ControlPaint.DrawBorder(e.Graphics, PanelItemsPS.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    Private Sub cmdAddBulk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddBulk.Click
        Receiving.Item_AddBulk(Me)
    End Sub

    ''' <summary>
    ''' Index 1 stores recycling mode on (1) and any other index stores off (0). GCHANGEDMODE
    ''' becomes True only when the stored choice differs from the mode in GEDOCKRECYCLINGMODE.
    ''' Example: mode on and index 0 chosen gives True, while mode on and index 1 chosen gives
    ''' False.
    ''' </summary>
    Private Sub cboRecyclingMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboRecyclingMode.SelectedIndexChanged
        If cboRecyclingMode.SelectedIndex = 1 Then
            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", CStr(1))
            If Declarations.GEDOCKRECYCLINGMODE Then
                Declarations.GCHANGEDMODE = False
            Else
                Declarations.GCHANGEDMODE = True
            End If
        Else
            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", CStr(0))
            If Declarations.GEDOCKRECYCLINGMODE Then
                Declarations.GCHANGEDMODE = True
            Else
                Declarations.GCHANGEDMODE = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The combo text is tab-delimited with the scale name in field 1 and its numeric ID in field
    ''' 2. For "Dock&lt;TAB&gt;5" the ID is 5 and the name "Dock". The name is also shown on both
    ''' item-screen scale labels.
    ''' </summary>
    Private Sub cboTruckScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTruckScale.SelectedIndexChanged
        Declarations.GTRUCKSCALEID = CInt(PublicFunctions.CnvStgNum(PublicFunctions.GetField(cboTruckScale.Text, 2, vbTab)))
        Declarations.GTRUCKSCALENM = Trim(PublicFunctions.GetField(cboTruckScale.Text, 1, vbTab))
        lblItemScale.Text = Trim(PublicFunctions.GetField(cboTruckScale.Text, 1, vbTab))
        lblItemScaleS.Text = Trim(PublicFunctions.GetField(cboTruckScale.Text, 1, vbTab))
        SaveSetting("eDock", "Settings", "TruckScaleID", CStr(Declarations.GTRUCKSCALEID))
        SaveSetting("eDock", "Settings", "TruckScaleNm", Declarations.GTRUCKSCALENM)
    End Sub

    ''' <summary>
    ''' Same tab-delimited layout as the truck scale. The stored ID is what cmdItemGross_Click
    ''' checks for 0.
    ''' </summary>
    Private Sub cboFloorScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFloorScale.SelectedIndexChanged
        Declarations.GFLOORSCALEID = CInt(PublicFunctions.CnvStgNum(PublicFunctions.GetField(cboFloorScale.Text, 2, vbTab)))
        Declarations.GFLOORSCALENM = Trim(PublicFunctions.GetField(cboFloorScale.Text, 1, vbTab))
        SaveSetting("eDock", "Settings", "FloorScaleID", CStr(Declarations.GFLOORSCALEID))
        SaveSetting("eDock", "Settings", "FloorScaleNm", Declarations.GFLOORSCALENM)
    End Sub

    ''' <summary>
    ''' In contract mode, SelectedValue is a tab-delimited row: field 2 is the purchase order line
    ''' ID, 3 the unit type, 4 the price and 5 the price unit. In general mode, price, price unit
    ''' and line ID are reset to empty or zero.
    ''' </summary>
    Private Sub cboGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboGrade.SelectedIndexChanged
        Try
            cboUnitType.Enabled = True
            If bGradeFromPO Then
                Dim rdr As SqlDataReader
                Dim strValue As String = CStr(cboGrade.SelectedValue)
                ' With no bound value there is no order line, so pricing is cleared and the item
                ' is still marked changed before returning.
                If IsNothing(strValue) Then
                    Price = 0
                    PriceUOM = ""
                    PPO_ID = "0"
                    ItemChanged = True
                    Return
                End If

                PPO_ID = PublicFunctions.GetField(strValue, 2, vbTab)
                ' CDbl throws if field 4 is not numeric. The Catch below reports it, and the
                ' remaining fields stay unset.
                Price = CDbl(PublicFunctions.GetField(strValue, 4, vbTab))
                PriceUOM = PublicFunctions.GetField(strValue, 5, vbTab)
                ' The unit type comes from the order line and the combo is locked once a match is
                ' found. It reopens when the line carries no unit type, so the user can choose
                ' one.
                cboUnitType.SelectedIndex = PublicFunctions.Find_ComboValueField(cboUnitType, PublicFunctions.GetField(strValue, 3, vbTab), 1)
                If Not (cboUnitType.SelectedIndex = -1) Then cboUnitType.Enabled = False
                If PublicFunctions.GetField(strValue, 3, vbTab) = "" Then cboUnitType.Enabled = True

                ' Uses the shared connection in Declarations.cn, so it must be closed before
                ' another caller opens it. The close at the end of this block only runs when no
                ' exception occurs before it.
                Declarations.cn.Open()
                Dim cmd As New SqlCommand("EXEC q_eDock_GetPODetail @PPO_ID", Declarations.cn)
                cmd.Parameters.AddWithValue("@PPO_ID", PPO_ID)
                rdr = cmd.ExecuteReader()
                If rdr.Read() Then
                    ' Column 0 gives the product type. Only "Plastic" and "Roll" prefill fields,
                    ' and the rest are read by fixed ordinal. Reordering the procedure's result
                    ' columns would silently put values into the wrong controls.
                    If PublicFunctions.CnvText(rdr(0)).Trim() = "Plastic" Then
                        cboLCondition.SelectedIndex = PublicFunctions.Find_ComboField(cboLCondition, PublicFunctions.CnvText(rdr(20)).Trim(), 1)
                        cboFinish.SelectedIndex = PublicFunctions.Find_ComboField(cboFinish, PublicFunctions.CnvText(rdr(21)).Trim(), 1)
                        cboColor.SelectedIndex = PublicFunctions.Find_ComboField(cboColor, PublicFunctions.CnvText(rdr(30)).Trim(), 1)
                        cboPlasticsMelt.SelectedIndex = PublicFunctions.Find_ComboField(cboPlasticsMelt, PublicFunctions.CnvText(rdr(15)).Trim(), 1)
                    End If
                    ' Roll items prefill size, weight and length boxes as raw trimmed text, while
                    ' unit combos are matched by Find_ComboField on field 1 of each item.
                    If PublicFunctions.CnvText(rdr(0)).Trim() = "Roll" Then
                        txtBasisWt.Text = PublicFunctions.CnvText(rdr(4)).Trim()
                        cboBasisWtUOM.SelectedIndex = PublicFunctions.Find_ComboField(cboBasisWtUOM, PublicFunctions.CnvText(rdr(5)).Trim(), 1)
                        txtCaliper.Text = PublicFunctions.CnvText(rdr(11)).Trim()
                        txtDiameter.Text = PublicFunctions.CnvText(rdr(6)).Trim()
                        cboDiameterUOM.SelectedIndex = PublicFunctions.Find_ComboField(cboDiameterUOM, PublicFunctions.CnvText(rdr(7)).Trim(), 1)
                        txtRollWidth.Text = PublicFunctions.CnvText(rdr(8)).Trim()
                        cboRollWidthUOM.SelectedIndex = PublicFunctions.Find_ComboField(cboRollWidthUOM, PublicFunctions.CnvText(rdr(9)).Trim(), 1)
                        txtCoreSize.Text = PublicFunctions.CnvText(rdr(10)).Trim()
                        cboCoreSizeUOM.SelectedIndex = PublicFunctions.Find_ComboField(cboCoreSizeUOM, PublicFunctions.CnvText(rdr(19)).Trim(), 1)
                        txtLinearLen1.Text = PublicFunctions.CnvText(rdr(13)).Trim()
                        cboLinearLengthUOM.SelectedIndex = PublicFunctions.Find_ComboField(cboLinearLengthUOM, PublicFunctions.CnvText(rdr(23)).Trim(), 1)
                        cboColorRoll.SelectedIndex = PublicFunctions.Find_ComboField(cboColorRoll, PublicFunctions.CnvText(rdr(30)).Trim(), 1)
                        cboInvClassRoll.SelectedIndex = PublicFunctions.Find_ComboField(cboInvClassRoll, PublicFunctions.CnvText(rdr(21)).Trim(), 1)
                        cboPlasticsMelt.SelectedIndex = PublicFunctions.Find_ComboField(cboPlasticsMelt, PublicFunctions.CnvText(rdr(15)).Trim(), 1)
                    End If
                End If
                rdr.Close()
                Declarations.cn.Close()
                rdr = Nothing
            Else
                Price = 0
                PriceUOM = ""
                PPO_ID = "0"
            End If
            ItemChanged = True
        Catch ex As Exception
            General.ErrorHandler("frmMain", "cboGrade_SelectedIndexChanged", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub cboChkGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboChkGrade.SelectedIndexChanged
    End Sub

    Private Sub PanelReceiveScale_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PanelReceiveScale.Paint
        ControlPaint.DrawBorder(e.Graphics, PanelReceiveScale.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    Private Sub PanelSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PanelSearch.Click
        General.WksLkup(Me)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel3.Paint
        ControlPaint.DrawBorder(e.Graphics, Panel3.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' Shows the gross and tare timestamps kept in form fields for the current shipment.
    ''' </summary>
    Private Sub cmdShipTimestamp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShipTimestamp.Click
        MsgBox("Gross Date: " & GrossDtShip & vbCrLf & "Tare Date: " & TareDtShip, MsgBoxStyle.OkOnly)
    End Sub

    Private Sub cmdConnTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConnTest.Click
        General.TestConnection(Me)
    End Sub

    Private Sub UpdateServer(ByVal sender As Object, ByVal e As EventArgs) Handles PanelSettings.Leave
    End Sub

    ''' <summary>
    ''' The global flag is updated before being saved, so the new setting applies in this session as
    ''' well as the next.
    ''' </summary>
    Private Sub chkAutoApplyRcvWt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoApplyRcvWt.CheckedChanged
        If chkAutoApplyRcvWt.Checked Then
            Declarations.GAUTOAPPLYRCVWEIGHT = True
        Else
            Declarations.GAUTOAPPLYRCVWEIGHT = False
        End If
        SaveSetting("eDock", "Settings", "AutoApplyRcvWt", CStr(Declarations.GAUTOAPPLYRCVWEIGHT))
    End Sub

    ''' <summary>
    ''' The ship ID is captured before any save, and the ticket prints for that captured value.
    ''' Answering No cancels printing, and Yes saves first.
    ''' </summary>
    Private Sub cmdShipTicket_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShipTicket.Click
        Dim strShipID As String = ShipID
        If Not SavedShip Then
            If MsgBox("Ticket changes must be saved in order to print Shipping Ticket.", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Shipping Ticket") = MsgBoxResult.No Then Return
            Shipping.Save(Me, "")
        End If
        Receiving.PrintScaleTicket(strShipID, "Shipping", False, False)
    End Sub

    Private Sub lblUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblUpdate.Click
        General.InstallUpdateSyncWithInfo()
    End Sub

    Private Sub cboPRAccount_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPRAccount.SelectedIndexChanged
        PlantReceiving.AccountChanged(Me)
    End Sub

    Private Sub PanelPRScale_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PanelPRScale.Paint
        ControlPaint.DrawBorder(e.Graphics, PanelPRScale.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel border with a pen released by Using, unlike the 1-pixel ControlPaint borders
    ''' on the other panels.
    ''' </summary>
    Private Sub Panel15_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel15.Paint
        Using pen15 As New Pen(Color.DarkGray, 2.0F)
            e.Graphics.DrawRectangle(pen15, Panel15.ClientRectangle)
        End Using
    End Sub

    Private Sub Panel23_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel23.Paint
        Using pen23 As New Pen(Color.DarkGray, 2.0F)
            e.Graphics.DrawRectangle(pen23, Panel23.ClientRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' When the item has unsaved changes and the user chooses Yes, a failed Item_Insert keeps the
    ''' item panel open. Choosing No leaves and discards the edits.
    ''' </summary>
    Private Sub cmdRcvItemBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRcvItemBack.Click
        If ItemChanged Then
            If MsgBox("Save change(s)?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Checking") = MsgBoxResult.Yes Then
                If Not Receiving.Item_Insert(Me, True, False, False, True) Then Return
            End If
        End If
        ' Hides the item panel, shows the receiving list and header again, and clears the list's
        ' selection and current item before focus returns to it.
        PanelRcvItem.Visible = False
        PanelReceiving.Visible = True
        PanelHeader.Visible = True
        lvwItems.SelectedItem = Nothing
        lvwItems.CurrentItem = Nothing
        lvwItems.Focus()
        Activate()
    End Sub

    ''' <summary>
    ''' Shows image 21 on the back button when it is pressed.
    ''' </summary>
    Private Sub cmdRcvItemBack_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        cmdRcvItemBack.ImageIndex = 21
    End Sub
End Class
