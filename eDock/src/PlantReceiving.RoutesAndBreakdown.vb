' Drives the plant receiving screen on frmMain by switching the item list between route and
' dispatch layouts, looking up a contract PO and price for the current item, loading a route's
' header and stops, and applying the result of the weight breakdown dialog. Each list row carries
' a tab-delimited Tag that FillRouteStops builds and AccountChanged reads back by GetField
' position, so both must agree on field order. All database work shares the module connection cn,
' which each method opens and closes itself, with a Finally block as a backstop where one exists.
Imports Telerik.WinControls.UI
Partial Module PlantReceiving
    ''' <summary>
    ''' Rebuilds the visible columns of every existing row from its Tag rather than re-querying:
    ''' fields 1, 3, 5, 6, 7, 8 and 13 hold grade, commodity, received weight, weight unit, expected
    ''' quantity, expected unit and reference number. Route mode writes columns 0 to 4, dispatch
    ''' mode only 0 to 2.
    ''' </summary>
    Public Sub AccountChanged(ByVal f As eDock.frmMain)
        Try
            Dim GradeCode As String
            Dim CommodityCode As String
            Dim RcvWt As Double
            Dim RcvWtUOM As String
            Dim strExpQty As String
            ' Held as Long, so a fractional expected quantity is rounded to a whole number before
            ' it is formatted.
            Dim dblExpQty As Long
            Dim strRefNo As String

            ' With no account selected the form is left untouched, including its saved state.
            If f.cboPRAccount.SelectedIndex = -1 Then Exit Sub
            ' Any account change counts as an unsaved edit, so the save flag is cleared and the
            ' save button reformatted.
            f.SavedReceive = False

            FormatSave(f.cmdPRSave, False)

            ' The "(Route)" entry picks the route layout and ticket type "M"; every other account
            ' is a dispatch with ticket type "1" and its own location list.
            If f.cboPRAccount.SelectedValue = "(Route)" Then
                f.TicketType = "M"
                f.lblPRDispatch.Text = "Route #"
                f.cboPRLocation.DataSource = Nothing
                f.cboPRLocation.Visible = False
                f.lblPRLocation.Visible = False
                f.PanelPRLabels.Visible = False
                f.PanelPRRouteLabels.Visible = True
                SetReceiveHeaders(f, True)

                For Each lvw As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                    GradeCode = GetField(lvw.Tag, 1, vbTab)
                    CommodityCode = GetField(lvw.Tag, 3, vbTab)
                    RcvWt = CnvStgNum(GetField(lvw.Tag, 5, vbTab))
                    RcvWtUOM = GetField(lvw.Tag, 6, vbTab)
                    strRefNo = GetField(lvw.Tag, 13, vbTab)
                    dblExpQty = CnvStgNum(GetField(lvw.Tag, 7, vbTab))
                    strExpQty = CnvUnitName(GetField(lvw.Tag, 8, vbTab))

                    lvw(0) = GradeCode.Trim
                    lvw(1) = CommodityCode.Trim
                    lvw(2) = strRefNo.Trim

                    ' Kilogram scales show no thousands separator: 12345.6 becomes "12346" for KG
                    ' and "12,346" for any other unit.
                    If GSCALEWTUOM = "KG" Then
                        lvw(3) = Format(RcvWt, "##0") & " " & CnvUOM_Name(RcvWtUOM)
                    Else
                        lvw(3) = Format(RcvWt, "#,##0") & " " & CnvUOM_Name(RcvWtUOM)
                    End If

                    ' The cell is blank only when the quantity is zero and the unit is empty; a
                    ' zero with a unit still shows, for example, "0 Bags".
                    If dblExpQty = 0 And strExpQty.Trim = "" Then
                        lvw(4) = " "
                    Else
                        If GSCALEWTUOM = "KG" Then
                            lvw(4) = Format(dblExpQty, "##0") & " " & strExpQty
                        Else
                            lvw(4) = Format(dblExpQty, "#,##0") & " " & strExpQty
                        End If
                    End If
                Next lvw
            Else
                f.TicketType = "1"
                f.lblPRDispatch.Text = "Dispatch #"
                f.cboPRLocation.Visible = True
                f.lblPRLocation.Visible = True
                ' Locations are reloaded for the newly chosen account each time, replacing the
                ' list the route branch cleared.
                Fill_Locations(f.cboPRAccount.SelectedValue.ToString.Trim, f.cboPRLocation, "")
                f.PanelPRLabels.Visible = True
                f.PanelPRRouteLabels.Visible = False

                SetReceiveHeaders(f, False)

                For Each lvw As Telerik.WinControls.UI.ListViewDataItem In f.lvwPRItems.Items
                    CommodityCode = GetField(lvw.Tag, 3, vbTab)
                    RcvWt = CnvStgNum(GetField(lvw.Tag, 5, vbTab))
                    RcvWtUOM = GetField(lvw.Tag, 6, vbTab)
                    strRefNo = GetField(lvw.Tag, 13, vbTab)
                    dblExpQty = CnvStgNum(GetField(lvw.Tag, 7, vbTab))
                    strExpQty = CnvUnitName(GetField(lvw.Tag, 8, vbTab))

                    lvw(0) = strRefNo.Trim

                    If GSCALEWTUOM = "KG" Then
                        lvw(1) = Format(RcvWt, "##0") & " " & CnvUOM_Name(RcvWtUOM)
                    Else
                        lvw(1) = Format(RcvWt, "#,##0") & " " & CnvUOM_Name(RcvWtUOM)
                    End If

                    If dblExpQty = 0 And strExpQty.Trim = "" Then
                        lvw(2) = " "
                    Else
                        If GSCALEWTUOM = "KG" Then
                            lvw(2) = Format(dblExpQty, "##0") & " " & strExpQty
                        Else
                            lvw(2) = Format(dblExpQty, "#,##0") & " " & strExpQty
                        End If
                    End If
                Next lvw
            End If
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "AccountChanged", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Price, PriceUOM and PPO_ID are reset first, so any early exit or failure leaves them at zero
    ''' or empty instead of stale values from the previous item.
    ''' </summary>
    Public Sub GetPriceContractNoRoute(ByVal f As eDock.frmMain, Optional ByVal MatchDetail As Boolean = False)
        Try
            f.Price = 0.0
            f.PriceUOM = ""
            f.PPO_ID = 0

            ' And binds tighter than Or, so this exits on an invalid date, on empty location text,
            ' or when the location box is hidden and no route is set.
            If IsDate(f.txtPRReceiveDt.Value) = False Or f.cboPRItemLocation.Text = "" Or f.cboPRItemLocation.Visible = False And PRROUTEID = 0 Then Exit Sub

            Dim sVendCode As String = ""
            Dim PONo As String = ""
            Dim strDate As String = CnvIntlDate(f.txtPRReceiveDt.Value, 4)
            Dim strCustCode As String = f.cboPRItemCustomer.SelectedValue

            Dim ItemVendCode As String
            ' ItemVendCode is the location text in both branches; the flag only decides whether
            ' ItemLocation on the form is updated here.
            If GPRLOCATIONUSERACTION = True Then
                ItemVendCode = f.cboPRItemLocation.Text
                f.ItemLocation = f.cboPRItemLocation.Text
            Else
                ItemVendCode = f.cboPRItemLocation.Text
                If ItemVendCode = "" Then
                    ItemVendCode = f.cboPRItemLocation.Text
                    f.ItemLocation = f.cboPRItemLocation.Text
                End If
            End If

            Dim COID As String = ""
            ' The department is sent only when ordering by department; otherwise the procedure
            ' receives an empty string.
            If GORDERBYDEPT = True Then COID = f.cboPRDept.SelectedValue

            ' A missing customer selection becomes an empty string so the parameter still carries
            ' a value.
            If String.IsNullOrEmpty(strCustCode) Then strCustCode = ""

            If cn.State = ConnectionState.Closed Then cn.Open()
            Dim rdr As SqlClient.SqlDataReader

            Dim cmR As New SqlClient.SqlCommand("q_GetDispatchContract ", cn)
            cmR.CommandType = CommandType.StoredProcedure
            cmR.Parameters.AddWithValue("@RcvDt", strDate)
            cmR.Parameters.AddWithValue("@CpID", strCustCode)
            cmR.Parameters.AddWithValue("@AddressType", ItemVendCode)
            cmR.Parameters.AddWithValue("@COID", COID)
            ' The global exact-PO setting is passed as 1 or 0.
            cmR.Parameters.AddWithValue("@UseExactMatch", IIf(GPEXACTPO = True, 1, 0))

            rdr = cmR.ExecuteReader
            ' Only the first row is used, taking the vendor code from column 0 and the PO number
            ' from column 1; with no row PONo stays empty.
            If rdr.Read Then
                sVendCode = CnvText(rdr(0))
                PONo = CnvText(rdr(1)).ToString.Trim
            End If
            rdr.Close()

            ' The price lookup runs on every call, so Price, PriceUOM and PPO_ID follow the
            ' current contract PO and grade.
                f.PONo = PONo
                Dim GradeCode As String = f.cboPRItemGrade.SelectedValue
                ' When grades come from a PO, each combo value is tab-delimited with the grade in
                ' field 1; otherwise the whole trimmed value is the grade. Any exception, such as
                ' no selection, yields an empty grade.
                If f.bGradeFromPO = False Then
                    Try
                        If Not IsNothing(f.cboPRItemGrade.SelectedValue.ToString.Trim) Then
                            GradeCode = f.cboPRItemGrade.SelectedValue.ToString.Trim
                        Else
                            GradeCode = ""
                        End If
                    Catch ex As Exception
                        GradeCode = ""
                    End Try
                Else
                    Try
                        If Not IsNothing(f.cboPRItemGrade.SelectedValue.ToString.Trim) Then
                            GradeCode = GetField(f.cboPRItemGrade.SelectedValue, 1, vbTab).Trim
                        Else
                            GradeCode = ""
                        End If
                    Catch ex As Exception
                        GradeCode = ""
                    End Try
                End If

                ' The commodity code is field 1 of the unit type's tab-delimited value.
                Dim CommCode As String = GetField(f.cboPRItemUnitType.SelectedValue, 1, vbTab)

                ' Null codes are coalesced to empty strings; a matching row supplies price from
                ' column 3, price unit from column 4 and the PO line id from column 8.
                Dim cmP As New SqlClient.SqlCommand("EXEC q_GetPOPriceList @PONo, @GradeCode, @CommCode", cn)
                cmP.Parameters.AddWithValue("@PONo", If(PONo, ""))
                cmP.Parameters.AddWithValue("@GradeCode", If(GradeCode, ""))
                cmP.Parameters.AddWithValue("@CommCode", If(CommCode, ""))
                rdr = cmP.ExecuteReader
                If rdr.Read Then
                    Dim Price As Double = CnvNum(rdr(3))
                    Dim PriceUOM As String = CnvText(rdr(4))
                    Dim PPO_ID As Long = CnvNum(rdr(8))

                    f.Price = Price
                    f.PriceUOM = PriceUOM
                    f.PPO_ID = PPO_ID
                Else
                    f.Price = 0.0
                    ' With no price row, the price unit follows the first letter of the scale
                    ' unit: K and M give "M", L gives "S", and any other letter leaves it empty.
                    If GSCALEWTUOM.Substring(0, 1) = "K" Then f.PriceUOM = "M" Else If GSCALEWTUOM.Substring(0, 1) = "L" Then f.PriceUOM = "S" Else If GSCALEWTUOM.Substring(0, 1) = "M" Then f.PriceUOM = "M"
                    f.PPO_ID = 0
                End If
                rdr.Close()
                rdr = Nothing

            cn.Close()

            ' The grade list is rebuilt only after pricing, so the price above reflects the grade
            ' selected before this rebuild.
            f.cboPRItemGrade.Items.Clear()

            ' A PO switches the grade source to that contract's grades and marks the contract
            ' button; if the contract has no grades, the code falls back to the full grade list
            ' and clears the PO.
            If f.PONo <> "" Then
                f.bGradeFromPO = True
                f.cmdPRItemGrade.BackColor = Color.White
                f.cmdPRItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(f.PONo, f.cboPRItemGrade)

                If f.cboPRItemGrade.Items.Count = 0 Then
                    f.bGradeFromPO = False
                    f.cmdPRItemGrade.BackColor = Color.Gainsboro
                    f.cmdPRItemContract.BackColor = Color.White
                    Fill_Grades(f.cboPRItemGrade)
                    f.cboPRItemGrade.SelectedIndex = 0
                    f.lblPRItemOrderNo.Text = ""
                    f.PONo = ""
                Else
                    ' Reselects the grade whose field 2 matches the priced PO line id, falling
                    ' back to the first grade when none matches.
                    f.cboPRItemGrade.SelectedIndex = Find_ComboValueField(f.cboPRItemGrade, f.PPO_ID, 2)

                    If f.cboPRItemGrade.SelectedIndex = -1 Then f.cboPRItemGrade.SelectedIndex = 0
                    f.lblPRItemOrderNo.Text = f.PONo
                End If
            Else
                f.bGradeFromPO = False
                f.cmdPRItemGrade.BackColor = Color.Gainsboro
                f.cmdPRItemContract.BackColor = Color.White
                Fill_Grades(f.cboPRItemGrade)
                f.cboPRItemGrade.SelectedIndex = 0
                f.lblPRItemOrderNo.Text = ""
                f.PONo = ""
            End If

            ' Flags the item as edited so later save logic sees the new price and grade.
            f.ItemChanged = True
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "GetPriceContractNoRoute", ex.Message, 1, ex)
        Finally
            ' Ensures the shared connection is closed even when an exception skipped the normal
            ' close.
            If Not IsNothing(cn) Then If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the route header and then its stops over one open connection, replacing the item list
    ''' with one row per stop.
    ''' </summary>
    Public Sub FillRouteStops(ByVal RouteID As Long, ByVal pf As eDock.frmMain)
        Try
            Dim rdr As SqlClient.SqlDataReader

            cn.Open()
            rdr = New SqlClient.SqlCommand("q_Route_get " & RouteID, cn).ExecuteReader
            If rdr.Read Then
                Dim Carrier As String = CnvText(rdr(5))
                Dim TruckNo As String = CnvText(rdr(6))
                Dim Driver As String = CnvText(rdr(7))
                Dim FreightChg As Double = CnvNum(rdr(8))
                ' The carrier is matched against field 1 of the carrier combo values; a missing
                ' carrier gives whatever index the lookup returns.
                pf.cboPRCarrier.SelectedIndex = Find_ComboValueField(pf.cboPRCarrier, Carrier.Trim, 1)
                pf.cboPRTruckNo.Text = TruckNo

                pf.cboPRDriver.Text = Driver.Trim
                ' A nonzero freight charge is formatted to two decimals, so 12.5 is stored from
                ' "12.50", while zero stays 0.
                pf.FreightChg = IIf(FreightChg = 0, 0, Format(FreightChg, "0.00"))
            End If
            rdr.Close()

            rdr = New SqlClient.SqlCommand("q_Route_GetStops " & RouteID, cn).ExecuteReader
            ' The list is cleared only after the stops query has run, so a failure in either query
            ' leaves the previous rows in place.
            pf.lvwPRItems.Items.Clear()
            While rdr.Read
                Dim strVend As String = CnvText(rdr(3)).Trim
                Dim Supplier As String = GetSupplierName(strVend)
                Dim POType As String = CnvText(rdr(14)).Trim
                ' Every stop starts with empty or zero weights, quantities and ids, the scale unit
                ' as the weight unit, and "S" for L or LBS scales or "M" otherwise as the price
                ' unit; field order must match the GetField positions read in AccountChanged.
                Dim strTag As String = Supplier & vbTab & strVend & vbTab & POType & vbTab & "" & vbTab & "0" & vbTab & GSCALEWTUOM & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & IIf(GSCALEWTUOM = "L" Or GSCALEWTUOM = "LBS", "S", "M") & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "" & vbTab & "0" & vbTab & "" & vbTab & "" & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "" & vbTab & "" & vbTab & "0" & vbTab & "0" & vbTab & "" & vbTab & "" & vbTab & "0" & vbTab & "" & vbTab & "" & vbTab & ""
                ' Blank subitems pad the row so the column writes in AccountChanged have cells to
                ' fill.
                Dim lvw As New Telerik.WinControls.UI.ListViewDataItem(Supplier)
                With lvw
                    lvw.SubItems.Add(Supplier.Trim)
                    lvw.SubItems.Add(POType.Trim)
                    lvw.SubItems.Add(" ")
                    lvw.SubItems.Add(" ")
                    lvw.SubItems.Add(" ")
                    .Tag = strTag
                End With
                pf.lvwPRItems.Items.Add(lvw)
            End While
            rdr.Close()

            cn.Close()
            ' The route id doubles as the dispatch number and is remembered in OldJobNo.
            pf.txtPRDispatchNo.Text = RouteID
            pf.OldJobNo = RouteID
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "FillRouteStops", ex.Message, 1, ex)
        Finally
            If Not IsNothing(cn) Then If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the breakdown dialog modally and copies its units and total weight into the item
    ''' fields; a Tag of vbCancel discards the result.
    ''' </summary>
    Public Sub Breakdown(ByVal pf As eDock.frmMain)
        Try
            Dim f As New eDock.frmBreakdown
            f.ShowDialog()

            If f.Tag = vbCancel Then
                f.Dispose()
                Exit Sub
            End If
            pf.txtPRItemUnit.Text = f.txtUnits.Text
            ' Append mode adds the breakdown total to the weight already entered, so 1200 plus 300
            ' gives 1500; otherwise the total replaces it.
            If f.chkAppend.Checked Then
                pf.txtPRItemWt.Text = CnvStgNum(pf.txtPRItemWt.Text) + CnvStgNum(f.txtTotWeight.Text)
            Else
                pf.txtPRItemWt.Text = f.txtTotWeight.Text
            End If

            f.Dispose()
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Breakdown", ex.Message, 1, ex)
        End Try
    End Sub
End Module
