' Saves the receiving worksheet open on the main form to the database and undoes partial writes on
' failure. Save first runs read-only checks, each opening and closing the shared connection cn
' itself. The edit stamp must still match the form's, the status must be "W" unless the load is
' invoice-only, dates must not fall in a closed period, and the carrier must pass a GL check. It
' then opens one transaction to write the header, the queued deletions and one detail row per grid
' item. For invoice-only loads it also writes inventory and spreads freight and expenses over the
' lots by weight. ClearNewDetailIDs resets detail IDs handed out inside a transaction that was
' rolled back.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.Collections.Generic

Partial Module Receiving

	''' <summary>
	''' Any failed check shows a message box and returns before anything is written. Exceptions are
	''' sent to General.ErrorHandler, not thrown to the caller. f.ID must name a loaded worksheet;
	''' every query and write is keyed on it.
	''' </summary>
	Public Sub Save(ByVal f As frmMain)
		Dim sqlTran As SqlClient.SqlTransaction
		' The catch blocks roll back only while this is True. It goes False right after Commit, so
		' a failure in the printing or stamp reload that follows leaves committed data alone.
		Dim sqlTranActive As Boolean = False

		Dim LTimeStamp As Long
		Dim SqlPrm As SqlClient.SqlParameter
		Dim WksStatus As String
		' True only for an invoice-only posted load. It turns on the inventory and expense branch,
		' sends @Invoice as 1 and logs the event as INVOICE rather than WORK.
		Dim bPrevInvoiced As Boolean
		Dim fieldCount As Integer
		' Grid items that received a new DetailID during this transaction. If the transaction is
		' rolled back, ClearNewDetailIDs sets their tag back to 0, so the next save inserts them
		' again instead of pointing at rows that were never kept.
		Dim newDetailItems As New List(Of ListViewDataItem)

		Try
			bPrevInvoiced = False

			If Trim(f.ID) = "" Then
				MsgBox("Unable to save, no worksheet has been selected.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
				Exit Sub
			End If

			' Worksheets already marked as posted on the form are refused before any database
			' call.
			If f.PrevInvoiced = True Then
				MsgBox("Posted loads can only be edited in valneFen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Checking")
				Exit Sub
			End If

			' Optimistic concurrency check. q_GetTimeStamp returns the worksheet's current edit
			' stamp through an output Int parameter, and that stamp must equal the one the form
			' recorded. A mismatch means someone else saved in between, so the worksheet is passed
			' to Properties and nothing is written.
			If Not f.ID = "" Then
				Using CheckEditStamp As New SqlClient.SqlCommand

					With CheckEditStamp
						.Connection = cn
						'-Use stored procedure.
						.CommandText = "q_GetTimeStamp"
						.CommandType = CommandType.StoredProcedure
						' A CommandTimeout of 0 lets the command run with no time limit.
						.CommandTimeout = 0
						.Parameters.AddWithValue("@Buysellno", f.ID)
						SqlPrm = New SqlClient.SqlParameter("@EditStamp", 0)
						SqlPrm.Direction = ParameterDirection.Output
						SqlPrm.SqlDbType = SqlDbType.Int
						.Parameters.Add(SqlPrm)


						cn.Open()

						.ExecuteNonQuery()
					End With
					' The output parameter only holds its value after ExecuteNonQuery has run.
					LTimeStamp = CnvNum(SqlPrm.Value)
					If LTimeStamp <> f.TimeStampReceive Then
						'-Worksheet has changed. Close the connection and exit.
						cn.Close()
						MsgBox("Changes to worksheet '" & f.ID & "' can not be saved" & vbCrLf &
								"because it has already been changed by another user or process." & vbCrLf &
								"The worksheet must be refreshed or reloaded before proceeding" & vbCrLf &
								"with further changes.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Checking")

						Properties(f, f.ID)

						Exit Sub
					End If
					cn.Close()
					f.TimeStampReceive = LTimeStamp
				End Using

			End If


			' Check for invoice only load and force invoice status
			If GDIRECTINV And f.lvwItems.Items.Count > 0 And f.cboStatus.Text = "POSTED" Then bPrevInvoiced = True

			' bPrevInvoiced is set only when GDIRECTINV is on, the grid has at least one item and
			' the status text is POSTED. Those loads skip this check. Every other load needs
			' q_GetWksStatus to return "W".
			If bPrevInvoiced = False Then
				Using getWksStatusCmd As New SqlClient.SqlCommand("EXEC q_GetWksStatus @BuySellNo", cn)
					getWksStatusCmd.Parameters.AddWithValue("@BuySellNo", f.ID)
					cn.Open()
					' ExecuteScalar's Object result is converted to String. If no row comes back
					' the value is Nothing, and VB compares Nothing as an empty string, so the
					' test below fails and the save stops.
					WksStatus = getWksStatusCmd.ExecuteScalar
					cn.Close()
					If WksStatus <> "W" Then
						MsgBox("The load status has changed. Unable to save changes.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
						Exit Sub
					End If
				End Using
			End If

			' 1856 Do Not Allow changes to closed receipts and require valid Receive Dt if Posted
			If Trim(f.ID) <> "" Then
				' Closed-period check. It reads the worksheet's InvoiceDt and the open-period date
				' from q_GetOpenPeriod, and converts both with CnvIntlDate(…, 4, False). If either
				' query returns no row, its string stays empty.
				cn.Open()

				Dim s As SqlClient.SqlDataReader
				' We will assume that the comparison is ok at any point if we get nothing back
				Dim sql As String = "SELECT InvoiceDt FROM BuySell WHERE BuySellNo = @BuySellNo"

				Dim InvcPd As String = ""
				Dim invoiceDtCmd As New SqlClient.SqlCommand(sql, cn)
				invoiceDtCmd.Parameters.AddWithValue("@BuySellNo", Trim(f.ID))
				s = invoiceDtCmd.ExecuteReader()
				Dim openPeriod As String = ""
				Dim RcvDt As String = Format(f.txtReceiveDt.Value, "MM/dd/yyyy")
				If (s.Read) Then
					InvcPd = CnvIntlDate(s(0), 4, False)
				End If
				s.Close()
				' This command keeps the default Text command type with a bare procedure name and
				' no parameters. SQL Server runs a procedure named as the first word of a batch.
				s = New SqlClient.SqlCommand("q_GetOpenPeriod", cn).ExecuteReader()
				If (s.Read()) Then
					openPeriod = CnvIntlDate(s(0), 4, False)
				End If
				s.Close()
				cn.Close()


				' The invoice-date rule is skipped when no invoice date came back or it equals
				' 1/1/1900. Otherwise an open period that starts after the invoice date blocks the
				' save.
				If (Trim(InvcPd) <> "") Then
					If Not InvcPd = #1/1/1900# Then
						If openPeriod > CDate(InvcPd) Then
							MsgBox("Receiving tickets in closed periods cannot be changed.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Checking")
							Cursor.Current = Cursors.Default
							Exit Sub
						End If
					End If
				End If

				' For posted loads the receive date must fall between the open-period start and
				' now. A receive date one day before the open period is rejected, and one on the
				' same day passes. CDate of an empty openPeriod throws, and the general Exception
				' handler below catches it.
				If f.cboStatus.Text = "POSTED" And Not String.IsNullOrEmpty(RcvDt) Then
					If CDate(openPeriod) > CDate(RcvDt) Then
						MsgBox("Receive Date cannot be in closed period.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Checking")
						Cursor.Current = Cursors.Default
						Exit Sub
					End If

					If RcvDt > Date.Now Then
						MsgBox("Receive Date cannot be in the future.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Checking")
						Cursor.Current = Cursors.Default
						Exit Sub
					End If
				End If
				cn.Close()

			End If

			' 1826 Check for gl Account in carrier selection
			If Not IsNothing(f.cboCarrier.SelectedValue) Then
				' q_eDock_CheckCarrierGL returns a flag in column 0 and a message in column 1. A
				' flag of 1 means the carrier fails the GL check. The reader and connection are
				' closed before the message box so nothing is left open while the user reads it.
				Using checkGlCmd As New SqlClient.SqlCommand("EXEC q_eDock_CheckCarrierGL @BuySellNo, @CarrierID", cn)
					Dim s As SqlClient.SqlDataReader

					checkGlCmd.Parameters.AddWithValue("@BuySellNo", f.ID)
					checkGlCmd.Parameters.AddWithValue("@CarrierID", f.cboCarrier.SelectedValue.ToString.Trim)
					cn.Open()
					s = checkGlCmd.ExecuteReader
					If s.Read Then
						Dim fldCnt As Integer = CnvNum(s(0))
						If fldCnt = 1 Then
							Dim msg As String = s(1).ToString.Trim
							s.Close()
							cn.Close()
							MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
							Exit Sub
						End If
					End If
					s.Close()
					cn.Close()
				End Using
			End If

			' Every write from here to Commit runs on this one transaction. SqlClient requires
			' each command on a connection with a pending transaction to carry that transaction,
			' which is why each Using passes sqlTran.
			cn.Open()
			sqlTranActive = True
			sqlTran = cn.BeginTransaction()

			Cursor.Current = Cursors.WaitCursor
			Dim CarrierID As String

			' The carrier ID is saved as empty when nothing is selected, or when the typed text no
			' longer matches the selected item's text. That keeps a stale selection out of the
			' header, while the typed text still goes to @InvoiceDesc.
			If f.cboCarrier.SelectedItem Is Nothing Then
				CarrierID = ""
			Else
				If f.cboCarrier.SelectedItem.Text.Trim <> f.cboCarrier.Text.Trim Then
					CarrierID = ""
				Else
					CarrierID = f.cboCarrier.SelectedValue
				End If
			End If

			Dim FxRate As String = f.ReceivingFxRate
			Dim CurrencyCd As String = f.ReceivingCurrency

			' When the receiving currency is the system currency the rate is forced to 1. FxRate
			' is a String, so it becomes "1".
			If CurrencyCd = SYSCURRENCY Then
				FxRate = 1
			End If


			' Writes the worksheet header through q_eDock_SaveReceipt before the detail rows. The
			' receive date is sent as an MM/dd/yyyy string.
			Using cmd As New SqlClient.SqlCommand("q_eDock_SaveReceipt", cn, sqlTran)
				With cmd
					.CommandType = CommandType.StoredProcedure
					.Parameters.AddWithValue("@BuySellNo", f.ID)
					.Parameters.AddWithValue("@WarehouseStatus", f.cboStatus.Text)
					.Parameters.AddWithValue("@ShippingDt", Format(f.txtReceiveDt.Value, "MM/dd/yyyy"))
					.Parameters.AddWithValue("@CarrierID", CarrierID)
					.Parameters.AddWithValue("@EquipNo", f.txtEquipNo.Text)
					.Parameters.AddWithValue("@BOL", f.txtBOL.Text)
					.Parameters.AddWithValue("@TareWt", CnvStgNum(f.txtTare.Text))
					.Parameters.AddWithValue("@GrossWt", CnvStgNum(f.txtGross.Text))
					.Parameters.AddWithValue("@NetWt", CnvStgNum(f.txtNet.Text))
					.Parameters.AddWithValue("@Comments", f.txtComments.Text)
					' A parameter whose value is Nothing counts as not supplied, so an unset gross
					' or tare date is sent as DBNull to store a database null.
					.Parameters.AddWithValue("@GrossDt", IIf(IsNothing(f.GrossDtRcv), DBNull.Value, f.GrossDtRcv))
					'-V3.5.0187 - This date is null-able.
					.Parameters.AddWithValue("@TareDt", IIf(IsNothing(f.TareDtRcv), DBNull.Value, f.TareDtRcv))
					.Parameters.AddWithValue("@Invoice", IIf(bPrevInvoiced, 1, 0))
					.Parameters.AddWithValue("@InvoiceDesc", RTrim(f.cboCarrier.Text)) ' 1765

					.Parameters.AddWithValue("@UpdatePostDate", GUPDATEPOSTDATE)

					.ExecuteNonQuery()
				End With
			End Using
			'If the user selected any items to be deleted during the afterglow
			'phase, they have now been deleted from the grid.  -Delete from database:
			If RcvItemsToDelete.Length > 0 Then
				' Each nonzero entry is the DetailID of a row the user removed from the grid. Zero
				' entries are skipped. After each commit the array is reset to one zero element,
				' so a save with no removals deletes nothing.
				For deleteIndex As Integer = 0 To RcvItemsToDelete.Length - 1
					If Not RcvItemsToDelete(deleteIndex) = 0 Then
						Using cmd As New SqlClient.SqlCommand("DELETE FROM WksDetail WHERE DetailID = " & RcvItemsToDelete(deleteIndex), cn, sqlTran)
							cmd.ExecuteNonQuery()
						End Using
					End If
				Next deleteIndex
			End If

			fieldCount = 1
			Dim lItem As ListViewDataItem
			For Each lItem In f.lvwItems.Items
				Dim sys_OldDetailID As Long
				Dim sys_LotNo As String
				Dim sys_GradeID As String
				Dim sys_UOM As String
				Dim sys_Units As String
				Dim sys_Spec As String
				Dim sys_Location As String
				Dim sys_Bin As String
				Dim sys_Weight As Decimal
				Dim sys_WeightUOM As String
				Dim sys_Comment As String
				Dim sys_TareWt As Decimal
				Dim sys_GrossWt As Decimal
				Dim sys_InvClass As String
				Dim sys_CondCd As String
				Dim sys_Finish As String
				Dim sys_Color As String
				Dim sys_SheetGrain As String
				Dim sys_PPO As String
				Dim sys_PPOID As String
				Dim sys_Price As String
				Dim sys_PriceUOM As String
				Dim sys_RollNo As String
				Dim sys_ChkPrinted As String
				Dim sys_BasisWt As Decimal
				Dim sys_BasisWtUOM As String
				Dim sys_Caliper As Decimal
				Dim sys_Diameter As Decimal
				Dim sys_DiameterUOM As String
				Dim sys_RollWd As Decimal
				Dim sys_RollWdUOM As String
				Dim sys_CoreSize As Decimal
				Dim sys_CoreSizeUOM As String
				Dim sys_LinearLen As Decimal
				Dim sys_LengthUOM As String
				Dim sys_CntrNo As String
				Dim sys_DsgSONo As String
				Dim sys_DesignatedCpID As String
				Dim sys_SealNo As String
				Dim sys_InvDesc As String
				Dim sys_SheetSize As String
				Dim sys_SheetSizeUOM As String
				Dim iFxItemTotalPrc As Decimal
				Dim iBaseItemTotalPrc As Decimal
				' A grid item's Tag holds its detail row as tab-separated fields that GetField
				' reads by position. Field 1 is the DetailID (0 for a row not yet saved), field 2
				' the lot number, fields 9–10 the weight and its UOM, and fields 21–22 the price
				' and price UOM.
				Dim lItemTag As String = lItem.Tag

				sys_OldDetailID = CInt(GetField(lItemTag, 1, vbTab))
				sys_LotNo = GetField(lItemTag, 2, vbTab)
				sys_GradeID = GetField(lItemTag, 3, vbTab)
				sys_UOM = GetField(lItemTag, 4, vbTab)
				sys_Units = GetField(lItemTag, 5, vbTab)
				sys_Spec = GetField(lItemTag, 6, vbTab)
				sys_Location = GetField(lItemTag, 7, vbTab)
				sys_Bin = GetField(lItemTag, 8, vbTab)
				' Weight, tare and gross go through CDec, so an empty or non-numeric field throws.
				' The catch handler then rolls back the whole save.
				sys_Weight = CDec(GetField(lItemTag, 9, vbTab))
				sys_WeightUOM = GetField(lItemTag, 10, vbTab)
				sys_Comment = GetField(lItemTag, 11, vbTab)
				sys_TareWt = CDec(GetField(lItemTag, 12, vbTab))
				sys_GrossWt = CDec(GetField(lItemTag, 13, vbTab))
				sys_InvClass = GetField(lItemTag, 14, vbTab)
				sys_CondCd = GetField(lItemTag, 15, vbTab)
				sys_Finish = GetField(lItemTag, 16, vbTab)
				sys_Color = GetField(lItemTag, 17, vbTab)
				sys_SheetGrain = GetField(lItemTag, 18, vbTab)
				sys_PPO = GetField(lItemTag, 19, vbTab)
				sys_PPOID = GetField(lItemTag, 20, vbTab)
				sys_Price = GetField(lItemTag, 21, vbTab)
				sys_PriceUOM = GetField(lItemTag, 22, vbTab)
				sys_RollNo = GetField(lItemTag, 23, vbTab)
				sys_ChkPrinted = CnvNum(GetField(lItemTag, 24, vbTab))
				sys_BasisWt = CnvNum(GetField(lItemTag, 25, vbTab))
				sys_BasisWtUOM = GetField(lItemTag, 26, vbTab)
				sys_Caliper = CnvNum(GetField(lItemTag, 27, vbTab))
				sys_Diameter = CnvNum(GetField(lItemTag, 28, vbTab))
				sys_DiameterUOM = GetField(lItemTag, 29, vbTab)
				sys_RollWd = CnvNum(GetField(lItemTag, 30, vbTab))
				sys_RollWdUOM = GetField(lItemTag, 31, vbTab)
				sys_CoreSize = CnvNum(GetField(lItemTag, 32, vbTab))
				sys_CoreSizeUOM = GetField(lItemTag, 33, vbTab)
				sys_LinearLen = CnvNum(GetField(lItemTag, 34, vbTab))
				sys_LengthUOM = GetField(lItemTag, 35, vbTab)
				' The container, designated sales order, designated counterparty and seal fields
				' sit at positions 37–40. The inventory description is read from field 36 and
				' falls back to field 41 when field 36 is empty.
				sys_CntrNo = GetField(lItemTag, 37, vbTab)
				sys_DsgSONo = GetField(lItemTag, 38, vbTab)
				sys_DesignatedCpID = GetField(lItemTag, 39, vbTab)
				sys_SealNo = GetField(lItemTag, 40, vbTab)
				sys_InvDesc = GetField(lItemTag, 36, vbTab)
				If String.IsNullOrEmpty(sys_InvDesc) Then
					sys_InvDesc = GetField(lItemTag, 41, vbTab)
				End If

				sys_SheetSize = GetField(lItemTag, 42, vbTab)
				sys_SheetSizeUOM = GetField(lItemTag, 43, vbTab)
				' The thrown exception reaches the generic handler, which rolls back everything
				' written so far in this save.
				If sys_Weight < 0 Then
					'-V3.5.1255 This isn't next to impossible.  We can't save a load
					'-with negative weights.
					Throw New Exception("Critical Error: item '" & sys_LotNo & "' has a negative weight." & vbCrLf &
							"Please contact valneFen.")
				End If

				' A blank lot number is filled from GetNewLotNo and written into tag field 2 and
				' the item text. lItemTag is then re-read so the later DetailID update builds on a
				' tag that already holds the lot number; without that step it would overwrite the
				' new lot with the old blank one. If the save later rolls back, the lot number
				' stays in the tag and only the DetailID is reset.
				If Trim(sys_LotNo) = "" Then
					sys_LotNo = GetNewLotNo()
					If sys_LotNo.Trim = "" Then
						Throw New Exception("Error retrieving Lot No during receiving save.")
					End If
					lItem.Tag = ReplaceField(lItemTag, 2, sys_LotNo, vbTab)
					lItemTag = lItem.Tag
					lItem.Text = sys_LotNo
				End If

				fieldCount += 1

				' The same line total is worked out twice: once in the receiving currency with
				' FxRate, and once in the system currency with a rate of 0. The first goes to
				' @SAmount and @PAmount, and the second to @SFxAmount and @PFxAmount.
				iFxItemTotalPrc = CnvStgNum(CalcPrice(sys_Weight, sys_WeightUOM, sys_Price, sys_PriceUOM, CurrencyCd, 0, "", 0, "", #1/1/1990#, False, 0, "", FxRate, 0, "", 0, 0, 0, 0))
				iBaseItemTotalPrc = CnvStgNum(CalcPrice(sys_Weight, sys_WeightUOM, sys_Price, sys_PriceUOM, SYSCURRENCY, 0, "", 0, "", #1/1/1990#, False, 0, "", 0, 0, "", 0, 0, 0, 0))

				' q_SaveWksDetail receives the same price, weight and amount on both its S and P
				' parameters. A row whose old DetailID is 0 returns its new ID in the output
				' parameter @DetailID.
				Using cmd As New SqlClient.SqlCommand("q_SaveWksDetail", cn, sqlTran)
					With cmd
						.CommandType = CommandType.StoredProcedure
						.Parameters.AddWithValue("@OldDetailID", sys_OldDetailID)
						.Parameters.AddWithValue("@BuySellNo", Trim(f.ID))
						.Parameters.AddWithValue("@GradeID", sys_GradeID)
						.Parameters.AddWithValue("@InvDesc", sys_InvDesc)
						.Parameters.AddWithValue("@SWeight", sys_Weight)
						.Parameters.AddWithValue("@SWeightUOM", sys_WeightUOM)
						.Parameters.AddWithValue("@SPrice", sys_Price)
						.Parameters.AddWithValue("@SPriceUOM", sys_PriceUOM)
						.Parameters.AddWithValue("@SAmount", iFxItemTotalPrc)
						.Parameters.AddWithValue("@PPrice", sys_Price)
						.Parameters.AddWithValue("@PUOM", sys_PriceUOM)
						.Parameters.AddWithValue("@PAmount", iFxItemTotalPrc)
						.Parameters.AddWithValue("@PWeight", sys_Weight)
						.Parameters.AddWithValue("@PWeightUOM", sys_WeightUOM)
						.Parameters.AddWithValue("@RejectedBS", "")
						.Parameters.AddWithValue("@Spec", sys_Spec)
						.Parameters.AddWithValue("@SCurrencyCd", CurrencyCd)
						.Parameters.AddWithValue("@SFxAmount", iBaseItemTotalPrc)
						.Parameters.AddWithValue("@PCurrencyCd", CurrencyCd)
						.Parameters.AddWithValue("@PFxAmount", iBaseItemTotalPrc)
						.Parameters.AddWithValue("@BasisWt", sys_BasisWt)
						.Parameters.AddWithValue("@BasisWtUOM", sys_BasisWtUOM)
						.Parameters.AddWithValue("@Color", sys_Color)
						.Parameters.AddWithValue("@Acid_Alk", "")
						.Parameters.AddWithValue("@InvClass", sys_InvClass)
						.Parameters.AddWithValue("@Diameter", sys_Diameter)
						.Parameters.AddWithValue("@DiameterUOM", sys_DiameterUOM)
						.Parameters.AddWithValue("@RollWd", sys_RollWd)
						.Parameters.AddWithValue("@RollWdUOM", sys_RollWdUOM)
						.Parameters.AddWithValue("@CoreSize", sys_CoreSize)
						.Parameters.AddWithValue("@CoreSizeUOM", sys_CoreSizeUOM)
						.Parameters.AddWithValue("@Caliper", sys_Caliper)
						.Parameters.AddWithValue("@SheetSize", sys_SheetSize)
						.Parameters.AddWithValue("@SheetSizeUOM", sys_SheetSizeUOM)
						.Parameters.AddWithValue("@SheetGrain", sys_SheetGrain)
						.Parameters.AddWithValue("@SealNo", sys_SealNo)
						.Parameters.AddWithValue("@IsMSF", "N")
						.Parameters.AddWithValue("@IsPMSF", "N")
						.Parameters.AddWithValue("@Mill", "")
						.Parameters.AddWithValue("@Brand", "")
						.Parameters.AddWithValue("@Finish", sys_Finish)
						.Parameters.AddWithValue("@JobLot", False)  '1841 Add joblot
						.Parameters.AddWithValue("@MWeight", 0)   '1841 Add Mweight
						.Parameters.AddWithValue("@WarehouseLocation", sys_Location)
						.Parameters.AddWithValue("@WarehouseBin", sys_Bin)
						.Parameters.AddWithValue("@DesignatedCpID", sys_DesignatedCpID)
						.Parameters.AddWithValue("@DsgSONo", sys_DsgSONo)
						.Parameters.AddWithValue("@LinearLen", sys_LinearLen)
						.Parameters.AddWithValue("@NoSheets", 0)
						.Parameters.AddWithValue("@SPo", "")
						.Parameters.AddWithValue("@PPo", sys_PPO)
						.Parameters.AddWithValue("@SaveSMSFPrc", 0)
						.Parameters.AddWithValue("@SavePMSFPrc", 0)
						.Parameters.AddWithValue("@LotNo", sys_LotNo)
						.Parameters.AddWithValue("@UnitType", sys_UOM)
						' CInt rounds halves to the nearest even number, so a units value of 2.5
						' is sent as 2 and 3.5 as 4.
						.Parameters.AddWithValue("@Units", CInt(CnvStgNum(sys_Units)))
						.Parameters.AddWithValue("@RelNo", "")
						.Parameters.AddWithValue("@RollNo", sys_RollNo)
						.Parameters.AddWithValue("@CntrNo", sys_CntrNo)
						.Parameters.AddWithValue("@Condition", sys_CondCd)
						.Parameters.AddWithValue("@SheetSizeWd", "")
						.Parameters.AddWithValue("@SpeciesID", "")
						.Parameters.AddWithValue("@Comment", sys_Comment)
						.Parameters.AddWithValue("@LengthUOM", sys_LengthUOM)
						.Parameters.AddWithValue("@WoodThickness", "")
						.Parameters.AddWithValue("@WoodWidth", "")
						.Parameters.AddWithValue("@WoodSzUOM", "")
						.Parameters.AddWithValue("@WoodLength", "")
						.Parameters.AddWithValue("@WoodLengthUOM", "")
						.Parameters.AddWithValue("@WoodGrade", "")
						.Parameters.AddWithValue("@WoodGrain", "")
						.Parameters.AddWithValue("@PPOID", sys_PPOID)
						.Parameters.AddWithValue("@TareWt", sys_TareWt)
						.Parameters.AddWithValue("@GrossWt", sys_GrossWt)
						.Parameters.AddWithValue("@ChkPrinted", sys_ChkPrinted)
						SqlPrm = New SqlClient.SqlParameter
						SqlPrm.ParameterName = "@DetailID"
						SqlPrm.Direction = ParameterDirection.Output
						SqlPrm.SqlDbType = SqlDbType.Int
						.Parameters.Add(SqlPrm)
						.ExecuteNonQuery()
						'-Replace the part of the tag where the DetailID number goes.
						If sys_OldDetailID = 0 Then
							sys_OldDetailID = CnvNum(SqlPrm.Value)
							lItem.Tag = ReplaceField(lItemTag, 1, CStr(sys_OldDetailID), vbTab)
							newDetailItems.Add(lItem)
						End If
					End With
				End Using
			Next lItem

			' Reference PO, equipment and BOL fields are copied straight onto the BuySell header
			' inside the same transaction.
			Using cmd As New SqlClient.SqlCommand("UPDATE BuySell SET RefPONo = @RefPONo, RefEquipNo = @RefEquipNo, BLNo = @BLNo WHERE BuySellNo = @BuySellNo", cn, sqlTran)
				cmd.Parameters.AddWithValue("@RefPONo", f.txtOrderNo.Text)
				cmd.Parameters.AddWithValue("@RefEquipNo", f.txtEquipNo.Text)
				cmd.Parameters.AddWithValue("@BLNo", f.txtBOL.Text)
				cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
				cmd.ExecuteNonQuery()
			End Using

			' These two procedures run after every detail row is written in this transaction, so
			' they see the rows this save produced.
			Using cmd As New SqlClient.SqlCommand("EXEC q_eDock_ContainerMgt_UpdateExpenses @BuySellNo", cn, sqlTran)
				cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
				cmd.ExecuteNonQuery()
			End Using
			Using cmd As New SqlClient.SqlCommand("EXEC q_UpdateBuySellBuckets @BuySellNo", cn, sqlTran)
				cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
				cmd.ExecuteNonQuery()
			End Using

			fieldCount = 1
			'**************************** Post Update processing *************************************
			If bPrevInvoiced Then
				' Earlier lot expense allocations for this worksheet are removed first, so the
				' allocations inserted below replace them rather than add to them.
				Using cmd As New SqlClient.SqlCommand("DELETE FROM BuySell_LotExpAlloc WHERE BuySellNo = @BuySellNo", cn, sqlTran)
					cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
					cmd.ExecuteNonQuery()
				End Using
				Dim VendorID As String
				Dim COID As String
				Dim FreightChrgBS As Double
				Dim DSOID As String
				' Reads the vendor, company, total freight (PFreightChg) and ReferrerNo2 that
				' inventory rows need. If no row comes back they keep their defaults of Nothing
				' and 0.
				Using cmd As New SqlClient.SqlCommand("EXEC q_eDock_GetWks @BuySellNo", cn, sqlTran)
					Dim s As SqlClient.SqlDataReader

					cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
					s = cmd.ExecuteReader
					If s.Read Then
						VendorID = s("VendorID")
						COID = s("COID")
						FreightChrgBS = CnvNum(s("PFreightChg"))
						DSOID = Trim(CnvText(s("ReferrerNo2")))
					End If
					s.Close()
				End Using
				' This is the weight denominator for the freight share. It is stored as a
				' Double.
				Dim totWt As Double = CnvStgNum(f.lblWeight.Text)
				Dim ItemPct As Double
				Dim FreightChrg As Double
				Dim CumFreightChrg As Double = 0
				Dim CumExpenseAllocAmt As Double = 0
				Dim ExpenseAllocAmt As Double

				' The second pass reads the tags again, which now hold the lot numbers and
				' DetailIDs set by the first pass. Tag field 4 is passed to inventory as @iType,
				' and field 24 is not read.
				For Each lItem In f.lvwItems.Items
					Dim sys_OldDetailID As Long
					Dim sys_LotNo As String
					Dim sys_Grade As String
					Dim sys_LotType As String
					Dim sys_Units As String
					Dim sys_Spec As String
					Dim sys_Location As String
					Dim sys_Bin As String
					Dim sys_Weight As Decimal
					Dim sys_WeightUOM As String
					Dim sys_Comment As String
					Dim sys_TareWt As Decimal
					Dim sys_GrossWt As Decimal
					Dim sys_InvClass As String
					Dim sys_CondCd As String
					Dim sys_Finish As String
					Dim sys_Color As String
					Dim sys_SheetGrain As String
					Dim sys_PPO As String
					Dim sys_PPOID As String
					Dim sys_Price As String
					Dim sys_PriceUOM As String
					Dim sys_RollNo As String
					Dim sys_BasisWt As Decimal
					Dim sys_BasisWtUOM As String
					Dim sys_Caliper As Decimal
					Dim sys_Diameter As Decimal
					Dim sys_DiameterUOM As String
					Dim sys_RollWd As Decimal
					Dim sys_RollWdUOM As String
					Dim sys_CoreSize As Decimal
					Dim sys_CoreSizeUOM As String
					Dim sys_LinearLen As Decimal
					Dim sys_LengthUOM As String
					Dim iFxItemTotalPrc As Decimal

					Dim lItemTag As String = lItem.Tag

					sys_OldDetailID = CInt(GetField(lItemTag, 1, vbTab))
					sys_LotNo = GetField(lItemTag, 2, vbTab)
					sys_Grade = GetField(lItemTag, 3, vbTab)
					sys_LotType = GetField(lItemTag, 4, vbTab)
					sys_Units = GetField(lItemTag, 5, vbTab)
					sys_Spec = GetField(lItemTag, 6, vbTab)
					sys_Location = GetField(lItemTag, 7, vbTab)
					sys_Bin = GetField(lItemTag, 8, vbTab)
					sys_Weight = CDec(GetField(lItemTag, 9, vbTab))
					sys_WeightUOM = GetField(lItemTag, 10, vbTab)
					sys_Comment = GetField(lItemTag, 11, vbTab)
					sys_TareWt = CDec(GetField(lItemTag, 12, vbTab))
					sys_GrossWt = CDec(GetField(lItemTag, 13, vbTab))
					sys_InvClass = GetField(lItemTag, 14, vbTab)
					sys_CondCd = GetField(lItemTag, 15, vbTab)
					sys_Finish = GetField(lItemTag, 16, vbTab)
					sys_Color = GetField(lItemTag, 17, vbTab)
					sys_SheetGrain = GetField(lItemTag, 18, vbTab)
					sys_PPO = GetField(lItemTag, 19, vbTab)
					sys_PPOID = GetField(lItemTag, 20, vbTab)
					sys_Price = GetField(lItemTag, 21, vbTab)
					sys_PriceUOM = GetField(lItemTag, 22, vbTab)
					sys_RollNo = GetField(lItemTag, 23, vbTab)
					sys_BasisWt = CnvNum(GetField(lItemTag, 25, vbTab))
					sys_BasisWtUOM = GetField(lItemTag, 26, vbTab)
					sys_Caliper = CnvNum(GetField(lItemTag, 27, vbTab))
					sys_Diameter = CnvNum(GetField(lItemTag, 28, vbTab))
					sys_DiameterUOM = GetField(lItemTag, 29, vbTab)
					sys_RollWd = CnvNum(GetField(lItemTag, 30, vbTab))
					sys_RollWdUOM = GetField(lItemTag, 31, vbTab)
					sys_CoreSize = CnvNum(GetField(lItemTag, 32, vbTab))
					sys_CoreSizeUOM = GetField(lItemTag, 33, vbTab)
					sys_LinearLen = CnvNum(GetField(lItemTag, 34, vbTab))
					sys_LengthUOM = GetField(lItemTag, 35, vbTab)
					' Zero-weight items get no inventory row, no freight share and no expense
					' allocation.
					If sys_Weight = 0 Then
						'-This is a zero weight.  Don't worry about it.
					Else
						If Trim(sys_LotNo) = "" Then
							sys_LotNo = GetNewLotNo()
							If sys_LotNo.Trim = "" Then
								Throw New Exception("Error retrieving Lot No during receiving save.")
							End If
							lItem.Tag = ReplaceField(lItemTag, 2, sys_LotNo, vbTab)
							lItem.Text = sys_LotNo
						End If


						fieldCount += 1
						iFxItemTotalPrc = CnvStgNum(CalcPrice(sys_Weight, sys_WeightUOM, sys_Price, sys_PriceUOM, CurrencyCd, 0, "", 0, "", #1/1/1990#, False, 0, "", FxRate, 0, "", 0, 0, 0, 0))
						FreightChrg = 0
						' Freight is split by weight share and rounded to cents, and the last grid
						' item takes the rounding remainder so the shares add up to FreightChrgBS.
						' With 100.00 freight over three equal weights, items one and two get
						' 33.33 each and CumFreightChrg reaches 99.99 on item three. Item three
						' then gets 33.33 + 0.01 = 34.34 − 1 = 33.34.
						If Not sys_Weight = 0 And Not totWt = 0 Then
							ItemPct = sys_Weight / totWt	' Pct of wt
							FreightChrg = Math.Round(FreightChrgBS * ItemPct, 2)
							CumFreightChrg = Math.Round(CumFreightChrg + FreightChrg, 2)
							If lItem Is f.lvwItems.Items.Last Then
								FreightChrg = Math.Round(FreightChrg + Math.Round(FreightChrgBS - CumFreightChrg, 2), 2)
							End If
						End If
						Dim iValue As Double = iFxItemTotalPrc + FreightChrg
						' The inventory unit cost is the item value plus its freight share,
						' divided by the weight that CnvToUom gives for the weight UOM and the
						' price UOM, rounded to 10 places.
						Dim iPrice As Double = Math.Round(iValue / CnvToUom(sys_Weight, sys_WeightUOM, sys_PriceUOM), 10)

						' 1847 Check for changes here
						If Check_InventorySold(f.ID, sys_LotNo) Then
							sqlTran.Rollback()
							ClearNewDetailIDs(newDetailItems)
							cn.Close()
							MsgBox("Item No. '" & sys_LotNo & "' has been modified in valneFen. Unable to save changes.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
							Exit Sub
						End If

						' Writes the lot's inventory row through q_SaveInventory, carrying the
						' freight-loaded unit price, the freight share, the total value and the
						' currency and rate used above.
						Using cmd As New SqlClient.SqlCommand("q_SaveInventory", cn, sqlTran)
							' Save or update tblInventory
							With cmd
								.CommandType = CommandType.StoredProcedure
								.Parameters.AddWithValue("@OGrade", sys_Grade)
								.Parameters.AddWithValue("@iLotNo", sys_LotNo)
								.Parameters.AddWithValue("@iType", sys_LotType)
								.Parameters.AddWithValue("@iVendorID", VendorID)
								.Parameters.AddWithValue("@iGradeID", sys_Grade)
								.Parameters.AddWithValue("@iWeight", sys_Weight)
								.Parameters.AddWithValue("@iWUOM", sys_WeightUOM)
								.Parameters.AddWithValue("@iPrice", iPrice)
								.Parameters.AddWithValue("@iPUOM", sys_PriceUOM)
								.Parameters.AddWithValue("@iBuySellNo", f.ID)
								.Parameters.AddWithValue("@iRcvDt", Format(f.txtReceiveDt.Value, "MM/dd/yyyy"))
								.Parameters.AddWithValue("@iFreightCost", FreightChrg)
								.Parameters.AddWithValue("@WarehouseCpID", GetWarehouseCPID(GWAREHOUSENM))
								.Parameters.AddWithValue("@iUnits", sys_Units)
								.Parameters.AddWithValue("@RollNo", sys_RollNo)
								.Parameters.AddWithValue("@COID", COID)
								.Parameters.AddWithValue("@BW", sys_BasisWt)
								.Parameters.AddWithValue("@BWUOM", sys_BasisWtUOM)
								.Parameters.AddWithValue("@Color", sys_Color)
								.Parameters.AddWithValue("@Acid_Alk", "")
								.Parameters.AddWithValue("@InvClass", sys_InvClass)
								.Parameters.AddWithValue("@Dia", sys_Diameter)
								.Parameters.AddWithValue("@DiaUOM", sys_DiameterUOM)
								.Parameters.AddWithValue("@RollWd", sys_RollWd)
								.Parameters.AddWithValue("@RollWdUOM", sys_RollWdUOM)
								.Parameters.AddWithValue("@CoreSize", sys_CoreSize)
								.Parameters.AddWithValue("@CoreSizeUOM", sys_CoreSizeUOM)
								.Parameters.AddWithValue("@Caliper", sys_Caliper)
								.Parameters.AddWithValue("@SheetSizeLen", "")
								.Parameters.AddWithValue("@SheetSizeUOM", "")
								.Parameters.AddWithValue("@SheetGrain", sys_SheetGrain)
								.Parameters.AddWithValue("@Mill", "")
								.Parameters.AddWithValue("@Brand", "")
								.Parameters.AddWithValue("@Finish", sys_Finish)
								.Parameters.AddWithValue("@JobLot", 0)
								.Parameters.AddWithValue("@MWeight", 0)
								.Parameters.AddWithValue("@WarehouseLoc", sys_Location)
								.Parameters.AddWithValue("@Bin", sys_Bin)
								.Parameters.AddWithValue("@DsgCpID", "")
								.Parameters.AddWithValue("@LinearLen", sys_LinearLen)
								.Parameters.AddWithValue("@NoOfSheets", 0)
								.Parameters.AddWithValue("@Manifest", "")
								.Parameters.AddWithValue("@RefID", DSOID)
								.Parameters.AddWithValue("@ConvertingJobNo", 0)
								.Parameters.AddWithValue("@Condition", sys_CondCd)
								.Parameters.AddWithValue("@SheetSizeWd", "")
								.Parameters.AddWithValue("@SpeciesID", "")
								.Parameters.AddWithValue("@Comment", "")
								.Parameters.AddWithValue("@LengthUOM", sys_LengthUOM)
								.Parameters.AddWithValue("@WoodThickness", "")
								.Parameters.AddWithValue("@WoodWidth", "")
								.Parameters.AddWithValue("@WoodSzUOM", "")
								.Parameters.AddWithValue("@WoodLength", "")
								.Parameters.AddWithValue("@WoodLengthUOM", "")
								.Parameters.AddWithValue("@OrigPriceUOM", "")
								.Parameters.AddWithValue("@WoodGrade", "")
								.Parameters.AddWithValue("@WoodGrain", "")
								.Parameters.AddWithValue("@GrossMT", 0)
								.Parameters.AddWithValue("@AirDryPct", 0)
								.Parameters.AddWithValue("@MoisturePct", 0)
								.Parameters.AddWithValue("@BookingRef", "")
								.Parameters.AddWithValue("@Hold", 0)
								.Parameters.AddWithValue("@ReserveDate", DBNull.Value)
								.Parameters.AddWithValue("@ReserveUserID", "")
								.Parameters.AddWithValue("@CurrencyCd", CurrencyCd)
								.Parameters.AddWithValue("@Fxrate", FxRate)
								.Parameters.AddWithValue("@InvValue", iValue)
								.Parameters.AddWithValue("@ReservePONumber", "") ' 2062
								.Parameters.AddWithValue("@TareWt", sys_TareWt)
								.Parameters.AddWithValue("@GrossWt", sys_GrossWt)
								.Parameters.AddWithValue("@PONumber", f.txtOrderNo.Text)
								.ExecuteNonQuery()
							End With
						End Using

						Dim expenseCnt As Integer = 0
						Dim ds As DataTable
						' The expense rows are copied into a DataTable and the reader is closed
						' before any allocation insert runs. Without multiple active result sets,
						' a connection cannot run another command while a reader is still open on
						' it.
						Using cmd As New SqlClient.SqlCommand("EXEC q_GetWksExpenses @BuySellNo", cn, sqlTran)
							Dim s As SqlClient.SqlDataReader

							cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
							s = cmd.ExecuteReader
							ds = New DataTable
							ds.Columns.Add("Cost", GetType(Double))
							ds.Columns.Add("VendorID", GetType(String))
							ds.Columns.Add("ExpCount", GetType(Integer))
							ds.Columns.Add("GLAcct", GetType(String))
							While s.Read
								ds.Rows.Add({CnvNum(s("Cost")), CnvText(s("VendorID")), CnvNum(s("ExpCount")), CnvText(s("GLAcct"))})
							End While
							s.Close()
							s = Nothing
						End Using
						For Each r As DataRow In ds.Rows
							Dim Cost As Double = CnvNum(r("Cost"))
							Dim ExpVendorID As String = CnvText(r("VendorID"))
							Dim ExpCount As Integer = CnvNum(r("ExpCount"))

							expenseCnt += 1
							' Each nonzero expense cost is multiplied by the item's weight share
							' and rounded to cents. expenseCnt counts every row, zero-cost ones
							' included, and restarts for each item. On the last grid item, once
							' expenseCnt equals the row's ExpCount, the amount becomes
							' FreightChrgBS minus all allocations made so far across lots.
							If Cost <> 0 And Not sys_Weight = 0 Then
								Dim GlAcct As String = CnvText(r("GLAcct"))
								If lItem Is f.lvwItems.Items.Last And expenseCnt = ExpCount Then
									ExpenseAllocAmt = Math.Round(FreightChrgBS - CumExpenseAllocAmt, 2)
								Else
									ExpenseAllocAmt = Math.Round(Cost * ItemPct, 2)
								End If
								CumExpenseAllocAmt += ExpenseAllocAmt
								Dim cmd2 As New SqlClient.SqlCommand("EXEC q_InsertWksLotExpAlloc @BuySellNo, @LotNo, @GLAcct, @Amount, @VendorID", cn, sqlTran)
								cmd2.Parameters.AddWithValue("@BuySellNo", f.ID)
								cmd2.Parameters.AddWithValue("@LotNo", sys_LotNo)
								cmd2.Parameters.AddWithValue("@GLAcct", GlAcct)
								cmd2.Parameters.AddWithValue("@Amount", ExpenseAllocAmt)
								cmd2.Parameters.AddWithValue("@VendorID", ExpVendorID)
								cmd2.ExecuteNonQuery()
							End If
						Next r
						ds = Nothing

					End If
				Next lItem
			End If

			' 1691 Log Post
			Using cmd As New SqlClient.SqlCommand("EXEC LogEvent @UserID, @NtUserName, 'BUYSELL', @BuySellNo, 'UPDATE', 'Updated by eDock.'," &
										IIf(bPrevInvoiced = True, "'INVOICE'", "'WORK'") & ",0", cn, sqlTran)
				' The event type INVOICE or WORK is written into the SQL text itself. Prefixing
				' with "" turns a Nothing user name into an empty string.
				cmd.Parameters.AddWithValue("@UserID", "" & GUSERID)
				cmd.Parameters.AddWithValue("@NtUserName", "" & NTUSERNAME)
				cmd.Parameters.AddWithValue("@BuySellNo", f.ID)
				cmd.ExecuteNonQuery()
			End Using

			' Set after updates in case of errors and to check for prev invoiced
			If bPrevInvoiced = True Then f.PrevInvoiced = True

			' Commit Transaction
			sqlTran.Commit()
			' Cleared right after Commit, so later failures no longer trigger a rollback. The
			' delete queue is then reset to a single zero element, which the delete loop skips.
			sqlTranActive = False
			'-Empty the RcvItemsToDelete array.
			ReDim RcvItemsToDelete(0)
			cn.Close()

			' Print scaleticket if necessary
			' print scaleticket if necessary
			If GISREPOLY Then PrintScaleTicket(f.ID, "Receiving", False, True)

			'**************************** Post Update processing ************************************
			Using CheckEditStamp As New SqlClient.SqlCommand

				' The stamp is read again after commit so the next save compares against the stamp
				' this save produced. Without it, the user's own save would look like another
				' user's change.
				With CheckEditStamp
					.Connection = cn
					'-Use stored procedure.
					.CommandText = "q_GetTimeStamp"
					.CommandType = CommandType.StoredProcedure
					.CommandTimeout = 0
					.Parameters.AddWithValue("@Buysellno", f.ID)
					SqlPrm = New SqlClient.SqlParameter("@EditStamp", 0)
					SqlPrm.Direction = ParameterDirection.Output
					SqlPrm.SqlDbType = SqlDbType.Int
					.Parameters.Add(SqlPrm)


					cn.Open()

					.ExecuteNonQuery()
				End With
				f.TimeStampReceive = CnvNum(SqlPrm.Value)
				cn.Close()
			End Using

			' Reached only when every check, write and the commit succeeded. This marks the
			' receipt as saved and updates the Save button through FormatSave.
			f.SavedReceive = True
			FormatSave(f.cmdSave, True)
			'Set the cursor to default
			Cursor.Current = Cursors.Default

		Catch ex As SqlClient.SqlException
			Cursor.Current = Cursors.Default
			' Rolls back only a transaction that was started and not yet committed, and resets new
			' DetailIDs to match. Both handlers do the same thing; SqlException is caught first
			' only because it is the more specific type.
			If sqlTranActive Then
				sqlTran.Rollback()
				ClearNewDetailIDs(newDetailItems)
			End If
			General.ErrorHandler("Receiving", "Save", ex.Message, 1, ex)

		Catch ex As Exception
			Cursor.Current = Cursors.Default
			If sqlTranActive Then
				sqlTran.Rollback()
				ClearNewDetailIDs(newDetailItems)
			End If
			General.ErrorHandler("Receiving", "Save", ex.Message, 1, ex)
		End Try
	End Sub

	''' <summary>
	''' Sets tag field 1 back to "0" for each item whose DetailID came from a rolled-back insert, so
	''' the next save inserts those rows again. The list is then emptied, so a second call changes
	''' nothing. Lot numbers assigned in the same save are left in the tags.
	''' </summary>
	Private Sub ClearNewDetailIDs(ByVal items As List(Of ListViewDataItem))
		For Each item As ListViewDataItem In items
			item.Tag = ReplaceField(CStr(item.Tag), 1, "0", vbTab)
		Next item
		items.Clear()
	End Sub

End Module
