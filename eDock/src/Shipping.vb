' Loads, edits, saves and prints a shipping worksheet shown on frmMain, keeping its item list in
' lvwShipItems, where each row's Tag carries a tab-separated record of the lot. Properties fills
' the header controls and the list from q_eDock_GetShipment and records the edit stamp. The Item_
' methods add or remove rows and mark the worksheet unsaved. Save checks the edit stamp, the
' status and every lot, then writes everything in one transaction and fetches a fresh stamp. Lots
' removed from the list wait in ShipItemsToDelete until a committed save clears them in Inventory.
' The Print methods copy a report template from the database into a temp file and render it for
' preview or direct printing.
Imports Telerik.WinControls.UI

Module Shipping
    ''' <summary>
    ''' Unit count for the loaded shipment, shared by the methods below. Properties seeds it from
    ''' the header and may replace it with the item total. Item_InsertLotNo adds each new row's
    ''' units, and Item_Delete subtracts removed ones with no floor at zero.
    ''' </summary>
    Private ShipUnits As Integer

    Public Sub Properties(ByVal f As frmMain, ByVal BuySellNo As String)

        Try
            ' Layout is suspended while many controls and the list are refilled. Both the success
            ' path and the Catch call ResumeLayout, so the form is not left suspended.
            f.SuspendLayout()

            ' Loading a worksheet discards any lots queued for clearing from the one shown before.
            ' The array keeps one empty slot, which Save skips because it ignores blank entries.
            ReDim ShipItemsToDelete(0)

            Dim cmd As SqlClient.SqlCommand
            Dim rs As SqlClient.SqlDataReader

            Dim sWksStatus As String

            Dim dDateShipped As Date

            Dim sCustomerNo As String
            Dim sCustomerNm As String
            Dim sCarrierID As String
            Dim sEquipNo As String
            Dim sExportBOL As String
            Dim sBOL As String

            Dim nTare As Decimal
            Dim nGross As Decimal
            Dim nNet As Decimal
            Dim sOrderNo As String
            Dim sSealNo As String
            Dim sReference As String

            Dim sInvoiceDesc As String

            Dim sShipReference As String

            Dim dtGrossDt As Nullable(Of DateTime)
            Dim dtTareDt As Nullable(Of DateTime)
            Dim sComments As String
            Dim sContainerNo As String


            Dim sSql As String
            ' The procedure returns two result sets: the header row read here and, after
            ' NextResult below, one row per item on the shipment.
            sSql = "q_eDock_GetShipment @BuySellNo"
            cmd = New SqlClient.SqlCommand(sSql, cn)
            ' If(BuySellNo, "") sends an empty string instead of Nothing when no number is passed.
            cmd.Parameters.AddWithValue("@BuySellNo", If(BuySellNo, ""))
            cn.Open()

            rs = cmd.ExecuteReader
            ' If no header row comes back, the header controls keep what they showed before, but
            ' the item list is still cleared and reloaded from the second result set.
            If rs.Read = True Then
                'Set shipping properties
                sWksStatus = rs.Item(0).ToString.Trim
                ' A blank status is treated as OPEN, and an OPEN worksheet shows today's date
                ' instead of the stored ship date. A load that has not shipped therefore defaults
                ' to shipping today.
                If String.IsNullOrEmpty(sWksStatus) Then

                    sWksStatus = "OPEN"
                End If
                ' rs.Item(1) is assigned straight to a Date, so a null ship date raises an
                ' exception that ends in the outer Catch.
                dDateShipped = rs.Item(1)

                If sWksStatus = "OPEN" Then dDateShipped = Now.Date

                sCustomerNo = rs.Item(2).ToString.Trim
                sCustomerNm = rs.Item(3).ToString.Trim
                sCarrierID = rs.Item(4).ToString.Trim
                sEquipNo = rs.Item(5).ToString.Trim
                sBOL = rs.Item(6).ToString.Trim
                sExportBOL = rs.Item(7).ToString.Trim
                ' Save compares this stored edit stamp with the current one from q_GetTimeStamp to
                ' detect that someone changed the worksheet since it was loaded or last saved.
                f.TimeStampShip = CnvNum(rs.Item(8))

                nTare = CnvStgNum(rs.Item(9).ToString)
                nGross = CnvStgNum(rs.Item(10).ToString)
                nNet = CnvStgNum(rs.Item(11).ToString)
                sOrderNo = rs.Item(12).ToString.Trim

                sComments = rs.Item(13).ToString.Trim
                sContainerNo = rs.Item(14).ToString.Trim
                sReference = rs.Item(15).ToString.Trim

                sSealNo = rs.Item(16).ToString.Trim

                ' IIf evaluates both branches, so the column is always read. A DBNull column
                ' yields Nothing and leaves the nullable date empty, and Save later sends that
                ' back as DBNull.Value.
                dtGrossDt = IIf(IsDBNull(rs.Item(17)), Nothing, rs.Item(17))
                dtTareDt = IIf(IsDBNull(rs.Item(18)), Nothing, rs.Item(18))

                sInvoiceDesc = rs.Item(19).ToString.Trim

                If Trim(sSealNo) = "" Then
                    sSealNo = sInvoiceDesc
                    sInvoiceDesc = ""
                End If

                sShipReference = rs.Item(20).ToString.Trim
                Dim sCarrierName As String = rs.Item(21).ToString.Trim

                Dim sShipSealNo As String = rs.Item(22).ToString.Trim

                ' The stored unit count is parsed from text. A blank or non-numeric value throws,
                ' and the inner Catch turns it into 0, which the logic after the item loop treats
                ' as no stored count and replaces with the item total.
                Try
                    ShipUnits = rs.Item(23).ToString.Trim()
                Catch ex As Exception
                    ShipUnits = 0
                End Try


                ' The status is matched against the combo's items by its text, and
                ' Find_ComboItem's result becomes the selected index.
                f.cboShipStatus.SelectedIndex = Find_ComboItem(f.cboShipStatus, sWksStatus)
                f.txtShipDt.Value = dDateShipped
                f.lblShipCustomer.Text = sCustomerNm
                ' A blank carrier ID clears the selection; otherwise the combo is searched on its
                ' value field. Either way, an unmatched carrier leaves index -1, and the text is
                ' then blanked so no stale typed value remains.
                If Trim(sCarrierID) <> "" Then
                    f.cboShipCarrier.SelectedIndex = Find_ComboValueField(f.cboShipCarrier, sCarrierID, 1)
                Else
                    f.cboShipCarrier.SelectedIndex = -1
                End If
                If f.cboShipCarrier.SelectedIndex = -1 Then

                    f.cboShipCarrier.Text = ""

                End If
                f.txtShipEquipNo.Text = sEquipNo
                f.txtShipBOL.Text = sBOL

                ' The numbers are assigned straight to Text in their default string form; Save
                ' parses them back with CnvStgNum.
                f.txtShipTare.Text = nTare
                f.txtShipGross.Text = nGross
                f.txtShipNet.Text = nNet
                f.lblShipOrder.Text = sOrderNo

                f.txtShipComments.Text = sComments
                f.lblShipRep.Text = sContainerNo
                ' The scale dates are kept on the form instead of in a control, so Save can send
                ' them unchanged or as DBNull.
                f.GrossDtShip = dtGrossDt
                f.TareDtShip = dtTareDt

                f.lblShipRef.Text = sShipReference
                f.txtSealNo.Text = sShipSealNo
                ' For the (OTHER) carrier, the combo shows the free-text carrier name from column
                ' 21. This can make the combo text differ from the selected item's text, which
                ' Save treats as a typed carrier: it sends an empty carrier ID and passes the
                ' combo text as @InvoiceDesc.
                If sCarrierID = "(OTHER)" Then
                    f.cboShipCarrier.Text = sCarrierName
                End If

            End If


            ' Moves to the item result set. Its columns are in the same order as the
            ' q_eDock_GetLotInfo rows read in Item_InsertLotNo, from item ID at 0 to serial number
            ' at 18.
            rs.NextResult()
            Dim sItemID As String
            Dim sItemNo As String
            Dim sLotNo As String
            Dim sProductCode As String
            Dim sProduct As String
            Dim iUnits As Integer
            Dim sPkgUOM As String
            Dim sWeightUOM As String
            Dim sComment As String
            Dim nLotQty As Decimal
            Dim sWarehouse As String
            Dim sLoc As String
            Dim sBin As String
            Dim sPkgCode As String
            Dim sSizeCode As String
            Dim sRefNo As String
            Dim sSerialNo As String
            Dim row As ListViewDataItem
            Dim aryItems() As ListViewDataItem

            ' Rows are collected in aryItems and added with one AddRange after the reader closes,
            ' instead of one Add per row.
            f.lvwShipItems.Items.Clear()
            Dim lCount As Integer = 0
            Dim iTotUnits As Integer

            ' The array starts with one empty slot and grows by one per row. When no rows arrive,
            ' that slot stays Nothing, which is why AddRange below runs only when lCount is above
            ' zero.
            ReDim Preserve aryItems(lCount)

            Do While rs.Read
                sItemID = rs.Item(0).ToString.Trim
                sItemNo = rs.Item(1).ToString.Trim
                sLotNo = rs.Item(2).ToString.Trim
                sProductCode = rs.Item(3).ToString.Trim
                sProduct = rs.Item(4).ToString.Trim
                ' Units and lot quantity are assigned from trimmed text through implicit
                ' conversion. A blank or non-numeric value throws and ends in the outer Catch,
                ' with the list left empty.
                iUnits = rs.Item(5).ToString.Trim
                sPkgUOM = rs.Item(6).ToString.Trim
                sSizeCode = rs.Item(7).ToString.Trim

                nLotQty = rs.Item(8).ToString.Trim

                sWeightUOM = rs.Item(9).ToString.Trim
                ' A weight not already in GSCALEWTUOM is converted with CnvToUom. The recorded
                ' unit then becomes only the first character of GSCALEWTUOM, and that character is
                ' what goes into the Tag.
                If Not sWeightUOM = GSCALEWTUOM Then

                    nLotQty = CnvToUom(nLotQty, sWeightUOM, GSCALEWTUOM)
                    sWeightUOM = Left(GSCALEWTUOM, 1)
                End If

                sComment = rs.Item(10).ToString.Trim
                nTare = CnvStgNum(rs.Item(11).ToString.Trim)
                nGross = CnvStgNum(rs.Item(12).ToString.Trim)

                sWarehouse = rs.Item(13).ToString.Trim
                sLoc = rs.Item(14).ToString.Trim
                sBin = rs.Item(15).ToString.Trim

                sPkgCode = rs.Item(16).ToString.Trim
                sRefNo = rs.Item(17).ToString.Trim
                sSerialNo = rs.Item(18).ToString.Trim

                row = New ListViewDataItem(sItemID)
                ' With GSEARCHITEMNO, the second column shows the item ID; otherwise it shows the
                ' serial number. This matches the first column that Item_AddByLkup sets up in the
                ' lookup grid.
                If GSEARCHITEMNO Then
                    row.SubItems.Add(sItemID)
                Else
                    row.SubItems.Add(sSerialNo)
                End If

                row.SubItems.Add(sLotNo)
                row.SubItems.Add(sProduct)
                row.SubItems.Add(iUnits)
                row.SubItems.Add(sPkgUOM)
                row.SubItems.Add(sSizeCode)
                ' Display precision depends on GSCALEWTUOM: KG shows whole numbers, MT three
                ' decimals with separators, and any other unit up to two decimals. For example,
                ' 1234.5678 shows as 1235, 1,234.568 or 1,234.57.
                If GSCALEWTUOM = "KG" Then
                    row.SubItems.Add(Format(nLotQty, "##0"))
                ElseIf GSCALEWTUOM = "MT" Then
                    row.SubItems.Add(Format(nLotQty, "#,##0.000"))
                Else
                    row.SubItems.Add(Format(nLotQty, "#,##0.##"))
                End If
                row.SubItems.Add(sComment)
                ' The Tag holds the row's full record as 17 tab-separated fields in this order.
                ' Other methods read it by position with GetField: field 1 as the lot for saving
                ' and checking, field 4 as units in Item_Delete, and field 17 as the serial in the
                ' duplicate test. Keep this order in step with the Tags built in Item_InsertLotNo.
                row.Tag = sItemID & vbTab & sItemNo & vbTab & sProductCode & vbTab & iUnits & vbTab & sPkgUOM & vbTab & sSizeCode & vbTab & nLotQty & vbTab &
                          sWeightUOM & vbTab & sComment & vbTab & nTare & vbTab & nGross & vbTab & sWarehouse & vbTab & sLoc & vbTab & sBin & vbTab & sPkgCode & vbTab & sRefNo & vbTab & sSerialNo

                ' Sum of item units, used below when the header holds no usable unit count.
                iTotUnits += iUnits
                ReDim Preserve aryItems(lCount)
                aryItems(lCount) = row
                lCount += 1
            Loop

            ' The reader and cn are closed before the list is filled. Every method here opens cn
            ' itself, and opening a connection that is already open throws.
            rs.Close()
            cn.Close()

            If lCount > 0 Then f.lvwShipItems.Items.AddRange(aryItems)

            Try
                ' A stored count of 0 or 1 is replaced by the item total, which is also written
                ' back to ShipUnits; any other stored count is used as is. For example, a stored 1
                ' with items of 3 and 5 units shows 8, while a stored 12 shows 12 whatever the
                ' items add up to.
                If ShipUnits = 1 Or ShipUnits = 0 Then


                    f.txtShipUnits.Text = iTotUnits.ToString()
                    ShipUnits = iTotUnits
                Else
                    f.txtShipUnits.Text = ShipUnits.ToString()
                End If
            Catch ex As Exception
                f.txtShipUnits.Text = iTotUnits.ToString()
            End Try


            ' ShipID identifies the loaded worksheet; Save stops at once while it is empty.
            f.lblShipLoad.Text = BuySellNo
            f.ShipID = BuySellNo

            f.RecalcShipWt()


            ' FormatTabs is passed 3 here, and afterwards only the shipping panel is left visible.
            FormatTabs(f, 3)

            'Hide panels
            f.PanelLogin.Visible = False
            f.PanelSettings.Visible = False
            f.PanelReceiving.Visible = False
            f.PanelOpen.Visible = False
            f.PanelShipping.Visible = True

            ' A freshly loaded worksheet counts as saved until an item is added or removed.
            f.SavedShip = True
            FormatSave(f.cmdShipSave, True)

            f.ResumeLayout()

        Catch ex As Exception
            ' On any failure, layout is resumed before the error is reported, so the form still
            ' redraws.
            f.ResumeLayout()
            ErrorHandler("Shipping", "Properties", ex.Message, 1, ex)
        End Try


    End Sub

    ''' <summary>
    ''' LogComment is appended to the log text written inside the transaction; Item_AddByLkup passes
    ''' the list of scanned lots here.
    ''' </summary>
    Public Sub Save(ByVal f As frmMain, Optional ByVal LogComment As String = "")

        Dim saveTrans As SqlClient.SqlTransaction
        Dim transBegan As Boolean = False

        Try
            If f.ShipID = "" Then
                MsgBox("Unable to save, no worksheet has been selected.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            Dim rs As SqlClient.SqlDataReader
            Dim param As SqlClient.SqlParameter

            ' Optimistic concurrency check: the stamp read now must equal the one recorded when
            ' the worksheet was loaded or last saved. On a mismatch, the user's unsaved edits are
            ' dropped by reloading through Properties.
            If f.ShipID <> "" Then
                Using cmd As New SqlClient.SqlCommand
                    cmd.Connection = cn
                    With cmd
                        .CommandText = "q_GetTimeStamp"
                        .CommandType = CommandType.StoredProcedure
                        ' A CommandTimeout of 0 lets the stamp query wait with no time limit.
                        .CommandTimeout = 0
                        .Parameters.AddWithValue("@Buysellno", f.ShipID)
                        param = New SqlClient.SqlParameter("@EditStamp", 0)
                        param.Direction = ParameterDirection.Output
                        param.SqlDbType = SqlDbType.Int
                        .Parameters.Add(param)
                        cn.Open()
                        .ExecuteNonQuery()
                    End With
                    Dim iEditStamp As Long
                    iEditStamp = CnvNum(param.Value)
                    If Not iEditStamp = f.TimeStampShip Then
                        cn.Close()
                        MsgBox("Changes to worksheet '" & f.ShipID & "' can not be saved" & vbCrLf & _
                               "because it has already been changed by another user or process." & vbCrLf & _
                               "The worksheet must be refreshed or reloaded before proceeding" & vbCrLf & _
                               "with further changes.", MsgBoxStyle.Exclamation, "Checking")
                        ' Reloading resets the form to the database state, including TimeStampShip
                        ' and the queue of removed lots.
                        Properties(f, f.ShipID)
                        Exit Sub
                    End If
                    cn.Close()
                    f.TimeStampShip = iEditStamp
                End Using
            End If

            Dim sCurrentStatus As String

            ' Only a worksheet whose status code is W may be saved. Any other status blanks
            ' ShipID, which blocks further saves until a load is opened again, and then calls
            ' Fill_OpenLoads.
            Dim cmdStatus As New SqlClient.SqlCommand("q_GetWksStatus @BuySellNo", cn)
            cmdStatus.Parameters.AddWithValue("@BuySellNo", If(f.ShipID, ""))

            Try
                cn.Open()
                ' ExecuteScalar returns Nothing when no row comes back. Nothing compares as
                ' unequal to W, so the save is blocked.
                sCurrentStatus = cmdStatus.ExecuteScalar
                cn.Close()


                If sCurrentStatus <> "W" Then
                    MsgBox("The load status has changed. Unable to save changes.", MsgBoxStyle.Critical, "Error")
                    f.ShipID = ""

                    Fill_OpenLoads(f)
                    Exit Sub
                End If
            Finally
                If Not cmdStatus Is Nothing Then
                    cmdStatus.Dispose()
                End If
            End Try

            'Make sure lot is not already on another shipment
            Dim sShipLotNo As String
            ' Every lot still on the list is checked again before writing, since another worksheet
            ' may have taken it after it was added here. A first column of 1 means the lot cannot
            ' be used, and the second column gives the reason shown to the user. The first such
            ' lot stops the save with nothing written.
            For Each li As ListViewDataItem In f.lvwShipItems.Items
                sShipLotNo = GetField(li.Tag, 1, vbTab)

                Using cmdCheck As New SqlClient.SqlCommand("q_eDock_CheckLot @LotNo, @BuySellNo", cn)
                    cmdCheck.Parameters.AddWithValue("@LotNo", If(sShipLotNo, ""))
                    cmdCheck.Parameters.AddWithValue("@BuySellNo", If(f.ShipID, ""))
                    cn.Open()

                    rs = cmdCheck.ExecuteReader()
                    If rs.Read Then
                        If CnvNum(rs.Item(0)) = 1 Then
                            MsgBox("Error pulling inventory lot '" & sShipLotNo & "':" & vbCrLf & rs.Item(1).ToString.Trim, MsgBoxStyle.Exclamation, "Checking")
                            rs.Close()
                            cn.Close()
                            Exit Sub
                        End If
                    End If

                    rs.Close()
                    cn.Close()
                End Using
            Next

            Dim sShipCarrier As String

            ' When a carrier is selected, q_eDock_CheckCarrierGL can stop the save. A first column
            ' of 1 ends it, and the second column becomes the error message.
            If Not IsNothing(f.cboShipCarrier.SelectedValue) Then
                Using cmdChk As New SqlClient.SqlCommand("q_eDock_CheckCarrierGL @BuySellNo, @CarrierID", cn)
                    cmdChk.Parameters.AddWithValue("@BuySellNo", If(f.ShipID, ""))
                    cmdChk.Parameters.AddWithValue("@CarrierID", f.cboShipCarrier.SelectedValue.ToString.Trim)
                    cn.Open()

                    rs = cmdChk.ExecuteReader()
                    If rs.Read Then
                        Dim iCheck As Integer = CnvNum(rs.Item(0))
                        If iCheck = 1 Then
                            sShipCarrier = rs.Item(1).ToString.Trim

                            rs.Close()
                            cn.Close()
                            MsgBox(sShipCarrier, MsgBoxStyle.Critical, "Error")
                            Exit Sub
                        End If
                    End If
                    rs.Close()
                    cn.Close()
                End Using
            End If

            cn.Open()

            ' From here every write uses saveTrans, so the header, cleared lots, pick list, ship
            ' locations and log entry commit or roll back together.
            transBegan = True
            saveTrans = cn.BeginTransaction()

            ' The wait cursor is reset on success and in both Catch blocks.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ''Save main record
            If f.cboShipCarrier.SelectedItem Is Nothing Then
                ' No selected item means a typed or empty carrier, which is saved with an empty
                ' ID.
                sShipCarrier = ""
            Else
                ' If the user typed over the selected entry, the combo text no longer matches the
                ' item's text and the ID is dropped. The typed text still reaches the database as
                ' @InvoiceDesc.
                If f.cboShipCarrier.SelectedItem.Text.Trim <> f.cboShipCarrier.Text.Trim Then
                    sShipCarrier = ""
                Else
                    sShipCarrier = f.cboShipCarrier.SelectedValue
                End If

            End If

            ' Header fields go out as the controls show them: the status as combo text, the date
            ' as an MM/dd/yyyy string, the weights parsed back with CnvStgNum, and the units as
            ' raw textbox text.
            Using cmdMain As New SqlClient.SqlCommand("q_eDock_SaveShipment", cn, saveTrans)
                cmdMain.CommandType = CommandType.StoredProcedure
                cmdMain.Parameters.AddWithValue("@BuySellNo", f.ShipID)
                cmdMain.Parameters.AddWithValue("@WarehouseStatus", f.cboShipStatus.Text)
                cmdMain.Parameters.AddWithValue("@ShippingDt", Format(f.txtShipDt.Value, "MM/dd/yyyy"))
                cmdMain.Parameters.AddWithValue("@CarrierID", sShipCarrier)
                cmdMain.Parameters.AddWithValue("@EquipNo", f.txtShipEquipNo.Text)

                cmdMain.Parameters.AddWithValue("@BOL", f.txtShipBOL.Text)
                cmdMain.Parameters.AddWithValue("@TareWt", CnvStgNum(f.txtShipTare.Text))
                cmdMain.Parameters.AddWithValue("@GrossWt", CnvStgNum(f.txtShipGross.Text))
                cmdMain.Parameters.AddWithValue("@NetWt", CnvStgNum(f.txtShipNet.Text))
                cmdMain.Parameters.AddWithValue("@Comments", f.txtShipComments.Text)

                ' IIf picks DBNull.Value for an empty scale date, so the column is written as null
                ' instead of a default date.
                cmdMain.Parameters.AddWithValue("@GrossDt", IIf(IsNothing(f.GrossDtShip), DBNull.Value, f.GrossDtShip))
                cmdMain.Parameters.AddWithValue("@TareDt", IIf(IsNothing(f.TareDtShip), DBNull.Value, f.TareDtShip))

                cmdMain.Parameters.AddWithValue("@InvoiceDesc", RTrim(f.cboShipCarrier.Text))
                cmdMain.Parameters.AddWithValue("@SealNo", f.txtSealNo.Text)
                cmdMain.Parameters.AddWithValue("@Units", f.txtShipUnits.Text)
                cmdMain.ExecuteNonQuery()
            End Using


            'Update Inventory with Shipping Information
            If ShipItemsToDelete.Length > 0 Then
                Dim iItems As Integer = ShipItemsToDelete.Length - 1
                Dim iCount As Integer
                For iCount = 0 To iItems
                    If Trim(ShipItemsToDelete(iCount)) <> "" Then
                        Using cmdInv As New SqlClient.SqlCommand("UPDATE Inventory SET PackingSlipNo = '' WHERE LotNo = @LotNo", cn, saveTrans)
                            cmdInv.Parameters.AddWithValue("@LotNo", ShipItemsToDelete(iCount))
                            cmdInv.ExecuteNonQuery()
                        End Using

                    End If
                Next
            End If

            ' For each listed lot, the pick list and the ship location are saved; the location and
            ' bin parameters take tag fields 5 and 6.
            For Each li As ListViewDataItem In f.lvwShipItems.Items
                Dim sLotNo As String = GetField(li.Tag, 1, vbTab)
                Dim sRepLocation As String = GetField(li.Tag, 5, vbTab)
                Dim sRepBin As String = GetField(li.Tag, 6, vbTab)

                'Save pick list
                Using cmdPick As New SqlClient.SqlCommand("q_eDock_SavePickList", cn, saveTrans)
                    cmdPick.CommandType = CommandType.StoredProcedure
                    cmdPick.Parameters.AddWithValue("@LotNo", sLotNo)
                    cmdPick.Parameters.AddWithValue("@BuySellNo", Trim(f.ShipID))

                    cmdPick.ExecuteNonQuery()
                End Using

                'Save Shipping Location
                Using cmdShipLot As New SqlClient.SqlCommand("q_eDock_SaveShipLoc", cn, saveTrans)
                    cmdShipLot.CommandType = CommandType.StoredProcedure

                    cmdShipLot.Parameters.AddWithValue("@LotNo", sLotNo)
                    cmdShipLot.Parameters.AddWithValue("@WHLocation", sRepLocation)
                    cmdShipLot.Parameters.AddWithValue("@WHBin", sRepBin)

                    cmdShipLot.ExecuteNonQuery()
                End Using


            Next

            ' The log text always starts with "Updated by eDock.". For example, a comment of "[L1,
            ' L2] Scanned." gives "Updated by eDock. [L1, L2] Scanned.".
            Dim sLogText As String = "Updated by eDock. " & LogComment
            'Log Event
            Using cmdLog As New SqlClient.SqlCommand("LogEvent @UserID, @NTUserName, 'BUYSELL', @BuySellNo, 'UPDATE', @LogText, 'WORK', 0", cn, saveTrans)
                cmdLog.Parameters.AddWithValue("@UserID", If(GUSERID, ""))
                cmdLog.Parameters.AddWithValue("@NTUserName", If(NTUSERNAME, ""))
                cmdLog.Parameters.AddWithValue("@BuySellNo", If(f.ShipID, ""))
                cmdLog.Parameters.AddWithValue("@LogText", sLogText)
                cmdLog.ExecuteNonQuery()
            End Using

            saveTrans.Commit()
            ' The list of removed lots is emptied once the save is committed, so the same lots
            ' are not cleared again on the next save.
            ReDim ShipItemsToDelete(0)
            transBegan = False

            cn.Close()

            'Get new edit stamp
            Using cmd As New SqlClient.SqlCommand
                cmd.Connection = cn
                With cmd
                    .CommandText = "q_GetTimeStamp"
                    .CommandType = CommandType.StoredProcedure
                    .CommandTimeout = 0
                    .Parameters.AddWithValue("@Buysellno", f.ShipID)
                    param = New SqlClient.SqlParameter("@EditStamp", 0)
                    param.Direction = ParameterDirection.Output
                    param.SqlDbType = SqlDbType.Int
                    .Parameters.Add(param)
                    cn.Open()
                    .ExecuteNonQuery()
                End With
                f.TimeStampShip = CnvNum(param.Value)

                cn.Close()
            End Using

            ' The worksheet is flagged as saved only after the commit and the new stamp.
            f.SavedShip = True
            FormatSave(f.cmdShipSave, True)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As SqlClient.SqlException
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If transBegan Then saveTrans.Rollback()
            ErrorHandler("Shipping", "Save", ex.Message, 1, ex)
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If transBegan Then saveTrans.Rollback()
            ErrorHandler("Shipping", "Save", ex.Message, 1, ex)
        End Try
    End Sub
#Region "Items"
    ''' <summary>
    ''' Shows the manual entry dialog modally, passing the main form, with its Tag preset to Cancel;
    ''' in serial-number mode only the caption changes. This method adds no rows itself. It disposes
    ''' the dialog and reactivates the main form.
    ''' </summary>
    Public Sub Item_AddByLotNo(ByVal pf As frmMain)
        Try
            Dim fc As New frmInvItem(pf)

            If Not GSEARCHITEMNO Then
                fc.Label2.Text = "Add Inventory Item by SERIAL #"
            End If
            fc.Tag = MsgBoxResult.Cancel
            fc.ShowDialog()
            fc.Dispose()

            pf.Activate()
        Catch ex As Exception
            ErrorHandler("Shipping", "AddByLotNo", ex.Message, 1, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Adds one scanned value and saves at once, so a single scan is committed without the user
    ''' pressing Save. GSEARCHITEMNO decides whether the value is handled as a lot number or a
    ''' serial number.
    ''' </summary>
    Public Sub Item_AddByLotNoForm(ByVal pf As frmMain, ByVal lotNo As String)
        If GSEARCHITEMNO Then
            Item_InsertLotNo(pf, lotNo, True)
        Else
            Item_InsertLotNo(pf, lotNo, False)
        End If
        Save(pf)
    End Sub


    ''' <summary>
    ''' Adds one lot or serial to lvwShipItems after duplicate and availability checks. useLotNo
    ''' picks the lot path (q_eDock_CheckLot, q_eDock_GetLotInfo) or the serial path
    ''' (q_eDock_CheckSerial, q_eDock_GetSerialInfo), and bSilentMode suppresses the messages. It
    ''' does not save; callers that want the row committed call Save afterwards.
    ''' </summary>
    Public Sub Item_InsertLotNo(ByVal pf As frmMain, ByVal LotNo As String, ByVal useLotNo As Boolean, Optional ByVal bSilentMode As Boolean = False)

        Dim rs As SqlClient.SqlDataReader
        Try
            For Each li As ListViewDataItem In pf.lvwShipItems.Items

                ' The duplicate test ignores case and surrounding spaces, and matches the value
                ' against both tag field 1 and tag field 17. Scanning the serial of a row added by
                ' lot, or the reverse, is therefore caught. For example, " ab12 " matches a row
                ' whose field 1 is "AB12".
                If Trim(UCase(GetField(li.Tag, 1, vbTab))) = Trim(UCase(LotNo)) Or Trim(UCase(GetField(li.Tag, 17, vbTab))) = Trim(UCase(LotNo)) Then

                    If Not bSilentMode Then
                        MsgBox("Inventory lot '" & LotNo & "' is already on this shipment.", MsgBoxStyle.Exclamation, "Checking")
                    End If
                    Exit Sub
                End If
            Next

            ''MAKE SURE SERIAL NO PULLED IN IS VALID###
            If useLotNo Then
                'Check that Lot # is not already on an active shipment
                Using cmdCheck As New SqlClient.SqlCommand("q_eDock_CheckLot @LotNo, @BuySellNo", cn)
                    cmdCheck.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                    cmdCheck.Parameters.AddWithValue("@BuySellNo", If(pf.ShipID, ""))
                    cn.Open()

                    ' A first column of 1 rejects the lot, with the reason in the second column;
                    ' if no row comes back, the lot may be added.
                    rs = cmdCheck.ExecuteReader()
                    If rs.Read Then
                        If CnvNum(rs.Item(0)) = 1 Then
                            If Not bSilentMode Then
                                MsgBox("Error pulling inventory lot '" & LotNo & "':" & vbCrLf & rs.Item(1).ToString.Trim, MsgBoxStyle.Exclamation, "Checking")
                            End If
                            rs.Close()
                            cn.Close()
                            Exit Sub
                        End If
                    End If

                    rs.Close()
                    cn.Close()
                End Using

                Using cmdInv As New SqlClient.SqlCommand("q_eDock_GetLotInfo @LotNo", cn)
                    cmdInv.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                    Dim sItemNo As String
                    Dim sLotNo As String
                    Dim sProductCode As String
                    Dim sProduct As String
                    Dim sUnits As String
                    Dim sPkgUOM As String
                    Dim sSizeCode As String
                    Dim sWeight As String
                    Dim sWeightUOM As String
                    Dim sComment As String
                    Dim sTare As String
                    Dim sGross As String
                    Dim sWarehouse As String
                    Dim sLoc As String
                    Dim sBin As String
                    Dim sPkgCode As String
                    Dim sRefNo As String
                    Dim sSerialNo As String

                    cn.Open()

                    rs = cmdInv.ExecuteReader()
                    ' Column 0 of the lot info is not read; the row is keyed on the value passed
                    ' in, which also becomes tag field 1.
                    If rs.Read Then
                        sItemNo = rs.Item(1).ToString.Trim
                        sLotNo = rs.Item(2).ToString.Trim
                        sProductCode = rs.Item(3).ToString.Trim
                        sProduct = rs.Item(4).ToString.Trim
                        sUnits = rs.Item(5).ToString.Trim
                        sPkgUOM = rs.Item(6).ToString.Trim
                        sSizeCode = rs.Item(7).ToString.Trim
                        sWeight = rs.Item(8).ToString.Trim
                        sWeightUOM = rs.Item(9).ToString.Trim
                        sComment = rs.Item(10).ToString.Trim
                        sTare = rs.Item(11).ToString.Trim
                        sGross = rs.Item(12).ToString.Trim
                        sWarehouse = rs.Item(13).ToString.Trim
                        sLoc = rs.Item(14).ToString.Trim
                        sBin = rs.Item(15).ToString.Trim
                        sPkgCode = rs.Item(16).ToString.Trim
                        sRefNo = rs.Item(17).ToString.Trim
                        sSerialNo = rs.Item(18).ToString.Trim

                        Dim row As ListViewDataItem

                        row = New ListViewDataItem(LotNo)
                        ' Unlike in Properties, the second column here always shows the passed
                        ' value, whatever GSEARCHITEMNO is.
                        row.SubItems.Add(LotNo)
                        row.SubItems.Add(sLotNo)
                        row.SubItems.Add(sProduct)
                        row.SubItems.Add(sUnits)
                        row.SubItems.Add(sPkgUOM)
                        row.SubItems.Add(sSizeCode)
                        Dim sLotQty As Double
                        ' Weight, tare and gross are each converted to GSCALEWTUOM; a blank value
                        ' becomes 0 without going through CnvToUom.
                        If sWeight <> "" Then
                            sLotQty = CnvStgNum(CnvToUom(sWeight, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotQty = "0"
                        End If

                        Dim sLotTare As Double
                        If sTare <> "" Then
                            sLotTare = CnvStgNum(CnvToUom(sTare, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotTare = "0"
                        End If

                        Dim sLotGross As Double
                        If sGross <> "" Then
                            sLotGross = CnvStgNum(CnvToUom(sGross, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotGross = "0"
                        End If
                        If GSCALEWTUOM = "KG" Then
                            row.SubItems.Add(Format(sLotQty, "##0"))
                        ElseIf GSCALEWTUOM = "MT" Then
                            row.SubItems.Add(Format(sLotQty, "#,##0.000"))
                        Else
                            row.SubItems.Add(Format(sLotQty, "#,##0.##"))
                        End If
                        row.SubItems.Add(sComment)
                        ' Built in the same 17-field order as in Properties, but field 8 holds the
                        ' whole GSCALEWTUOM value, and fields 7, 10 and 11 hold the numbers
                        ' already converted.
                        row.Tag = LotNo & vbTab & sItemNo & vbTab & sProductCode & vbTab & sUnits & vbTab & sPkgUOM & vbTab & sSizeCode & vbTab & sLotQty & vbTab & GSCALEWTUOM & vbTab & sComment & vbTab & sLotTare & vbTab & sLotGross & vbTab & sWarehouse & vbTab & sLoc & vbTab & sBin & vbTab & sPkgCode & vbTab & sRefNo & vbTab & sSerialNo

                        pf.lvwShipItems.Items.Add(row)

                        ' An empty units box is seeded with 0 so that Convert.ToInt32 can parse
                        ' it.
                        If pf.txtShipUnits.Text = "" Then
                            pf.txtShipUnits.Text = "0"
                        End If

                        ' Adding the text sUnits to an Integer makes VB convert it to a number: a
                        ' box showing 8 with a lot of 3 units becomes 11. A blank or non-numeric
                        ' sUnits throws here, after the row has already been added, and the Catch
                        ' reports it.
                        pf.txtShipUnits.Text = (Convert.ToInt32(pf.txtShipUnits.Text) + sUnits).ToString

                        ShipUnits += sUnits

                    End If

                    rs.Close()
                    cn.Close()
                End Using
            Else
                'Check that Serial # does not already belong to a non-consummed Worksheet
                Using cmdCheck As New SqlClient.SqlCommand("q_eDock_CheckSerial @LotNo, @BuySellNo", cn)
                    cmdCheck.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                    cmdCheck.Parameters.AddWithValue("@BuySellNo", If(pf.ShipID, ""))
                    cn.Open()

                    rs = cmdCheck.ExecuteReader()
                    If rs.Read Then
                        If CnvNum(rs.Item(0)) = 1 Then
                            If Not bSilentMode Then
                                MsgBox("Error pulling Item No '" & LotNo & "':" & vbCrLf & rs.Item(1).ToString.Trim, MsgBoxStyle.Exclamation, "Checking")
                            End If

                            rs.Close()
                            cn.Close()
                            Exit Sub
                        End If
                    End If

                    rs.Close()
                    cn.Close()
                End Using

                Using cmdInv As New SqlClient.SqlCommand("q_eDock_GetSerialInfo @LotNo", cn)
                    cmdInv.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                    Dim sItemNo As String
                    Dim sLotNo As String
                    Dim sProductCode As String
                    Dim sProduct As String
                    Dim sUnits As String
                    Dim sPkgUOM As String
                    Dim sSizeCode As String
                    Dim sWeight As String
                    Dim sWeightUOM As String
                    Dim sComment As String
                    Dim sTare As String
                    Dim sGross As String
                    Dim sWarehouse As String
                    Dim sLoc As String
                    Dim sBin As String
                    Dim sPkgCode As String
                    Dim sRefNo As String
                    Dim sSerialNo As String

                    cn.Open()

                    rs = cmdInv.ExecuteReader()
                    If rs.Read Then
                        ' Column 0 of the serial lookup replaces LotNo. The row key and tag field
                        ' 1 therefore hold the lot returned by the database instead of the scanned
                        ' serial, and Save and Item_Delete then use that lot.
                        LotNo = rs.Item(0).ToString.Trim
                        sItemNo = rs.Item(1).ToString.Trim
                        sLotNo = rs.Item(2).ToString.Trim
                        sProductCode = rs.Item(3).ToString.Trim
                        sProduct = rs.Item(4).ToString.Trim
                        sUnits = rs.Item(5).ToString.Trim
                        sPkgUOM = rs.Item(6).ToString.Trim
                        sSizeCode = rs.Item(7).ToString.Trim
                        sWeight = rs.Item(8).ToString.Trim
                        sWeightUOM = rs.Item(9).ToString.Trim
                        sComment = rs.Item(10).ToString.Trim
                        sTare = rs.Item(11).ToString.Trim
                        sGross = rs.Item(12).ToString.Trim
                        sWarehouse = rs.Item(13).ToString.Trim
                        sLoc = rs.Item(14).ToString.Trim
                        sBin = rs.Item(15).ToString.Trim
                        sPkgCode = rs.Item(16).ToString.Trim
                        sRefNo = rs.Item(17).ToString.Trim
                        sSerialNo = rs.Item(18).ToString.Trim

                        Dim row As ListViewDataItem

                        row = New ListViewDataItem(LotNo)
                        ' The second column shows the serial number returned for this lot.
                        row.SubItems.Add(sSerialNo)
                        row.SubItems.Add(sLotNo)
                        row.SubItems.Add(sProduct)
                        row.SubItems.Add(sUnits)
                        row.SubItems.Add(sPkgUOM)
                        row.SubItems.Add(sSizeCode)
                        Dim sLotQty As Double
                        If sWeight <> "" Then
                            sLotQty = CnvStgNum(CnvToUom(sWeight, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotQty = "0"
                        End If

                        Dim sLotTare As Double
                        If sTare <> "" Then
                            sLotTare = CnvStgNum(CnvToUom(sTare, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotTare = "0"
                        End If

                        Dim sLotGross As Double
                        If sGross <> "" Then
                            sLotGross = CnvStgNum(CnvToUom(sGross, sWeightUOM, GSCALEWTUOM))
                        Else
                            sLotGross = "0"
                        End If
                        If GSCALEWTUOM = "KG" Then
                            row.SubItems.Add(Format(sLotQty, "##0"))
                        ElseIf GSCALEWTUOM = "MT" Then
                            row.SubItems.Add(Format(sLotQty, "#,##0.000"))
                        Else
                            row.SubItems.Add(Format(sLotQty, "#,##0.##"))
                        End If
                        row.SubItems.Add(sComment)
                        row.Tag = LotNo & vbTab & sItemNo & vbTab & sProductCode & vbTab & sUnits & vbTab & sPkgUOM & vbTab & sSizeCode & vbTab & sLotQty & vbTab & GSCALEWTUOM & vbTab & sComment & vbTab & sLotTare & vbTab & sLotGross & vbTab & sWarehouse & vbTab & sLoc & vbTab & sBin & vbTab & sPkgCode & vbTab & sRefNo & vbTab & sSerialNo

                        pf.lvwShipItems.Items.Add(row)

                        If pf.txtShipUnits.Text = "" Then
                            pf.txtShipUnits.Text = "0"
                        End If

                        pf.txtShipUnits.Text = (Convert.ToInt32(pf.txtShipUnits.Text) + sUnits).ToString

                        ShipUnits += sUnits
                    End If

                    rs.Close()
                    cn.Close()
                End Using
            End If
            ' This runs whether or not an info row came back. A value that no info row was found
            ' for still leaves the worksheet marked unsaved.
            pf.lvwShipItems.SelectedItem = Nothing
            pf.lvwShipItems.CurrentItem = Nothing

            pf.RecalcShipWt()

            pf.SavedShip = False
            FormatSave(pf.cmdShipSave, False)

            ' SetStatusStarted is called after every insert that gets past the checks.
            SetStatusStarted(pf)

        Catch ex As Exception
            ErrorHandler("Shipping", "AddLotNo", ex.Message, 1, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Prepares and shows the inventory lookup, then inserts every checked row and every entry in
    ''' NonReservedItems, and saves once with a log comment. The grid columns set up here match, one
    ''' for one, the eight sub-items that Item_Lkup and Item_Lkup_Reserved add per row.
    ''' </summary>
    Public Sub Item_AddByLkup(ByVal pf As frmMain)

        Try
            Dim f As New frmInvLkup
            f.Tag = MsgBoxResult.Cancel

            f.lblWarehouse.Text = Trim(f.lblWarehouse.Text)

            'Set up grid
            Dim Column As Telerik.WinControls.UI.ListViewDetailColumn

            f.lvwItems.Columns.Clear()
            f.lvwItems.Items.Clear()

            ' GSEARCHITEMNO decides whether the first column is labelled Item No or Serial No,
            ' matching the value those lookups put there.
            If GSEARCHITEMNO Then
                Column = New Telerik.WinControls.UI.ListViewDetailColumn("Item No")
                Column.Width = 80
                f.lvwItems.Columns.Add(Column)

            Else
                Column = New Telerik.WinControls.UI.ListViewDetailColumn("Serial No")
                Column.Width = 110
                f.lvwItems.Columns.Add(Column)
            End If

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("Product")
            Column.Width = 170
            f.lvwItems.Columns.Add(Column)

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("Packaging")
            Column.Width = 140
            f.lvwItems.Columns.Add(Column)

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("Units")
            Column.Width = 55
            f.lvwItems.Columns.Add(Column)

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("WH-Loc")
            Column.Width = 90
            f.lvwItems.Columns.Add(Column)

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("WH-Bin")
            Column.Width = 90
            f.lvwItems.Columns.Add(Column)

            Column = New Telerik.WinControls.UI.ListViewDetailColumn("Net Weight")
            Column.Width = 135
            f.lvwItems.Columns.Add(Column)

            If GSEARCHITEMNO Then
                Column = New Telerik.WinControls.UI.ListViewDetailColumn("Comments")
                Column.Width = 330
                f.lvwItems.Columns.Add(Column)
            Else
                Column = New Telerik.WinControls.UI.ListViewDetailColumn("Comments")
                Column.Width = 300
                f.lvwItems.Columns.Add(Column)
            End If


            ' Grade mode is shown as the active button by default.
            f.cmdItemGrade.BackColor = Color.Gainsboro
            f.cmdItemContract.BackColor = Color.White

            ' "(All)" is added before Fill_Grades runs, and index 0 is selected afterwards.
            f.cboGrade.Items.Add("(All)")
            Fill_Grades(f.cboGrade)
            f.cboGrade.SelectedIndex = 0

            ' The grid is filled once before the dialog opens.
            Item_Lkup(f)


            ' Window state and size come from stored settings under eDock/InvLookup. The default
            ' is maximized, or 852 by 473 when not maximized. A FullScreen setting of False keeps
            ' a sizable border even when maximized.
            If CBool(GetSetting("eDock", "InvLookup", "Maximized", CStr(True))) Then
                f.WindowState = FormWindowState.Maximized
                If GetSetting("eDock", "Settings", "FullScreen", CStr(True)) = "False" Then
                    f.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    f.FormBorderStyle = FormBorderStyle.None
                End If
            Else
                f.FormBorderStyle = FormBorderStyle.Sizable
                f.Width = CInt(GetSetting("eDock", "InvLookup", "Width", CStr(852)))
                f.Height = CInt(GetSetting("eDock", "InvLookup", "Height", CStr(473)))
            End If

            'SET TO SHIPMENT
            f.OrderNo = pf.lblShipOrder.Text.Trim
            f.CustNm = pf.lblShipCustomer.Text.Trim
            ' A shipment with an order number switches the dialog from grades to that customer's
            ' orders, with reserved mode as the active button.
            If f.OrderNo.Trim <> "" Then
                f.cboGrade.Visible = False
                f.cboSO.Visible = True
                f.Label2.Text = "Order"

                Fill_InventoryLkupSOs(f.CustNm, f.cboSO)

                ' If Fill_InventoryLkupSOs left a value selected, the reserved items for it load
                ' now; otherwise the shipment's order number is chosen as the value.
                If Not (f.cboSO.SelectedValue Is Nothing) Then


                    Item_Lkup_Reserved(f)
                Else
                    f.cboSO.SelectedValue = f.OrderNo


                End If

                ' A value that is still missing is set to an empty string.
                If f.cboSO.SelectedValue Is Nothing Then
                    f.cboSO.SelectedValue = ""
                End If

                'Select type
                f.cmdItemGrade.BackColor = Color.White
                f.cmdItemContract.BackColor = Color.White

                f.cmdItemReserved.BackColor = Color.Gainsboro

            End If
            If f.cboGrade.Items.Count > 0 Then f.cboGrade.SelectedIndex = 0

            f.ShowDialog()


            ' Settings are written back after the dialog closes, whichever button closed it, so
            ' the next lookup opens at the same size.
            SaveSetting("eDock", "InvLookup", "Maximized", CStr(IIf(f.WindowState = FormWindowState.Maximized, True, False)))
            SaveSetting("eDock", "InvLookup", "Height", CStr(f.Size.Height))
            SaveSetting("eDock", "InvLookup", "Width", CStr(f.Size.Width))


            ' A Tag still equal to Cancel means the dialog was dismissed; the form is disposed and
            ' nothing is added.
            If f.Tag = MsgBoxResult.Cancel Then f.Dispose() : Exit Sub

            ' With nothing checked and no non-reserved entries, the method also ends without
            ' inserting or saving.
            If f.lvwItems.CheckedItems.Count <= 0 And f.NonReservedItems.Count <= 0 Then f.Dispose() : Exit Sub

            Dim lotList = New List(Of String)()


            ' Checked rows carry the item ID as their Tag. It always goes through the lot path,
            ' whatever GSEARCHITEMNO is, and is recorded for the log comment.
            For Each li As ListViewDataItem In f.lvwItems.CheckedItems

                lotList.Add(GetField(li.Tag, 1, vbTab))
                Item_InsertLotNo(pf, GetField(li.Tag, 1, vbTab), True)

            Next

            'Insert Non Reserved items
            For Each nonReservedLotNo As String In f.NonReservedItems
                ' Non-reserved entries follow GSEARCHITEMNO to pick the lot or serial path, and
                ' they are not listed in the log comment.
                Item_InsertLotNo(pf, nonReservedLotNo, GSEARCHITEMNO)
            Next
            f.Dispose()

            ' Builds, for example, "[L100, L101] Scanned." from the checked lots. With only
            ' non-reserved entries, the text is "[] Scanned.".
            Dim logComment As String = String.Format("[{0}] Scanned.", String.Join(", ", lotList.ToArray()))

            ' One Save covers every insert above.
            Save(pf, logComment)
            pf.Activate()
        Catch ex As Exception
            ErrorHandler("Shipping", "AddByLkup", ex.Message, 1, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the lookup grid with inventory reserved for the selected order, using the same row
    ''' layout and totals as Item_Lkup.
    ''' </summary>
    Public Sub Item_Lkup_Reserved(ByVal f As frmInvLkup)
        Dim rs As SqlClient.SqlDataReader
        Try
            Dim row As ListViewDataItem
            Dim aryItems() As ListViewDataItem

            Dim sProduct As String
            Dim sPackaging As String
            Dim sUnits As String
            Dim sLoc As String
            Dim sBin As String
            Dim sWtUom As String
            Dim sWeight As Double
            Dim sComment As String
            Dim sSerialNo As String

            Dim sSO As String

            Dim dNetWeight As Double = 0
            Dim dTotalUnits As Double = 0

            Dim sItemID As String

            ' The order is the first tab-separated field of the selected value; with nothing
            ' selected, an empty order is sent.
            If IsNothing(f.cboSO.SelectedValue) Then sSO = "" Else sSO = Trim(GetField(f.cboSO.SelectedValue.ToString, 1, vbTab))

            f.lvwItems.Items.Clear()

            ' The second procedure argument is passed as an empty literal.
            Using cmdLkup As SqlClient.SqlCommand = New SqlClient.SqlCommand("q_eDock_InventoryLkup_Reserved @WarehouseID, '', @SO, @CustNm", cn)
                cmdLkup.Parameters.AddWithValue("@WarehouseID", If(GetWarehouseCPID(GCURRENTWAREHOUSE), ""))
                cmdLkup.Parameters.AddWithValue("@SO", If(sSO, ""))
                cmdLkup.Parameters.AddWithValue("@CustNm", If(f.CustNm, ""))
                cn.Open()
                rs = cmdLkup.ExecuteReader()
                Dim lCount As Integer = 0
                ' The same grow-by-one array as in Properties; its single Nothing slot is never
                ' added when no rows arrive.
                ReDim Preserve aryItems(lCount)
                Do While rs.Read
                    sItemID = rs.Item(0).ToString.Trim
                    sProduct = rs.Item(2).ToString.Trim
                    sPackaging = rs.Item(4).ToString.Trim
                    sUnits = rs.Item(5).ToString.Trim
                    sLoc = rs.Item(6).ToString.Trim
                    sBin = rs.Item(7).ToString.Trim
                    sWtUom = rs.Item(9).ToString.Trim
                    ' Each weight is converted to GSCALEWTUOM before it is shown and before it is
                    ' added to the total.
                    sWeight = CnvToUom(rs.Item(8).ToString.Trim, sWtUom, GSCALEWTUOM)
                    sComment = rs.Item(10).ToString.Trim
                    ' The serial number is read from column 18, the same position as in the
                    ' shipment item rows.
                    sSerialNo = rs.Item(18).ToString.Trim

                    row = New ListViewDataItem(sItemID)
                    If GSEARCHITEMNO Then
                        row.SubItems.Add(sItemID)
                    Else
                        row.SubItems.Add(sSerialNo)
                    End If

                    row.SubItems.Add(sProduct)
                    row.SubItems.Add(sPackaging)
                    row.SubItems.Add(sUnits)
                    row.SubItems.Add(sLoc)
                    row.SubItems.Add(sBin)

                    If GSCALEWTUOM = "KG" Then
                        row.SubItems.Add(Format(sWeight, "##0"))
                    ElseIf GSCALEWTUOM = "MT" Then
                        row.SubItems.Add(Format(sWeight, "#,##0.000"))
                    Else
                        row.SubItems.Add(Format(sWeight, "#,##0.##"))
                    End If

                    ' Units are summed only when numeric, so blank units add nothing; the weights
                    ' are already numbers.
                    If IsNumeric(sUnits) Then dTotalUnits += Double.Parse(sUnits)
                    If IsNumeric(sWeight) Then dNetWeight += Double.Parse(sWeight)

                    row.SubItems.Add(sComment)

                    ' The Tag is only the item ID, which Item_AddByLkup reads as field 1 with
                    ' GetField and passes to Item_InsertLotNo.
                    row.Tag = sItemID
                    ReDim Preserve aryItems(lCount)
                    aryItems(lCount) = row
                    lCount += 1
                Loop

                rs.Close()
                cn.Close()

                ' Weight total precision is KG whole, MT three decimals without separators, and
                ' other units whole numbers with separators, unlike the two decimals on each row.
                ' For example, a total of 1234.56 shows 1235, 1234.560 or 1,235.
                f.txtUnitTotal.Text = Format(dTotalUnits, "##0")

                If GSCALEWTUOM = "KG" Then
                    f.txtWtTotal.Text = Format(dNetWeight, "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    f.txtWtTotal.Text = Format(dNetWeight, "##0.000")
                Else
                    f.txtWtTotal.Text = Format(dNetWeight, "#,##0")
                End If
                If lCount > 0 Then
                    f.lvwItems.Items.AddRange(aryItems)
                Else
                    ' An empty result leaves the grid cleared and the totals at zero.
                    Exit Sub
                End If
            End Using
        Catch ex As Exception
            ErrorHandler("Shipping", "Item_Lkup_Reserved", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the lookup grid from q_eDock_InventoryLkup for the current warehouse and the chosen
    ''' grade, and totals the units and weight.
    ''' </summary>
    Public Sub Item_Lkup(ByVal f As frmInvLkup)

        Dim rs As SqlClient.SqlDataReader

        Try
            Dim row As ListViewDataItem
            Dim aryItems() As ListViewDataItem

            Dim sProduct As String
            Dim sPackaging As String
            Dim sUnits As String
            Dim sLoc As String
            Dim sBin As String
            Dim sWtUom As String
            Dim sWeight As Double
            Dim sComment As String

            Dim sGrade As String

            Dim dNetWeight As Double = 0
            Dim dTotalUnits As Double = 0

            Dim sItemID As String

            ' The grade is the first tab-separated field of the selected value; with no value
            ' selected, an empty grade is sent.
            If IsNothing(f.cboGrade.SelectedValue) Then sGrade = "" Else sGrade = Trim(GetField(f.cboGrade.SelectedValue.ToString, 1, vbTab))

            f.lvwItems.Items.Clear()

            Using cmdLkup As SqlClient.SqlCommand = New SqlClient.SqlCommand("q_eDock_InventoryLkup @WarehouseID, @Grade", cn)
                ' GetWarehouseCPID turns GCURRENTWAREHOUSE into the ID the procedure takes; a
                ' Nothing result is sent as an empty string.
                cmdLkup.Parameters.AddWithValue("@WarehouseID", If(GetWarehouseCPID(GCURRENTWAREHOUSE), ""))
                cmdLkup.Parameters.AddWithValue("@Grade", If(sGrade, ""))
                cn.Open()
                rs = cmdLkup.ExecuteReader()
                Dim lCount As Integer = 0
                ReDim Preserve aryItems(lCount)
                Do While rs.Read
                    sItemID = rs.Item(0).ToString.Trim
                    sProduct = rs.Item(2).ToString.Trim
                    sPackaging = rs.Item(4).ToString.Trim
                    sUnits = rs.Item(5).ToString.Trim
                    sLoc = rs.Item(6).ToString.Trim
                    sBin = rs.Item(7).ToString.Trim
                    sWtUom = rs.Item(9).ToString.Trim
                    sWeight = CnvToUom(rs.Item(8).ToString.Trim, sWtUom, GSCALEWTUOM)
                    sComment = rs.Item(10).ToString.Trim
                    Dim sSerialNo As String = rs.Item(18).ToString.Trim
                    row = New ListViewDataItem(sItemID)
                    If GSEARCHITEMNO Then
                        row.SubItems.Add(sItemID)
                    Else
                        row.SubItems.Add(sSerialNo)
                    End If

                    row.SubItems.Add(sProduct)
                    row.SubItems.Add(sPackaging)
                    row.SubItems.Add(sUnits)
                    row.SubItems.Add(sLoc)
                    row.SubItems.Add(sBin)

                    If GSCALEWTUOM = "KG" Then
                        row.SubItems.Add(Format(sWeight, "##0"))
                    ElseIf GSCALEWTUOM = "MT" Then
                        row.SubItems.Add(Format(sWeight, "#,##0.000"))
                    Else
                        row.SubItems.Add(Format(sWeight, "#,##0.##"))
                    End If

                    If IsNumeric(sUnits) Then dTotalUnits += Double.Parse(sUnits)
                    If IsNumeric(sWeight) Then dNetWeight += Double.Parse(sWeight)

                    row.SubItems.Add(sComment)

                    row.Tag = sItemID
                    ReDim Preserve aryItems(lCount)
                    aryItems(lCount) = row
                    lCount += 1
                Loop

                rs.Close()
                cn.Close()

                f.txtUnitTotal.Text = Format(dTotalUnits, "##0")

                If GSCALEWTUOM = "KG" Then
                    f.txtWtTotal.Text = Format(dNetWeight, "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    f.txtWtTotal.Text = Format(dNetWeight, "##0.000")
                Else
                    f.txtWtTotal.Text = Format(dNetWeight, "#,##0")
                End If


                If lCount > 0 Then
                    f.lvwItems.Items.AddRange(aryItems)
                Else
                    Exit Sub
                End If
            End Using
        Catch ex As Exception
            ErrorHandler("Shipping", "Item_Lkup", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected rows after confirmation, queues their lots for Save to clear, and
    ''' lowers both unit counts.
    ''' </summary>
    Public Sub Item_Delete(ByVal pf As frmMain)
        Dim row As ListViewDataItem

        Try
            If pf.lvwShipItems.SelectedItems.Count < 1 Then
                Exit Sub
            Else
                If MsgBox("Remove selected item(s)?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete") = MsgBoxResult.No Then
                    Exit Sub
                End If
                'Keep track of any inventory changes that need to be updated on save
                Dim selRows(pf.lvwShipItems.SelectedItems.Count - 1) As ListViewDataItem
                ' The selected items are copied out first, because removing rows from the list
                ' changes SelectedItems while it is being walked.
                For i As Integer = 0 To selRows.Length - 1
                    selRows(i) = pf.lvwShipItems.SelectedItems(i)
                Next
                For i As Integer = 0 To selRows.Length - 1
                    row = selRows(i)
                    Dim sLotNo As String = GetField(row.Tag, 1, vbTab)
                    If sLotNo.Trim <> "" Then

                        ' Appends by redimensioning to Length + 1, which leaves the slot at the
                        ' old Length blank. For example, an array of length 1 becomes length 3
                        ' with the lot at index 2. Save skips the blank slots.
                        Dim iItems As Integer = ShipItemsToDelete.Length + 1
                        ReDim Preserve ShipItemsToDelete(iItems)

                        ShipItemsToDelete(iItems) = sLotNo

                        ' Only a row that has a lot marks the worksheet unsaved.
                        FormatSave(pf.cmdShipSave, False)
                        pf.SavedShip = False
                    End If

                    pf.lvwShipItems.Items.Remove(row)
                    ' Units come from tag field 4. ShipUnits may go negative, while the textbox
                    ' below is floored at 0; for example, a box of 5 minus a 7-unit row shows 0.
                    ShipUnits -= (Convert.ToInt32(GetField(row.Tag, 4, vbTab)))

                    If pf.txtShipUnits.Text = "" Then
                        pf.txtShipUnits.Text = "0"
                    End If
                    pf.txtShipUnits.Text = Convert.ToString(Convert.ToInt32(pf.txtShipUnits.Text) - Convert.ToInt32(GetField(row.Tag, 4, vbTab)))

                    If Convert.ToInt32(pf.txtShipUnits.Text) < 0 Then
                        pf.txtShipUnits.Text = "0"
                    End If

                Next

                ' Weight totals are recalculated once, after all removals.
                pf.RecalcShipWt()

            End If
        Catch ex As Exception
            ErrorHandler("Shipping", "Item_Delete", ex.Message, 1, ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Renders the packing list for worksheet WksNo from the EDOCKPACK template and attaches the
    ''' PDF to the worksheet. It then previews the report or sends it to GREPORTPRINTER.
    ''' </summary>
    Public Sub PrintPackingList(ByVal WksNo As String, Optional ByVal bSkipPreview As Boolean = False)


        Try
            Dim bSaveAllowed = False

            ' A blank worksheet number does nothing.
            If WksNo.Trim = "" Then Exit Sub


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim fRep As frmDocumentViewer

            Dim da As SqlClient.SqlDataAdapter


            Dim lReportID As Long = 0
            Dim sSql As String

            sSql = "xDoc_GetFormIDbyName 'EDOCKPACK'"
            cn.Open()
            ' A missing form ID comes back as Nothing, which VB converts to 0 when storing it in
            ' the Long, so it reaches the message below.
            lReportID = New SqlClient.SqlCommand(sSql, cn).ExecuteScalar
            cn.Close()

            If lReportID = 0 Then
                MsgBox("Unable to find Packing List template." & vbCrLf & vbCrLf & _
                        "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If

            bSaveAllowed = False

            Dim cmdTest As SqlClient.SqlCommand

            fRep = New frmDocumentViewer

            ' The template file name joins the temp folder, the form ID and a fixed suffix. Any
            ' earlier copy is deleted first, so the check that follows always finds no file and
            ' the template is fetched fresh from xDocForm.
            Dim templateName As String = System.IO.Path.GetTempPath & lReportID & "PackingList.xml"
            If Dir(templateName, vbNormal) <> "" Then
                Kill(templateName)
            End If

            If Dir(templateName, vbNormal) = "" Then

                da = New SqlClient.SqlDataAdapter("select * from xDocForm where DocFormID='" & lReportID & "'", cn)

                Dim cmdBld As New SqlClient.SqlCommandBuilder(da)

                Dim ds As DataSet
                ds = New DataSet

                cn.Open()

                da.Fill(ds, "Documents")

                If ds.Tables("Documents").Rows.Count > 0 Then

                    Dim dr As DataRow
                    dr = ds.Tables("Documents").Rows(0)

                    Dim bytBLOB() As Byte
                    bytBLOB = dr("XMLTemplate")

                    ' UBound is the last index, so lBlobSize + 1 bytes make up the whole array; a
                    ' 10-byte template has a UBound of 9 and writes 10 bytes.
                    Dim lBlobSize As Long = UBound(bytBLOB)

                    Dim fs As IO.FileStream
                    fs = New System.IO.FileStream(templateName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                    fs.Write(bytBLOB, 0, lBlobSize + 1)
                    fs.Close()
                    fs = Nothing
                    cmdBld = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    ' When no row comes back, no file is written; only a message is shown, and the
                    ' method goes on.
                    MsgBox("No Scale Ticket template was returned from the database.")
                End If

                cn.Close()

            End If

            cn.Open()

            ' The report name inside the template is looked up by form ID and passed to Load
            ' together with the file.
            cmdTest = New SqlClient.SqlCommand("xDoc_GetReportName " & lReportID, cn)

            Dim sRepName As String
            sRepName = cmdTest.ExecuteScalar()

            cn.Close()

            fRep.C1Report1.Load(templateName, sRepName)


            Dim myConnectionString As String

            ' SetRptConnection derives the report's connection string from that of cn.
            myConnectionString = SetRptConnection(cn.ConnectionString)

            fRep.C1Report1.DataSource.ConnectionString = myConnectionString

            ' Each apostrophe in the worksheet number is doubled so the number stays inside the
            ' quoted argument; for example, AB'1 becomes AB''1. GISNORKOL swaps in a different
            ' procedure that takes the same arguments.
            fRep.C1Report1.DataSource.RecordSource = String.Format("q_eDock_GetPackList('{0}','{1}')", WksNo.Replace("'", "''"), GSCALEWTUOM)

            If GISNORKOL Then
                fRep.C1Report1.DataSource.RecordSource = String.Format("q_eDock_GetPackListBrivabex('{0}','{1}')", WksNo.Replace("'", "''"), GSCALEWTUOM)
            End If

            fRep.C1PrintPreviewControl1.NavigationPanelVisible = False

            fRep.C1PrintPreviewControl1.Document = fRep.C1Report1

            fRep.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.PageWidth
            fRep.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
            fRep.C1PrintPreviewControl1.Refresh()

            'Clean up
            Kill(templateName)

            ' The PDF is written to the temp folder under a name built from CnvStgNum of the
            ' worksheet number.
            Dim sFileName As String = System.IO.Path.GetTempPath & "PACKINGLIST" & CnvStgNum(WksNo) & ".pdf"

            fRep.C1Report1.RenderToFile(sFileName, C1.C1Report.FileFormatEnum.PDF)
            'Save and attach to worksheet

            DeleteDocument(WksNo, "PACKINGLIST", "eDock PACKINGLIST")

            ' DeleteDocument runs with the same type and description before the new PDF is
            ' attached to the worksheet.
            AttachDocument(WksNo, sFileName, "PACKINGLIST", "eDock PACKINGLIST")

            ' GPRINTDIRECTTOPRINTER chooses between showing the viewer and printing GLABELCOPIES
            ' copies on GREPORTPRINTER without a preview.
            If GPRINTDIRECTTOPRINTER = False Then
                fRep.Show()
            Else
                Dim ps As System.Drawing.Printing.PrinterSettings = New Printing.PrinterSettings
                Dim pm As C1.C1Preview.C1PrintManager = New C1.C1Preview.C1PrintManager
                ps.PrinterName = GREPORTPRINTER
                ps.Copies = GLABELCOPIES
                pm.Document = fRep.C1PrintPreviewControl1.Document
                pm.Print(ps)
                fRep = Nothing
            End If


            System.Windows.Forms.Cursor.Current = Cursors.Default


        Catch ex As OverflowException
            ' An OverflowException gets the same handling as any other error.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ErrorHandler("Shipping", "PrintPackingList", ex.Message, 1, ex)
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ErrorHandler("Shipping", "PrintPackingList", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as PrintPackingList, with the EDOCKBOLSH template and
    ''' q_eDock_GetBOLShortMain. The worksheet number is trimmed first, and direct printing uses
    ''' GRPRINTER.
    ''' </summary>
    Public Sub PrintBOL(ByVal WksNo As String, Optional ByVal bSkipPreview As Boolean = False)
        Try
            ' The outer Try catches anything thrown while the inner Catch blocks are handling an
            ' error.
            Try


                Dim bSaveAllowed = False

                If WksNo.Trim = "" Then Exit Sub

                WksNo = WksNo.Trim
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim fRep As frmDocumentViewer

                Dim da As SqlClient.SqlDataAdapter


                Dim lReportID As Long = 0
                Dim sSql As String

                sSql = "xDoc_GetFormIDbyName 'EDOCKBOLSH'"
                cn.Open()
                lReportID = New SqlClient.SqlCommand(sSql, cn).ExecuteScalar
                cn.Close()

                If lReportID = 0 Then
                    MsgBox("Unable to find BOL template." & vbCrLf & vbCrLf & _
                            "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                bSaveAllowed = False

                Dim cmdTest As SqlClient.SqlCommand

                fRep = New frmDocumentViewer

                Dim templateName As String = System.IO.Path.GetTempPath & lReportID & "BOLShort.xml"
                If Dir(templateName, vbNormal) <> "" Then
                    Kill(templateName)
                End If

                If Dir(templateName, vbNormal) = "" Then

                    da = New SqlClient.SqlDataAdapter("select * from xDocForm where DocFormID='" & lReportID & "'", cn)

                    Dim cmdBld As New SqlClient.SqlCommandBuilder(da)

                    Dim ds As DataSet
                    ds = New DataSet

                    cn.Open()

                    da.Fill(ds, "Documents")

                    If ds.Tables("Documents").Rows.Count > 0 Then

                        Dim dr As DataRow
                        dr = ds.Tables("Documents").Rows(0)

                        Dim bytBLOB() As Byte
                        bytBLOB = dr("XMLTemplate")

                        Dim lBlobSize As Long = UBound(bytBLOB)

                        Dim fs As IO.FileStream
                        fs = New System.IO.FileStream(templateName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                        fs.Write(bytBLOB, 0, lBlobSize + 1)
                        fs.Close()
                        fs = Nothing
                        cmdBld = Nothing
                        ds = Nothing
                        da = Nothing
                    Else
                        MsgBox("No BOL template was returned from the database.")
                    End If

                    cn.Close()

                End If

                cn.Open()

                cmdTest = New SqlClient.SqlCommand("xDoc_GetReportName " & lReportID, cn)

                Dim sRepName As String
                sRepName = cmdTest.ExecuteScalar()

                cn.Close()

                fRep.C1Report1.Load(templateName, sRepName)


                Dim myConnectionString As String

                myConnectionString = SetRptConnection(cn.ConnectionString)

                fRep.C1Report1.DataSource.ConnectionString = myConnectionString

                ' Apostrophes in the worksheet number are doubled, as in PrintPackingList.
                fRep.C1Report1.DataSource.RecordSource = "q_eDock_GetBOLShortMain('" & WksNo.Replace("'", "''") & "')"

                fRep.C1PrintPreviewControl1.NavigationPanelVisible = False

                fRep.C1PrintPreviewControl1.Document = fRep.C1Report1

                fRep.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.PageWidth
                fRep.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
                fRep.C1PrintPreviewControl1.Refresh()

                'Clean up
                Kill(templateName)

                ' The PDF goes to the temp folder and takes the place of the worksheet's BOL
                ' attachment.
                Dim sFileName As String = System.IO.Path.GetTempPath & "BOL" & CnvStgNum(WksNo) & ".pdf"

                fRep.C1Report1.RenderToFile(sFileName, C1.C1Report.FileFormatEnum.PDF)
                'Save and attach to worksheet

                DeleteDocument(WksNo, "BOL", "eDock BOL")

                AttachDocument(WksNo, sFileName, "BOL", "eDock BOL")

                If GPRINTDIRECTTOPRINTER = False Then
                    fRep.Show()
                Else
                    Dim ps As System.Drawing.Printing.PrinterSettings = New Printing.PrinterSettings
                    Dim pm As C1.C1Preview.C1PrintManager = New C1.C1Preview.C1PrintManager
                    ' This document prints on GRPRINTER, not on GREPORTPRINTER like the other two
                    ' reports.
                    ps.PrinterName = GRPRINTER
                    ps.Copies = GLABELCOPIES
                    pm.Document = fRep.C1PrintPreviewControl1.Document
                    pm.Print(ps)
                    fRep = Nothing
                End If


                System.Windows.Forms.Cursor.Current = Cursors.Default


            Catch ex As OverflowException
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ErrorHandler("Shipping", "PrintBOL", ex.Message, 1, ex)
            Catch ex As Exception
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ErrorHandler("Shipping", "PrintBOL", ex.Message, 1, ex)
            End Try
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ErrorHandler("Shipping", "PrintBOL", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds several scanned values and saves once. GADDINGLOT stays True for the whole call and is
    ''' reset on every exit path, including errors.
    ''' </summary>
    Public Sub Item_AddLotNoList(ByVal pf As frmMain, ByVal LotNo() As String)

        Try
            GADDINGLOT = True
            ' The early check is an exact, case-sensitive match of the first value against tag
            ' field 1. The later Item_InsertLotNo call also catches duplicates, ignoring case.
            If LotNo.Length = 2 Then
                'This is a Lot+ beginlot call from Optic Reader
                If LotNo(1) = "" Then
                    For Each li As ListViewDataItem In pf.lvwShipItems.Items

                        If Trim(GetField(li.Tag, 1, vbTab)) = LotNo(0) Then
                            MsgBox("Lot already on this shipment.", MsgBoxStyle.Information, "Checking")
                            GADDINGLOT = False
                            Exit Sub
                        End If

                    Next

                End If
            End If

            ' Empty entries, such as the blank second item of a two-item call, are skipped. Each
            ' other entry goes through the lot or serial path according to GSEARCHITEMNO.
            For Each LotNoItem As String In LotNo

                If LotNoItem <> "" Then
                    If GSEARCHITEMNO Then
                        Item_InsertLotNo(pf, LotNoItem, True)
                    Else
                        Item_InsertLotNo(pf, LotNoItem, False)
                    End If
                End If

            Next

            ' Save runs even if every insert was rejected.
            Save(pf)

            GADDINGLOT = False
        Catch ex As Exception
            GADDINGLOT = False
            ErrorHandler("Shipping", "AddLotNoList", ex.Message, 1, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the warehouse load list from the EDOCKWHLL template. Unlike the other two reports, it
    ''' has no check for a blank number and produces no PDF or attachment; it only previews or
    ''' prints.
    ''' </summary>
    Public Sub PrintWHLoadList(ByVal WksNo As String, Optional ByVal bSkipPreview As Boolean = False)


        Try
            Dim bSaveAllowed = False


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim fRep As frmDocumentViewer

            Dim da As SqlClient.SqlDataAdapter


            Dim lReportID As Long = 0
            Dim sSql As String

            sSql = "xDoc_GetFormIDbyName 'EDOCKWHLL'"
            cn.Open()
            lReportID = New SqlClient.SqlCommand(sSql, cn).ExecuteScalar
            cn.Close()

            If lReportID = 0 Then
                MsgBox("Unable to find Warehouse Load List template." & vbCrLf & vbCrLf & _
                        "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If

            bSaveAllowed = False

            Dim cmdTest As SqlClient.SqlCommand

            fRep = New frmDocumentViewer

            Dim templateName As String = System.IO.Path.GetTempPath & lReportID & "WHLL.xml"
            If Dir(templateName, vbNormal) <> "" Then
                Kill(templateName)
            End If

            If Dir(templateName, vbNormal) = "" Then

                da = New SqlClient.SqlDataAdapter("select * from xDocForm where DocFormID='" & lReportID & "'", cn)

                Dim cmdBld As New SqlClient.SqlCommandBuilder(da)

                Dim ds As DataSet
                ds = New DataSet

                cn.Open()

                da.Fill(ds, "Documents")

                If ds.Tables("Documents").Rows.Count > 0 Then

                    Dim dr As DataRow
                    dr = ds.Tables("Documents").Rows(0)

                    Dim bytBLOB() As Byte
                    bytBLOB = dr("XMLTemplate")

                    Dim lBlobSize As Long = UBound(bytBLOB)

                    Dim fs As IO.FileStream
                    fs = New System.IO.FileStream(templateName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                    fs.Write(bytBLOB, 0, lBlobSize + 1)
                    fs.Close()
                    fs = Nothing
                    cmdBld = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    MsgBox("No Warehouse Load List template was returned from the database.")
                End If

                cn.Close()

            End If

            cn.Open()

            cmdTest = New SqlClient.SqlCommand("xDoc_GetReportName " & lReportID, cn)

            Dim sRepName As String
            sRepName = cmdTest.ExecuteScalar()

            cn.Close()

            fRep.C1Report1.Load(templateName, sRepName)


            Dim myConnectionString As String

            myConnectionString = SetRptConnection(cn.ConnectionString)

            fRep.C1Report1.DataSource.ConnectionString = myConnectionString


            ' The second argument is the text of GISPOTENTIAL followed by a space inside the
            ' quotes.
            fRep.C1Report1.DataSource.RecordSource = "q_eDock_GetWHLoadList('" & WksNo.Replace("'", "''") & "', '" & GISPOTENTIAL & " ')"

            fRep.C1PrintPreviewControl1.NavigationPanelVisible = False

            fRep.C1PrintPreviewControl1.Document = fRep.C1Report1

            fRep.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.PageWidth
            fRep.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
            fRep.C1PrintPreviewControl1.Refresh()

            'Clean up
            Kill(templateName)


            ' When direct printing is on, the list prints on GREPORTPRINTER with GLABELCOPIES
            ' copies.
            If GPRINTDIRECTTOPRINTER = False Then
                fRep.Show()
            Else
                Dim ps As System.Drawing.Printing.PrinterSettings = New Printing.PrinterSettings
                Dim pm As C1.C1Preview.C1PrintManager = New C1.C1Preview.C1PrintManager
                ps.PrinterName = GREPORTPRINTER
                ps.Copies = GLABELCOPIES
                pm.Document = fRep.C1PrintPreviewControl1.Document
                pm.Print(ps)
                fRep = Nothing
            End If


            System.Windows.Forms.Cursor.Current = Cursors.Default


        Catch ex As OverflowException
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ErrorHandler("Shipping", "PrintWHLoadList", ex.Message, 1, ex)
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ErrorHandler("Shipping", "PrintWHLoadList", ex.Message, 1, ex)
        End Try

    End Sub

End Module
