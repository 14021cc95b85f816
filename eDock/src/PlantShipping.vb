' Runs the plant shipping screen of frmMain. It loads a worksheet and its items from SQL Server
' into the form, lets the user add, edit and remove items through a detail panel and a scrollable
' list of row controls, totals the weights, and writes everything back in one transaction.
' Properties fills the form and records BSTimeStamp, which Save later compares to detect edits
' made by someone else. Each item lives in lvwPSItems with its data packed into a tab-separated
' Tag that Item_Properties, Item_Insert, RecalcWt and Save all read by field position.
' PanelItemsPS mirrors lvwPSItems row for row, and removed detail IDs wait in arrShipRemove until
' Save deletes them.
Imports eDock.Declarations
Imports C1.C1Report
Imports C1.C1Preview
Imports System.IO

Module PlantShipping
    ''' <summary>
    ''' Shared by the two mouse handlers below. Mouse-down stores where a left-button drag began on
    ''' a row, and mouse-move scrolls PanelItemsPS by the distance from that point.
    ''' </summary>
    Dim m_PanStartPoint As New Point

    ''' <summary>
    ''' Loads worksheet BuySellNo, optionally narrowed by RelNo, into the shipping panel. The order
    ''' is fixed: take the lock, read four result sets of one procedure in sequence, check the
    ''' department, then set the carrier and payment flags and the totals. Every early exit after
    ''' the lock releases it and clears the form. At the end this worksheet becomes GLASTSHIPPING,
    ''' the one whose lock the next load releases.
    ''' </summary>
    Public Sub Properties(ByVal f As frmMain, ByVal BuySellNo As String, Optional ByVal RelNo As String = "")
        Try
            Dim SQL, ShipPrompt As String
            Dim cmd As SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader

            Cursor.Current = Cursors.WaitCursor
            ' The form is marked unsaved while it is filled, and only near the end is it marked
            ' saved again, so a load that fails part way does not look saved.
            f.SavedShip = False

            ' Pairs with the ResumeLayout at the end and the one in the Catch block, so the many
            ' control updates below are laid out once.
            f.SuspendLayout()

            If GPESSLOCKING = True Then
                Dim strUserNm As String
                ' CheckLock returns the literal TrueQ when the worksheet is free. Any other value
                ' is shown as the name of the user who holds it, and loading stops before the form
                ' is touched.
                strUserNm = CheckLock(BuySellNo)
                If strUserNm <> "TrueQ" Then
                    MsgBox("Unable to edit shipping job." & vbCrLf & "User " & strUserNm & " already has worksheet " & BuySellNo & " open.", vbOKOnly + vbExclamation, "Plant Shipping")
                    Exit Sub
                Else
                    'Lock PS
                    If CreateLock(BuySellNo) = False Then
                        ' Reached only when CreateLock fails. No lock was taken, so nothing is
                        ' released on this path.
                        MsgBox("Unable to edit shipping job." & vbCrLf & " Cannot create lock on worksheet " & BuySellNo & ".", vbOKOnly + vbExclamation, "Plant Shipping")
                        Exit Sub
                    End If 'create lock
                End If 'lock check
            End If 'IsGPES

            'BuySell Info
            SQL = "EXEC q_GetDispatchWksInfoMulti @BuySellNo, @RelNo, ''"
            ' The procedure returns four result sets, read in this order: a blocking prompt, the
            ' header row, the item rows and the delivery row. Each dr.NextResult below moves to
            ' the next set, so the reads must keep this order even when a set has no row.
            cmd = New SqlClient.SqlCommand(SQL, cn)
            ' If(x, "") turns Nothing into an empty string. A SqlParameter whose value is Nothing
            ' counts as not supplied, and the EXEC would fail.
            cmd.Parameters.AddWithValue("@BuySellNo", If(BuySellNo, ""))
            cmd.Parameters.AddWithValue("@RelNo", If(RelNo, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                ShipPrompt = CnvText(dr.Item(0))
                ' Non-empty text in the first set is a message that blocks shipping. Both the new
                ' lock and the previous one are released before Clear runs, because Clear blanks
                ' GLASTSHIPPING and ReleaseLock(GLASTSHIPPING) would then get an empty name.
                If ShipPrompt <> "" Then
                    cn.Close()
                    If GPESSLOCKING Then ReleaseLock(BuySellNo) : ReleaseLock(GLASTSHIPPING)
                    MsgBox(ShipPrompt, vbOKOnly + vbExclamation, "Checking")
                    Call Clear(f)
                    Exit Sub
                End If
            End If

            dr.NextResult()
            If dr.Read Then
                ' The three street lines and a combined city line fill four labels, and empty
                ' lines are removed so the text has no gaps.
                Dim TempAddress1, TempAddress2, TempAddress3, TempAddress4 As String
                Dim TempCity, TempState, TempPostal As String

                BuySellNo = CnvText(dr.Item("BuySellNo"))
                f.cboPSStatus.Text = "OPEN"
                f.PickUpNo = BuySellNo

                'Ship No & Rel No
                f.txtPSBuySellNo.Text = BuySellNo

                'Ship From Address
                TempAddress1 = CnvText(dr.Item("Addr1"))
                TempAddress2 = CnvText(dr.Item("Addr2"))
                TempAddress3 = CnvText(dr.Item("Addr3"))
                TempCity = CnvText(dr.Item("City"))
                TempState = CnvText(dr.Item("Region"))
                TempPostal = CnvText(dr.Item("PostalCd"))
                ' City, region and postal code joined with single spaces, for example "City ST
                ' 00000".
                TempAddress4 = TempCity & " " & TempState & " " & TempPostal

                If TempAddress3 = "" Then
                    TempAddress3 = TempAddress4
                    TempAddress4 = ""
                End If
                If TempAddress2 = "" Then
                    TempAddress2 = TempAddress3
                    TempAddress3 = TempAddress4
                    TempAddress4 = ""
                End If
                If TempAddress1 = "" Then
                    TempAddress1 = TempAddress2
                    TempAddress2 = TempAddress3
                    TempAddress3 = TempAddress4
                    TempAddress4 = ""
                End If
                f.lblPSAddr1.Text = TempAddress1
                f.lblPSAddr2.Text = TempAddress2
                f.lblPSAddr3.Text = TempAddress3
                f.lblPSAddr4.Text = TempAddress4

                ' A DBNull date stays Nothing. Item_Insert later fills any date that is still
                ' Nothing with Now before it saves.
                f.TareDtShip = IIf(IsDBNull(dr.Item("TareDt")), Nothing, dr.Item("TareDt"))
                f.GrossDtShip = IIf(IsDBNull(dr.Item("GrossDt")), Nothing, dr.Item("GrossDt"))
                f.NetDtShip = IIf(IsDBNull(dr.Item("NetDt")), Nothing, dr.Item("NetDt"))
                f.ShipWeighedBy = CnvText(dr.Item("TareOper"))

                'General Info
                Dim tmpStatus As String
                ' R, A and S all show COMPLETED, and any other code keeps the OPEN set above. Save
                ' writes S for COMPLETED, so a ticket loaded with R or A and then saved comes back
                ' as S.
                tmpStatus = CnvText(dr.Item("ShippingOK"))
                If tmpStatus = "R" Or tmpStatus = "A" Or tmpStatus = "S" Then
                    f.cboPSStatus.Text = "COMPLETED"
                End If

                f.PSNotes = CnvText(dr.Item("Notes"))
                ' One image index marks an empty note and the other a note with text. EditNote
                ' uses the same pair when the note changes.
                If f.PSNotes.Trim = "" Then
                    f.cmdPSNote.ImageIndex = 22
                Else
                    f.cmdPSNote.ImageIndex = 23
                End If

                'Show the sales order number and the release number instead of the customer's purchase order number
                Dim tmpSalesOrder As String = CnvText(dr.Item("SalesOrderNo"))
                ' lblPSOrder later decides whether Item_Add offers contract grades, and Save sends
                ' it as @SPo for new detail rows.
                f.lblPSOrder.Text = tmpSalesOrder.Trim
                f.PONo = tmpSalesOrder.Trim
                RelNo = CnvText(dr.Item("RelNo"))
                f.txtPSRelNo.Text = RelNo.Trim
                f.ShipRelNo = RelNo
                Dim tmpSealNo As String = CnvText(dr.Item("SealNo"))
                f.txtPSSealNo.Text = tmpSealNo.Trim
                If IsDBNull(dr.Item("ShippingDt")) = False Then
                    ' A missing shipping date defaults to today, so the date picker always holds a
                    ' value for Save's due-date calculation.
                    f.txtPSShipDt.Value = CDate(dr.Item("ShippingDt"))
                Else
                    f.txtPSShipDt.Value = Now.Date
                End If
                f.txtPSBooking.Text = CnvText(dr.Item("BookingNo")).ToString.Trim

                ' The edit stamp from this same load. Save compares it with q_GetTimeStamp before
                ' writing and refuses if they differ.
                f.BSTimeStamp = CnvNum(dr.Item("LastEdit"))
            Else
                cn.Close()
                If GPESSLOCKING Then ReleaseLock(BuySellNo) : ReleaseLock(GLASTSHIPPING)
                MsgBox("Selected pickup worksheet is not available for shipping.", vbOKOnly + vbExclamation, "Checking")
                Call Clear(f)
                Exit Sub
            End If
            dr.NextResult()

            'eScale Items
            Dim iItemCount As Integer = 0
            Dim TotalEquipWt As Integer = 0
            Dim TotalWt As Integer = 0
            ' TotalContainer counts the items with non-zero tare seen so far and numbers them in
            ' Tag field 10. The form's weight totals come from RecalcWt, which re-reads the Tags.
            Dim TotalContainer As Long = 0

            Dim citms() As Telerik.WinControls.UI.ListViewDataItem
            ' citms starts with one empty slot. Each loop pass grows the array to iItemCount and
            ' then fills that index, so after n items it holds exactly n. AddRange runs only when
            ' at least one row was read.
            ReDim Preserve citms(iItemCount)
            f.lvwPSItems.Items.Clear()
            f.arrShipRemove.Clear()

            While dr.Read
                Dim TmpGradeID, TmpDesc, TmpUnitType, TmpBuySellNo, TmpSPO_ID As String
                Dim TmpWt, TmpUnits, TmpTareWt, TmpTareWtPerUnit As Integer
                Dim TmpDetailID As String

                Dim iItmObj As Telerik.WinControls.UI.ListViewDataItem
                TmpGradeID = CnvText(dr.Item("GradeID"))
                TmpUnitType = CnvText(dr.Item("UnitType"))
                TmpUnits = CnvNum(dr.Item("Units"))
                TmpDesc = CnvText(dr.Item("DESCRIPTION"))
                TmpBuySellNo = CnvText(dr.Item("InvoiceDesc"))
                TmpDetailID = CnvText(dr.Item("DetailID"))

                TmpWt = CnvNum(dr.Item("sWeight")) 'gets cut off at the decimal point - DO NOT KNOCK OFF DECIMAL HERE!
                TmpSPO_ID = IIf(IsDBNull(dr.Item("SPO_ID")), "", dr.Item("SPO_ID"))
                If InStr(1, CStr(TmpWt), ".") > 0 Then
                    'cleanup decimals using whole numbers
                    TmpWt = CnvNum(Mid(TmpWt, 1, InStr(1, CStr(TmpWt), ".") - 1))
                End If
                ' A non-empty InvoiceDesc replaces the grade description, both for display and in
                ' Tag field 6.
                If TmpBuySellNo <> "" Then TmpDesc = TmpBuySellNo
                TmpTareWt = CnvNum(dr.Item("TareWt"))
                TmpTareWtPerUnit = CnvNum(dr.Item("TareWtPerUnit"))

                TotalEquipWt = TotalEquipWt + TmpTareWt
                TotalWt = TotalWt + TmpWt

                ' Example: items with tare 0, 30 and 40 get container numbers "0", "1" and "2" in
                ' field 10.
                If TmpTareWt <> 0 Then
                    TotalContainer = TotalContainer + 1
                End If

                ' The Tag built below has 11 tab-separated fields: 1 grade ID, 2 unit type, 3
                ' units, 4 detail ID, 5 gross weight (net plus tare), 6 description, 7 tare per
                ' unit, 8 total tare, 9 always "0", 10 container number, 11 SPO_ID. Other methods
                ' read these by position, so the order is a contract. Example: net 800 and tare
                ' 200 store 1000 in field 5.
                iItmObj = New Telerik.WinControls.UI.ListViewDataItem()
                iItmObj.SubItems.Add(TmpDesc)

                ' The weight text follows GSCALEWTUOM. KG gives whole numbers with no separators
                ' ("12500 KG"), MT gives three decimals ("12500.000 MT"), and any other unit gives
                ' thousands separators, such as "12,500" followed by the unit.
                If GSCALEWTUOM = "KG" Then
                    iItmObj.SubItems.Add(Format(TmpWt, "##0") & " " & GSCALEWTUOM)
                ElseIf GSCALEWTUOM = "MT" Then
                    iItmObj.SubItems.Add(Format(TmpWt, "##0.000") & " " & GSCALEWTUOM)
                Else
                    iItmObj.SubItems.Add(Format(TmpWt, "#,##0") & " " & GSCALEWTUOM)
                End If

                iItmObj.SubItems.Add(IIf(CnvNum(TmpUnits) <> 0, TmpUnits & " ", " ") & PublicFunctions.CnvUnitName(TmpUnitType))

                'Detail ID & Grade ID added to tag info
                iItmObj.Tag = TmpGradeID & vbTab & TmpUnitType & vbTab & TmpUnits & vbTab & TmpDetailID & vbTab & (TmpWt + TmpTareWt) & vbTab & TmpDesc & vbTab & TmpTareWtPerUnit & vbTab & TmpTareWt & vbTab & "0" & vbTab & IIf(TmpTareWt <> 0, CStr(TotalContainer), "0") & vbTab & TmpSPO_ID

                ReDim Preserve citms(iItemCount)
                citms(iItemCount) = iItmObj
                iItemCount = iItemCount + 1

            End While

            If iItemCount > 0 Then
                f.lvwPSItems.Items.AddRange(citms)
            End If


            dr.NextResult()

            'EquipNo
            If dr.Read Then 'assumes only one equipment per load
                ' DeliveryItemID identifies the existing WKSDelivery row. Save updates or deletes
                ' that row when the value is non-zero, and inserts a new row when it is zero.
                f.DeliveryItemID = CnvNum(dr.Item("ItemID"))
                f.txtPSEquipNo.Text = CnvText(dr.Item("TrailerNo"))
                ' A vendor of (OTHER) with a non-blank InvoiceDesc means the carrier was typed in
                ' by hand. That name is looked up in the carrier combo, and if it is not there it
                ' goes into txtPSCarrier.
                If PublicFunctions.CnvText(dr.Item("InvoiceDesc")).ToString.Trim <> "" And Trim(PublicFunctions.CnvText(dr.Item("VendorID"))) = "(OTHER)" Then
                    f.cboPSCarrier.SelectedIndex = Find_ComboValueField(f.cboPSCarrier, PublicFunctions.CnvText(dr.Item("InvoiceDesc")).ToString.Trim, 1)
                    If f.cboPSCarrier.SelectedIndex = -1 Then
                        'not in the carrier list - send text to other box
                        f.txtPSCarrier.Text = PublicFunctions.CnvText(dr.Item("InvoiceDesc")).ToString.Trim
                    End If
                Else
                    ' A regular carrier is matched by vendor ID. With no match the combo text is
                    ' blanked rather than left with stale text.
                    f.cboPSCarrier.SelectedIndex = Find_ComboValueField(f.cboPSCarrier, PublicFunctions.CnvText(dr.Item("VendorID")).ToString.Trim(), 1)
                    If f.cboPSCarrier.SelectedIndex = -1 Then f.cboPSCarrier.Text = ""
                    f.cboPSCarrier.Enabled = True
                    f.txtPSCarrier.Enabled = True
                End If
            Else
                ' With no delivery row, the carrier and equipment fields reset, and a zero
                ' DeliveryItemID tells Save to insert a new row if a carrier or equipment number
                ' is entered.
                f.DeliveryItemID = 0
                f.cboPSCarrier.SelectedIndex = -1
                f.txtPSCarrier.Text = ""
                f.txtPSEquipNo.Text = ""
            End If

            ' Closing cn also ends the open reader. cn must be closed before its next Open,
            ' because opening an SqlConnection that is already open throws.
            cn.Close()
            dr.Close()


            Dim GlAcct As String
            cn.Open()
            ' COID is the worksheet's department. The check below compares it with the user's
            ' default department.
            cmd = New SqlClient.SqlCommand("SELECT COID FROM BuySell WITH (NOLOCK) WHERE BuySellNo = @BuySellNo", cn)
            cmd.Parameters.AddWithValue("@BuySellNo", If(BuySellNo, ""))
            dr = cmd.ExecuteReader
            If dr.Read Then
                GlAcct = Trim(CnvText(dr.Item("COID")))
            Else
                GlAcct = ""
            End If
            cn.Close()
            dr.Close()

            ' When GLOCKDEFDEPT is on and the departments differ, the form that was just filled is
            ' cleared and the locks released, so the user cannot keep another department's ticket
            ' on screen.
            If GlAcct <> GDEFDEPT And GLOCKDEFDEPT = True Then
                cn.Close()
                If GPESSLOCKING Then ReleaseLock(BuySellNo) : ReleaseLock(GLASTSHIPPING)
                Clear(f)
                MsgBox("You do not have permission to view Receiving Tickets of other departments.", vbOKOnly + vbExclamation, "Shipping")
                Exit Sub
            End If

            ' Whitespace-only text becomes "", and that value is used for both the carrier-paid
            ' and freight-paid checks.
            Dim currCarr = Trim(f.txtPSCarrier.Text)
            If String.IsNullOrWhiteSpace(currCarr) Then currCarr = ""
            f.ShipCarrierPaid = IsCarrierPaid(BuySellNo, currCarr)

            ' The order matters. The carrier controls are first enabled for an active account,
            ' then disabled again if the carrier is already paid, so a paid carrier stays locked
            ' even on an active account.
            If f.HasInactiveAccount = False Then
                f.cboPSCarrier.Enabled = True
                f.txtPSCarrier.Enabled = True
            End If

            If f.ShipCarrierPaid Then
                f.cboPSCarrier.Enabled = False
                f.txtPSCarrier.Enabled = False
            End If

            f.ShipID = BuySellNo
            f.SupplierPaid = IsSupplierPaid(f.ShipID)
            f.FreightPaid = IsFreightPaid(f.ShipID, currCarr)
            f.lblPSTicketNo.Text = BuySellNo
            ' Fills the total labels from the Tags loaded above. Save reads its weights back from
            ' those labels.
            RecalcWt(f)
            FormatTabs(f, 3)

            ' Every panel is hidden before PanelPlantShip is shown, so only the shipping panel is
            ' visible however the user got here.
            f.PanelLogin.Visible = False
            f.PanelSettings.Visible = False
            f.PanelReceiving.Visible = False
            f.PanelOpen.Visible = False
            f.PanelPlantShip.Visible = False
            f.PanelPlantRcv.Visible = False
            f.PanelPSItem.Visible = False
            f.PanelPlantShip.Visible = True

            f.SavedShip = True
            FormatSave(f.cmdPSSave, True)

            ' The previous worksheet's lock is released only when it belongs to a different
            ' worksheet. Releasing the same number would drop the lock just taken.
            If GPESSLOCKING = True And BuySellNo <> GLASTSHIPPING And BuySellNo <> "" Then
                Call ReleaseLock(GLASTSHIPPING)
            End If
            GLASTSHIPPING = BuySellNo

            f.ResumeLayout()
        Catch ex As Exception
            ' Balances the SuspendLayout if an exception occurs mid-load. The cursor is restored
            ' in Finally on every path.
            f.ResumeLayout()
            ErrorHandler("PlantShipping", "Properties", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Resets every shipping field, the item list and the removal queue. It also sets GLASTSHIPPING
    ''' to "" without calling ReleaseLock, so callers holding a lock release it before calling
    ''' Clear, as Properties does.
    ''' </summary>
    Public Sub Clear(ByVal f As frmMain)
        Try
            Cursor.Current = Cursors.WaitCursor
            f.arrShipRemove.Clear()
            GLASTSHIPPING = ""
            f.ShipID = ""
            f.ShipRelNo = ""
            f.lblPSTicketNo.Text = ""

            f.txtPSBuySellNo.Text = ""
            f.txtPSShipDt.Value = Now.Date
            f.txtPSBooking.Text = ""
            f.PickUpNo = ""
            f.txtPSRelNo.Text = ""

            f.lblPSAddr1.Text = ""
            f.lblPSAddr2.Text = ""
            f.lblPSAddr3.Text = ""
            f.lblPSAddr4.Text = ""

            f.TareDtShip = Nothing
            f.GrossDtShip = Nothing
            f.NetDtShip = Nothing
            f.ShipWeighedBy = ""

            f.txtPSEquipNo.Text = ""
            f.lblPSOrder.Text = ""
            f.txtPSSealNo.Text = ""
            f.cboPSCarrier.SelectedIndex = -1
            f.cboPSCarrier.Text = ""
            f.txtPSCarrier.Text = ""

            f.BSTimeStamp = 0
            f.ShipCarrierPaid = False
            f.DeliveryItemID = 0

            f.lvwPSItems.Items.Clear()
            ' With the list empty, RecalcWt writes zero totals, for example "0" followed by the
            ' unit.
            RecalcWt(f)
            FormatSave(f.cmdPSSave, True)
            ' An empty form counts as saved, so leaving it raises no unsaved state.
            f.SavedShip = True
            f.cboPSStatus.Focus()
        Catch ex As Exception
            ErrorHandler("PlantShipping", "Clear", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the detail panel's equipment adjustment and net weight from its text boxes. The
    ''' adjustment is per-unit equipment weight times units, and only when chkPSItemAdjust is
    ''' ticked; net is gross minus adjustment. Example: 50 per unit, 4 units, gross 1,000 gives 200
    ''' and 800, and with the box unticked it gives 0 and 1,000. A negative net can appear here;
    ''' Item_Insert refuses to save it.
    ''' </summary>
    Public Sub CalcDetail(ByVal f As frmMain)
        Try
            Dim EWt As Integer
            Dim Units As Integer
            Dim AdjWt As Integer
            Dim bApplyWt As Boolean = False
            If f.chkPSItemAdjust.Checked = True Then
                bApplyWt = True
            End If

            EWt = CnvStgNum(f.txtPSItemEquipWt.Text)
            Units = CnvStgNum(f.txtPSItemUnits.Text)
            ' Integer multiplication. Overflow raises OverflowException, which the Catch passes to
            ' ErrorHandler.
            AdjWt = EWt * Units
            If bApplyWt = False Then
                AdjWt = 0
            End If

            'Net Wt Rule > Gross - Tare
            If GSCALEWTUOM = "KG" Then
                f.txtPSItemEquipAdjWt.Text = Format(AdjWt, "##0")
                f.txtPSItemNetWt.Text = Format(CnvStgNum(f.txtPSItemWt.Text) - AdjWt, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                f.txtPSItemEquipAdjWt.Text = Format(AdjWt, "##0.000")
                f.txtPSItemNetWt.Text = Format(CnvStgNum(f.txtPSItemWt.Text) - AdjWt, "##0.000")
            Else
                f.txtPSItemEquipAdjWt.Text = Format(AdjWt, "#,##0")
                f.txtPSItemNetWt.Text = Format(CnvStgNum(f.txtPSItemWt.Text) - AdjWt, "#,##0")
            End If
        Catch ex As Exception
            ErrorHandler("PlantShipping", "CalcDetail", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail panel for the selected item by unpacking its Tag into the detail controls.
    ''' bFromShpPanel is True when the call comes from a click on a PanelItemsPS row. In that case
    ''' the row list is not rebuilt, because Item_BuildShipList disposes every row control,
    ''' including the one that raised the click.
    ''' </summary>
    Public Sub Item_Properties(ByVal f As frmMain, Optional ByVal bFromShpPanel As Boolean = False)
        Try
            Dim str1 As String
            Dim lDetailID As Long

            ' With nothing selected there is no Tag to read, so the panel is left as it is.
            If f.lvwPSItems.SelectedItems.Count < 1 Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            str1 = CStr(f.lvwPSItems.SelectedItems.Item(0).Tag)
            ' Tag "EDIT" makes Item_Insert update the selected item instead of adding a new one,
            ' and it lets Item_Remove act.
            f.cmdPSItemSave.Tag = "EDIT"
            f.cmdPSItemSave.Text = "Save"
            f.lblPSItemNew.Visible = False
            f.cmdPSItemNew.Visible = True

            Dim strGradeID, strUnitType, strItemDetail, strUnits, strUOM, strSPO_ID As String
            Dim decGrossWt As Decimal
            Dim intEquipWt, intEquipAdjWt, intNetWt As Integer
            Dim strInvDesc, strPONo, strGradeName As String

            ' CInt on Tag field 4. A non-numeric value throws and is handled by the Catch.
            lDetailID = CInt(GetField(str1, 4, vbTab))
            strGradeID = GetField(str1, 1, vbTab)
            strGradeName = ""
            strUnitType = GetField(str1, 2, vbTab)
            strItemDetail = ""
            strUnits = GetField(str1, 3, vbTab)
            ' This is Tag field 5, the gross weight.
            decGrossWt = CDec(GetField(str1, 5, vbTab))
            strUOM = GSCALEWTUOM
            strSPO_ID = GetField(str1, 11, vbTab)

            ' intEquipWt holds field 8, the total equipment adjustment, and intEquipAdjWt holds
            ' field 7, the per-unit weight. Below, txtPSItemEquipWt receives field 7 and
            ' txtPSItemEquipAdjWt receives field 8, which is the same pairing Item_Insert reads
            ' back.
            intEquipWt = GetField(str1, 8, vbTab)
            intEquipAdjWt = GetField(str1, 7, vbTab)
            strInvDesc = GetField(str1, 6, vbTab)

            strPONo = f.lblPSOrder.Text

            ' A description equal to the grade's own name shows as a blank alt name, so only a
            ' real override appears. Item_Insert uses a non-blank alt name instead of the grade
            ' name.
            If strInvDesc = GetGradeName(strGradeID) Then
                strInvDesc = ""
            End If

            ' Net is gross minus field 8, for example 1000 − 200 = 800. The adjustment box is
            ' ticked whenever field 8 is positive, so CalcDetail applies an adjustment again.
            intNetWt = CInt(decGrossWt - intEquipWt)

            f.chkPSItemAdjust.Checked = False
            If intEquipWt > 0 Then
                f.chkPSItemAdjust.Checked = True
            End If

            ' A blank order label falls back to the order number kept on the form, which is then
            ' stored back.
            If Trim(strPONo) = "" Then
                strPONo = f.PONo
            End If
            f.PONo = strPONo

            f.bGradeFromPO = False
            f.cboPSItemGrade.Items.Clear()

            ' A non-zero SPO_ID loads the order's contract grades and selects by SPO_ID; otherwise
            ' the full grade list loads and selection is by grade ID. The two button colours show
            ' which source is active.
            If CnvStgNum(strSPO_ID) <> 0 Then
                f.bGradeFromPO = True
                f.cmdPSItemGrade.BackColor = Color.White
                f.cmdPSItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(f.lblPSOrder.Text, f.cboPSItemGrade)
            Else
                f.cmdPSItemGrade.BackColor = Color.Gainsboro
                f.cmdPSItemContract.BackColor = Color.White
                Fill_Grades(f.cboPSItemGrade)
            End If


            If bFromShpPanel = False Then
                Item_BuildShipList(f)
            End If
            ' The detail number shown is 1-based: the first item reads "Detail# 1".
            f.lblPSItemDetailID.Text = "Detail# " & f.lvwPSItems.SelectedIndex + 1
            f.DetailID = lDetailID
            f.lblPSItemDetailID.Left = 14
            f.cboPSItemUnittype.Enabled = True
            f.cboPSItemUnittype.SelectedIndex = Find_ComboValueField(f.cboPSItemUnittype, strUnitType, 1)

            ' A unit type not found in the combo falls back to its first entry, so the combo is
            ' never left without a selection.
            If f.cboPSItemUnittype.SelectedIndex = -1 Then
                f.cboPSItemUnittype.SelectedIndex = 0
            End If

            f.txtPSItemUnits.Text = strUnits
            f.txtPSItemUOM.Text = GSCALEWTUOM

            If GSCALEWTUOM = "KG" Then
                f.txtPSItemWt.Text = Format(decGrossWt, "##0")
                f.txtPSItemNetWt.Text = Format(intNetWt, "##0")
                f.txtPSItemAltName.Text = strInvDesc
                f.txtPSItemEquipWt.Text = Format(intEquipAdjWt, "##0")
                f.txtPSItemEquipAdjWt.Text = Format(intEquipWt, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                f.txtPSItemWt.Text = Format(decGrossWt, "##0.000")
                f.txtPSItemNetWt.Text = Format(intNetWt, "##0.000")
                f.txtPSItemAltName.Text = strInvDesc
                f.txtPSItemEquipWt.Text = Format(intEquipAdjWt, "##0.000")
                f.txtPSItemEquipAdjWt.Text = Format(intEquipWt, "##0.000")
            Else
                f.txtPSItemWt.Text = Format(decGrossWt, "#,##0")
                f.txtPSItemNetWt.Text = Format(intNetWt, "#,##0")
                f.txtPSItemAltName.Text = strInvDesc
                f.txtPSItemEquipWt.Text = Format(intEquipAdjWt, "#,##0")
                f.txtPSItemEquipAdjWt.Text = Format(intEquipWt, "#,##0")
            End If

            f.lblPSItemOrder.Text = strPONo
            ' A ShipID that converts to zero is shown as "New".
            If CnvStgNum(f.ShipID) = 0 Then
                f.lblPSItemTicketNo.Text = "New"
            Else
                f.lblPSItemTicketNo.Text = f.ShipID
            End If

            f.WeightUOM = strUOM
            ' CalcDetail recomputes the net from the filled boxes: gross minus field 7 times units
            ' when field 8 is positive. It agrees with the net set above only when units times
            ' field 7 equals field 8.
            CalcDetail(f)
            frmMain.frmMain_Resize(f, New System.EventArgs)

            If f.bGradeFromPO = False Then
                f.cboPSItemGrade.SelectedIndex = Find_ComboValueField(f.cboPSItemGrade, strGradeID, 1)
            Else
                f.cboPSItemGrade.SelectedIndex = Find_ComboValueField(f.cboPSItemGrade, strSPO_ID, 2)
            End If

            ' Highlights the panel row at the same position as the selected list item. This relies
            ' on PanelItemsPS holding rows in the same order as lvwPSItems, which
            ' Item_BuildShipList sets up.
            Dim det1 As Integer = f.lvwPSItems.SelectedIndex
            Dim ii As Integer = 0
            Dim ctlx As iListItem
            For Each ctlx In f.PanelItemsPS.Controls
                If ii = det1 Then
                    ctlx.iSelected = True
                    f.PanelItemsPS.ScrollControlIntoView(ctlx)
                    Exit For
                End If
                ii += 1
            Next

            ' ItemChanged is reset after all the controls are loaded, so the save prompts in the
            ' row click handler and Item_Cancel start from a clean state.
            f.ItemChanged = False
            f.cboPSItemGrade.Focus()
            f.lvwPSItems.Enabled = False
            f.PanelPlantRcv.Visible = False
            f.PanelHeader.Visible = False
            f.PanelPRItem.Visible = False
            f.PanelPlantShip.Visible = False
            f.PanelPSItem.Visible = True
            f.lvwPSItems.Enabled = True
        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_Properties", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens an empty detail panel for adding an item to the loaded ticket. Tag "NEW" makes
    ''' Item_Insert append a list item. DetailID, PPO_ID and Price are zeroed so that new item's Tag
    ''' carries 0 in fields 4, 11 and 12, and a zero detail ID makes Save insert a row.
    ''' </summary>
    Public Sub Item_Add(ByVal f As frmMain)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim strPONo As String

            If f.ShipID.Trim = "" Then
                MsgBox("Choose a ticket to add an item.", vbOKOnly + vbExclamation, "Add Item")
                Exit Sub
            End If

            f.cmdPSItemSave.Tag = "NEW"
            f.cmdPSItemSave.Text = "Save && New"
            f.lblPSItemNew.Visible = True
            strPONo = f.lblPSOrder.Text

            f.bGradeFromPO = False
            f.cboPSItemGrade.Items.Clear()

            If strPONo.Trim <> "" Then
                f.bGradeFromPO = True
                f.cmdPSItemGrade.BackColor = Color.White
                f.cmdPSItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(strPONo, f.cboPSItemGrade)
            Else
                f.cmdPSItemGrade.BackColor = Color.Gainsboro
                f.cmdPSItemContract.BackColor = Color.White
                Fill_Grades(f.cboPSItemGrade)
            End If

            Item_BuildShipList(f)

            f.lblPSItemDetailID.Text = "Detail"
            f.DetailID = 0
            f.PPO_ID = 0
            f.Price = 0
            ' The price unit code depends only on the scale unit: M for KG, S for anything else.
            ' It ends up in Tag field 13.
            f.PriceUOM = IIf(GSCALEWTUOM = "KG", "M", "S")

            f.lblPSItemDetailID.Left = 84
            f.cboPSItemUnittype.Enabled = True
            f.cboPSItemUnittype.SelectedIndex = 0
            f.txtPSItemUnits.Text = ""
            f.txtPSItemUOM.Text = GSCALEWTUOM
            f.txtPSItemWt.Text = ""
            f.txtPSItemNetWt.Text = ""
            f.txtPSItemAltName.Text = ""
            f.txtPSItemEquipWt.Text = ""
            f.txtPSItemEquipAdjWt.Text = ""

            f.lblPSItemOrder.Text = strPONo

            If CnvStgNum(f.ShipID) = 0 Then
                f.lblPSItemTicketNo.Text = "New"
            Else
                f.lblPSItemTicketNo.Text = f.ShipID
            End If
            f.WeightUOM = GSCALEWTUOM

            frmMain.frmMain_Resize(f, New System.EventArgs)
            f.cmdPSItemNew.Visible = False

            f.ItemChanged = False
            f.cboPSItemGrade.Focus()
            f.PanelPlantRcv.Visible = False
            f.PanelHeader.Visible = False
            f.PanelPlantShip.Visible = False
            f.PanelPSItem.Visible = True
        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_Add", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works only in EDIT mode. The item leaves lvwPSItems at once, but its DetailID is only queued
    ''' in arrShipRemove; the WksDetail row is deleted at the next Save. Afterwards the panel
    ''' switches to new-item mode and the row list is rebuilt so positions match the list again.
    ''' </summary>
    Public Sub Item_Remove(ByVal f As frmMain)
        Try
            If f.cmdPSItemSave.Tag = "EDIT" Then
                If MsgBox("Remove item?", vbQuestion + vbYesNo, "Delete") = vbNo Then Exit Sub
                Cursor.Current = Cursors.WaitCursor

                f.arrShipRemove.Add(f.DetailID)
                f.lvwPSItems.Items.Remove(f.lvwPSItems.SelectedItem)
                f.SavedShip = False
                ' Marks the ticket unsaved, because the deletion is not yet written to the
                ' database.
                FormatSave(f.cmdPSSave, False)
                RecalcWt(f)

                f.PanelPSItem.SuspendLayout()

                f.cmdPSItemSave.Tag = "NEW"
                f.txtPSItemWt.Text = ""
                f.lblPSItemDetailID.Left = 84
                CalcDetail(f)
                f.lblPSItemNew.Visible = True
                f.lblPSItemDetailID.Text = "Detail"
                f.DetailID = 0

                Item_BuildShipList(f)


                Call frmMain.frmMain_Resize(f, New System.EventArgs)

                f.PanelPSItem.ResumeLayout()

                f.ItemChanged = False
                f.cboPSItemGrade.Focus()
            End If
        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_Remove", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Queues Tag field 4 of every item for deletion before emptying the list, so Save can delete
    ''' the matching WksDetail rows. An empty list returns without asking.
    ''' </summary>
    Public Sub Item_Clear(ByVal f As frmMain)
        Try
            If f.lvwPSItems.Items.Count <= 0 Then
                Exit Sub
            End If

            If MsgBox("Remove item(s)?", vbQuestion + vbYesNo, "Clear Items") = vbNo Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            For Each itmn As Telerik.WinControls.UI.ListViewDataItem In f.lvwPSItems.Items
                f.arrShipRemove.Add(GetField(CStr(itmn.Tag), 4, vbTab))
            Next

            f.lvwPSItems.Items.Clear()

            f.SavedShip = False
            FormatSave(f.cmdPSSave, False)
            RecalcWt(f)

        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_Remove", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds PanelItemsPS with one iListItem row per list item, in list order. The click handler
    ''' maps a row back to its list item through iIndex, and each row gets its handlers here.
    ''' </summary>
    Public Sub Item_BuildShipList(ByVal f As frmMain)
        Try
            Dim iNextTop, iItemCount As Integer
            Dim itemControls() As Control
            iNextTop = 0
            iItemCount = 0

            f.lblPSItemOrder.Text = f.lblPSOrder.Text
            f.lblPSItemTotalWtText.Text = "Total Wt (" & IIf(GSCALEWTUOM = "KG", "KG", "LBS") & ")"
            ' Copies the text before the first space of the net total, so "1,300 LBS" shows
            ' "1,300". Text with no space shows blank.
            f.lblPSItemTotalWtVal.Text = IIf(InStr(f.lblPSTotalNetWt.Text, " ") > 0, GetField(f.lblPSTotalNetWt.Text, 1, " "), "")
            ' Disposes the old rows from the back. Disposing a control removes it from its
            ' parent's collection, so counting up from the front would skip every other row.
            For iOld As Integer = f.PanelItemsPS.Controls.Count - 1 To 0 Step -1
                f.PanelItemsPS.Controls(iOld).Dispose()
            Next
            f.PanelItemsPS.Controls.Clear()

            For Each itmx As Telerik.WinControls.UI.ListViewDataItem In f.lvwPSItems.Items
                iItemCount += 1
                Dim iLstItem1 As New iListItem
                ' col1 holds the description, col2 the weight text and col3 the 1-based position.
                ' iIndex is the 0-based position the click handler uses to select the same item in
                ' lvwPSItems.
                iLstItem1.col1 = CStr(itmx.SubItems(0).Trim)
                iLstItem1.col2 = itmx.SubItems(1).Trim
                iLstItem1.col3 = CStr(iItemCount)
                iLstItem1.Name = "col" & CStr(iItemCount)
                iLstItem1.Tag = itmx.Tag
                iLstItem1.iIndex = iItemCount - 1

                AddHandler iLstItem1.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler iLstItem1.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler iLstItem1.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler iLstItem1.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent

                ' Rows are stacked 61 pixels apart: 0, 61, 122 and so on.
                iLstItem1.Top = iNextTop
                ReDim Preserve itemControls(iItemCount - 1)
                itemControls(iItemCount - 1) = iLstItem1
                iNextTop = iNextTop + 61


            Next

            ' itemControls is still Nothing when the list has no items, so it is checked before
            ' AddRange.
            If Not itemControls Is Nothing Then
                If itemControls.Length > 0 Then
                    f.PanelItemsPS.Controls.AddRange(itemControls)
                End If
            End If

        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_BuildShipList", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors one list item in PanelItemsPS. If a row is currently selected, that row is updated
    ''' in place; otherwise a new row is appended at the bottom. bSaveNew True leaves the row
    ''' unselected, ready for the next new item; False keeps it selected.
    ''' </summary>
    Public Sub Item_AddDynamicPanelItem(ByVal f As frmMain, ByVal itmx As Telerik.WinControls.UI.ListViewDataItem, Optional ByVal bSaveNew As Boolean = True)
        Try
            Dim icnt As Integer = f.PanelItemsPS.Controls.Count + 1
            f.lblPSItemOrder.Text = f.lblPSOrder.Text
            f.lblPSItemTotalWtText.Text = "Total Wt (" & IIf(GSCALEWTUOM = "KG", "KG", "LBS") & ")"
            f.lblPSItemTotalWtVal.Text = IIf(InStr(f.lblPSTotalNetWt.Text, " ") > 0, GetField(f.lblPSTotalNetWt.Text, 1, " "), "")

            Dim iLstItem1 As iListItem
            Dim bAddNew As Boolean = True

            For Each ctlx As iListItem In f.PanelItemsPS.Controls
                If ctlx.iSelected = True Then
                    iLstItem1 = ctlx
                    bAddNew = False
                    Exit For
                End If
            Next

            If bAddNew = True Then
                iLstItem1 = New iListItem
                AddHandler iLstItem1.iListItem_iClick, AddressOf iLstItem_ClickEvent
                AddHandler iLstItem1.iListItem_iHover, AddressOf iLstItem_HoverEvent
                AddHandler iLstItem1.iListItem_iMouseDown, AddressOf iLstItem_MouseDownEvent
                AddHandler iLstItem1.iListItem_iMouseMove, AddressOf iLstItem_MouseMoveEvent
                ' A new row's top is 61 times the existing row count; with 3 rows it is 183, the
                ' same spacing Item_BuildShipList uses.
                iLstItem1.Top = 61 * f.PanelItemsPS.Controls.Count
                iLstItem1.iIndex = icnt - 1
                f.PanelItemsPS.Controls.Add(iLstItem1)
            End If

            ' Columns 0 and 1 of the list item are its description and weight text.
            iLstItem1.col1 = CStr(itmx(0).Trim)
            iLstItem1.col2 = itmx(1).Trim
            If bAddNew = True Then
                iLstItem1.col3 = CStr(icnt)
            End If
            iLstItem1.Name = "col" & CStr(icnt)
            iLstItem1.Tag = itmx.Tag
            If bSaveNew = True Then
                iLstItem1.iSelected = False
            Else
                iLstItem1.iSelected = True
            End If


        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_AddDynamicPanelItem", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the detail panel to the clicked row. A click on the row already selected does
    ''' nothing. With unsaved changes the user is asked first; the number in the question is the
    ''' 1-based position of the currently selected row.
    ''' </summary>
    Private Sub iLstItem_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ictlChanged As Integer = 0
        Dim iLstItemClicked As iListItem = sender
        If iLstItemClicked.iSelected = True Then
            Exit Sub
        End If
        Dim frmx As frmMain = iLstItemClicked.FindForm
        If frmx.ItemChanged = True Then
            For Each ctlx As iListItem In frmx.PanelItemsPS.Controls
                If ctlx.iSelected = True Then
                    ictlChanged = ctlx.iIndex + 1
                    Exit For
                End If
            Next
            ' vbYes saves through Item_Insert, vbCancel leaves the current row open, and every
            ' other answer moves on and drops the edits.
            Select Case MsgBox("Save change(s) to item " & IIf(ictlChanged <> 0, CStr(ictlChanged), "") & "?", vbQuestion + vbOKCancel + vbAbortRetryIgnore, "Checking")
                Case vbYes
                    frmx.PanelPSItem.SuspendLayout()
                    Item_Insert(frmx)
                Case vbCancel
                    Exit Sub
                Case Else
                    frmx.PanelPSItem.SuspendLayout()
            End Select
        End If

        ' The list view selection is cleared and then set to the item at the clicked row's iIndex,
        ' so the list and the panel point at the same position.
        frmx.lvwPSItems.SelectedItem = Nothing
        frmx.lvwPSItems.SelectedItem = frmx.lvwPSItems.Items.Item(iLstItemClicked.iIndex)

        For Each ctlz As iListItem In frmx.PanelItemsPS.Controls
            ctlz.iSelected = False
        Next
        iLstItemClicked.iSelected = True
        ' True stops Item_Properties from rebuilding the rows, which would dispose the row that
        ' raised this click.
        Item_Properties(frmx, True)
        frmx.PanelPSItem.ResumeLayout()

        frmx.PanelItemsPS.Focus()
    End Sub

    ''' <summary>
    ''' Hovering a row gives PanelItemsPS the focus, so it receives mouse-wheel and keyboard
    ''' scrolling.
    ''' </summary>
    Private Sub iLstItem_HoverEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iLstItemClicked As iListItem = sender
        Dim frmx As frmMain = iLstItemClicked.FindForm
        frmx.PanelItemsPS.Focus()
    End Sub

    ''' <summary>
    ''' Only the left button starts a drag; other buttons leave the start point unchanged.
    ''' </summary>
    Private Sub iLstItem_MouseDownEvent(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_PanStartPoint = New Point(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Drags the panel like a touch scroll while the left button is held.
    ''' </summary>
    Private Sub iLstItem_MouseMoveEvent(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim iLstItemClicked As iListItem = sender
            Dim frmx As frmMain = iLstItemClicked.FindForm
            Dim dX As Integer = m_PanStartPoint.X - e.X
            Dim dY As Integer = m_PanStartPoint.Y - e.Y
            ' AutoScrollPosition reads back as negative offsets but is set with positive ones,
            ' hence the subtraction. Example: panel scrolled 100 down (reads −100), drag from Y 50
            ' to Y 30: dY = 20, new position = 20 − (−100) = 120.
            frmx.PanelItemsPS.AutoScrollPosition = New Point(dX - frmx.PanelItemsPS.AutoScrollPosition.X, dY - frmx.PanelItemsPS.AutoScrollPosition.Y)
        End If

    End Sub
    ''' <summary>
    ''' Validates the detail panel and writes it into lvwPSItems, either adding a new item or
    ''' updating the selected one. It then calls Save, so each item save also writes the whole
    ''' ticket. It returns False when validation fails (via clearhere) or an exception occurs.
    ''' bCloseDetail returns to the ticket view afterwards, and bNew forces new-item mode after
    ''' saving an edit.
    ''' </summary>
    Public Function Item_Insert(ByVal f As frmMain, Optional ByVal bCloseDetail As Boolean = False, Optional ByVal bNew As Boolean = False) As Boolean
        Dim saved As Boolean = False

        Try
            Dim strGradeID, strUnitType, strUnitName, strInvDesc, strUOM As String
            Dim strGradeName As String
            Dim lvwi As Telerik.WinControls.UI.ListViewDataItem

            strGradeID = ""
            strGradeName = ""

            Dim ilistidx As Integer

            ' A product is required; without one the method jumps to clearhere and returns False.
            If f.cboPSItemGrade.SelectedIndex < 0 Then
                MsgBox("Product required in order to save item.", vbOKOnly + vbInformation, "Checking")
                GoTo clearhere
            End If

            ' Example: gross 100 with an adjustment of 200 gives net −100, which is refused.
            If CnvStgNum(f.txtPSItemNetWt.Text) < 0 Then
                MsgBox("Net weight must be zero or greater.", vbOKOnly + vbInformation, "Checking")
                GoTo clearhere
            End If

            ' Remembers the unit type index in the per-user program settings under eDock, Detail,
            ' UnitType.
            SaveSetting("eDock", "Detail", "UnitType", CStr(f.cboPSItemUnittype.SelectedIndex))
            Cursor.Current = Cursors.WaitCursor

            Dim ltmpDetailID As Long
            ltmpDetailID = f.DetailID
            ' The price values set by Item_Add (zero for a new item) go into Tag fields 11 to 13.
            Dim tmpPPO_ID As String = f.PPO_ID
            Dim tmpPrice As Double = f.Price
            Dim tmpPriceUOM As String = f.PriceUOM

            strUnitType = GetField(CStr(f.cboPSItemUnittype.SelectedValue), 1, vbTab)
            strUnitName = GetField(f.cboPSItemUnittype.Text, 1, vbTab).Trim
            ' The unit name "(na)" counts as no unit name.
            If strUnitName = "(na)" Then strUnitName = ""
            Dim intUnits As Integer = CnvStgNum(f.txtPSItemUnits.Text)
            Dim intNetWt As Integer = CnvStgNum(f.txtPSItemNetWt.Text)
            strInvDesc = f.txtPSItemAltName.Text
            Dim intEquipWt As Integer = CnvStgNum(f.txtPSItemEquipWt.Text)
            Dim intEquipAdjWt As Integer = CnvStgNum(f.txtPSItemEquipAdjWt.Text)
            strUOM = f.WeightUOM

            ' With adjustment off, both equipment weights become 0, so field 5 equals the net
            ' weight and field 8 is 0.
            If f.chkPSItemAdjust.Checked = False Then
                intEquipWt = 0
                intEquipAdjWt = 0
            End If

            If f.bGradeFromPO = False Then
                strGradeName = GetField(f.cboPSItemGrade.Text, 1, vbTab).Trim
                strGradeID = GetField(CStr(f.cboPSItemGrade.SelectedValue), 1, vbTab).Trim
            Else
                ' Contract grade text may contain a "|"; the name is the part before it. Otherwise
                ' the name is the part before the first tab.
                If InStr(f.cboPSItemGrade.Text, "|") = 0 Then
                    strGradeName = GetField(f.cboPSItemGrade.Text, 1, vbTab).Trim
                Else
                    strGradeName = GetField(f.cboPSItemGrade.Text, 1, "|").Trim
                End If
                strGradeID = GetField(CStr(f.cboPSItemGrade.SelectedValue), 1, vbTab).Trim
            End If


            ' A non-blank alt name replaces the grade name in the list text and in Tag field 6.
            If strInvDesc.Trim <> "" Then
                strGradeName = strInvDesc.Trim
            End If


            If f.cmdPSItemSave.Tag = "NEW" Then
                lvwi = New Telerik.WinControls.UI.ListViewDataItem

                lvwi.SubItems.Add(strGradeName)

                If GSCALEWTUOM = "KG" Then
                    lvwi.SubItems.Add(Format(intNetWt, "##0") & " " & GSCALEWTUOM)
                Else
                    lvwi.SubItems.Add(Format(intNetWt, "#,##0") & " " & GSCALEWTUOM)
                End If

                lvwi.SubItems.Add(IIf(CnvNum(intUnits) <> 0, intUnits & " ", " ") & PublicFunctions.CnvUnitName(strUnitType))
                ' Builds a 13-field Tag. Field 5 is net plus adjustment, so 800 + 200 stores 1000,
                ' the gross that Item_Properties and RecalcWt expect. Fields 9 and 10 are "0", and
                ' field 4 carries the detail ID, 0 for a new item, which makes Save insert.
                lvwi.Tag = strGradeID & vbTab & strUnitType & vbTab & intUnits & vbTab & ltmpDetailID & vbTab & intNetWt + intEquipAdjWt & vbTab & strGradeName & vbTab & intEquipWt & vbTab & intEquipAdjWt & vbTab & "0" & vbTab & "0" & vbTab & tmpPPO_ID & vbTab & tmpPrice & vbTab & tmpPriceUOM


                f.lvwPSItems.Items.Add(lvwi)
            Else
                ' Edit mode updates the selected item's three visible columns in place.
                lvwi = f.lvwPSItems.SelectedItem
                lvwi(0) = strGradeName.Trim
                If GSCALEWTUOM = "KG" Then
                    lvwi(1) = Format(intNetWt, "##0") & " " & GSCALEWTUOM
                ElseIf GSCALEWTUOM = "MT" Then
                    lvwi(1) = Format(intNetWt, "#,##0.000") & " " & GSCALEWTUOM
                Else
                    lvwi(1) = Format(intNetWt, "#,##0") & " " & GSCALEWTUOM
                End If
                lvwi(2) = IIf(CnvNum(intUnits) <> 0, intUnits & " ", " ") & PublicFunctions.CnvUnitName(strUnitType)

                ' Only fields 1 to 8 are replaced, so field 9 and any fields after it keep their
                ' values.
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 1, strGradeID, vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 2, strUnitType, vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 3, CStr(intUnits), vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 4, CStr(ltmpDetailID), vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 5, CStr(intNetWt + intEquipAdjWt), vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 6, strGradeName, vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 7, CStr(intEquipWt), vbTab)
                lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 8, CStr(intEquipAdjWt), vbTab)

                ' The Tag's length depends on where the item came from: 13 fields when built here,
                ' 11 when loaded by Properties. The 11-field case appends price and price unit to
                ' make 13, then sets field 11 to the PPO_ID, replacing the SPO_ID Properties
                ' stored there.
                If GetFieldCount(CStr(lvwi.Tag), vbTab) = 13 Then
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 11, tmpPPO_ID, vbTab)
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 12, CStr(tmpPrice), vbTab)
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 13, tmpPriceUOM, vbTab)
                ElseIf GetFieldCount(CStr(lvwi.Tag), vbTab) = 11 Then
                    lvwi.Tag += vbTab & CStr(tmpPrice) & vbTab & tmpPriceUOM
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 11, tmpPPO_ID, vbTab)
                ElseIf GetFieldCount(CStr(lvwi.Tag), vbTab) = 10 Then
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 11, tmpPPO_ID, vbTab)
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 12, CStr(tmpPrice), vbTab)
                    lvwi.Tag = ReplaceField(CStr(lvwi.Tag), 13, tmpPriceUOM, vbTab)
                End If

            End If

            f.SavedShip = False
            FormatSave(f.cmdPSSave, False)
            RecalcWt(f)

            ' Weigher and weigh dates are filled only when missing, using the current user and
            ' Now.
            If f.ShipWeighedBy.Trim = "" Then
                f.ShipWeighedBy = GUSERNM
            End If

            If IsNothing(f.GrossDtShip) Then f.GrossDtShip = Now
            If IsNothing(f.TareDtShip) Then f.TareDtShip = Now
            If IsNothing(f.NetDtShip) Then f.NetDtShip = Now


            ' The list position is remembered because Save can change the selection; it is
            ' restored afterwards.
            If Not f.cmdPSItemSave.Tag = "NEW" Then
                ilistidx = f.lvwPSItems.SelectedIndex
            End If
            ' Writes the whole ticket in one transaction, including this item.
            Call Save(f)


            ' Restores the list selection and the matching panel row highlight. lvwi is re-read
            ' for the panel row update below.
            If Not f.cmdPSItemSave.Tag = "NEW" Then
                f.lvwPSItems.SelectedItem = f.lvwPSItems.Items(ilistidx)
                Dim ii As Integer = 0
                Dim ctlx As iListItem
                For Each ctlx In f.PanelItemsPS.Controls
                    If ii = ilistidx Then
                        ctlx.iSelected = True
                    End If
                    ii += 1
                Next
                lvwi = f.lvwPSItems.SelectedItem
            End If

            ' Closing returns to the ticket view. Otherwise the detail panel stays open and the
            ' row list is updated.
            If bCloseDetail = True Then
                f.PanelPSItem.Visible = False
                f.PanelPlantShip.Visible = True
                f.PanelHeader.Visible = True
                f.lvwPSItems.Focus()
                f.Activate()
            Else
                f.PanelPlantShip.Visible = False
                f.PanelPSItem.SuspendLayout()

                ' Clears the panel for the next new item, with units defaulting to "1" and detail
                ' ID 0 so the next save inserts.
                If (f.cmdPSItemSave.Tag = "NEW") Or (bNew = True) Then
                    f.cmdPSItemSave.Tag = "NEW"
                    f.txtPSItemWt.Text = ""
                    f.txtPSItemAltName.Text = ""
                    f.txtPSItemUnits.Text = "1"
                    f.lblPSItemDetailID.Left = 84
                    CalcDetail(f)
                    f.lblPSItemNew.Visible = True
                    f.lblPSItemDetailID.Text = "Detail"
                    f.DetailID = 0
                    f.cboPSItemGrade.Focus()
                End If
                ' In NEW mode the row is appended unselected; in edit mode the selected row is
                ' updated and stays selected.
                Item_AddDynamicPanelItem(f, lvwi, IIf(f.cmdPSItemSave.Tag = "NEW", True, False))
                frmMain.frmMain_Resize(f, New System.EventArgs)
                f.PanelPSItem.ResumeLayout()
                f.ItemChanged = False
            End If

            saved = True
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Balances the SuspendLayout taken above if Save or the panel update throws.
            f.PanelPSItem.ResumeLayout()
            ErrorHandler("PlantShipping", "Item_Insert", ex.Message, 1, ex)
        End Try
