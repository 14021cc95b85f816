' Applies a net weight entered on the main form to the only item in the receiving list. It shows
' the weight in a list column and writes it, along with a derived unit amount, into tab-separated
' fields of the item's Tag. It then marks the receive unsaved, recalculates weights and updates
' the scaled status. A second routine enables or disables the receiving controls as a group and
' sets the global lock flag to match.
Partial Module Receiving

    Public Sub ApplyNetWt(f As frmMain)

        Try
            ' Zero or several listed items leave everything unchanged, because one net weight
            ' cannot be assigned among several items.
            If f.lvwItems.Items.Count <> 1 Then
                Exit Sub
            End If

            Dim itmx As Telerik.WinControls.UI.ListViewDataItem
            Dim dNetWt As Double
            Dim dUnitsPerPlt As Double
            Dim dUnits As Double
            Dim sUnitType As String

            dNetWt = CnvStgNum(f.txtNet.Text)

            itmx = f.lvwItems.Items(0)

            ' Roll receiving shows the weight in column 6, otherwise column 5. KG is shown as
            ' whole numbers, MT with three decimals, any other unit with thousands separators, so
            ' 1234.56 shows as "1235", "1234.560" or "1,235".
            If GUSEROLLNORECEIVING Then
                If GSCALEWTUOM = "KG" Then
                    itmx(6) = Format(dNetWt, "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    itmx(6) = Format(dNetWt, "##0.000")
                Else
                    itmx(6) = Format(dNetWt, "#,##0")
                End If
            Else
                If GSCALEWTUOM = "KG" Then
                    itmx(5) = Format(dNetWt, "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    itmx(5) = Format(dNetWt, "##0.000")
                Else
                    itmx(5) = Format(dNetWt, "#,##0")
                End If
            End If

            ' Fields 4 and 5 of the Tag feed the unit type and per-pallet count used below.
            sUnitType = GetField(itmx.Tag, 4, vbTab)
            dUnitsPerPlt = CnvStgNum(GetField(itmx.Tag, 5, vbTab))

            dUnits = GetUnitTypeAdj(sUnitType)
            ' The unit amount is GetUnitTypeAdj's value times the per-pallet count, so 2 and 10
            ' give 20. A count of zero or less forces it to 0.
            If dUnitsPerPlt > 0 Then
                dUnits = dUnits * dUnitsPerPlt
            Else
                dUnits = 0
            End If

            ' Field 9 gets the net weight, field 13 net plus units, and field 12 the units, so net
            ' 1000 with 20 units stores 1020 in field 13.
            itmx.Tag = ReplaceField(itmx.Tag, 9, CStr(dNetWt), vbTab)
            itmx.Tag = ReplaceField(itmx.Tag, 13, CStr(dNetWt + dUnits), vbTab)
            itmx.Tag = ReplaceField(itmx.Tag, 12, CStr(dUnits), vbTab)

            ' Flags the receive as unsaved and refreshes the Save button before weights are
            ' recalculated.
            f.SavedReceive = False
            FormatSave(f.cmdSave, False)
            f.RecalcWt()
            SetStatusScaled(f)

        Catch ex As Exception
            ' Failures are reported through ErrorHandler and not rethrown.
            ErrorHandler("Receiving", "ApplyNetWt", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both branches cover the same controls. GRECEIVINGLOCKEDDOWN always ends up the opposite of
    ''' enable.
    ''' </summary>
    Public Sub SetEnabledStatus(f As frmMain, enable As Boolean)

        If enable Then
            f.cmdScanMode.Enabled = True
            f.cmdSetLoc.Enabled = True
            f.cmdAdd.Enabled = True
            ' Clear stays disabled while chkDisableClear is checked.
            f.cmdClearList.Enabled = Not f.chkDisableClear.Checked
            f.cmdAddBulk.Enabled = True
            f.cmdRcvCheckItems.Enabled = True
            f.cmdTicket.Enabled = True
            f.cmdLabel.Enabled = True
            f.cmdGross.Enabled = True
            f.cmdTare.Enabled = True
            f.cmdSelectScale.Enabled = True
            f.lvwItems.Enabled = True
            f.cmdSave.Enabled = True
            f.cmdRefresh.Enabled = True
            f.cmdImages.Enabled = True
            f.cboStatus.Enabled = True
            f.txtReceiveDt.Enabled = True
            f.cboCarrier.Enabled = True
            f.txtEquipNo.Enabled = True
            f.txtBOL.Enabled = True
            f.txtComments.Enabled = True
            f.txtGross.Enabled = True
            f.txtTare.Enabled = True
            GRECEIVINGLOCKEDDOWN = False
        Else
            ' Disabling also resets the scan button's colours and turns scanMode off. Enabling
            ' restores neither.
            f.cmdScanMode.BackColor = System.Drawing.Color.Gainsboro
            f.cmdScanMode.ForeColor = System.Drawing.SystemColors.ControlText
            f.cmdScanMode.Enabled = False
            f.cmdSetLoc.Enabled = False
            f.cmdAdd.Enabled = False
            f.cmdClearList.Enabled = False
            f.cmdAddBulk.Enabled = False
            f.cmdRcvCheckItems.Enabled = False
            f.cmdTicket.Enabled = False
            f.cmdLabel.Enabled = False
            f.cmdGross.Enabled = False
            f.cmdTare.Enabled = False
            f.cmdSelectScale.Enabled = False
            f.lvwItems.Enabled = False
            f.cmdSave.Enabled = False
            f.cmdRefresh.Enabled = False
            f.cmdImages.Enabled = False
            f.cboStatus.Enabled = False
            f.txtReceiveDt.Enabled = False
            f.cboCarrier.Enabled = False
            f.txtEquipNo.Enabled = False
            f.txtBOL.Enabled = False
            f.txtComments.Enabled = False
            f.txtGross.Enabled = False
            f.txtTare.Enabled = False
            GRECEIVINGLOCKEDDOWN = True
            f.scanMode = False
        End If

    End Sub

End Module
