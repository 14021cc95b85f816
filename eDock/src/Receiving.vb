' Loads one receipt, keyed by its buy/sell number, into the main form through a stored procedure
' that returns two result sets. The first set is a single header row that fills the header
' controls and form state such as SupplierID, PrevInvoiced, the receive timestamp and the
' receiving currency. The second set holds one row per line item; each becomes a list view item
' with display columns plus a tab-delimited Tag carrying the full field set. The module-level
' connection cn is opened and closed here, and form layout stays suspended until loading finishes
' or fails.
Partial Module Receiving
    Dim m_PanStartPoint As New Point

    Public Sub Properties(ByVal f As frmMain, ByVal BuySellNo As String)
        Try
            Dim cmd As SqlClient.SqlCommand
            Dim rdr As SqlClient.SqlDataReader
            Dim sql As String
            Dim StatusCode As String
            Dim ReceiveDt As Date
            Dim SupplierID As String
            Dim SupplierNm As String
            Dim CarrierCode As String
            Dim EquipmentNo As String
            Dim BOL As String
            Dim InvoiceStatus As String
            Dim cRcvNo As Long
            Dim cSupplierNm As String
            Dim cSupplierRef As String
            Dim cProdDesc As String
            Dim cBinNo As String
            Dim cReclaim As String
            Dim cQty As Integer
            Dim cPackType As String
            Dim cBuyer As String
            Dim cProdCd As String
            Dim cWt As Decimal
            Dim cWtUom As String
            Dim cPONo As String
            Dim cTare As Decimal
            Dim cGross As Decimal
            Dim cNet As Decimal
            Dim cComm As String
            Dim cDoc As String
            Dim cLink As String
            Dim cDim As String
            Dim cDimUom As String
            Dim cStorageLoc As String
            Dim cPalletQty As Integer
            Dim cAmount As Decimal
            Dim cCurrency As String
            Dim cCustomerLotNo As String
            Dim cRollBased As Integer
            Dim cFxRate As Decimal
            Dim cAuth As String
            Dim cSampleWt As Decimal
            Dim cAddInfo As Decimal
            Dim cAddInfoUom As String
            Dim cAddInfo2 As Decimal
            Dim cSampleWtUom As String
            Dim cAddInfo3 As Decimal
            Dim cAddInfo3Uom As String
            Dim cAddInfo4 As Decimal
            Dim cMisc As String
            Dim cTrackNo As String
            Dim cSubLotNo As String
            Dim cBoxNo As String
            Dim cPalletNo As String
            Dim cLength As String
            Dim cDesc2 As String
            Dim cSheetSize As String
            Dim cSheetSizeUOM As String

            Dim i As Integer
            Dim li As Telerik.WinControls.UI.ListViewDataItem
            Dim items() As Telerik.WinControls.UI.ListViewDataItem
            Dim itmTag As String

            f.cmdBreak.Visible = True
            f.SuspendLayout()
            ' ID is blanked before loading and set to BuySellNo only after both result sets are
            ' read, so after an exception it stays "".
            f.ID = ""
            f.PrevInvoiced = False
            ' Clears the pending line deletions kept from any previously loaded receipt.
            ReDim RcvItemsToDelete(0)

            sql = "q_eDock_GetReceipt @BuySellNo"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@BuySellNo", BuySellNo)
            cn.Open()
            rdr = cmd.ExecuteReader
            ' With no header row the header controls keep their previous values, but the item list
            ' below is still cleared and reloaded.
            If rdr.Read Then

                StatusCode = rdr(0).ToString.Trim
                If String.IsNullOrEmpty(StatusCode) Then
                    StatusCode = "OPEN"
                End If

                ReceiveDt = rdr(1)
                If StatusCode = "OPEN" Then ReceiveDt = Now.Date

                SupplierID = rdr(2).ToString.Trim
                f.SupplierID = SupplierID

                SupplierNm = rdr(3).ToString.Trim
                CarrierCode = rdr(4).ToString.Trim
                EquipmentNo = rdr(5).ToString.Trim
                BOL = rdr(6).ToString.Trim
                InvoiceStatus = rdr(7).ToString.Trim
                If InvoiceStatus = "I" Then f.PrevInvoiced = True

                f.TimeStampReceive = CLng(CnvStgNum(CStr(rdr(8))))

                cTare = CnvStgNum(rdr(9).ToString)
                cGross = CnvStgNum(rdr(10).ToString)
                cNet = CnvStgNum(rdr(11).ToString)

                Dim cOrderNo As String = rdr(12).ToString.Trim
                Dim Comments As String = rdr(13).ToString.Trim
                Dim Buyer As String = rdr(14).ToString.Trim
                Dim SellingLinkNo As String = rdr(15).ToString.Trim
                Dim cRefNo As String = rdr(16).ToString.Trim

                ' Database nulls become Nothing, so the form receives empty nullable dates rather
                ' than DBNull.
                Dim GrossDtRcv As Nullable(Of Date) = IIf(IsDBNull(rdr(17)), Nothing, rdr(17))
                Dim TareDtRcv As Nullable(Of Date) = IIf(IsDBNull(rdr(18)), Nothing, rdr(18))

                'get reference no
                Dim RefNo As String = rdr(19).ToString.Trim
                ' When the line reference is blank, the header reference number is used in its
                ' place.
                If Trim(cRefNo) = "" Then
                    cRefNo = RefNo
                    RefNo = ""
                End If

                Dim DisplayRefNo As String = rdr(20).ToString.Trim
                Dim CarrierNm As String = rdr(21).ToString.Trim

                With f
                    .cboStatus.SelectedIndex = CInt(Find_ComboItem(.cboStatus, StatusCode))
                    .txtReceiveDt.Value = ReceiveDt
                    .txtSupplier.Text = SupplierNm

                    If Trim(CarrierCode) <> "" Then
                        .cboCarrier.SelectedIndex = Find_ComboValueField(.cboCarrier, CarrierCode, 1) 'bug fix same carrier code diff names
                    Else
                        .cboCarrier.SelectedIndex = -1
                    End If
                    ' Clears leftover combo text whenever no carrier item is selected, including
                    ' when no carrier code matched.
                    If .cboCarrier.SelectedIndex = -1 Then
                        .cboCarrier.Text = ""
                    End If

                    .txtEquipNo.Text = EquipmentNo
                    .txtBOL.Text = BOL
                    .txtTare.Text = cTare
                    .txtGross.Text = cGross
                    .txtNet.Text = cNet
                    .txtOrderNo.Text = cOrderNo
                    .PONo = cOrderNo
                    .txtComments.Text = Comments
                    .txtBuyer.Text = Buyer
                    .GrossDtRcv = GrossDtRcv
                    .TareDtRcv = TareDtRcv
                    .lblRefNo.Text = DisplayRefNo

                    ' Currency and rate are read by column name, not by position like the other
                    ' header fields.
                    .ReceivingCurrency = CnvText(rdr("CurrencyCd"))
                    .ReceivingFxRate = CnvNum(rdr("FxRate"))
                    ' A receipt already in the system currency always gets a rate of 1, whatever
                    ' rate is stored.
                    If .ReceivingCurrency = SYSCURRENCY Then .ReceivingFxRate = 1

                    ' The "(OTHER)" carrier code shows the stored free-text carrier name in the
                    ' combo text.
                    If CarrierCode = "(OTHER)" Then
                        .cboCarrier.Text = CarrierNm
                    End If

                End With
            End If

            ' Moves to the second result set, which holds the line items.
            rdr.NextResult()

            ' The old lines are removed even if the new receipt has no lines.
            f.lvwItems.Items.Clear()
            i = 0
            ReDim Preserve items(i)

            While rdr.Read

                cRcvNo = CInt(rdr(0).ToString.Trim)
                cSupplierNm = rdr(1).ToString.Trim
                If cSupplierNm = "(DEFAULT)" Then cSupplierNm = ""
                cSupplierRef = rdr(2).ToString.Trim
                cProdDesc = rdr(3).ToString.Trim & " | " & rdr(42).ToString.Trim 'bug fix: hide colon sign that will interfere with splitspec
                cBinNo = rdr(4).ToString.Trim
                cReclaim = rdr(5).ToString.Trim
                cQty = rdr(6).ToString.Trim
                cPackType = rdr(7).ToString.Trim
                cBuyer = rdr(8).ToString.Trim
                cProdCd = rdr(9).ToString.Trim
                cWt = rdr(10).ToString.Trim
                cWtUom = rdr(11).ToString.Trim
                ' Weights are converted to the scale unit. Converted rows then carry only the
                ' first letter of that unit (for example "KG" becomes "K"), while rows already
                ' stored in the scale unit keep the full stored code.
                If cWtUom <> GSCALEWTUOM Then
                    cWt = CnvToUom(cWt, cWtUom, GSCALEWTUOM)
                    cWtUom = Left(GSCALEWTUOM, 1)
                End If
                cPONo = rdr(12).ToString.Trim

                cTare = (CnvNum(rdr(13).ToString.Trim))
                cGross = (CnvNum(rdr(14).ToString.Trim))
                ' A positive weight with no gross becomes the gross; for example, weight 500 with
                ' gross 0 gives gross 500.
                If cWt > 0 And cGross = 0 Then cGross = cWt

                cComm = rdr(15).ToString.Trim
                cDoc = rdr(16).ToString.Trim
                cLink = rdr(17).ToString.Trim
                cDim = rdr(18).ToString.Trim
                cDimUom = rdr(19).ToString.Trim
                cStorageLoc = rdr(20).ToString.Trim
                cPalletQty = CInt(CnvNum(rdr(21)))
                cAmount = (CnvNum(rdr(22)))
                cCurrency = rdr(23).ToString.Trim
                cCustomerLotNo = rdr(24).ToString.Trim
                ' The roll-based flag is 1 only when the stored text is exactly "True"; any other
                ' value, including empty, gives 0.
                cRollBased = IIf(CnvText(rdr(25).ToString.Trim) = "True", 1, 0)
                cFxRate = (CnvNum(rdr(26).ToString.Trim))
                cAuth = rdr(27).ToString.Trim
                cSampleWt = (CnvNum(rdr(28).ToString.Trim))
                cAddInfo = (CnvNum(rdr(29).ToString.Trim))
                cAddInfoUom = rdr(30).ToString.Trim
                cAddInfo2 = (CnvNum(rdr(31).ToString.Trim))
                cSampleWtUom = rdr(32).ToString.Trim
                cAddInfo3 = (CnvNum(rdr(33).ToString.Trim))
                cAddInfo3Uom = rdr(34).ToString.Trim
                cAddInfo4 = (CnvNum(rdr(35).ToString.Trim))

                cMisc = rdr(36).ToString.Trim
                cTrackNo = rdr(37).ToString.Trim
                cSubLotNo = rdr(38).ToString.Trim
                cBoxNo = rdr(39).ToString.Trim
                cPalletNo = rdr(40).ToString.Trim
                cLength = rdr(41).ToString.Trim
                cDesc2 = rdr(42).ToString.Trim
                cSheetSize = rdr("SheetSize").ToString.Trim
                cSheetSizeUOM = rdr("SheetSizeUOM").ToString.Trim

                ' add to lv
                itmTag = cReclaim & "-" & cQty
                ' The item text and the first subitem both hold the supplier name. The lot number
                ' column appears only when GUSEROLLNORECEIVING is set, so every later column
                ' shifts by one position.
                li = New Telerik.WinControls.UI.ListViewDataItem(cSupplierNm)
                li.SubItems.Add(cSupplierNm)
                li.SubItems.Add(cProdDesc)
                li.SubItems.Add(itmTag)
                li.SubItems.Add(cPackType)
                If GUSEROLLNORECEIVING Then
                    li.SubItems.Add(cCustomerLotNo)
                End If
                li.SubItems.Add(cBuyer)
                ' Display precision follows the scale unit: KG shows whole numbers, MT shows three
                ' decimals (1.5 shows "1.500"), and anything else uses thousands separators (12345
                ' shows "12,345").
                If GSCALEWTUOM = "KG" Then
                    li.SubItems.Add(Format(cWt, "##0"))
                ElseIf GSCALEWTUOM = "MT" Then
                    li.SubItems.Add(Format(cWt, "##0.000"))
                Else
                    li.SubItems.Add(Format(cWt, "#,##0"))
                End If

                ' The Tag holds 43 tab-separated fields with no names, only positions, so
                ' reordering or inserting a field changes what every later position means. A value
                ' containing a tab would shift the fields after it. Reclaim and the combined
                ' description are not stored here, and the numbers are turned into text using the
                ' current culture.
                li.Tag = cRcvNo & vbTab & cSupplierNm & vbTab & cSupplierRef & vbTab & cBinNo & vbTab & cQty & vbTab & cPackType & vbTab & cBuyer & vbTab _
                          & cProdCd & vbTab & cWt & vbTab & cWtUom & vbTab & cPONo & vbTab & cTare & vbTab & cGross & vbTab & cComm & vbTab _
                          & cDoc & vbTab & cLink & vbTab & cDim & vbTab & cDimUom & vbTab & cStorageLoc & vbTab & cPalletQty & vbTab & cAmount & vbTab _
                          & cCurrency & vbTab & cCustomerLotNo & vbTab & cRollBased & vbTab & cFxRate & vbTab & cAuth & vbTab & cSampleWt & vbTab _
                          & cAddInfo & vbTab & cAddInfoUom & vbTab & cAddInfo2 & vbTab & cSampleWtUom & vbTab & cAddInfo3 & vbTab & cAddInfo3Uom & vbTab _
                          & cAddInfo4 & vbTab & cMisc & vbTab & cTrackNo & vbTab & cSubLotNo & vbTab & cBoxNo & vbTab & cPalletNo & vbTab _
                          & cLength & vbTab & cDesc2 & vbTab & cSheetSize & vbTab & cSheetSizeUOM
                ' The array grows by one element per row; items(0) exists even before any row is
                ' read.
                ReDim Preserve items(i)
                items(i) = li
                i = i + 1
            End While

            rdr.Close()
            cn.Close()

            ' The guard keeps the empty placeholder element out of the list when the second result
            ' set has no rows.
            If i > 0 Then f.lvwItems.Items.AddRange(items)

            f.SetCheckedImage(f.lvwItems)
            f.lblLoadNo.Text = BuySellNo
            f.ID = BuySellNo
            ' Runs after the list is filled so the recalculated weight reflects the newly loaded
            ' lines.
            f.RecalcWt()

            ' Panel switching and marking the receipt as saved happen only when GCANUPDATEUI is
            ' set; otherwise the data loads without changing the visible panel.
            If GCANUPDATEUI Then
                FormatTabs(f, 2)

                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = True
                f.PanelOpen.Visible = False
                f.SavedReceive = True
                FormatSave(f.cmdSave, True)
            End If
            f.ResumeLayout()

        Catch ex As Exception
            ' Balances the SuspendLayout call when loading fails part way, so the form does not
            ' stay frozen.
            f.ResumeLayout()
            ErrorHandler("Receiving", "Properties", ex.Message, 1, ex)
        End Try

    End Sub


End Module