' Reached both by normal flow and by the validation GoTo jumps; saved is still False on the
' validation path.
clearhere:
        Item_Insert = saved
    End Function

    ''' <summary>
    ''' Builds the ticket report for worksheet WksNo from a template stored in the database, saves
    ''' it as a PDF attachment of the worksheet, then shows it or prints it. TicketType is used in
    ''' the PDF file name and in the attachment names. The template passes through a temp file that
    ''' is deleted after loading.
    ''' </summary>
    Public Sub PrintScaleTicket(ByVal WksNo As String, ByVal TicketType As String, Optional ByVal bSkipPreview As Boolean = False)
        Try
            Dim bPlantRecapPrinted As Boolean = False
            Cursor.Current = Cursors.WaitCursor

            Dim lDocFormID As Long = 0
            Dim sTemplateSQL As String = "xDoc_GetFormIDbyName 'EDOCKRCTK'"
            cn.Open()
            ' ExecuteScalar returns Nothing when no row comes back. That converts to 0 and
            ' triggers the message below.
            lDocFormID = New SqlClient.SqlCommand(sTemplateSQL, cn).ExecuteScalar
            cn.Close()

            If lDocFormID = 0 Then
                MsgBox("Unable to find Scale Ticket template." & vbCrLf & vbCrLf & "Please contact valneFen.", vbOKOnly + vbExclamation, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Dim sRptFile As String = "Scale Ticket"
            bPlantRecapPrinted = False

            'common to all
            Dim cmd1 As SqlClient.SqlCommand
            Dim oFrmDocViewer As New frmDocumentViewer
            Dim sDefaultPath As String = System.IO.Path.GetTempPath & lDocFormID & "ScaleTicket.xml"
            ' Any stale template file is deleted first, so the check that follows always passes
            ' and the file is rewritten from the database.
            If Dir(sDefaultPath, vbNormal) <> "" Then Kill(sDefaultPath)

            If Dir(sDefaultPath, vbNormal) = "" Then

                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter("select * from xDocForm WITH (NOLOCK) where DocFormID='" & lDocFormID & "'", cn)
                Dim cb As SqlClient.SqlCommandBuilder = New SqlClient.SqlCommandBuilder(da)
                Dim ds As DataSet = New DataSet()
                cn.Open()
                da.Fill(ds, "Documents")

                Dim row As DataRow
                If ds.Tables("Documents").Rows.Count > 0 Then
                    row = ds.Tables("Documents").Rows.Item(0)
                    Dim contents As Byte() = row("XMLTemplate")
                    Dim fileSize As Long
                    fileSize = contents.Length
                    Dim destinationStream As FileStream
                    ' OpenOrCreate does not truncate, but the file was just deleted, so only the
                    ' new template bytes end up in it.
                    destinationStream = New FileStream(sDefaultPath, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                    destinationStream.Write(contents, 0, fileSize)
                    destinationStream.Close()
                    destinationStream = Nothing
                    cb = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    MsgBox("No Scale Ticket template was returned from the database.")
                End If
                cn.Close()
            End If
            cn.Open()
            ' The report name inside the template comes from the database; C1Report.Load needs it
            ' together with the file.
            cmd1 = New SqlClient.SqlCommand("xDoc_GetReportName " & lDocFormID, cn)
            sRptFile = cmd1.ExecuteScalar()
            cn.Close()

            'common to all, general
            oFrmDocViewer.C1Report1.Load(sDefaultPath, sRptFile)
            Dim sConnectionString As String = SetRptConnection(cn.ConnectionString)
            oFrmDocViewer.C1Report1.DataSource.ConnectionString = sConnectionString
            ' The record source is a function call with WksNo inside a quoted string. Doubling
            ' single quotes keeps the value inside the literal, so ab'c is passed as ab''c.
            oFrmDocViewer.C1Report1.DataSource.RecordSource = "q_eDock_GetShippingTicket('" & Replace(WksNo, "'", "''") & "')"

            oFrmDocViewer.C1PrintPreviewControl1.NavigationPanelVisible = False
            oFrmDocViewer.C1PrintPreviewControl1.Document = oFrmDocViewer.C1Report1
            oFrmDocViewer.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.ActualSize
            oFrmDocViewer.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
            oFrmDocViewer.C1PrintPreviewControl1.Refresh()
            ' The template file is deleted right after the report is loaded and previewed.
            Kill(sDefaultPath)

            ' Example: TicketType "Shipping" with a WksNo whose numeric value is 1234 gives
            ' ShippingTicket1234.pdf in the temp folder.
            Dim strFilePath As String = System.IO.Path.GetTempPath & TicketType & "Ticket" & CnvStgNum(WksNo) & ".pdf"
            oFrmDocViewer.C1Report1.RenderToFile(strFilePath, FileFormatEnum.PDF)
            'delete any existing scale ticket
            Call DeleteDocument(WksNo, TicketType & " Ticket", "eDock " & TicketType & " Ticket")
            ' The existing attachment with the same description is deleted first, so the worksheet
            ' keeps a single copy of this ticket.
            AttachDocument(WksNo, strFilePath, TicketType & " Ticket", "eDock " & TicketType & " Ticket")

            'printing

            If GPRINTDIRECTTOPRINTER = False Then
                ' Without direct printing the viewer opens and the user prints from it.
                oFrmDocViewer.Show()
            Else
                ' Direct printing uses the configured printer and copy count and never shows the
                ' viewer.
                Dim printSettings As New Printing.PrinterSettings
                Dim printManager As New C1PrintManager

                printSettings.PrinterName = GSTPRINTER

                printSettings.Copies = GLABELCOPIES

                printManager.Document = oFrmDocViewer.C1PrintPreviewControl1.Document
                printManager.Print(printSettings)
                oFrmDocViewer = Nothing
            End If

            Cursor.Current = Cursors.Default

        Catch ex As OverflowException
            ' Overflow and all other exceptions are handled the same way: reset the cursor and
            ' report through ErrorHandler.
            Cursor.Current = Cursors.Default
            ErrorHandler("PlantShipping", "PrintScaleTicket", ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("PlantShipping", "PrintScaleTicket", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the detail panel for the ticket view. With unsaved edits the user may save first; a
    ''' failed save keeps the panel open so the edits are not lost.
    ''' </summary>
    Public Sub Item_Cancel(ByVal f As frmMain)
        Try
            If f.ItemChanged = True Then
                Dim ictlChanged As Integer = 0
                For Each ctlx As iListItem In f.PanelItemsPS.Controls
                    If ctlx.iSelected = True Then
                        ictlChanged = ctlx.iIndex + 1
                        Exit For
                    End If
                Next

                If MsgBox("Save change(s) to" & IIf(ictlChanged <> 0, " detail " & ictlChanged, " new detail") & "?", vbYesNo + vbQuestion, "Checking") = vbYes Then
                    ' Saves with bCloseDetail True, so a successful save has already switched the
                    ' panels back.
                    If Item_Insert(f, True) = False Then
                        Exit Sub
                    End If
                End If
            End If
            f.lvwPSItems.SelectedItem = Nothing
            f.lvwPSItems.CurrentItem = Nothing
            f.lvwPSItems.Focus()
            f.PanelPSItem.Visible = False
            f.PanelPlantShip.Visible = True
            f.PanelHeader.Visible = True
            f.Activate()
        Catch ex As Exception
            ErrorHandler("PlantShipping", "Item_Cancel", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the ticket totals from the Tags: gross from field 5, adjustment from field 8,
    ''' units from field 3, and net as gross minus adjustment. Example: items (1000, 200, 4) and
    ''' (500, 0, 1) give gross 1500, adjustment 200, net 1300 and 5 units. Save reads these labels
    ''' back, so it must run after every item change.
    ''' </summary>
    Public Sub RecalcWt(ByVal f As frmMain)
        Try
            Dim TotalWt, TotalEquipWt As Decimal
            Dim TotalUnit As Integer

            TotalWt = 0
            TotalEquipWt = 0
            TotalUnit = 0

            For Each itemx As Telerik.WinControls.UI.ListViewDataItem In f.lvwPSItems.Items
                TotalEquipWt = TotalEquipWt + CnvStgNum(GetField(CStr(itemx.Tag), 8, vbTab)) 'equip adj wt
                TotalWt = TotalWt + CnvStgNum(GetField(CStr(itemx.Tag), 5, vbTab))
                TotalUnit = TotalUnit + CnvStgNum(GetField(CStr(itemx.Tag), 3, vbTab))     'units
            Next

            If GSCALEWTUOM = "KG" Then
                f.lblPSTotalNetWt.Text = Format(TotalWt - TotalEquipWt, "##0") & " " & GSCALEWTUOM
                f.lblPSAdjustment.Text = Format(TotalEquipWt, "##0") & " " & GSCALEWTUOM
                f.lblPSTotalWt.Text = Format(TotalWt, "##0") & " " & GSCALEWTUOM
                f.lblPSUnits.Text = Format(TotalUnit, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                f.lblPSTotalNetWt.Text = Format(TotalWt - TotalEquipWt, "##0.000") & " " & GSCALEWTUOM
                f.lblPSAdjustment.Text = Format(TotalEquipWt, "##0.000") & " " & GSCALEWTUOM
                f.lblPSTotalWt.Text = Format(TotalWt, "##0.000") & " " & GSCALEWTUOM
                f.lblPSUnits.Text = Format(TotalUnit, "##0.000")
            Else
                f.lblPSTotalNetWt.Text = Format(TotalWt - TotalEquipWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPSAdjustment.Text = Format(TotalEquipWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPSTotalWt.Text = Format(TotalWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPSUnits.Text = Format(TotalUnit, "#,##0")
            End If
        Catch ex As Exception
            ErrorHandler("PlantShipping", "RecalcWt", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the ticket note in a modal frmNote. The note is only kept on the form; Save writes it.
    ''' </summary>
    Public Sub EditNote(ByVal pf As frmMain)
        Dim fNote As New frmNote

        fNote.txtNote.Text = pf.PSNotes
        fNote.cmdCancel.Text = "Close"
        fNote.ShowDialog()
        ' A Tag of vbCancel on frmNote discards the edit.
        If fNote.Tag = vbCancel Then fNote.Dispose() : Exit Sub

        pf.PSNotes = fNote.txtNote.Text
        If pf.PSNotes.Trim = "" Then
            pf.cmdPSNote.ImageIndex = 22
        Else
            pf.cmdPSNote.ImageIndex = 23
        End If
        fNote.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the loaded ticket to the database. Checks that need no database run first, then the
    ''' edit-stamp check, then one transaction covers the header, the delivery row, deleted details,
    ''' updated and inserted details, the container record and the bucket refresh. After the commit
    ''' it refreshes BSTimeStamp and logs the event. Any failure rolls the transaction back and
    ''' reports through ErrorHandler.
    ''' </summary>
    Public Sub Save(ByVal f As frmMain)
        Dim TmpSTR As String
        ' saved marks an open, uncommitted transaction. It is set just after BeginTransaction and
        ' cleared just after Commit, so the Catch rolls back only in between.
        Dim saved As Boolean = False
        Dim sqlTrans As SqlClient.SqlTransaction
        Dim ltmpEditStamp As Long

        Try
            Dim strSQL As String
            Dim cmd As SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            Dim sParam As SqlClient.SqlParameter

            saved = False
            Dim BuySellNo, CntNo As String
            BuySellNo = Trim(f.txtPSBuySellNo.Text.Trim)

            ' An equipment number needs a carrier, either selected in the combo or typed in.
            If Trim(f.txtPSEquipNo.Text.Trim) <> "" And f.cboPSCarrier.SelectedIndex = -1 And f.txtPSCarrier.Text = "" Then
                MsgBox("A carrier must be selected with an equipment no.", vbOKOnly + vbInformation, "Missing Data")
                Exit Sub
            End If

            ' A ticket with a number needs at least one item. This also guarantees that Items(0),
            ' read below for the header grade, exists.
            If BuySellNo <> "" And f.lvwPSItems.Items.Count = 0 Then
                MsgBox("A Commodity Grade is required to save a Shipment.", vbOKOnly + vbInformation, "Missing Data")
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor

            Dim strPONo As String

            strPONo = Trim(f.lblPSOrder.Text.Trim)


            ' The stamp is checked only for a numeric ShipID. If it differs from the one
            ' Properties loaded, the ticket is reloaded and the user's unsaved changes are
            ' dropped.
            If CnvStgNum(f.ShipID) <> 0 Then
                cmd = New SqlClient.SqlCommand("q_GetTimeStamp", cn)
                With cmd
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@BuySellNo", BuySellNo)
                    sParam = New SqlClient.SqlParameter("@EditStamp", 0)
                    sParam.Direction = ParameterDirection.Output
                    sParam.SqlDbType = SqlDbType.Int
                    .Parameters.Add(sParam)
                    cn.Open()

                    .ExecuteNonQuery()
                End With
                cmd = Nothing
                ltmpEditStamp = CnvNum(sParam.Value)
                If ltmpEditStamp <> f.BSTimeStamp Then
                    cn.Close()
                    MsgBox("Changes to shipping ticket '" & f.ShipID & "' can not be saved" & vbCrLf & "because it has already been changed by another user or process." & vbCrLf & "The shipping ticket must be refreshed or reloaded before proceeding" & vbCrLf & "with further changes.", vbOKOnly + vbExclamation, "Checking")
                    Call Properties(f, CStr(f.ShipID))
                    Exit Sub
                Else
                    cn.Close()
                    f.BSTimeStamp = ltmpEditStamp

                End If
            End If


            ' The panel is disabled while saving. Finally re-enables it on every path, including
            ' an Exit Sub.
            f.PanelPlantShip.Enabled = False

            cn.Open()
            ' The container reset runs and commits on its own before the transaction begins, so a
            ' later rollback does not undo it.
            cmd = New SqlClient.SqlCommand("EXEC q_ContainerMgt_Reset @BuySellNo", cn)
            cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
            cmd.ExecuteNonQuery()
            cn.Close()

            'BuySell Info
            Dim ShippingDt, BookingNo, ShipFromID As String
            Dim EquipWt, TotalWt, TotalNetWt As Integer
            Dim ShipWeighBy As String
            Dim CpID As String
            Dim SealNo, Status As String
            Dim DaysToPay As Long
            Dim DueDt As String
            Dim PaymentDesc As String

            ShippingDt = f.txtPSShipDt.Value
            BookingNo = Trim(f.txtPSBooking.Text)
            ShipFromID = Declarations.GWAREHOUSENM

            ' Weights are read back from the labels RecalcWt formats, so they are only current if
            ' RecalcWt ran after the last item change.
            EquipWt = CnvStgNum(f.lblPSAdjustment.Text)
            TotalWt = CnvStgNum(f.lblPSTotalWt.Text)
            TotalNetWt = CnvStgNum(f.lblPSTotalNetWt.Text)
            ShipWeighBy = f.ShipWeighedBy
            CpID = f.txtPSCarrier.Text
            CntNo = Trim(f.txtPSEquipNo.Text)
            SealNo = Trim(f.txtPSSealNo.Text)
            Status = f.cboPSStatus.Text
            PaymentDesc = CpID

            cn.Open()
            ' The typed carrier name is looked up by company name. If it is found, CpID becomes
            ' the counterparty ID and PaymentDesc is cleared. If it is not found but text was
            ' typed, CpID becomes (OTHER) and PaymentDesc keeps the text.
            cmd = New SqlClient.SqlCommand("SELECT CpID FROM Counterparty WITH (NOLOCK) WHERE CompanyNm = @CompanyNm", cn)
            cmd.Parameters.AddWithValue("@CompanyNm", CpID)
            dr = cmd.ExecuteReader
            If dr.Read Then
                CpID = Trim(CnvText(dr.Item("CPID")))
            Else
                CpID = ""
            End If
            cn.Close()
            dr.Close()

            If CpID = "" And f.txtPSCarrier.Text <> "" Then
                CpID = "(OTHER)"
            Else
                PaymentDesc = ""
            End If

            cn.Open()
            cmd = New SqlClient.SqlCommand("EXEC q_GetWksDaysToPay @BuySellNo", cn)
            cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
            dr = cmd.ExecuteReader
            If dr.Read Then
                DaysToPay = CnvNum(dr.Item(0))
            Else
                DaysToPay = 0
            End If
            cn.Close()
            dr.Close()

            ' The due date is the shipping date plus the worksheet's payment days; 30 days after a
            ' given shipping date gives a date 30 days later. When no row is returned the due date
            ' equals the shipping date.
            DueDt = DateAdd("d", DaysToPay, ShippingDt)
            SaveSetting("eDock", "DISPATCH_SHIP", "Warehouse", ShipFromID)

            cn.Open()
            ' Every command from here to Commit passes sqlTrans. SqlClient rejects commands on a
            ' connection with a pending transaction unless they are enlisted in it.
            sqlTrans = cn.BeginTransaction("eDockShippingSave")
            saved = True
            Dim str2, GLAcct As String

            ' The header's reference grade is field 1 of the first item's Tag.
            str2 = GetField(f.lvwPSItems.Items(0).Tag, 1, vbTab)

            ' NetDt is written as NULL when it is Nothing. ShippingOK becomes S for COMPLETED and
            ' ( for any other status.
            strSQL = "UPDATE BuySell Set NetDt =" & IIf(IsNothing(f.NetDtShip), "NULL", "'" & f.NetDtShip & "'") & ",NetWt = " & CStr(TotalNetWt)
            strSQL = strSQL & ",ShipFromID = " & IIf(ShipFromID = "", "NULL", "@ShipFromID")
            strSQL = strSQL & ",Notes = @Notes"

            If Status = "COMPLETED" Then
                strSQL = strSQL & ", ShippingOK = 'S' "
            Else
                strSQL = strSQL & ", ShippingOK = '(' "
            End If

            strSQL = strSQL & ", ShippingDt = '" & ShippingDt & "'"
            strSQL = strSQL & ", DueDt = '" & DueDt & "'"
            strSQL = strSQL & ", BookingNo = @BookingNo"
            strSQL = strSQL & ", RefSealNo = @SealNo"
            strSQL = strSQL & ", RefEquipNo = @CntNo"
            strSQL = strSQL & ", RefGradeID = @GradeID"

            strSQL = strSQL & " WHERE BuySellNo=@BuySellNo"

            cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
            With cmd.Parameters
                .AddWithValue("@ShipFromID", If(ShipFromID, ""))
                .AddWithValue("@Notes", Trim(f.PSNotes))
                .AddWithValue("@BookingNo", BookingNo)
                .AddWithValue("@SealNo", SealNo)
                .AddWithValue("@CntNo", CntNo)
                .AddWithValue("@GradeID", If(str2, ""))
                .AddWithValue("@BuySellNo", BuySellNo)
            End With
            cmd.ExecuteNonQuery()

            Dim CurrencyCd As String
            ' The worksheet's currency, or SYSCURRENCY when none is returned; it is used for the
            ' delivery row and for new detail rows.
            cmd = New SqlClient.SqlCommand("EXEC q_GetCurrency @BuySellNo", cn, sqlTrans)
            cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
            dr = cmd.ExecuteReader
            If dr.Read Then
                CurrencyCd = PublicFunctions.CnvText(dr.Item(0))
            Else
                CurrencyCd = SYSCURRENCY
            End If
            dr.Close()

            ' Three cases for the delivery row: insert one when none exists and a carrier or
            ' equipment number is given; update it when it exists and a carrier is given; delete
            ' it when it exists and no carrier is given.
            If f.DeliveryItemID = 0 Then
                If CpID <> "" Or CntNo <> "" Then
                    If CpID <> "(OTHER)" Then
                        ' The GL account is the carrier's expense account, falling back to the
                        ' vendor account (field 2 of each lookup). An (OTHER) carrier gets no GL
                        ' account.
                        GLAcct = GetField(GetBWCpExpAC(CpID), 2, vbTab)
                        If GLAcct = "" Then GLAcct = GetField(GetBWVendor(CpID), 2, vbTab)
                    Else
                        GLAcct = ""
                    End If

                    ' A new delivery row starts with zero costs and prices, '(na)' as price unit,
                    ' rate 1, and the worksheet currency for both vendor and customer.
                    strSQL = "INSERT WKSDelivery(BuySellNo, VendorID, TrailerNo, DeliveryDT, Cost, ChgToCustAmt, Mileage, PrintOnInvoice, FXAmount, FXAmountCust, PrePaidFreight, Price, PricePer, PriceCust, DeliveryTime, GLAcct, InvoiceDesc, FxRate, CurrencyCd,CurrencyCdCust) Values("
                    strSQL = strSQL & "@BuySellNo,"
                    strSQL = strSQL & "@VendorID,"
                    strSQL = strSQL & "@TrailerNo,"
                    strSQL = strSQL & "'" & Now.Date & "',"
                    strSQL = strSQL & "0,0,0,'Y',0,0,0,0,'(na)',0,'" & Now.Date & "',@GLAcct,@InvoiceDesc,1,"
                    strSQL = strSQL & "@CurrencyCd,@CurrencyCd)"

                    cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                    With cmd.Parameters
                        .AddWithValue("@BuySellNo", BuySellNo)
                        .AddWithValue("@VendorID", CpID)
                        .AddWithValue("@TrailerNo", CntNo)
                        .AddWithValue("@GLAcct", If(GLAcct, ""))
                        .AddWithValue("@InvoiceDesc", If(PaymentDesc, ""))
                        .AddWithValue("@CurrencyCd", If(CurrencyCd, ""))
                    End With
                    cmd.ExecuteNonQuery()

                    cmd = New SqlClient.SqlCommand("EXEC q_UpdateWksRefBuckets_Delivery @BuySellNo, @TrailerNo", cn, sqlTrans)
                    cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                    cmd.Parameters.AddWithValue("@TrailerNo", CntNo)
                    cmd.ExecuteNonQuery()

                    ' Reads the new row's ItemID back so that later saves update this row instead
                    ' of inserting another.
                    strSQL = "SELECT ItemID FROM WKSDelivery WITH(NOLOCK) WHERE BuySellNo=@BuySellNo AND VendorID=@VendorID AND TrailerNo=@TrailerNo"
                    cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                    cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                    cmd.Parameters.AddWithValue("@VendorID", CpID)
                    cmd.Parameters.AddWithValue("@TrailerNo", CntNo)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        f.DeliveryItemID = CnvNum(dr.Item("ItemID"))
                    End If
                    dr.Close()
                    If GISIP = True Then
                        cmd = New SqlClient.SqlCommand("EXEC IP_AssignGLAcctDist @BuySellNo, '', '', ''", cn, sqlTrans)
                        cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                        cmd.ExecuteNonQuery()
                    End If

                    dr.Close()
                End If
            Else
                If CpID <> "" Then
                    If CpID = "(OTHER)" Then
                        PaymentDesc = Trim(f.txtPSCarrier.Text)
                        GLAcct = ""
                    Else
                        GLAcct = GetField(GetBWCpExpAC(CpID), 2, vbTab)
                        If GLAcct = "" Then GLAcct = GetField(GetBWVendor(CpID), 2, vbTab)
                    End If
                    GLAcct = GetField(GetBWCpExpAC(CpID), 2, vbTab)
                    If GLAcct = "" Then GLAcct = GetField(GetBWVendor(CpID), 2, vbTab)

                    ' When Check_DeliveryPayable returns True, only the trailer number and
                    ' description change and the amounts stay as they are.
                    If PublicFunctions.Check_DeliveryPayable(BuySellNo, f.DeliveryItemID) = True Then
                        strSQL = "UPDATE WKSDelivery SET TrailerNo=@TrailerNo, InvoiceDesc=@InvoiceDesc WHERE ItemID=" & f.DeliveryItemID
                        cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                        cmd.Parameters.AddWithValue("@TrailerNo", CntNo)
                        cmd.Parameters.AddWithValue("@InvoiceDesc", If(PaymentDesc, ""))
                        cmd.ExecuteNonQuery()

                        cmd = New SqlClient.SqlCommand("EXEC q_UpdateWksRefBuckets_Delivery @BuySellNo, @TrailerNo", cn, sqlTrans)
                        cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                        cmd.Parameters.AddWithValue("@TrailerNo", CntNo)
                        cmd.ExecuteNonQuery()
                    Else
                        ' Otherwise the delivery costs are repriced from the current net weight
                        ' using the row's stored prices and rates.
                        Dim origPrice As Double
                        Dim origPricePer As String
                        Dim origCustPrice As Double
                        Dim origCustPricePer As String
                        Dim origCustCurr As String
                        Dim origFx As Double
                        Dim origCustFx As Double

                        strSQL = "SELECT Price, PricePer, wksDelivery.CurrencyCd, PriceCust, PricePerCust, BuySell.CurrencyCd AS CurrencyCdCust, WksDelivery.FxRate, BuySell.FxRate AS SFxRate  FROM wksDelivery INNER JOIN BuySell ON wksDelivery.BuySellNo = BuySell.BuySellNo WHERE ItemID=" & CStr(f.DeliveryItemID)
                        dr = New SqlClient.SqlCommand(strSQL, cn, sqlTrans).ExecuteReader
                        If dr.Read Then
                            origPrice = PublicFunctions.CnvNum(dr.Item("Price"))
                            origPricePer = Trim(PublicFunctions.CnvText(dr.Item("PricePer")))

                            CurrencyCd = PublicFunctions.CnvText(dr.Item("CurrencyCd"))
                            origCustPrice = PublicFunctions.CnvNum(dr.Item("PriceCust"))
                            origCustPricePer = Trim(PublicFunctions.CnvText(dr.Item("PricePerCust")))

                            origCustCurr = PublicFunctions.CnvText(dr.Item("CurrencyCdCust"))
                            origFx = PublicFunctions.CnvNum(dr.Item("FxRate"))
                            origCustFx = PublicFunctions.CnvNum(dr.Item("SFxRate"))
                        End If
                        dr.Close()

                        Dim TempPrice As String
                        Dim TempFXPrice As String
                        Dim TempCustPrice As String
                        Dim TempFXCustPrice As String

                        ' Four amounts on TotalNetWt in the scale unit: vendor cost in its own
                        ' currency and in SYSCURRENCY, then customer charge in its own currency
                        ' and in SYSCURRENCY.
                        TempPrice = PublicFunctions.CalcPrice(TotalNetWt, GSCALEWTUOM, origPrice, origPricePer, CurrencyCd, 0, CStr(0), 0, "", Now, True, 0, "", origFx, 0, "", 0, 0, 0, 0)
                        TempFXPrice = PublicFunctions.CalcPrice(TotalNetWt, GSCALEWTUOM, origPrice, origPricePer, SYSCURRENCY, 0, CStr(0), 0, "", Now, True, 0, "", 0, 0, "", 0, 0, 0, 0)
                        TempCustPrice = PublicFunctions.CalcPrice(TotalNetWt, GSCALEWTUOM, origCustPrice, origCustPricePer, origCustCurr, 0, CStr(0), 0, "", Now, True, 0, "", origCustFx, 0, "", 0, 0, 0, 0)
                        TempFXCustPrice = PublicFunctions.CalcPrice(TotalNetWt, GSCALEWTUOM, origCustPrice, origCustPricePer, SYSCURRENCY, 0, CStr(0), 0, "", Now, True, 0, "", 0, 0, "", 0, 0, 0, 0)

                        strSQL = "UPDATE WKSDelivery SET TrailerNo=@TrailerNo, Manifest = ''" & ", VendorID=@VendorID" & ", InvoiceDesc = @InvoiceDesc" & " , Cost = " & TempPrice & ", FxAmount = " & TempFXPrice & ", ChgToCustAmt = " & TempCustPrice & ", FxAmountCust = " & TempFXCustPrice & ", GLAcct = @GLAcct WHERE ItemID=" & CStr(f.DeliveryItemID)
                        cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                        With cmd.Parameters
                            .AddWithValue("@TrailerNo", CntNo)
                            .AddWithValue("@VendorID", CpID)
                            .AddWithValue("@InvoiceDesc", If(PaymentDesc, ""))
                            .AddWithValue("@GLAcct", If(GLAcct, ""))
                        End With
                        cmd.ExecuteNonQuery()
                    End If
                Else
                    ' A ticket with no carrier keeps no delivery row.
                    strSQL = "DELETE FROM WKSDelivery WHERE ItemID=" & CStr(f.DeliveryItemID)
                    Call New SqlClient.SqlCommand(strSQL, cn, sqlTrans).ExecuteNonQuery()
                End If
            End If


            Dim GradeStr As String
            GradeStr = GetGradeName(Trim(str2))
            Dim TareWt, TareWtAdj, TareWtPerUnit, TareOK As String
            Dim UnitsTxt, itmx As String
            Dim DetailIDl As Long
            Dim UnitType As String = ""

            ' Each queued detail is deleted. When GISIP is set, its GL distribution is also
            ' removed and the worksheet's distribution is rebuilt.
            For Each itmx In f.arrShipRemove
                DetailIDl = CnvStgNum(itmx)
                strSQL = "Delete from wksdetail where detailid = " & DetailIDl
                Call New SqlClient.SqlCommand(strSQL, cn, sqlTrans).ExecuteNonQuery()
                If GISIP = True Then
                    strSQL = "DELETE FROM WksGLAcctDist WITH(ROWLOCK) WHERE WksDetailID = '" & DetailIDl & "'"
                    Dim deleteGLDistCmd As New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                    deleteGLDistCmd.ExecuteNonQuery()

                    Dim assignGLDistCmd As New SqlClient.SqlCommand("EXEC IP_AssignGLAcctDist @BuySellNo, '', '', ''", cn, sqlTrans)
                    assignGLDistCmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                    assignGLDistCmd.ExecuteNonQuery()

                End If
            Next
            f.arrShipRemove.Clear()

            Dim itmn As Telerik.WinControls.UI.ListViewDataItem
            Dim Rcv_SCurrencyCd As String
            Dim Rcv_SPrice As Double
            Dim Rcv_SPriceUOM As String
            Dim Rcv_PCurrencyCd As String
            Dim Rcv_PPrice As Double
            Dim Rcv_PUOM As String
            Dim Rcv_RollWd As Double
            Dim Rcv_RollWdUOM As String
            Dim Rcv_LinearLen As Double
            Dim Rcv_SPO As String
            Dim Rcv_PPO As String
            Dim Rcv_LengthUOM As String
            Dim Rcv_FxRate As Double
            Dim Rcv_pFxRate As Double
            Dim Rcv_SPO_ID As String
            Dim Rcv_SWeightUOM As String
            Dim Rcv_GradeID As String
            Dim TareWtPerUnitTxt As String
            Dim Rcv_SPrice_init As Double
            Dim Rcv_SPriceUOM_init As String
            Dim tmpRcv_S_FAmt, tmpRcv_S_FAmtUS As Double
            Dim tmpRcv_P_Wt_Str As String
            Dim tmpRcv_P_Amt, tmpRcv_P_AmtUS As Double
            Dim GradeStr_init As String

            For Each itmn In f.lvwPSItems.Items
                ' Field 9 is "0" in every Tag this module builds. A non-zero field 4 means an
                ' existing WksDetail row to update; 0 means a new row to insert.
                If CnvStgNum(GetField(CStr(itmn.Tag), 9, vbTab)) = 0 Then
                    If CnvStgNum(GetField(CStr(itmn.Tag), 4, vbTab)) <> 0 Then
                        cmd = New SqlClient.SqlCommand("EXEC q_EScale_GetWorksheetDetail @DetailID", cn, sqlTrans)
                        cmd.Parameters.AddWithValue("@DetailID", If(GetField(CStr(itmn.Tag), 4, vbTab), ""))
                        dr = cmd.ExecuteReader
                        If dr.Read Then

                            DetailIDl = CnvNum(dr.Item("DetailID"))

                            Rcv_SCurrencyCd = PublicFunctions.CnvText(dr.Item("SCurrencyCd"))
                            Rcv_SPrice = PublicFunctions.CnvNum(dr.Item("SPrice"))
                            Rcv_SPriceUOM = PublicFunctions.CnvText(dr.Item("SPriceUOM"))
                            Rcv_PCurrencyCd = PublicFunctions.CnvText(dr.Item("PCurrencyCd"))
                            Rcv_PPrice = PublicFunctions.CnvNum(dr.Item("PPrice"))
                            Rcv_PUOM = PublicFunctions.CnvText(dr.Item("PUOM"))
                            Rcv_RollWd = PublicFunctions.CnvStgNum(PublicFunctions.CnvText(dr.Item("RollWd")))
                            Rcv_RollWdUOM = PublicFunctions.CnvText(dr.Item("RollWdUOM"))
                            Rcv_LinearLen = PublicFunctions.CnvStgNum(PublicFunctions.CnvText(dr.Item("LinearLen")))
                            Rcv_SPO = PublicFunctions.CnvText(dr.Item("SPO"))
                            Rcv_PPO = PublicFunctions.CnvText(dr.Item("PPO"))
                            Rcv_LengthUOM = PublicFunctions.CnvText(dr.Item("LengthUOM"))
                            Rcv_FxRate = PublicFunctions.CnvNum(dr.Item("FxRate"))
                            Rcv_pFxRate = PublicFunctions.CnvNum(dr.Item("pFxRate"))

                            Rcv_SPO_ID = CnvNum(dr.Item("SPO_ID"))
                            If Trim(Rcv_SPO_ID) = "0" Then Rcv_SPO_ID = ""
                            Rcv_SWeightUOM = CnvText(dr.Item("SWeightUOM"))

                            ' TareWt holds field 5 (gross) and TareWtAdj holds field 8, so
                            ' TareWtPerUnit is the net weight: 1000 − 200 = 800. It is converted
                            ' from the scale unit into the detail's SWeightUOM through pounds,
                            ' written whole for K or L and with three decimals otherwise, for
                            ' example "800.000".
                            TareWt = GetField(CStr(itmn.Tag), 5, vbTab)
                            TareWtAdj = GetField(CStr(itmn.Tag), 8, vbTab)
                            TareWtPerUnit = CStr(CnvStgNum(TareWt) - CnvStgNum(TareWtAdj))
                            TareOK = GetField(CStr(itmn.Tag), 7, vbTab)
                            Dim sTmpQty As Double = CnvFromLbs(CnvToLbs(CnvNum(TareWtPerUnit), GSCALEWTUOM), Rcv_SWeightUOM)
                            TareWtPerUnitTxt = Format(sTmpQty, "#0.000")
                            If Rcv_SWeightUOM = "K" Or Rcv_SWeightUOM = "L" Then TareWtPerUnitTxt = Format(sTmpQty, "#0")
                            Rcv_GradeID = Trim(CnvText(dr.Item("GradeID")))
                        End If
                        dr.Close()

                        str2 = Trim(GetField(CStr(itmn.Tag), 1, vbTab))


                        ' When the grade or SPO_ID differs from the stored row, the sale price and
                        ' price unit are taken from Tag fields 12 and 13.
                        If Rcv_GradeID <> str2 Or Rcv_SPO_ID <> GetField(CStr(itmn.Tag), 11, vbTab) Then
                            Rcv_SPO_ID = GetField(CStr(itmn.Tag), 11, vbTab)
                            Rcv_SPrice_init = GetField(CStr(itmn.Tag), 12, vbTab)
                            Rcv_SPriceUOM_init = GetField(CStr(itmn.Tag), 13, vbTab)
                            If Not String.IsNullOrEmpty(CStr(Rcv_SPrice_init)) Then
                                Rcv_SPrice = Rcv_SPrice_init
                                Rcv_SPriceUOM = Rcv_SPriceUOM_init
                            End If
                        End If

                        ' Sale amounts use the converted weight in SWeightUOM. Purchase amounts
                        ' below use field 5 minus field 8 in the scale unit. Each is computed in
                        ' its own currency and in SYSCURRENCY.
                        tmpRcv_S_FAmt = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnitTxt), Rcv_SWeightUOM, Rcv_SPrice, CnvUOM_Names(Rcv_SPriceUOM), Rcv_SCurrencyCd, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, True, 0, Rcv_SPO, Rcv_FxRate, 0, "", 0, 0, 0, 0)
                        tmpRcv_S_FAmtUS = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnitTxt), Rcv_SWeightUOM, Rcv_SPrice, CnvUOM_Names(Rcv_SPriceUOM), SYSCURRENCY, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, True, 0, "", 0, 0, "", 0, 0, 0, 0)

                        Rcv_SPrice_init = Rcv_SPrice
                        Rcv_SPriceUOM_init = CnvUOM_Names(Rcv_SPriceUOM)

                        tmpRcv_P_Wt_Str = CStr(CDbl(GetField(CStr(itmn.Tag), 5, vbTab)) - CDbl(GetField(CStr(itmn.Tag), 8, vbTab)))

                        tmpRcv_P_Amt = PublicFunctions.CalcPrice(CnvStgNum(tmpRcv_P_Wt_Str), GSCALEWTUOM, Rcv_PPrice, CnvUOM_Names(Rcv_PUOM), Rcv_PCurrencyCd, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, Rcv_PPO, Rcv_pFxRate, 0, "", 0, 0, 0, 0)
                        tmpRcv_P_AmtUS = PublicFunctions.CalcPrice(CnvStgNum(tmpRcv_P_Wt_Str), GSCALEWTUOM, Rcv_PPrice, CnvUOM_Names(Rcv_PUOM), SYSCURRENCY, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, "", 0, 0, "", 0, 0, 0, 0)
                        strSQL = "q_GetWksDetailsDescXP " & DetailIDl
                        dr = New SqlClient.SqlCommand(strSQL, cn, sqlTrans).ExecuteReader
                        If dr.Read Then
                            Dim GradeNmB As String = Trim(CnvText(dr.Item(0)))
                            Rcv_GradeID = Trim(CnvText(dr.Item(3)))
                            If GradeNmB <> GetGradeName(Rcv_GradeID) Then
                                GradeStr = GradeNmB
                            End If
                        End If
                        dr.Close()

                        ' The invoice description written is Tag field 6, the name chosen in the
                        ' detail panel.
                        GradeStr = GetField(CStr(itmn.Tag), 6, vbTab)
                        UnitsTxt = GetField(CStr(itmn.Tag), 3, vbTab)
                        UnitType = GetField(CStr(itmn.Tag), 2, vbTab)


                        'update the wksdetail row


                        strSQL = "UPDATE WksDetail SET " & _
                                 "GradeID = @GradeID ," & _
                                 "SWeight =" & TareWtPerUnitTxt & "," & _
                                 "SWeightUOM =@SWeightUOM," & _
                                 "SAmount =" & CStr(tmpRcv_S_FAmt) & "," & _
                                 "SPrice = " & CStr(Rcv_SPrice_init) & ", " & _
                                 "SPriceUOM = @SPriceUOM" & _
                                 ",SFxAmount =" & tmpRcv_S_FAmtUS & _
                                 ",PWeight =" & tmpRcv_P_Wt_Str & _
                                 ",PWeightUOM =@PWeightUOM" & _
                                 ",PAmount =" & tmpRcv_P_Amt & _
                                 ",PFxAmount =" & tmpRcv_P_AmtUS & _
                                 ",SealNo = @SealNo" & _
                                 ",Units = " & CnvStgNum(UnitsTxt) & _
                                 ",UnitType = @UnitType " & _
                                 ",SPO_ID = @SPO_ID " & _
                                 ",InvoiceDesc = @InvoiceDesc "

                        strSQL = strSQL & ", ContainerNo = @ContainerNo "
                        ' The TareWt column receives field 8 with no decimals, and the
                        ' TareWtPerUnit column receives field 7.
                        strSQL = strSQL & ", TareWt = " & CnvNumStg(CStr(CnvNum(TareWtAdj)), 0)
                        strSQL = strSQL & ", TareWtPerUnit = @TareWtPerUnit"
                        strSQL = strSQL & " WHERE DetailID = " & DetailIDl

                        cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                        With cmd.Parameters
                            .AddWithValue("@GradeID", If(str2, ""))
                            .AddWithValue("@SWeightUOM", If(Rcv_SWeightUOM, ""))
                            .AddWithValue("@SPriceUOM", Get_UOMCode(Rcv_SPriceUOM_init))
                            .AddWithValue("@PWeightUOM", Left(GSCALEWTUOM, 1))
                            .AddWithValue("@SealNo", SealNo)
                            .AddWithValue("@UnitType", If(UnitType, ""))
                            .AddWithValue("@SPO_ID", If(Trim(Rcv_SPO_ID) = "", CObj(DBNull.Value), CObj(Trim(Rcv_SPO_ID))))
                            .AddWithValue("@InvoiceDesc", If(GradeStr, ""))
                            .AddWithValue("@ContainerNo", CntNo)
                            .AddWithValue("@TareWtPerUnit", CnvStgNum(TareOK))
                        End With
                        cmd.ExecuteNonQuery()

                        If GISIP = True Then
                            'assign shipment
                            Dim assignGLDistCmd As New SqlClient.SqlCommand("EXEC IP_AssignGLAcctDist @BuySellNo, '', '', ''", cn, sqlTrans)
                            assignGLDistCmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
                            assignGLDistCmd.ExecuteNonQuery()
                        End If
                    Else
                        ' A new item is inserted through q_SaveWksDetail_Shipping. The paper, roll
                        ' and wood attributes are sent blank or zero.
                        Dim Rcv_BasisWt As String
                        Dim Rcv_BasisWtUOM As String
                        Dim Rcv_Diameter As String
                        Dim Rcv_DiameterUOM As String
                        Dim Rcv_CoreSize As String
                        Dim Rcv_SheetSize As String
                        Dim Rcv_SheetSizeUOM As String
                        Dim Rcv_SheetGrain As String
                        Dim Rcv_CoreSizeUOM As String
                        Dim Rcv_Condition As String
                        Dim Rcv_Finish As String
                        Dim Rcv_SpeciesCd As String
                        Dim Rcv_Caliper As String
                        Dim Rcv_MWeight As Double
                        Dim Rcv_NoSheets As Long

                        Rcv_BasisWt = ""
                        Rcv_BasisWtUOM = ""
                        Rcv_Diameter = ""
                        Rcv_DiameterUOM = ""
                        Rcv_CoreSize = ""
                        Rcv_SheetSize = ""
                        Rcv_SheetSizeUOM = ""
                        Rcv_SheetGrain = ""
                        Rcv_CoreSizeUOM = ""
                        Rcv_Condition = ""
                        Rcv_Finish = ""
                        Rcv_SpeciesCd = ""
                        Rcv_SPriceUOM_init = ""
                        Rcv_SCurrencyCd = ""
                        Rcv_RollWdUOM = ""
                        Rcv_Caliper = ""

                        Rcv_SPrice_init = 0
                        Rcv_RollWd = 0
                        Rcv_LinearLen = 0
                        Rcv_MWeight = 0
                        Rcv_NoSheets = 0
                        tmpRcv_S_FAmt = 0
                        tmpRcv_S_FAmtUS = 0
                        Rcv_SPriceUOM_init = "S"

                        'grab remaining item values before tag changes
                        Rcv_SPO_ID = GetField(CStr(itmn.Tag), 11, vbTab)
                        Rcv_SPrice_init = GetField(CStr(itmn.Tag), 12, vbTab)
                        Rcv_SPriceUOM_init = GetField(CStr(itmn.Tag), 13, vbTab)

                        str2 = GetField(CStr(itmn.Tag), 1, vbTab)
                        ' The whole Tag is kept so the new DetailID can be written into field 4
                        ' once the insert returns it.
                        GradeStr_init = CStr(itmn.Tag)
                        GradeStr = GetField(CStr(itmn.Tag), 6, vbTab)

                        TareWt = GetField(CStr(itmn.Tag), 5, vbTab)
                        TareWtAdj = GetField(CStr(itmn.Tag), 8, vbTab)
                        TareWtPerUnit = CStr(CnvStgNum(TareWt) - CnvStgNum(TareWtAdj))
                        TareOK = GetField(CStr(itmn.Tag), 7, vbTab)

                        ' In this branch the purchase price and unit are copied from the sale
                        ' price in Tag fields 12 and 13, and the FX rate is looked up inside the
                        ' transaction.
                        If Not String.IsNullOrEmpty(CStr(Rcv_SPrice)) Then
                            Rcv_PPrice = Rcv_SPrice_init
                            Rcv_PUOM = Rcv_SPriceUOM_init
                            Rcv_pFxRate = CDbl(PublicFunctions.GetHFXRate(CurrencyCd, Now, Rcv_PPO, sqlTrans))

                            tmpRcv_P_Amt = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnit), GSCALEWTUOM, Rcv_PPrice, General.CnvUOM_Names(Rcv_PUOM), CurrencyCd, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, "", Rcv_pFxRate, 0, "", 0, 0, 0, 0)
                            tmpRcv_P_AmtUS = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnit), GSCALEWTUOM, Rcv_PPrice, General.CnvUOM_Names(Rcv_PUOM), SYSCURRENCY, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, "", 0, 0, "", 0, 0, 0, 0)

                        ElseIf GDISABLEPLANTINV = "0" Then
                            ' Rcv_PerPrice is 0, so the purchase price is 0 × 2000 or 0 × 1000 =
                            ' 0. The unit code is S when the scale unit is LBS and M otherwise.
                            Dim Rcv_PerPrice As Double
                            Rcv_PerPrice = 0
                            If GSCALEWTUOM = "LBS" Then
                                Rcv_PPrice = Math.Round(Rcv_PerPrice * 2000, 4)
                                Rcv_PUOM = "S"
                            Else
                                Rcv_PPrice = Math.Round(Rcv_PerPrice * 1000, 4)
                                Rcv_PUOM = "M"
                            End If
                            Rcv_pFxRate = CDbl(PublicFunctions.GetHFXRate(CurrencyCd, Now, Rcv_PPO, sqlTrans))

                            tmpRcv_P_Amt = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnit), GSCALEWTUOM, Rcv_PPrice, General.CnvUOM_Names(Rcv_PUOM), CurrencyCd, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, "", Rcv_pFxRate, 0, "", 0, 0, 0, 0)
                            tmpRcv_P_AmtUS = PublicFunctions.CalcPrice(CnvStgNum(TareWtPerUnit), GSCALEWTUOM, Rcv_PPrice, General.CnvUOM_Names(Rcv_PUOM), SYSCURRENCY, Rcv_RollWd, Rcv_RollWdUOM, Rcv_LinearLen, Rcv_LengthUOM, Now, False, 0, "", 0, 0, "", 0, 0, 0, 0)
                        Else
                            ' The purchase side mirrors the sale side. The sale amounts were reset
                            ' to 0 above, so both amounts are 0 here.
                            Rcv_PPrice = Rcv_SPrice_init
                            Rcv_PUOM = Rcv_SPriceUOM_init
                            tmpRcv_P_Amt = tmpRcv_S_FAmt
                            tmpRcv_P_AmtUS = tmpRcv_S_FAmtUS
                        End If

                        ' @OldDetailID 0 requests an insert. CommandTimeout 0 lets the call run
                        ' without a time limit.
                        cmd = New SqlClient.SqlCommand("q_SaveWksDetail_Shipping", cn, sqlTrans)

                        With cmd
                            .CommandTimeout = 0
                            .CommandType = CommandType.StoredProcedure
                            .Parameters.AddWithValue("@OldDetailID", 0)
                            .Parameters.AddWithValue("@BuySellNo", BuySellNo)
                            .Parameters.AddWithValue("@GradeID", str2)
                            .Parameters.AddWithValue("@InvDesc", GradeStr)
                            .Parameters.AddWithValue("@SWeight", CnvNum(TareWtPerUnit))
                            .Parameters.AddWithValue("@SWeightUOM", Left(GSCALEWTUOM, 1))
                            .Parameters.AddWithValue("@SPrice", Rcv_SPrice_init)
                            .Parameters.AddWithValue("@SPriceUOM", Rcv_SPriceUOM_init)
                            .Parameters.AddWithValue("@SAmount", tmpRcv_S_FAmt)
                            .Parameters.AddWithValue("@PPrice", Rcv_PPrice)
                            .Parameters.AddWithValue("@PUOM", Rcv_PUOM)
                            .Parameters.AddWithValue("@PAmount", tmpRcv_P_Amt)
                            .Parameters.AddWithValue("@PWeight", CnvNum(TareWtPerUnit))
                            .Parameters.AddWithValue("@PWeightUOM", Left(GSCALEWTUOM, 1))

                            .Parameters.AddWithValue("@RejectedBS", "")
                            .Parameters.AddWithValue("@Spec", "")
                            .Parameters.AddWithValue("@SCurrencyCd", CurrencyCd)
                            .Parameters.AddWithValue("@SFxAmount", tmpRcv_S_FAmtUS)
                            .Parameters.AddWithValue("@PCurrencyCd", CurrencyCd)
                            .Parameters.AddWithValue("@PFxAmount", tmpRcv_P_AmtUS)


                            .Parameters.AddWithValue("@BasisWt", Rcv_BasisWt)
                            .Parameters.AddWithValue("@BasisWtUOM", Rcv_BasisWtUOM)
                            .Parameters.AddWithValue("@Color", "")
                            .Parameters.AddWithValue("@Acid_Alk", "")
                            .Parameters.AddWithValue("@InvClass", "")
                            .Parameters.AddWithValue("@Diameter", Rcv_Diameter)
                            .Parameters.AddWithValue("@DiameterUOM", Rcv_DiameterUOM)
                            .Parameters.AddWithValue("@RollWd", Rcv_RollWd)
                            .Parameters.AddWithValue("@RollWdUOM", Rcv_RollWdUOM)
                            .Parameters.AddWithValue("@CoreSize", CnvStgNum(Rcv_CoreSize))
                            .Parameters.AddWithValue("@CoreSizeUOM", Rcv_CoreSizeUOM)
                            .Parameters.AddWithValue("@Caliper", Rcv_Caliper)
                            .Parameters.AddWithValue("@SheetSize", Rcv_SheetSize)
                            .Parameters.AddWithValue("@SheetSizeUOM", Rcv_SheetSizeUOM)

                            .Parameters.AddWithValue("@SheetGrain", Rcv_SheetGrain)
                            .Parameters.AddWithValue("@SealNo", SealNo)
                            .Parameters.AddWithValue("@IsMSF", "F")
                            .Parameters.AddWithValue("@IsPMSF", "F")
                            .Parameters.AddWithValue("@Mill", "")
                            .Parameters.AddWithValue("@Brand", "")
                            .Parameters.AddWithValue("@Finish", Rcv_Finish)

                            .Parameters.AddWithValue("@JobLot", 0)
                            .Parameters.AddWithValue("@MWeight", Rcv_MWeight)
                            .Parameters.AddWithValue("@WarehouseLocation", "")
                            .Parameters.AddWithValue("@WarehouseBin", "")
                            .Parameters.AddWithValue("@DesignatedCpID", "")
                            .Parameters.AddWithValue("@LinearLen", CnvNumStg(CStr(Rcv_LinearLen), 0))
                            .Parameters.AddWithValue("@NoSheets", Rcv_NoSheets)
                            .Parameters.AddWithValue("@SPo", strPONo)
                            .Parameters.AddWithValue("@PPo", "")

                            .Parameters.AddWithValue("@SaveSMSFPrc", 0)
                            .Parameters.AddWithValue("@SavePMSFPrc", 0)
                            .Parameters.AddWithValue("@LotNo", "")
                            .Parameters.AddWithValue("@UnitType", GetField(CStr(itmn.Tag), 2, vbTab))
                            .Parameters.AddWithValue("@Units", CnvStgNum(GetField(CStr(itmn.Tag), 3, vbTab)))
                            .Parameters.AddWithValue("@RelNo", "")
                            .Parameters.AddWithValue("@RollNo", "")
                            .Parameters.AddWithValue("@CntrNo", CntNo)
                            .Parameters.AddWithValue("@Condition", Rcv_Condition)
                            .Parameters.AddWithValue("@SheetSizeWd", "")
                            .Parameters.AddWithValue("@SpeciesID", Rcv_SpeciesCd)
                            .Parameters.AddWithValue("@Comment", "")

                            .Parameters.AddWithValue("@LengthUOM", "")
                            .Parameters.AddWithValue("@WoodThickness", "")
                            .Parameters.AddWithValue("@WoodWidth", "")
                            .Parameters.AddWithValue("@WoodSzUOM", "")
                            .Parameters.AddWithValue("@WoodLength", "")
                            .Parameters.AddWithValue("@WoodLengthUOM", "")
                            .Parameters.AddWithValue("@WoodGrade", "")
                            .Parameters.AddWithValue("@WoodGrain", "")
                            .Parameters.AddWithValue("@TareWt", CnvStgNum(TareWtAdj))
                            .Parameters.AddWithValue("@TareWtPerUnit", CnvStgNum(TareOK))
                            .Parameters.AddWithValue("@ClientName", IIf(GISIP = True, "IP", ""))
                            .Parameters.AddWithValue("@SPOID", Rcv_SPO_ID)


                            ' The procedure returns the new row's ID through this output
                            ' parameter.
                            sParam = New SqlClient.SqlParameter("@DetailID", 0)
                            sParam.Direction = ParameterDirection.Output
                            sParam.SqlDbType = SqlDbType.Int
                            .Parameters.Add(sParam)
                            .ExecuteNonQuery()
                        End With

                        ' Writing the new ID into Tag field 4 makes the next Save update this row
                        ' instead of inserting a duplicate.
                        DetailIDl = CnvNum(sParam.Value)
                        cmd = Nothing
                        GradeStr_init = ReplaceField(GradeStr_init, 4, CStr(DetailIDl), vbTab)
                        itmn.Tag = GradeStr_init

                    End If
                End If

            Next


            ' A container shipping record is written only when container, seal and booking numbers
            ' are all present. The net weight is sent twice, in the scale unit.
            If CntNo <> "" And SealNo <> "" And BookingNo <> "" Then
                strSQL = "EXEC q_InsertContainerShipping @BuySellNo, @CntNo, @SealNo, @BookingNo," & TotalNetWt & ",@WtUOM," & TotalNetWt
                cmd = New SqlClient.SqlCommand(strSQL, cn, sqlTrans)
                With cmd.Parameters
                    .AddWithValue("@BuySellNo", BuySellNo)
                    .AddWithValue("@CntNo", CntNo)
                    .AddWithValue("@SealNo", SealNo)
                    .AddWithValue("@BookingNo", BookingNo)
                    ' TotalNetWt is in the scale unit, so @WtUOM is its one-letter code.
                    .AddWithValue("@WtUOM", Left(GSCALEWTUOM, 1))
                End With
                cmd.ExecuteNonQuery()
            End If

            'Remember the last unit type used
            SaveSetting("eDock", "DISPATCH_SHIP", "UnitType", UnitType)

            'Update BuySell Buckets so reports will work correctly.
            cmd = New SqlClient.SqlCommand("EXEC q_UpdateBuySellBuckets @BuySellNo", cn, sqlTrans)
            cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
            cmd.ExecuteNonQuery()

            ' Commit, then clear saved so a failure in the logging below does not try to roll back
            ' a committed transaction.
            sqlTrans.Commit()
            saved = False

            ' Re-reads the edit stamp after the commit, so this form's next save passes the
            ' concurrency check.
            cmd = New SqlClient.SqlCommand("q_GetTimeStamp", cn)
            With cmd
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@BuySellNo", BuySellNo)
                sParam = New SqlClient.SqlParameter("@EditStamp", 0)
                sParam.Direction = ParameterDirection.Output
                sParam.SqlDbType = SqlDbType.Int
                .Parameters.Add(sParam)
                .ExecuteNonQuery()
            End With
            cmd = Nothing
            f.BSTimeStamp = CnvNum(sParam.Value)

            'Log event

            TmpSTR = "Updated from eDock Shipping Form"
            ' The log entry runs outside the transaction, after the data is committed.
            cmd = New SqlClient.SqlCommand("EXEC LogEvent @UserID, @NTUserName, 'BUYSELL', @BuySellNo, 'UPDATE', @Msg, ' ', 0", cn)
            With cmd.Parameters
                .AddWithValue("@UserID", GUSERID & "")
                .AddWithValue("@NTUserName", NTUSERNAME & "")
                .AddWithValue("@BuySellNo", BuySellNo)
                .AddWithValue("@Msg", TmpSTR)
            End With
            cmd.ExecuteNonQuery()

            cn.Close()

            FormatSave(f.cmdPSSave, True)
            f.SavedShip = True

        Catch ex As Exception
            ' Rollback only while the transaction is open. A failing rollback is ignored so that
            ' the original exception is the one reported.
            Try
                If saved = True Then sqlTrans.Rollback()
            Catch exRoll As Exception
            End Try
            ErrorHandler("PlantShipping", "Save", ex.Message, 1, ex)
        Finally
            ' Runs on every exit, including the early Exit Sub returns, so the panel is never left
            ' disabled.
            f.PanelPlantShip.Enabled = True
            Cursor.Current = Cursors.Default
        End Try

    End Sub


End Module
