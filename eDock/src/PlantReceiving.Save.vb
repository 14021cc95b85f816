' Saves the receiving ticket on the main form to the database. It first runs checks that can stop
' the save before any write: required header fields, an edit-stamp comparison against the stamp
' the form recorded when it loaded, freight-paid and supplier-paid status, the closed-period rule
' and a freight expense account. It then opens one transaction on the shared connection `cn`.
' Inside it, it removes lines and bin tickets queued for deletion, clears sold-as rows, and stages
' each list-view item under a new session ID. `q_ReceivingSave` then turns those staged rows into
' the ticket, a log event is written, and the transaction commits. A ticket that is not posted is
' then reloaded into the form, and the previously selected item is selected again.
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI

Partial Module PlantReceiving

    ''' <summary>
    ''' Reads its inputs from and writes its results back to the form `f`, including `ID`,
    ''' `TimeStampReceive`, `SavedReceive` and `HasSoldAsGrades`. `bShowPanel` is only passed on to
    ''' `Properties` for the reload after a save that is not posted.
    ''' </summary>
    Public Sub Save(ByVal f As frmMain, Optional ByVal bShowPanel As Boolean = True)

        ' Saves Current Plant 'Receive' Order
        ' sbSavePlant

        Dim sp As SqlClient.SqlCommand
        ' One reader variable is reused in turn for the invoice date, the open period and the PO
        ' lookup, so each reader is closed before the next command runs on `cn`.
        Dim sr As SqlClient.SqlDataReader
        Dim tran As SqlClient.SqlTransaction
        ' Set just before the transaction starts and cleared after commit or rollback, so the
        ' Catch block rolls back only while a transaction is open.
        Dim bTransActive As Boolean = False

        ' Every early Exit Sub from here to the transaction start returns before any database
        ' write, so a rejected save changes nothing.
        Try
            ' Nothing is saved without a selected customer.
            If f.cboPRAccount.SelectedIndex = -1 Then
                MsgBox("A Customer is required to save a Dispatch/Job.", vbInformation, "Checking")
                Exit Sub
            End If
            ' Ticket type "M" may be saved without a location; every other type needs one.
            If Not f.TicketType = "M" Then
                If f.cboPRLocation.SelectedIndex = -1 Then
                    MsgBox("A Location is required to save a Dispatch.", vbInformation, "Checking")
                    Exit Sub
                End If
            End If
            ' A carrier is required only when the freight charge converts to a nonzero number. A
            ' charge of "0" or blank passes with no carrier selected.
            If f.cboPRCarrier.SelectedIndex = -1 And Not CnvStgNum(f.FreightChg) = 0 Then
                MsgBox("A 'Carrier' is required to save a Dispatch/Job with a freight charge.", vbInformation, "Checking")
                Exit Sub
            End If

            ' Times changed for an edit, but not for addition of a new ticket

            If Not CnvStgNum(f.ID) = 0 Then
                ' This block runs only for an existing ticket (nonzero ID). The stored procedure
                ' returns the ticket's current edit stamp, which is compared with the stamp the
                ' form recorded when it loaded the ticket, so two users cannot overwrite each
                ' other's changes.
                sp = New SqlClient.SqlCommand("q_GetReceivingTimeStamp", cn)
                ' Input Parameters
                Dim p2 As SqlClient.SqlParameter
                With sp
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@ScaleTicketNo", f.ID)
                    ' Output Parameters
                    p2 = New SqlClient.SqlParameter("@EditStamp", 0)
                    p2.Direction = ParameterDirection.Output
                    p2.SqlDbType = SqlDbType.Int
                    .Parameters.Add(p2)
                    ' The connection is opened only for this call and closed in both branches
                    ' below.
                    cn.Open()
                    .ExecuteNonQuery()
                End With

                Dim lNewTS As Long
                lNewTS = CnvNum(p2.Value)
                ' A different stamp means someone else saved the ticket after this form loaded it.
                ' In that case the ticket is reloaded through `Properties` and the save is
                ' abandoned. A matching stamp is kept on the form.
                If Not lNewTS = f.TimeStampReceive Then
                    cn.Close()
                    MsgBox("Changes to receiving ticket '" & f.ID & "' can not be saved" & vbNewLine _
                        & "because it has already been changed by another user or process." & vbNewLine _
                        & "The receiving ticket must be refreshed or reloaded before proceeding" & vbNewLine _
                        & "with further changes.", vbExclamation, "Checking")
                    PlantReceiving.Properties(f, f.ID, True, True)
                    Exit Sub
                Else
                    cn.Close()
                    f.TimeStampReceive = lNewTS
                End If
            End If

            'Check FreightPaid status
            Dim lbNewFreightPaid As Boolean
            Dim lsCarrier As String = ""
            ' The carrier ID is passed to the freight-paid check; it stays empty when no carrier
            ' is selected.
            If Not IsNothing(f.cboPRCarrier.SelectedValue) Then lsCarrier = f.cboPRCarrier.SelectedValue.ToString.Trim
            lbNewFreightPaid = IsFreightPaid(Trim(CnvNum(f.ID)), lsCarrier)
            ' The save is blocked only when freight was unpaid when the ticket was opened and is
            ' paid now. A ticket that was already paid when opened is not stopped here.
            If f.FreightPaid = False Then
                If Not lbNewFreightPaid = f.FreightPaid Then
                    MsgBox("Changes to Ticket No. '" & Trim(f.ID) & "' can not be saved." & vbCr _
                          & "Freight Expense has already been paid since this Ticket was opened." & vbNewLine & vbNewLine _
                          & "Click refresh before proceeding.", vbExclamation, "Checking")
                    Cursor.Current = Cursors.Default
                    ' Set on this rejection path and on the supplier-paid and freight-account
                    ' rejections below, but not on the other early exits.
                    f.SavedReceive = True
                    Exit Sub
                End If
            End If

            'Check Supplier Paid status
            Dim lbNewSupPaid As Boolean
            lbNewSupPaid = IsSupplierPaid(Trim(CnvNum(f.ID)))
            ' Same rule as for freight. The save stops only when the supplier was unpaid when the
            ' ticket was opened and is paid now.
            If f.SupplierPaid = False Then
                If Not lbNewSupPaid = f.SupplierPaid Then
                    MsgBox("Changes to Ticket No. '" & Trim(f.ID) & "' can not be saved." & vbCr _
                          & "Account has already been paid since this Ticket was opened." & vbNewLine & vbNewLine _
                          & "Click refresh before proceeding.", vbExclamation, "Checking")
                    Cursor.Current = Cursors.Default
                    f.SavedReceive = True
                    Exit Sub
                End If
            End If

            ' The closed-period check applies only to a ticket that already has a `BuySellNo`. Its
            ' invoice date is compared with the start returned by `q_GetOpenPeriod`.
            If Not Trim(f.BuySellNo) = "" Then
                cn.Open()
                Dim sInvoiceDt As String = ""
                Dim invCmd As New SqlClient.SqlCommand("SELECT InvoiceDt FROM BuySell WHERE BuySellNo = @BuySellNo", cn)
                invCmd.Parameters.AddWithValue("@BuySellNo", Trim(f.BuySellNo))
                sr = invCmd.ExecuteReader()
                ' The date is left empty when no `BuySell` row matches, and the period check is
                ' then skipped.
                If sr.Read Then sInvoiceDt = CnvIntlDate(sr(0), 4, False)
                sr.Close()
                If Not Trim(sInvoiceDt) = "" Then
                    ' An invoice date equal to the sentinel date literal is treated as having no
                    ' invoice, so the period check is skipped.
                    If Not sInvoiceDt = #1/1/1900# Then
                        ' Check for open periods
                        sr = New SqlCommand("q_GetOpenPeriod", cn).ExecuteReader
                        Dim sOldDateUS As Date
                        If sr.Read Then
                            sOldDateUS = CnvIntlDate(sr(0), 4, False)
                            ' An open-period start later than the invoice date means the invoice
                            ' lies in a closed period. The ticket is reloaded and the save stops.
                            If (sOldDateUS > sInvoiceDt) Then
                                MsgBox("Receiving tickets in closed periods cannot be changed.", vbExclamation, "Checking")
                                sr.Close()
                                cn.Close()
                                PlantReceiving.Properties(f, f.ID, True, True)
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                ' Closes the connection after the period check, whether or not an open period was
                ' returned.
                cn.Close()
            End If

            Dim lsFreightCpID As String = ""
            Dim lsFreightGLAcct As String = ""
            ' The freight vendor is the selected carrier. It stays empty when none is selected,
            ' and then no freight account is looked up.
            If Not IsNothing(f.cboPRCarrier.SelectedValue) Then lsFreightCpID = f.cboPRCarrier.SelectedValue.trim

            Dim ldFreightChg As Double
            ldFreightChg = f.FreightChg
            ' A freight expense account is needed only when there is both a carrier and a nonzero
            ' charge. If the carrier has no default expense account, the save stops and the vendor
            ' name is taken from the first tab field of the carrier text.
            If lsFreightCpID <> "" And ldFreightChg <> 0 Then
                lsFreightGLAcct = PublicFunctions.GetDefaultExpAc(lsFreightCpID)
                If lsFreightGLAcct = "" Then
                    Dim strFreightName As String
                    strFreightName = PublicFunctions.GetField(f.cboPRCarrier.Text, 1, vbTab).Trim
                    MsgBox("Changes to Ticket No. '" & Trim(f.ID) & "' can not be saved." & vbCr _
                          & "A default freight expense account is missing for vendor " & strFreightName & ".", vbExclamation, "Checking")
                    Cursor.Current = Cursors.Default
                    f.SavedReceive = True
                    Exit Sub
                End If
            End If

            ' From here on, every write uses `tran`, so any exception rolls back the deletions,
            ' the staged rows and the save together.
            cn.Open()
            bTransActive = True
            tran = cn.BeginTransaction

            Dim sqlUpdstr As String
            Dim udCmd As SqlClient.SqlCommand
            ' Deleted Item List
            For Each sDeletedBuySellNo As String In f.PlantWksDeleteList
                ' Distribution rows for a deleted line are removed only when the `GISIP` setting
                ' is on.
                If Declarations.GISIP Then
                    sqlUpdstr = "DELETE FROM WksGLAcctDist WITH(ROWLOCK) WHERE BuySellNo = @BuySellNo"
                    udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                    udCmd.Parameters.AddWithValue("@BuySellNo", sDeletedBuySellNo)
                    udCmd.ExecuteNonQuery()
                End If
                ' Each deleted line has its `Approved` and `invoiced` flags cleared before its
                ' `BuySell` row is deleted, and then its sold-as rows are removed, all inside the
                ' same transaction.
                sqlUpdstr = "UPDATE BuySell SET Approved = 0, invoiced = 0 WHERE BuySellNo = @BuySellNo"
                udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                udCmd.Parameters.AddWithValue("@BuySellNo", sDeletedBuySellNo)
                udCmd.ExecuteNonQuery()
                sqlUpdstr = "DELETE FROM BuySell WHERE BuySellNo = @BuySellNo"
                udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                udCmd.Parameters.AddWithValue("@BuySellNo", sDeletedBuySellNo)
                udCmd.ExecuteNonQuery()
                sqlUpdstr = "DELETE FROM WksDetailSoldAs WHERE BuySellNo = @BuySellNo"
                udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                udCmd.Parameters.AddWithValue("@BuySellNo", sDeletedBuySellNo)
                udCmd.ExecuteNonQuery()
            Next
            ' Bin tickets queued for removal are deleted through `q_BinTicket_Delete`, one call
            ' each.
            For Each sDeletedBinTicketNo As String In f.PlantBinDeleteList
                sqlUpdstr = "EXEC q_BinTicket_Delete @BinTicketNo"
                udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                udCmd.Parameters.AddWithValue("@BinTicketNo", sDeletedBinTicketNo)
                udCmd.ExecuteNonQuery()
            Next
            ' Clear SoldAs
            If f.PlantWksDeleteList.Count > 0 Or f.HasSoldAsGrades Then
                For Each sDeletedBuySellNo As String In f.PlantWksDeleteList
                    sqlUpdstr = "DELETE FROM WksDetailSoldAs WHERE BuySellNo = @BuySellNo"
                    udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                    udCmd.Parameters.AddWithValue("@BuySellNo", sDeletedBuySellNo)
                    udCmd.ExecuteNonQuery()
                Next
                'Allow for no Alloc lines by clearing pending SoldAs records
                sqlUpdstr = "DELETE FROM WksDetailSoldAs WHERE BuySellNo = @BuySellNo"
                udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
                udCmd.Parameters.AddWithValue("@BuySellNo", Trim(f.BuySellNo))
                udCmd.ExecuteNonQuery()
                f.HasSoldAsGrades = False
            End If

            ' The panel stays disabled while saving. It is enabled again on the currency
            ' rejection, after a save that is not posted, and in the Catch block.
            f.PanelPlantRcv.Enabled = False
            Cursor.Current = Cursors.WaitCursor

            ' Setup Master Vars to be stored in the BuySell from the screen
            Dim lTicketNo As Integer = CnvStgNum(f.ID)

            ' The header customer is also used as each item's account for type "1" tickets and as
            ' the key for the item GL account lookup.
            Dim sCpID As String = f.cboPRAccount.SelectedValue.ToString.Trim
            ' Customer 
            Dim sCOID As String = f.cboPRDept.SelectedValue.ToString.Trim
            ' Combo texts hold tab-separated columns, and `GetField(..., 1, vbTab)` takes the
            ' first column as the code to store.
            Dim sTradeType As String = PublicFunctions.GetField(f.cboPRTradeType.Text, 1, vbTab).Trim
            Dim dReceive As Date = CnvIntlDate(f.txtPRReceiveDt.Value, 4, False)
            Dim sPostFlag As String = f.cboPRStatus.Text.Trim
            ' Location
            Dim cpLocation As String
            cpLocation = Trim(PublicFunctions.GetField(f.cboPRLocation.Text, 1, vbTab)).Trim
            Dim sEquipType As String = PublicFunctions.GetField(f.cboPREquipType.Text, 1, vbTab).Trim
            Dim sEquipNo As String = f.cboPREquipNo.Text
            Dim sTruckNo As String = f.cboPRTruckNo.Text.Trim
            Dim sDriver As String = f.cboPRDriver.Text.Trim
            Dim lTareWt As Integer = CnvStgNum(f.lblPRTareWt.Text)
            Dim lAdjWt As Integer = CnvStgNum(f.lblPRAdjustment.Text)
            Dim lGrossWt As Integer = CnvStgNum(f.lblPRGrossWt.Text)
            ' Net is gross minus tare minus the weight adjustment. For example, 30000 gross, 12000
            ' tare and 500 adjustment give 17500.
            Dim lNetWt As Integer = lGrossWt - lTareWt - lAdjWt
            Dim sRefNo As String = f.txtPRRefNo.Text.Trim

            Dim lDisp As Long
            Dim sBreak As String
            Dim sSingleStopBuySellNo As String
            Dim lOldJobNo As Long = 0
            Dim sCRV_DR6 As String = ""
            Dim lCRV_DR6Count As Long = 0
            ' `lItemCnt` becomes each staged row's sequence number and the record count sent to
            ' the save. `lTotalUnitCnt` sums the units of all items.
            Dim lItemCnt As Integer = 0, lTotalUnitCnt As Integer = 0
            Dim sPurchOrderNo As String
            'List Item Vars
            Dim sBuySellNo As String
            Dim sCurrency As String
            Dim iItemAllocType As Integer
            Dim sItemCpID As String
            Dim sItemLocation As String
            Dim dItemPrice As Double
            Dim sItemPriceUOM As String
            Dim dItemQty As Double
            Dim sItemUnitType As String
            Dim iItemUnits As Integer
            Dim dItemPOId As Double
            Dim sItemBWGradeID As String
            Dim sItemBWGradeDesc As String
            Dim iItemBWWt As Integer
            Dim iItemTareWtAdj As Integer
            Dim sItemGLAcctNo As String
            Dim iItemDetailID As Integer
            Dim sItemAdjDesc As String
            Dim sNotes1 As String
            Dim iItemAdjUnits As Integer
            Dim sItemAdjUnitType As String
            Dim sQty As String
            Dim sUnits As String
            Dim AdjWt As Integer
            Dim AdjPrice As Double
            Dim CostAmt As Double

            ' Sold As Grade Vars
            Dim sASG01 As String
            Dim dASGPrct01 As Double
            Dim sASG02 As String
            Dim dASGPrct02 As Double
            Dim sASG03 As String
            Dim dASGPrct03 As Double
            Dim varGradeString As String
            Dim iTareWtAdj2 As Integer
            Dim iAdjUnits2 As Integer
            Dim iUnitTare2 As Integer
            Dim sUnitType2 As String

            'Catches, standard vs calculated grades
            Dim sCalcGradeID As String
            Dim sCalcUnitType As String

            Dim isPerEach As Integer
            Dim perEachPrice As Double
            Dim sUserNm As String
            Dim resultIntReceive As Integer
            Dim byValue As Boolean
            Dim ReceivingNotes As String

            ' Type "M" tickets carry a route number taken from the dispatch field and use the
            ' "Specific" breakdown, with no single-stop line or PO.
            If f.TicketType = "M" Then
                sSingleStopBuySellNo = ""
                lDisp = CnvStgNum(f.txtPRDispatchNo.Text)
                sBreak = "Specific"
                sPurchOrderNo = ""
            End If

            ' Or Process Purchase
            If f.TicketType = "1" Then
                ' Type "1" tickets keep the form's `BuySellNo` as the single-stop line. The
                ' dispatch field moves to the old job number, and the route number is 0.
                sSingleStopBuySellNo = f.BuySellNo
                lOldJobNo = CnvStgNum(f.txtPRDispatchNo.Text)
                ' 05/28/09
                lDisp = 0
                sBreak = ""
                sPurchOrderNo = f.lblPROrder.Text
                sCRV_DR6 = ""
                lCRV_DR6Count = 0
                ' The PO's contract currency is checked only when a PO number is shown. A blank
                ' currency counts as the system currency. Any other currency rolls back the
                ' transaction, which has already applied the deletions above, and stops the save.
                If Trim(sPurchOrderNo) <> "" Then
                    Dim poCmd As New SqlClient.SqlCommand("EXEC q_GetPO @PONumber", cn, tran)
                    poCmd.Parameters.AddWithValue("@PONumber", sPurchOrderNo)
                    sr = poCmd.ExecuteReader
                    If sr.Read Then sCurrency = sr("ContractCurrency")
                    sr.Close()
                    If Trim(sCurrency) = "" Then sCurrency = Declarations.SYSCURRENCY
                    If Not sCurrency = Declarations.SYSCURRENCY Then
                        MsgBox("Contract Currency must be domicile.", vbExclamation, "Checking")
                        tran.Rollback()
                        bTransActive = False
                        cn.Close()
                        f.PanelPlantRcv.Enabled = True
                        Exit Sub
                    End If
                End If
            End If

            ' The session ID from `q_GetNextSystemIDXP` ties every staged row below to the final
            ' `q_ReceivingSave` call.
            sp = New SqlClient.SqlCommand("q_GetNextSystemIDXP", cn, tran)
            ' Input Parameters
            With sp
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@TableNm", "ReceivingWrk")
                ' Output Parameters
                Dim prm1 As SqlClient.SqlParameter
                prm1 = New SqlClient.SqlParameter("@ReturnID", 0)
                prm1.Direction = ParameterDirection.Output
                prm1.SqlDbType = SqlDbType.Int
                .Parameters.Add(prm1)
                .ExecuteNonQuery()
                resultIntReceive = CInt(prm1.Value)
            End With

            ReceivingNotes = ""
            ' FOR each Item in Listview
            For Each lviRcvItem As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                sQty = lviRcvItem.Tag
                lItemCnt += 1

                ' Only the first item's grade goes into the notes that are appended to the log
                ' description.
                If lItemCnt = 1 Then
                    ReceivingNotes = "  Grade:" & lviRcvItem.SubItems(0).ToString
                End If
                ' Setup List Item
                ' BuySellNo
                sBuySellNo = PublicFunctions.GetField(sQty, 28, vbTab)
                ' BuySell Type - Alloc
                iItemAllocType = CInt(PublicFunctions.GetField(sQty, 12, vbTab))
                ' Type "1" tickets take every item's account and location from the header. Other
                ' types take them from fields 2 and 3 of the item record.
                If f.TicketType = "1" Then
                    sItemCpID = f.cboPRAccount.SelectedValue.ToString.Trim
                    sItemLocation = Trim(PublicFunctions.GetField(f.cboPRLocation.Text, 1, vbTab))
                Else
                    sItemCpID = PublicFunctions.GetField(sQty, 2, vbTab)
                    sItemLocation = PublicFunctions.GetField(sQty, 3, vbTab)
                End If

                ' Item Price
                dItemPrice = PublicFunctions.CnvNumStg(PublicFunctions.GetField(sQty, 9, vbTab), 0)
                ' ItemPriceUOM
                sItemPriceUOM = PublicFunctions.GetField(sQty, 10, vbTab)
                ' "(na)" in the record means no price unit, so it is stored as empty.
                If sItemPriceUOM = "(na)" Then sItemPriceUOM = ""
                ' Item Qty
                dItemQty = CnvStgNum(PublicFunctions.GetField(sQty, 11, vbTab))
                ' Item PONumber
                sUnits = PublicFunctions.GetField(sQty, 33, vbTab)
                ' Item POID
                dItemPOId = CnvStgNum(PublicFunctions.GetField(sQty, 15, vbTab))
                ' Item Units
                iItemUnits = CnvNum(PublicFunctions.GetField(sQty, 7, vbTab))
                ' Units are summed across all items and sent as `@TotalUnitCnt`.
                lTotalUnitCnt += iItemUnits
                ' Item UnitType
                sItemUnitType = PublicFunctions.GetField(sQty, 8, vbTab)
                ' Item UnitTare
                iItemTareWtAdj = CnvNum(PublicFunctions.GetField(sQty, 14, vbTab))
                sItemBWGradeID = PublicFunctions.GetField(sQty, 4, vbTab)
                sItemBWGradeDesc = PublicFunctions.GetField(sQty, 13, vbTab)
                iItemBWWt = CnvNum(PublicFunctions.GetField(sQty, 5, vbTab))
                AdjWt = CnvNum(PublicFunctions.GetField(sQty, 29, vbTab))
                AdjPrice = CnvNumStg(PublicFunctions.GetField(sQty, 31, vbTab), 0)
                CostAmt = CnvNumStg(PublicFunctions.GetField(sQty, 32, vbTab), 0)
                ' The GL account is the second tab field returned for the header customer, so
                ' every item gets the same account.
                sItemGLAcctNo = PublicFunctions.GetBWVendor(sCpID)
                sItemGLAcctNo = PublicFunctions.GetField(sItemGLAcctNo, 2, vbTab)
                ' Item Detail ID
                iItemDetailID = CnvNum(PublicFunctions.GetField(sQty, 34, vbTab))
                ' Item Adj Desc
                sItemAdjDesc = PublicFunctions.GetField(sQty, 30, vbTab)
                ' Item Adj Units
                iItemAdjUnits = CnvNum(PublicFunctions.GetField(sQty, 35, vbTab))
                ' Item Adj Unit Type
                sItemAdjUnitType = CnvText(PublicFunctions.GetField(sQty, 36, vbTab))
                ' Item TareWtAdj2
                iTareWtAdj2 = CnvStgNum(PublicFunctions.GetField(sQty, 39, vbTab))
                ' Item AdjUnits2
                iAdjUnits2 = CnvStgNum(PublicFunctions.GetField(sQty, 40, vbTab))
                ' Item AdjUnitType2
                sUnitType2 = CnvText(PublicFunctions.GetField(sQty, 41, vbTab))
                ' Item UnitTare2
                iUnitTare2 = CnvStgNum(PublicFunctions.GetField(sQty, 43, vbTab))
                ' Calculated GradeID
                sCalcGradeID = PublicFunctions.GetField(sQty, 45, vbTab)
                ' Calculated UnitType
                sCalcUnitType = PublicFunctions.GetField(sQty, 46, vbTab)

                ' An item with no user name falls back to `PRUSERID` in both stored procedure
                ' calls.
                sUserNm = PublicFunctions.GetField(sQty, 47, vbTab)

                ' Load Sold As Grade Vars from List
                varGradeString = PublicFunctions.CnvText(PublicFunctions.GetField(sQty, 38, vbTab))
                ' Sold-as grades are a pipe-separated string of grade, percent, grade, percent,
                ' grade, percent. An empty string or the all-empty pattern means none. Because
                ' each item overwrites the flag, it ends up reflecting the last item.
                If (varGradeString = "") Or (varGradeString = "|0||0||0") Then
                    f.HasSoldAsGrades = False
                Else
                    f.HasSoldAsGrades = True
                End If
                ' Put values into BW format
                ' Sold As Grade 1:
                sASG01 = PublicFunctions.GetField(varGradeString, 1, "|")
                dASGPrct01 = CnvStgNum(PublicFunctions.GetField(varGradeString, 2, "|"))
                ' Sold As Grade 2:
                sASG02 = PublicFunctions.GetField(varGradeString, 3, "|")
                dASGPrct02 = CnvStgNum(PublicFunctions.GetField(varGradeString, 4, "|"))
                ' Sold As Grade 3:
                sASG03 = PublicFunctions.GetField(varGradeString, 5, "|")
                dASGPrct03 = CnvStgNum(PublicFunctions.GetField(varGradeString, 6, "|"))

                ' `byValue` starts False and is only ever set True, so one item with a first
                ' sold-as grade makes the whole ticket report `@IsGradeSoldAsAlloc`.
                If sASG01 <> "" Then
                    byValue = True
                End If

                ' Reset for every item, so items not priced per each send 0 for both per-each
                ' parameters.
                isPerEach = 0
                perEachPrice = 0
                If sItemPriceUOM = "E" Then
                    perEachPrice = dItemPrice ' Save original price
                    ' Per-each prices are converted into a price per scale weight unit: amount 150
                    ' over weight 2000 gives 0.075, rounded to 5 decimals. The original per-each
                    ' price goes to @PerEachCnvPrice and @IsPerEachCnv is set to 1. A zero
                    ' weight gives NaN or infinity, which the next line stores as 0.
                    dItemPrice = Math.Round(dItemQty / iItemBWWt, 5)
                    If Double.IsNaN(dItemPrice) OrElse Double.IsInfinity(dItemPrice) Then dItemPrice = 0
                    ' After conversion, the item is priced in the scale weight unit.
                    sItemPriceUOM = GSCALEWTUOM
                    isPerEach = 1
                End If

                ' Builds the adjustment notes as a fixed tab layout. The ticket ID is padded by
                ' `Filler` to 15 and to 12, followed by placeholder zeros and empty columns. The
                ' line ends with the masked price and, when a unit is set, a "/" and that unit.
                sNotes1 = PublicFunctions.Filler(f.ID, 15) & vbTab & PublicFunctions.Filler(f.ID, 12) & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab & "0" & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                sNotes1 = sNotes1 & "0" & vbTab & vbTab & vbTab & vbTab
                sNotes1 = sNotes1 & SQLNumMask(dItemPrice, False) & IIf(Not sItemPriceUOM = "" And Not sItemPriceUOM = "(na)", "/" & sItemPriceUOM, "") & vbNewLine & ""

                ' One staged row per item, with `@SeqNo` counting from 1 in list order.
                sp = New SqlClient.SqlCommand("q_ReceivingStage", cn, tran)
                ' Input Parameters
                With sp
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@SessionID", resultIntReceive)
                    .Parameters.AddWithValue("@SeqNo", lItemCnt)
                    .Parameters.AddWithValue("@BuySellNo", sBuySellNo)
                    .Parameters.AddWithValue("@ItemAllocType", iItemAllocType)
                    .Parameters.AddWithValue("@ItemCpID", sItemCpID)
                    .Parameters.AddWithValue("@ItemLocation", sItemLocation)
                    .Parameters.AddWithValue("@ItemPrice", dItemPrice)
                    .Parameters.AddWithValue("@ItemPriceUOM", sItemPriceUOM)
                    .Parameters.AddWithValue("@ItemAmount", dItemQty)
                    .Parameters.AddWithValue("@ItemPONumber", sUnits)
                    .Parameters.AddWithValue("@ItemPOID", dItemPOId)
                    .Parameters.AddWithValue("@ItemUnits", iItemUnits)
                    .Parameters.AddWithValue("@ItemUnitType", sItemUnitType)
                    .Parameters.AddWithValue("@ItemUnitTare", iItemTareWtAdj)
                    .Parameters.AddWithValue("@ItemGradeID", sItemBWGradeID)
                    .Parameters.AddWithValue("@ItemGradeDesc", sItemBWGradeDesc)
                    .Parameters.AddWithValue("@ItemWeight", iItemBWWt)
                    .Parameters.AddWithValue("@ItemTareWtAdj", AdjWt)
                    .Parameters.AddWithValue("@ItemTareWtAdjPrice", AdjPrice)
                    .Parameters.AddWithValue("@ItemTareWtAdjPriceUOM", "")
                    .Parameters.AddWithValue("@ItemTareWtAmt", CostAmt)
                    .Parameters.AddWithValue("@ItemGLAcctNo", sItemGLAcctNo)
                    ' `@ItemDetailID` is sent as 0, while the record's field 34 goes to
                    ' `@UseAvgBaleWt`.
                    .Parameters.AddWithValue("@ItemDetailID", 0)
                    .Parameters.AddWithValue("@UseAvgBaleWt", iItemDetailID)
                    .Parameters.AddWithValue("@ItemAdjDescription", sItemAdjDesc)
                    .Parameters.AddWithValue("@AdjNotes", sNotes1)
                    .Parameters.AddWithValue("@ItemAdjUnits", iItemAdjUnits)
                    .Parameters.AddWithValue("@ItemAdjUnitType", sItemAdjUnitType)
                    ' All CRV price, weight and fee values are staged as zero or empty for
                    ' receiving items.
                    .Parameters.AddWithValue("@ItemCRVPrice", 0)
                    .Parameters.AddWithValue("@ItemCRVPriceUOM", "")
                    .Parameters.AddWithValue("@ItemCRVWt", 0)
                    .Parameters.AddWithValue("@ItemCRVWtUOM", "")
                    .Parameters.AddWithValue("@ItemCRVRefundAmt", 0)
                    .Parameters.AddWithValue("@ItemCRVProcFeePrc", 0)
                    .Parameters.AddWithValue("@ItemCRVProcFeeUOM", "")
                    .Parameters.AddWithValue("@ItemCRVProcFeeAmt", 0)
                    .Parameters.AddWithValue("@ItemCRVUseRefundQty", 0)
                    .Parameters.AddWithValue("@ItemCRVAdminFeeAmt", 0)
                    .Parameters.AddWithValue("@UserID", IIf(IsNothing(sUserNm) Or sUserNm = "", PRUSERID, sUserNm))
                    .Parameters.AddWithValue("@SoldAsGrade01", sASG01)
                    .Parameters.AddWithValue("@SoldAsGradePrct01", dASGPrct01)
                    .Parameters.AddWithValue("@SoldAsGrade02", sASG02)
                    .Parameters.AddWithValue("@SoldAsGradePrct02", dASGPrct02)
                    .Parameters.AddWithValue("@SoldAsGrade03", sASG03)
                    .Parameters.AddWithValue("@SoldAsGradePrct03", dASGPrct03)
                    .Parameters.AddWithValue("@ItemTareWtAdj2", iTareWtAdj2)
                    .Parameters.AddWithValue("@ItemUnitTare2", iUnitTare2)
                    .Parameters.AddWithValue("@ItemAdjUnits2", iAdjUnits2)
                    .Parameters.AddWithValue("@ItemAdjUnitType2", sUnitType2)
                    .Parameters.AddWithValue("@ItemCalcGradeID", sCalcGradeID)
                    .Parameters.AddWithValue("@ItemCalcUnitType", sCalcUnitType)
                    .Parameters.AddWithValue("@IsPerEachCnv", isPerEach)
                    .Parameters.AddWithValue("@PerEachCnvPrice", perEachPrice)
                    .ExecuteNonQuery()
                End With
            Next

            ' Saves the ticket from the rows staged under the session ID. The ticket number comes
            ' back in `@ReturnID`.
            sp = New SqlClient.SqlCommand("q_ReceivingSave", cn, tran)
            ' Input Parameters
            Dim p3 As SqlClient.SqlParameter
            With sp
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@SessionID", resultIntReceive)
                ' A new ticket passes 0 as its number, so the procedure assigns one.
                .Parameters.AddWithValue("@ScaleTicketNo", If(f.IsNewTicket = True, 0, f.ID))
                .Parameters.AddWithValue("@ScaleTicketType", f.TicketType)
                .Parameters.AddWithValue("@COID", sCOID)
                .Parameters.AddWithValue("@TradeType", sTradeType)
                .Parameters.AddWithValue("@ReceiveDtTm", dReceive)
                ' The post date is today's date, formatted with the short date format, only when
                ' the status is "POSTED"; otherwise it is null.
                .Parameters.AddWithValue("@PostDt", IIf(sPostFlag = "POSTED", Now.Date.ToString(GSHORTDATEFORMAT), DBNull.Value))
                .Parameters.AddWithValue("@Status", sPostFlag)
                .Parameters.AddWithValue("@UserID", IIf(IsNothing(sUserNm) Or sUserNm = "", PRUSERID, sUserNm))
                .Parameters.AddWithValue("@CpID", sCpID)
                .Parameters.AddWithValue("@CpLocation", cpLocation)
                .Parameters.AddWithValue("@PONumber", f.lblPROrder.Text.Trim)
                .Parameters.AddWithValue("@RouteID", lDisp)
                .Parameters.AddWithValue("@BreakDownType", sBreak)
                .Parameters.AddWithValue("@DispatchJobNo", lOldJobNo)
                ' ### End of Trucking Process Specific Variables
                .Parameters.AddWithValue("@FreightCPID", lsFreightCpID)
                .Parameters.AddWithValue("@FreightChg", ldFreightChg)
                .Parameters.AddWithValue("@FreightGLAcct", lsFreightGLAcct)
                .Parameters.AddWithValue("@CurrID", Declarations.SYSCURRENCY)
                .Parameters.AddWithValue("@EquipmentType", sEquipType)
                .Parameters.AddWithValue("@EquipmentNo", sEquipNo)
                .Parameters.AddWithValue("@TruckNo", sTruckNo)
                .Parameters.AddWithValue("@Driver", sDriver)
                .Parameters.AddWithValue("@WarehouseNm", GWAREHOUSENM.Trim)
                .Parameters.AddWithValue("@TareWt", lTareWt)
                ' An unset tare or gross time is sent as a database null.
                .Parameters.AddWithValue("@TareWtDtTm", IIf(IsNothing(f.TareDtRcv), DBNull.Value, f.TareDtRcv))
                .Parameters.AddWithValue("@TareWtAdj", lAdjWt)
                .Parameters.AddWithValue("@GrossWt", lGrossWt)
                ' 10/2/09 Added date/time and notes
                .Parameters.AddWithValue("@GrossWtDtTm", IIf(IsNothing(f.GrossDtRcv), DBNull.Value, f.GrossDtRcv))
                .Parameters.AddWithValue("@NetWt", lNetWt)
                ' Items 10/21/08
                .Parameters.AddWithValue("@WeightUOM", GSCALEWTUOM.Substring(0, 1))
                .Parameters.AddWithValue("@Notes", f.PRNotes)
                '09/13/09
                .Parameters.AddWithValue("@ScaleTicketNotes", f.ScaleTicketNotes)
                ' CRV
                .Parameters.AddWithValue("@CRV_DR6", sCRV_DR6)
                .Parameters.AddWithValue("@CRV_DR6Count", lCRV_DR6Count)
                .Parameters.AddWithValue("@SingleStopBuySellno", sSingleStopBuySellNo)
                .Parameters.AddWithValue("@TranRecordCnt", lItemCnt)
                .Parameters.AddWithValue("@IsFreightPaid", f.FreightPaid) '09/12/2016 For verification at the peak transation process
                .Parameters.AddWithValue("@IsSupplierPaid", f.SupplierPaid) '09/12/2016  For verification at the peak transation process
                .Parameters.AddWithValue("@IsClosedPeriod", f.ClosedPeriod) '09/12/2016  For verification at the peak transation process
                .Parameters.AddWithValue("@TotalUnitCnt", lTotalUnitCnt)
                .Parameters.AddWithValue("@RefNo", sRefNo)
                .Parameters.AddWithValue("@EquipmentIn", DBNull.Value)
                .Parameters.AddWithValue("@EquipmentOut", DBNull.Value)
                .Parameters.AddWithValue("@OldDispatchJobNo", f.OldJobNo)
                .Parameters.AddWithValue("@CertType", "")
                .Parameters.AddWithValue("@CRVGLAcct", "")
                .Parameters.AddWithValue("@CRVGLAcctNm", "")
                '04/2022  - We should not rely on the buy sells table to assign new orderno, so we are passing GORDERPREFIX from clients params
                .Parameters.AddWithValue("@WksPrefix", GORDERPREFIX)
                ' True when any staged item had a first sold-as grade.
                .Parameters.AddWithValue("@IsGradeSoldAsAlloc", byValue)
                .Parameters.AddWithValue("@ManualContract", f.IsManualContract) 'Manual PO
                ' Receives the form ID as it was before the save, even for a new ticket.
                .Parameters.AddWithValue("@PreScaleTicketNo", f.ID)
                .Parameters.AddWithValue("@isManualGross", f.IsManualGross)
                .Parameters.AddWithValue("@isManualTare", f.IsManualTare)
                .Parameters.AddWithValue("@ClientName", IIf(GISIP, "IP", ""))
                p3 = New SqlClient.SqlParameter("@ReturnID", 0)
                p3.Direction = ParameterDirection.Output
                p3.SqlDbType = SqlDbType.Int
                .Parameters.Add(p3)
            End With
            sp.ExecuteNonQuery()

            ' Add Receiving LogEvent
            If lTicketNo = 0 OrElse f.IsNewTicket = True Then f.ID = p3.Value
            ' At this point `f.ID` already holds the number returned by the save for a new ticket,
            ' so the log key and description use the real ticket number.
            Dim sLogDesc As String = "Ticket#-" & Trim(f.ID) _
                & "   Whse-" & GWAREHOUSENM _
                & "   " & UCase(PublicFunctions.GetField(f.cboPRAccount.Text, 1, vbTab).Trim) _
                & "   Received:" & f.txtPRReceiveDt.Value.ToString() & ReceivingNotes & "   Net:" & f.txtPRNet.Text
            sqlUpdstr = "EXEC LogEvent @LogUserID, @LogNTUser, @LogModule, @LogKey, @LogAction, @LogDesc, @LogStatus, @LogFlag"
            udCmd = New SqlClient.SqlCommand(sqlUpdstr, cn, tran)
            udCmd.Parameters.AddWithValue("@LogUserID", "" & GUSERID)
            udCmd.Parameters.AddWithValue("@LogNTUser", "" & NTUSERNAME)
            udCmd.Parameters.AddWithValue("@LogModule", "RECEIVING")
            udCmd.Parameters.AddWithValue("@LogKey", "" & f.ID)
            ' The action is "NEW" only when the ID was 0 before saving. A ticket flagged as new
            ' but with a nonzero ID is logged as "SAVE".
            udCmd.Parameters.AddWithValue("@LogAction", If(lTicketNo = 0, "NEW", "SAVE"))
            udCmd.Parameters.AddWithValue("@LogDesc", sLogDesc)
            udCmd.Parameters.AddWithValue("@LogStatus", "" & sPostFlag)
            udCmd.Parameters.AddWithValue("@LogFlag", 0)
            udCmd.ExecuteNonQuery()

            ' The log event is written inside the transaction, so a failed log call rolls back the
            ' whole save.
            tran.Commit()
            bTransActive = False

            cn.Close()

            ' A posted ticket is not reloaded, and the panel stays disabled.
            If sPostFlag = "POSTED" Then
                f.PanelPlantRcv.Enabled = False
                Exit Sub
            End If

            ' Reloads the saved ticket into the form and rebuilds the item panel from the item
            ' list.
            Properties(f, f.ID, bShowPanel, False)

            Item_BuildRcvList(f)
            Dim ListviewItemIdx As Integer = f.lvwPRItems.SelectedIndex
            Dim iListIdx = 0
            ' Assumes the item panel holds one control per list item in the same order. The
            ' control at the selected row's index is marked selected and scrolled into view. With
            ' no selection (index -1), nothing matches.
            For Each uc As iListItem In f.PanelItemsPR.Controls
                If iListIdx = ListviewItemIdx Then
                    uc.iSelected = True
                    f.PanelItemsPR.ScrollControlIntoView(uc)
                    Exit For
                End If
                iListIdx += 1
            Next
            f.PanelPlantRcv.Enabled = True

            ' Clears both stored restore values under the current user's registry key once a save
            ' that is not posted has completed.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")
        Catch ex As Exception
            ' Any exception enables the panel again, rolls back an open transaction and reports
            ' through `ErrorHandler`. The form keeps the user's unsaved values.
            f.PanelPlantRcv.Enabled = True
            If bTransActive Then tran.Rollback()
            ErrorHandler("PlantReceiving", "Save", ex.Message, 1, ex)
        Finally
            ' Reset mouse pointer
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Module
