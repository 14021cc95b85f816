' Handles warehouse switching and the related controls on the main form. Picking a warehouse,
' either from the label's dialog or from the combo, first offers to save any unsaved receiving or
' shipping ticket. It then writes the new name to the label and several globals, refills the
' plant-receiving unit type lists, and clicks the open and refresh buttons so their handlers run
' with the new warehouse. The warehouse group check box and combo update shared group globals.
' Scanned receiving items are marked confirmed through a tab-separated field in each list row's
' Tag, after which the totals are recomputed and the receiving ticket is saved.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.Enumerations

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changing the activity reloads the account combo with suppliers for "RECEIVING" or customers
    ''' for "SHIPPING" and relabels the date and location captions; any other text leaves everything
    ''' as it was.
    ''' </summary>
    Private Sub CboActivity_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles cboActivity.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and in that case SelectedItem would be
        ' Nothing, so the text check is skipped.
        If cboActivity.SelectedIndex <> -1 Then
            If cboActivity.SelectedItem.Text = "RECEIVING" Then
                lblStagingDate.Text = "RECEIVE DATE"
                lblStagingLocation.Text = "PICKUP-LOCATION"
                Call General.Fill_Suppliers(cboWksAccount, False, False, False)
                ' The new account list starts with no selection, and the location and order combos
                ' lose their data sources, because they belonged to an account of the other type.
                cboWksAccount.SelectedIndex = -1
                cboWksLocation.DataSource = Nothing
                cboWksLocation.SelectedIndex = -1
                cboOrderNo.DataSource = Nothing
                cboOrderNo.SelectedIndex = -1
            ElseIf cboActivity.SelectedItem.Text = "SHIPPING" Then
                lblStagingDate.Text = "SHIP DATE"
                lblStagingLocation.Text = "SHIP TO-LOCATION"
                Call General.Fill_Customers(cboWksAccount, False, False, False)
                cboWksAccount.SelectedIndex = -1
                cboWksLocation.DataSource = Nothing
                cboWksLocation.SelectedIndex = -1
                cboOrderNo.DataSource = Nothing
                cboOrderNo.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The index is stored under the "eDock" settings so the choice can be read back later, and the
    ''' item text is copied into GPRINTFORMAT.
    ''' </summary>
    Private Sub cboPrintFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrintFormat.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "PrintFormat", cboPrintFormat.SelectedIndex)
        GPRINTFORMAT = cboPrintFormat.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' Same pattern as the print format: the index is persisted and the text is kept in
    ''' GLABELFORMAT.
    ''' </summary>
    Private Sub cboLabelFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLabelFormat.SelectedIndexChanged
        SaveSetting("eDock", "Settings", "LabelFormat", cboLabelFormat.SelectedIndex)
        GLABELFORMAT = cboLabelFormat.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' The label acts as a link only when warehouse groups are enabled. It fills a modal picker
    ''' from General.Fill_WarehouseList and shows it. The picker's Tag is preset to Cancel, and a
    ''' Tag still equal to Cancel after the dialog closes ends the method without changing the
    ''' warehouse.
    ''' </summary>
    Private Sub LblWarehouse_Click() Handles lblWarehouse.Click
        Dim objInput As frmWarehouse
        Dim ListColumn As ListViewDetailColumn
        Try
            If GWAREHOUSEGROUPENABLED Then
                objInput = New frmWarehouse
                ' This is the default result, so closing the dialog any other way leaves Tag at
                ' Cancel and the selection is ignored.
                objInput.Tag = MsgBoxResult.Cancel
                'Clear Column header and rows
                objInput.lvwWarehouse.Columns.Clear()
                objInput.lvwWarehouse.Items.Clear()

                General.Fill_WarehouseList(objInput.lvwWarehouse)

                ' With an empty list the dialog is never shown. GROLLBACKWAREHOUSE is set to True
                ' and the method returns.
                If objInput.lvwWarehouse.Items.Count < 1 Then
                    MsgBox("No Warehouses exist in selected group.", MsgBoxStyle.Information, "Warehouse")
                    GROLLBACKWAREHOUSE = True
                    Exit Sub
                End If

                ' The window state and size come from stored settings. When no size is stored, the
                ' defaults are 500 wide by 473 high.
                If CBool(GetSetting("eDock", "Warehouse", "Maximized", False)) Then
                    objInput.WindowState = FormWindowState.Maximized
                    If GetSetting("eDock", "Settings", "FullScreen", True) = "False" Then
                        objInput.FormBorderStyle = FormBorderStyle.Sizable
                    Else
                        objInput.FormBorderStyle = FormBorderStyle.Sizable
                    End If
                Else
                    objInput.FormBorderStyle = FormBorderStyle.Sizable
                    objInput.Width = GetSetting("eDock", "Warehouse", "Width", 500)
                    objInput.Height = GetSetting("eDock", "Warehouse", "Height", 473)
                End If

                objInput.ShowDialog()

                ' The state and size are saved after every close, including a cancel, so the next
                ' opening reuses them.
                SaveSetting("eDock", "Warehouse", "Maximized", IIf(objInput.WindowState = FormWindowState.Maximized, True, False))
                SaveSetting("eDock", "Warehouse", "Height", objInput.Size.Height)
                SaveSetting("eDock", "Warehouse", "Width", objInput.Size.Width)

                If objInput.Tag = MsgBoxResult.Cancel Then
                    objInput.Dispose()
                    Exit Sub
                End If

                'Set Warehouse
                If objInput.Warehouse <> "" Then
                    'Check for unsaved ticket
                    If gEDockRecyclingMode Then
                        ' An ImageIndex of 13 on a save button marks an unsaved ticket, and 12
                        ' marks a saved one. A ticket is offered for saving only when it has an ID
                        ' and carries the 13 marker. Answering No sets the marker back to 12,
                        ' blanks the registry restore values and sets SavedReceive.
                        If ID <> "" And cmdPRSave.ImageIndex = 13 Then
                            Dim ires As DialogResult = MessageBox.Show(String.Format("Receiving Ticket {0} has not been saved. Would you like to save?", ID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                            If DialogResult.Yes = ires Then
                                PlantReceiving.Save(Me, False)
                            Else
                                cmdPRSave.ImageIndex = 12
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")
                                SavedReceive = True
                            End If
                        End If
                        ' The receiving ID is cleared whether or not the ticket was saved, so no
                        ' ticket stays current after the switch.
                        ID = ""
                        ' In recycling mode the plant shipping screen is cleared in every case
                        ' where a ship ID exists: after saving, after declining, or when it was
                        ' already saved.
                        If ShipID <> "" And cmdPSSave.ImageIndex = 13 Then
                            Dim ires As DialogResult = MessageBox.Show(String.Format("Shipping Ticket {0} has not been saved. Would you like to save?", ShipID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                            If DialogResult.Yes = ires Then
                                PlantShipping.Save(Me)
                                PlantShipping.Clear(Me)
                            Else
                                cmdPSSave.ImageIndex = 12
                                SavedShip = True
                                PlantShipping.Clear(Me)
                            End If
                        ElseIf ShipID <> "" Then
                            PlantShipping.Clear(Me)
                        End If
                        ShipID = ""
                    Else
                        ' Outside recycling mode, the standard receiving and shipping save buttons
                        ' and Save routines are used, and only the IDs are cleared.
                        If ID <> "" And cmdSave.ImageIndex = 13 Then
                            Dim ires As DialogResult = MessageBox.Show(String.Format("Receiving Ticket {0} has not been saved. Would you like to save?", ID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                            If DialogResult.Yes = ires Then
                                Receiving.Save(Me)
                            Else
                                cmdSave.ImageIndex = 12
                                SavedReceive = True
                            End If
                        End If
                        ID = ""
                        If ShipID <> "" And cmdShipSave.ImageIndex = 13 Then
                            Dim ires As DialogResult = MessageBox.Show(String.Format("Shipping Ticket {0} has not been saved. Would you like to save?", ShipID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                            If DialogResult.Yes = ires Then
                                Shipping.Save(Me, "")
                            Else
                                cmdShipSave.ImageIndex = 12
                                SavedShip = True
                            End If
                        End If
                        ShipID = ""
                    End If

                    ' The same trimmed name goes into the label text, its Tag, three globals and
                    ' the stored default group warehouse, so they all agree.
                    lblWarehouse.Text = objInput.Warehouse.Trim  'Display warehouse in label
                    lblWarehouse.Tag = objInput.Warehouse.Trim
                    GCURRENTWAREHOUSE = objInput.Warehouse.Trim
                    GWAREHOUSENM = objInput.Warehouse.Trim
                    GDEFAULTGROUPWAREHOUSE = objInput.Warehouse.Trim
                    SaveSetting("eDock", "Settings", "DefaultGroupWarehouse", objInput.Warehouse.Trim)
                    'FOR PLANT RECEIVING
                    Call Fill_UnitTypesPR(cboPRItemEquip)
                    Call Fill_UnitTypesPR(cboPRItemEquip2)

                    ' These are clicked only after the globals are set, so the open and refresh
                    ' handlers run with the new warehouse.
                    cmdOpen.PerformClick()
                    cmdOpenRefresh.PerformClick()
                End If
                ' The dialog is disposed here on the accepted path; the cancel path disposes it
                ' before its early exit.
                objInput.Dispose()
            End If
        Catch ex As Exception
            Call General.ErrorHandler("Warehouse", "Warehouse Selection", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only indexes above 0 switch the warehouse. Index 0 and no selection leave everything
    ''' unchanged. Unsaved tickets are handled as in the label dialog. Unlike that path, the label's
    ''' Tag takes the combo's SelectedValue, and the default group warehouse is stored only when
    ''' groups are enabled.
    ''' </summary>
    Private Sub CboWarehouse_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles cboWarehouse.SelectedIndexChanged
        Dim Rollback As Boolean = True

        Try
            If cboWarehouse.SelectedIndex > 0 Then
                'Check for unsaved ticket
                If gEDockRecyclingMode Then
                    ' As in the dialog path, 13 is the unsaved marker. Declining to save resets
                    ' the marker to 12 and blanks the registry restore values.
                    If ID <> "" And cmdPRSave.ImageIndex = 13 Then
                        Dim res As DialogResult = MessageBox.Show(String.Format("Receiving Ticket {0} has not been saved. Would you like to save?", ID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                        If DialogResult.Yes = res Then
                            PlantReceiving.Save(Me, False)
                        Else
                            cmdPRSave.ImageIndex = 12
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")
                            SavedReceive = True
                        End If
                    End If
                    ID = ""
                    If ShipID <> "" And cmdPSSave.ImageIndex = 13 Then
                        Dim res As DialogResult = MessageBox.Show(String.Format("Shipping Ticket {0} has not been saved. Would you like to save?", ShipID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                        If DialogResult.Yes = res Then
                            PlantShipping.Save(Me)
                            PlantShipping.Clear(Me)
                        Else
                            cmdPSSave.ImageIndex = 12
                            SavedShip = True
                            PlantShipping.Clear(Me)
                        End If
                    ElseIf ShipID <> "" Then
                        PlantShipping.Clear(Me)
                    End If
                    ShipID = ""
                Else
                    If ID <> "" And cmdSave.ImageIndex = 13 Then
                        Dim res As DialogResult = MessageBox.Show(String.Format("Receiving Ticket {0} has not been saved. Would you like to save?", ID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                        If DialogResult.Yes = res Then
                            Receiving.Save(Me)
                        Else
                            cmdSave.ImageIndex = 12
                            SavedReceive = True
                        End If
                    End If
                    ID = ""
                    If ShipID <> "" And cmdShipSave.ImageIndex = 13 Then
                        Dim res As DialogResult = MessageBox.Show(String.Format("Shipping Ticket {0} has not been saved. Would you like to save?", ShipID.Trim), "Unsaved Ticket", MessageBoxButtons.YesNo)
                        If DialogResult.Yes = res Then
                            Shipping.Save(Me, "")
                        Else
                            cmdShipSave.ImageIndex = 12
                            SavedShip = True
                        End If
                    End If
                    ShipID = ""
                End If
                'Set Warehouse
                lblWarehouse.Text = cboWarehouse.Text.Trim  'Display warehouse in label
                lblWarehouse.Tag = cboWarehouse.SelectedValue
                GCURRENTWAREHOUSE = cboWarehouse.Text.Trim
                GWAREHOUSENM = cboWarehouse.Text.Trim
                GDEFAULTGROUPWAREHOUSE = cboWarehouse.Text.Trim
                If GWAREHOUSEGROUPENABLED Then
                    SaveSetting("eDock", "Settings", "DefaultGroupWarehouse", cboWarehouse.Text.Trim)
                End If
                'FOR PLANT RECEIVING
                Call Fill_UnitTypesPR(cboPRItemEquip)
                Call Fill_UnitTypesPR(cboPRItemEquip2)

                ' These run after the globals are updated so their handlers see the new warehouse.
                cmdOpen.PerformClick()
                cmdOpenRefresh.PerformClick()
            End If
        Catch ex As Exception
            Call General.ErrorHandler("Warehouse", "Warehouse Changed", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub PanelHeader_Paint(sender As Object, e As PaintEventArgs) Handles PanelHeader.Paint

    End Sub

    Private Sub cmdLogout_CursorChanged(sender As Object, e As EventArgs) Handles cmdLogout.CursorChanged

    End Sub

    ''' <summary>
    ''' Before loading is done, the check box only sets GWAREHOUSEGROUPENABLED and the combo's
    ''' enabled state. After loading, unchecking also resets the combo to its first item and the
    ''' group to "ALL".
    ''' </summary>
    Private Sub ChkWhseGrp_CheckedChanged(sender As Object, e As EventArgs) Handles chkWhseGrp.CheckedChanged
        Try
            If GDONELOADING Then
                If chkWhseGrp.Checked Then
                    GWAREHOUSEGROUPENABLED = True
                    cboWhseGrp.Enabled = True
                    ' With "ALL" selected when groups are enabled, the changed-group flag is
                    ' cleared. Any other selection keeps the existing group globals.
                    If cboWhseGrp.cb.SelectedItem.ToString = "ALL" Then
                        GWAREHOUSEGROUP = "ALL"
                        GCHANGEDWAREHOUSEGROUP = False
                    End If
                Else
                    GWAREHOUSEGROUPENABLED = False
                    cboWhseGrp.Enabled = False
                    cboWhseGrp.cb.SelectedIndex = 0
                    GWAREHOUSEGROUP = "ALL"
                End If
            Else
                If chkWhseGrp.Checked Then
                    cboWhseGrp.Enabled = True
                    GWAREHOUSEGROUPENABLED = True
                Else
                    GWAREHOUSEGROUPENABLED = False
                    cboWhseGrp.Enabled = False
                End If
            End If
            ' The enabled flag is stored in every case, including while the form is still loading.
            SaveSetting("eDock", "Settings", "WarehouseGroupEnabled", GWAREHOUSEGROUPENABLED)

        Catch ex As Exception
            Call General.ErrorHandler("Warehouse Group Check", "Warehouse Changed", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored until loading is done. The group name is always saved. "ALL" resets the group and
    ''' clears the changed flag, while any other name only sets the changed flag; GWAREHOUSEGROUP is
    ''' not changed for it here.
    ''' </summary>
    Private Sub CboWhseGrp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboWhseGrp.SelectedIndexChanged
        Try
            If GDONELOADING Then
                SaveSetting("eDock", "Settings", "WarehouseGroup", cboWhseGrp.cb.SelectedItem.ToString)
                If cboWhseGrp.cb.SelectedItem.ToString = "ALL" Then
                    GCHANGEDWAREHOUSEGROUP = False
                    GWAREHOUSEGROUP = "ALL"
                Else
                    GCHANGEDWAREHOUSEGROUP = True
                End If
                ' The current warehouse is taken back from the label text, so it matches what is
                ' on screen.
                GCURRENTWAREHOUSE = lblWarehouse.Text
            End If
        Catch ex As Exception
            Call General.ErrorHandler("WarehouseGroup", "Warehouse Changed", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub CheckWarehouses()


    End Sub


    ''' <summary>
    ''' Keyboard focus and mouse hover both give the label a link look; the leave handler below
    ''' restores the normal colour and cursor.
    ''' </summary>
    Private Sub LblWarehouse_Enter(sender As Object, e As EventArgs) Handles lblWarehouse.Enter, lblWarehouse.MouseEnter
        lblWarehouse.ForeColor = SystemColors.Highlight
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub LblWarehouse_Leave(sender As Object, e As EventArgs) Handles lblWarehouse.Leave, lblWarehouse.MouseLeave
        lblWarehouse.ForeColor = SystemColors.ControlText
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' SET LISTVIEW CHECKED CONTROL ICON
    ''' </summary>
    ''' <param name="itemsList"></param>
    ''' <remarks></remarks>
    Public Sub SetCheckedImage(ByRef itemsList As tlListView)
        ' Refreshes every row's image and the confirmed totals from lvwItems. Each row's Tag is
        ' tab-separated: field 24 "1" means confirmed, field 9 is the quantity, field 5 is the
        ' unit count and field 10 is the unit-of-measure code. For example, two confirmed rows
        ' with quantities 1200 and 300 and unit counts 1 and 2 show "1,500" plus the unit name,
        ' and "3-Units".
        Dim ConfirmedQ As Long
        Dim ConfirmedU As Long
        Try
            ' ImageList2 index 1 is the confirmed icon and index 0 the unconfirmed one.
            For Each itm As ListViewDataItem In lvwItems.Items
                If GetField(itm.Tag, 24, vbTab) = "1" Then
                    itm.Image = ImageList2.Images(1)
                Else
                    itm.Image = ImageList2.Images(0)
                End If
            Next
            ConfirmedQ = 0
            ConfirmedU = 0
            For index As Integer = 0 To lvwItems.Items.Count - 1
                If GetField(lvwItems.Items(index).Tag, 24, vbTab) = "1" Then
                    ConfirmedQ += GetField(lvwItems.Items(index).Tag, 9, vbTab)
                    ConfirmedU += GetField(lvwItems.Items(index).Tag, 5, vbTab)
                End If
            Next
            If ConfirmedQ <> 0 Then
                ' The unit name comes from the first row only, whatever units the other rows
                ' carry.
                lblConfirmed.Text = Format(ConfirmedQ, "#,##0") + " " + CnvUOM_Name(GetField(lvwItems.Items(0).Tag, 10, vbTab))
            Else
                lblConfirmed.Text = 0
            End If
            ' Zero shows "0", one uses the singular "1-Unit", and anything larger uses "-Units".
            If ConfirmedU = 0 Then
                lblUnits.Text = "0"
            ElseIf ConfirmedU = 1 Then
                lblUnits.Text = "1-Unit"
            Else
                lblUnits.Text = ConfirmedU.ToString + "-Units"
            End If
        Catch ex As Exception
            Call General.ErrorHandler("SetCheckedImage", "Image Changed", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' If any row is checked, clear, bulk add, ticket and label are all disabled. With no row
    ''' checked they are enabled again, except that clear also stays off while chkDisableClear is
    ''' checked.
    ''' </summary>
    Private Sub LvwItems_ItemCheckedChanged(sender As Object, e As ListViewItemEventArgs) Handles lvwItems.ItemCheckedChanged
        Dim HasItemsChecked As Boolean = False
        For index As Integer = 0 To lvwItems.Items.Count - 1
            If lvwItems.Items(index).CheckState = ToggleState.On Then
                HasItemsChecked = True
            End If
        Next
        If HasItemsChecked Then
            cmdClearList.Enabled = False
            cmdAddBulk.Enabled = False
            cmdTicket.Enabled = False
            cmdLabel.Enabled = False
        Else
            cmdClearList.Enabled = Not chkDisableClear.Checked
            cmdAddBulk.Enabled = True
            cmdTicket.Enabled = True
            cmdLabel.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Marks a scanned serial as received. The first pass matches row text. The second pass runs
    ''' only if nothing matched and compares Tag field 23 instead. Each matching unconfirmed row
    ''' gets the confirmed icon and field 24 set to "1"; a row that was already confirmed shows a
    ''' message instead. After any match, the totals are recomputed as in SetCheckedImage and the
    ''' ticket is saved. An empty serial does nothing.
    ''' </summary>
    Public Sub UpdateRcvItemScanned(ByVal SerialNo As String)
        Dim OldNumber As String
        Dim Confirmed As Boolean
        Dim Matched As Integer
        Dim ConfirmedQ As Long
        Dim ConfirmedU As Long
        Try
            If SerialNo <> "" Then
                Confirmed = False
                Matched = -1
                ' The loop does not stop at the first hit. Every row with that text is processed,
                ' and each one already confirmed shows its own message.
                For index As Integer = 0 To lvwItems.Items.Count - 1
                    OldNumber = lvwItems.Items(index).Text
                    If OldNumber = SerialNo Then
                        Confirmed = True
                        Matched = index
                        If GetField(lvwItems.Items(index).Tag, 24, vbTab) = "0" Then
                            lvwItems.Items(index).Image = ImageList2.Images(1)
                            ' UpdateTag rewrites field 24 of the tab-separated Tag, so the
                            ' confirmation is kept with the row data that is later saved.
                            lvwItems.Items(index).Tag = UpdateTag(lvwItems.Items(index).Tag, 24, "1")
                            If GSCANTOPRINTER Then
                                ' The row is selected before the Receiving calls, which receive
                                ' only the form and not the row.
                                lvwItems.SelectedItem = lvwItems.Items(index)
                                Receiving.Item_Properties(Me, True, False)
                                Receiving.PrintLabel(Me, True, False)
                            End If
                        Else
                            MsgBox(String.Format("Item {0} has already been scanned.", SerialNo))
                        End If
                    End If
                Next
                If Not Confirmed Then
                    For index As Integer = 0 To lvwItems.Items.Count - 1
                        ' Field 23 is a second identifier used only when no row text matched the
                        ' scan.
                        If GetField(lvwItems.Items(index).Tag, 23, vbTab) = SerialNo Then
                            Confirmed = True
                            If index > Matched Then Matched = index
                            If GetField(lvwItems.Items(index).Tag, 24, vbTab) = "0" Then
                                lvwItems.Items(index).Image = ImageList2.Images(1)
                                lvwItems.Items(index).Tag = UpdateTag(lvwItems.Items(index).Tag, 24, "1")
                                If GSCANTOPRINTER Then
                                    lvwItems.SelectedItem = lvwItems.Items(index)
                                    Receiving.Item_Properties(Me, True, False)
                                    Receiving.PrintLabel(Me, True, False)
                                End If
                            Else
                                MsgBox(String.Format("Item {0} has already been scanned.", SerialNo))
                            End If
                        End If
                    Next
                End If
                ' Without any match, a message is shown and nothing is saved.
                If Not Confirmed Then
                    MsgBox(String.Format("No match found for item# {0}.", SerialNo), MsgBoxStyle.Information, "eDock")
                Else
                    'Update Confirmed Qty
                    ConfirmedQ = 0
                    ConfirmedU = 0
                    For index As Integer = 0 To lvwItems.Items.Count - 1
                        If GetField(lvwItems.Items(index).Tag, 24, vbTab) = "1" Then
                            ConfirmedQ += GetField(lvwItems.Items(index).Tag, 9, vbTab)
                            ConfirmedU += GetField(lvwItems.Items(index).Tag, 5, vbTab)
                        End If
                    Next
                    If ConfirmedQ <> 0 Then
                        lblConfirmed.Text = Format(ConfirmedQ, "#,##0") + " " + CnvUOM_Name(GetField(lvwItems.Items(0).Tag, 10, vbTab))
                    Else
                        lblConfirmed.Text = 0
                    End If
                    If ConfirmedU = 0 Then
                        lblUnits.Text = "0"
                    ElseIf ConfirmedU = 1 Then
                        lblUnits.Text = "1-Unit"
                    Else
                        lblUnits.Text = ConfirmedU.ToString + "-Units"
                    End If
                    ' The selection made for label printing is cleared before the save.
                    lvwItems.SelectedItem = Nothing
                    ' Save runs after any match, even when every matching row was already
                    ' confirmed.
                    Receiving.Save(Me)
                End If
            End If
        Catch ex As Exception
            Call General.ErrorHandler("UpdateRcvItemScanned", "Item Scanned", ex.Message, 1, ex)
        End Try
        ' Under Mono a closed message box leaves no control with the keyboard; SCAN takes it back.
        If scanMode Then cmdScanMode.Focus()
    End Sub
End Class
