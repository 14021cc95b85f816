' Handles dispatch-number entry, grade balancing and note editing on the plant receiving ticket
' held by frmMain. When a dispatch number is entered, DispatchNoChange picks a route check or a
' job check from the account combo. It asks a stored procedure whether the number is already
' linked to another ticket, then either clears the box with a warning or passes the number to
' FillRouteStops or FillFromJob to populate the form. BalanceGrade opens a dialog for the weight
' left over between the net and itemized totals, prices it, appends a tab-delimited line item,
' marks the ticket unsaved and recalculates. CheckRoute uses the connection cn, while CheckJob and
' FillFromJob share cn2, and each opens and closes its connection around one call, so the
' connection must be closed on entry.
Partial Module PlantReceiving

    ''' <summary>
    ''' Reacts to a new dispatch number on the receiving form. A zero value, or one equal to
    ''' f.OldJobNo, exits at once, so entering the same number again does not repeat the lookup or
    ''' refill the form. On a conflict only the number box is cleared, and the other fields keep
    ''' their values.
    ''' </summary>
    Public Sub DispatchNoChange(ByVal f As frmMain)
        Try

            Dim DispatchNo As Long = CnvStgNum(f.txtPRDispatchNo.Text)

            If DispatchNo = 0 Or f.OldJobNo = DispatchNo Then Exit Sub

            ' The account combo text is tab-delimited. When its first field is the literal
            ' "(Route)", the number is treated as a route; otherwise it is treated as a dispatch
            ' job.
            If GetField(f.cboPRAccount.Text, 1, vbTab) = "(Route)" Then
                '/* Check Route
                Dim i As Double = 0
                ' CheckRoute returns the ticket that already owns the route, or 0 when the route
                ' is free. A non-zero value is therefore both the conflict flag and the ticket
                ' number shown in the message.
                i = CheckRoute(f.ID, DispatchNo)
                If i <> 0 Then
                    MsgBox("Route# " & f.txtPRDispatchNo.Text.Trim & "  is already assigned to Receiving Ticket# " & i, MsgBoxStyle.Exclamation, "Checking")
                    f.txtPRDispatchNo.Text = ""
                    Exit Sub
                Else
                    FillRouteStops(DispatchNo, f)
                End If
            Else
                '/* Check Job
                Dim i As Boolean = CheckJob(f.ID, DispatchNo)
                If i Then
                    FillFromJob(DispatchNo, f)

                Else
                    MsgBox("Dispatch Job No " & f.txtPRDispatchNo.Text.Trim & " is already linked to another Scale Ticket.", MsgBoxStyle.Exclamation, "Checking")
                    f.txtPRDispatchNo.Text = ""
                    Exit Sub
                End If
            End If

            Exit Sub
        Catch ex As Exception
            ' The Finally restores the default cursor, which CheckJob and FillFromJob switch to
            ' the wait cursor.
            ErrorHandler("PlantReceiving", "DispatchNoChange", ex.Message, 1, ex)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Function CheckRoute(ByVal ScaleTicketNo As Double, ByVal Route As Double) As Double
        CheckRoute = 0
        Try
            Dim checkRouteCmd As System.Data.SqlClient.SqlCommand
            Dim prmAssigned_ScaleTicketNo As System.Data.SqlClient.SqlParameter
            Dim RtnValue As Double = 0
            checkRouteCmd = New System.Data.SqlClient.SqlCommand("q_CheckIfRouteIsUnlinked", cn)
            With checkRouteCmd
                .CommandType = CommandType.StoredProcedure
                ' In ADO.NET a CommandTimeout of 0 means no limit, so the call waits for as long
                ' as the procedure runs.
                .CommandTimeout = 0
                .Parameters.AddWithValue("@ScaleTicketNo", ScaleTicketNo)
                .Parameters.AddWithValue("@NewRouteNo", Route)

                ' The output parameter is created with value 0 and typed Int. Its value is read
                ' only after ExecuteNonQuery returns.
                prmAssigned_ScaleTicketNo = New System.Data.SqlClient.SqlParameter("@Assigned_ScaleTicketNo", 0)
                prmAssigned_ScaleTicketNo.Direction = ParameterDirection.Output
                prmAssigned_ScaleTicketNo.SqlDbType = SqlDbType.Int
                .Parameters.Add(prmAssigned_ScaleTicketNo)
                cn.Open()
                .ExecuteNonQuery()
            End With
            RtnValue = CnvStgNum(prmAssigned_ScaleTicketNo.Value)
            checkRouteCmd = Nothing
            cn.Close()
            If RtnValue <> 0 Then CheckRoute = RtnValue
            Exit Function
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "CheckRoute", ex.Message, 1, ex)
        Finally
            ' Closes cn if an exception left it open, so the next caller's cn.Open does not fail
            ' on an already open connection.
            If Not IsNothing(cn) Then
                If cn.State = ConnectionState.Open Then cn.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Follows the same pattern as CheckRoute, but uses q_CheckIfJobIsUnlinked on cn2 and reduces
    ''' the answer to a Boolean: any non-zero assigned ticket gives False.
    ''' </summary>
    Public Function CheckJob(ByVal ScaleTicketNo As Long, ByVal JobNo As Long) As Boolean
        CheckJob = True
        Try
            Dim checkJobCmd As System.Data.SqlClient.SqlCommand
            Dim RtnValue As Long = 0
            Cursor.Current = Cursors.WaitCursor
            checkJobCmd = New System.Data.SqlClient.SqlCommand("q_CheckIfJobIsUnlinked", cn2)
            checkJobCmd.CommandType = CommandType.StoredProcedure
            Dim prmAssigned_ScaleTicketNo As System.Data.SqlClient.SqlParameter
            With checkJobCmd
                .Parameters.AddWithValue("@ScaleTicketNo", ScaleTicketNo)
                .Parameters.AddWithValue("@NewJobNo", JobNo)

                prmAssigned_ScaleTicketNo = New System.Data.SqlClient.SqlParameter("@Assigned_ScaleTicketNo", 0)
                prmAssigned_ScaleTicketNo.Direction = ParameterDirection.Output
                prmAssigned_ScaleTicketNo.SqlDbType = SqlDbType.Int
                checkJobCmd.Parameters.Add(prmAssigned_ScaleTicketNo)
                cn2.Open()
                .ExecuteNonQuery()
            End With
            ' CLng converts the Int output value. A non-zero result, for example 1520, means
            ' another ticket holds the job and sets the result to False.
            RtnValue = CLng(prmAssigned_ScaleTicketNo.Value)
            checkJobCmd = Nothing
            cn2.Close()
            If RtnValue <> 0 Then CheckJob = False
            Exit Function
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "CheckJob", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reads one job row and copies selected columns into the receiving form, writing JobNo into
    ''' the dispatch box first. The command text appends JobNo to the procedure name. Columns are
    ''' read by position (3 is customer, 14 location, 16 truck), so the procedure's column order
    ''' must stay the same.
    ''' </summary>
    Public Sub FillFromJob(ByVal JobNo As Long, ByVal pf As frmMain)
        Dim r3 As System.Data.SqlClient.SqlDataReader
        Dim sCarrierID As String
        Dim qty As Double
        Dim sDept, sCustID, sTransDt, aPPO_ID, sJobDt, sDriverID, sEquipType, sEquipment, sEquipNo, sPackageType, sLocationID, sDatasheetPath, sTruckNo, sOrigRqstRef, sSoNo, sPackageID, sDueDt As String

        Try
            Cursor.Current = Cursors.WaitCursor
            pf.txtPRDispatchNo.Text = JobNo

            cn2.Open()
            r3 = New SqlClient.SqlCommand("q_Job_Get " & JobNo, cn2).ExecuteReader

            ' Only the first row is read. Every later statement works from the local copies, which
            ' lets cn2 be closed before any control is touched.
            If r3.Read Then
                sCarrierID = CnvText(r3.Item(0))
                qty = CnvNum(r3.Item(1))
                sDept = CnvText(r3.Item(2))
                sCustID = CnvText(r3.Item(3))
                sTransDt = CnvIntlDate(r3.Item(4), 4, False)
                aPPO_ID = CnvText(r3.Item(5))
                sJobDt = CnvIntlDate(r3.Item(6), 4, False)
                sDriverID = CnvText(r3.Item(9))
                sEquipType = CnvText(r3.Item(10))
                sEquipment = CnvText(r3.Item(11))
                sEquipNo = CnvText(r3.Item(12))
                sPackageType = CnvText(r3.Item(13))
                sLocationID = CnvText(r3.Item(14))
                sDatasheetPath = CnvText(r3.Item(15))
                sTruckNo = CnvText(r3.Item(16))
                sOrigRqstRef = CnvText(r3.Item(17))
                sSoNo = CnvText(r3.Item(18))
                sPackageID = CnvText(r3.Item(19))
                sDueDt = CnvIntlDate(r3.Item(21), 4, False)
                Dim sValToken As String = CnvText(r3.Item(25))

            Else
                ' With no row, cn2 is closed before the modal message appears, so the connection
                ' is not held open while the box is shown. The sub then returns with the form
                ' unchanged apart from the dispatch box.
                cn2.Close()
                MsgBox("No results were found for Dispatch Job '" & JobNo & "'.", MsgBoxStyle.Information)
                Exit Sub
            End If

            cn2.Close()

            ' The account is chosen by looking up the job's customer id in cboPRAccount through
            ' Find_ComboValueField, and the returned index becomes SelectedIndex.
            pf.cboPRAccount.SelectedIndex = PublicFunctions.Find_ComboValueField(pf.cboPRAccount, sCustID, 1)

            pf.cboPRLocation.Text = sLocationID.Trim

            ' The carrier is set only when the job has one, so a blank carrier keeps the current
            ' selection. Department, driver and equipment type are assigned whatever their values.
            If sCarrierID.Trim <> "" Then
                pf.cboPRCarrier.SelectedValue = sCarrierID
            End If
            pf.cboPRTruckNo.Text = sTruckNo

            pf.cboPRDept.SelectedValue = sDept
            pf.cboPRDriver.SelectedValue = sDriverID

            pf.cboPREquipType.SelectedValue = sEquipType
            pf.cboPREquipNo.Text = sEquipNo

            pf.txtPRRefNo.Text = sOrigRqstRef

            ' GetPriceContractNo runs last, after the account, location, department and other
            ' fields have been set from the job.
            GetPriceContractNo(pf, False)

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "FillFromJob", ex.Message, 1, ex)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Applies only to ticket types "1" and "M", and only when net weight exceeds the itemized
    ''' total. Example: net 12,000 and total 11,400 leave 600, so the dialog opens. If the total
    ''' equals or exceeds the net, the sub exits without showing anything.
    ''' </summary>
    Sub BalanceGrade(ByVal f As frmMain)
        Dim lvw As Telerik.WinControls.UI.ListViewDataItem

        Try
            Dim sUOM As String

            If (f.TicketType <> "1" And f.TicketType <> "M") Or CnvStgNum(f.lblPRNetWt.Text) - CnvStgNum(f.lblPRTotalWt.Text) <= 0 Then Exit Sub

            Dim dlg As New frmBalanceGrade
            dlg.selectedCOID = f.cboPRDept.SelectedValue

            Dim aPONo As String
            ' Tickets other than "M" hide the account and location controls, shrink the dialog to
            ' 407 and move every control up 70 pixels to close the gap. "M" tickets show those
            ' controls at height 477 and load suppliers for the form's route.
            If f.TicketType <> "M" Then
                dlg.Height = 407
                dlg.txtAccount.Visible = False
                dlg.txtLocation.Visible = False
                dlg.cboAccount.Visible = False
                dlg.cboLocation.Visible = False
                dlg.RouteID = ""
                For Each c As Control In dlg.Controls
                    c.Top -= 70
                Next

            Else
                dlg.Height = 477
                dlg.txtAccount.Visible = True
                dlg.txtLocation.Visible = True
                dlg.cboAccount.Visible = True
                dlg.cboLocation.Visible = True
                dlg.RouteID = f.RouteID
                dlg.RcvDt = CnvIntlDate(f.txtPRReceiveDt.Value, 4, False)
                Fill_Suppliers_Route(dlg.cboAccount, dlg.RouteID)

                ' A route id of "0" or blank counts as no route, so locations load with an empty
                ' route filter.
                If CnvText(dlg.RouteID) <> "0" And CnvText(dlg.RouteID) <> "" Then
                    Fill_Locations(dlg.cboAccount.SelectedValue.ToString.Trim, dlg.cboLocation, dlg.RouteID)
                Else
                    Fill_Locations(dlg.cboAccount.SelectedValue.ToString.Trim, dlg.cboLocation, "")
                End If

            End If
            ' For both ticket types, the dialog opens with no account selected and no location
            ' list bound.
            dlg.cboAccount.SelectedIndex = -1
            dlg.cboLocation.DataSource = Nothing
            dlg.bGradeFromPO = False

            dlg.OrderNo = f.lblPROrder.Text
            aPONo = dlg.OrderNo
            ' The weight offered for balancing comes from the form's difference label, not from
            ' recomputing net minus total here.
            dlg.txtItemWt.Text = CnvStgNum(f.lblPRDiffNetWt.Text)

            dlg.cboGrade.Items.Clear()

            ' With an order number on the form, grades come from that order's contract lines, and
            ' the button colors show order mode. If the order returns no lines, the code switches
            ' to the full grade list and resets bGradeFromPO to False.
            If aPONo.Trim <> "" Then
                dlg.bGradeFromPO = True
                dlg.cmdGrade.BackColor = Color.White
                dlg.cmdContract.BackColor = Color.Gainsboro

                'Fill POC from Sales Order
                Fill_ContractGrades(aPONo, dlg.cboGrade)
                dlg.lblBalOrderNo.Text = aPONo

                'if nothing comes back assume the PO entered has no item on it
                If dlg.cboGrade.Items.Count < 1 Then
                    dlg.bGradeFromPO = False
                    dlg.cmdGrade.BackColor = Color.Gainsboro
                    dlg.cmdContract.BackColor = Color.White

                    'Fill all Grades instead of PO items
                    Fill_Grades(dlg.cboGrade)
                End If
            Else
                dlg.cmdGrade.BackColor = Color.Gainsboro
                dlg.cmdContract.BackColor = Color.White

                'Fill all Grades instead of PO items
                Fill_Grades(dlg.cboGrade)
            End If

            Fill_UnitTypes(dlg.cboItemEquip)
            Fill_UnitTypes(dlg.cboItemPackaging)

            dlg.cboGrade.Focus()
            dlg.ShowDialog()
            ' The dialog reports its outcome through Tag. Cancel disposes it and leaves the ticket
            ' unchanged.
            If dlg.Tag = MsgBoxResult.Cancel Then
                dlg.Dispose()
                dlg = Nothing
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim poNo As String = ""
            Dim gradeNo As String = ""
            Dim GradeOrig As String = ""
            Dim itemNo As Integer = 0
            Dim RcvTransID As Long = 0
            Dim Price As Double = 0.0
            Dim ItemCost As Double = 0.0

            poNo = dlg.OrderNo
            ' aPONo now takes the dialog's PPO_ID for the item tag, while poNo keeps the order
            ' number.
            aPONo = dlg.PPO_ID

            Price = dlg.Price


            Dim PriceUOM As String = dlg.PriceUOM

            sUOM = dlg.UnitType
            Dim sPack As String = dlg.Packaging
            Dim sPackName As String = dlg.PackagingNm
            Dim unitName As String = PublicFunctions.CnvUnitName(dlg.UnitType)
            ' A unit name of "(na)" is shown as blank.
            If unitName = "(na)" Then unitName = ""

            Dim iUnits As Integer = CnvStgNum(dlg.UnitCount)
            Dim iNetWeight As Double = CnvStgNum(dlg.txtItemNetWt.Text)
            Dim sLotNo As String = ""
            Dim sBuySellID As String = ""
            Dim ItemBS_Name As String = ""
            Dim ItemBS_ID As String = ""
            Dim ItemLocName As String = ""

            ' Type "1" lines carry the form's buy/sell number. "M" lines instead carry the account
            ' name and id chosen in the dialog and the first tab field of its location text.
            If f.TicketType = "1" Then
                sBuySellID = f.BuySellNo

            ElseIf f.TicketType = "M" Then
                ItemBS_Name = dlg.cboAccount.SelectedItem.ToString
                ItemBS_ID = dlg.cboAccount.SelectedValue.ToString.Trim

                ItemLocName = Trim(GetField(dlg.cboLocation.Text, 1, vbTab)).Trim
            End If


            Dim AdjUnitType As String = dlg.AdjUnitType
            Dim iItemCarTare As Double = dlg.UnitTare
            Dim iAdjNo As Integer = dlg.AdjUnits
            Dim iAdjNwt As Double = dlg.AdjWt
            Dim sAdjNm As String = dlg.AdjUnitNm
            Dim sGradeId As String = ""
            Dim iLoadDispatchNo As Integer = 0
            Dim iScaleItemNumber As Integer = 0
            Dim ILvSerial As Integer = 0
            Dim sTransNo As String = ""
            Dim sUOMComplete As String = GSCALEWTUOM
            ' From the full grade list, the display text is the first tab field and the grade
            ' number is SelectedValue. Order grades may be pipe-delimited, and when a third pipe
            ' field is non-empty the second is the lot. Example: "A|L77|x" gives grade "A" and lot
            ' "L77".
            If Not dlg.bGradeFromPO Then
                GradeOrig = GetField(dlg.cboGrade.Text, 1, vbTab).Trim

                gradeNo = dlg.cboGrade.SelectedValue.ToString.Trim
            Else
                If InStr(dlg.cboGrade.Text, "|") = 0 Then
                    GradeOrig = GetField(dlg.cboGrade.Text, 1, vbTab).Trim
                Else
                    GradeOrig = GetField(dlg.cboGrade.Text, 1, "|").Trim
                    If GetField(dlg.cboGrade.Text, 3, "|") <> "" Then
                        sLotNo = GetField(dlg.cboGrade.Text, 2, "|").Trim
                    End If
                End If
                gradeNo = GetField(CStr(dlg.cboGrade.SelectedValue), 1, vbTab).Trim
            End If

            ' A lot number replaces the displayed grade. Without one, the grade text is also used
            ' as the lot, so with "A|L77|x" the line shows L77, and with plain "A" both values are
            ' A.
            If sLotNo.Trim <> "" Then
                GradeOrig = sLotNo.Trim
            Else
                sLotNo = GradeOrig
            End If
            Dim sOrigUOM As String = GetUnitTypePropertySet(dlg.UnitType)
            Dim PropertySet As String = GetUnitTypePropertySet(dlg.UnitType)

            ' A blank price unit defaults from the scale unit: "S" for "L" or "LBS" scales,
            ' otherwise "M".
            If Trim(PriceUOM) = "" Then PriceUOM = IIf(GSCALEWTUOM = "L" Or GSCALEWTUOM = "LBS", "S", "M")

            ' When the price unit matches the scale's first letter, the price is per scale unit;
            ' otherwise it is per 1,000 kg or per 2,000 lb. Example: on a KG scale, price 85 per
            ' "M" and 600 kg give 85 × 0.6 = 51.00. On an LBS scale, price 40 per "S" and 1,000 lb
            ' give 20.00. Any other scale unit multiplies the price by the weight directly.
            If GSCALEWTUOM.Substring(0, 1) = "K" Then
                If PriceUOM = "K" Then
                    ItemCost = Math.Round(Price * iNetWeight, 2)
                Else
                    ItemCost = Math.Round(Price * (iNetWeight / 1000), 2)
                End If
            ElseIf GSCALEWTUOM.Substring(0, 1) = "L" Then
                If PriceUOM = "L" Then
                    ItemCost = Math.Round(Price * iNetWeight, 2)
                Else
                    ItemCost = Math.Round(Price * (iNetWeight / 2000), 2)
                End If
            Else
                ItemCost = Math.Round(Price * iNetWeight, 2)
            End If

            lvw = New Telerik.WinControls.UI.ListViewDataItem

            ' "M" lines start with account and location columns before grade, weight and units.
            ' Other types start at grade, so the column layout depends on the ticket type.
            If f.TicketType = "M" Then
                lvw.SubItems.Add(ItemBS_Name)
                lvw.SubItems.Add(ItemLocName)
            End If

            lvw.SubItems.Add(GradeOrig.Trim)
            ' KG weights and unit counts are formatted without a thousands separator; other scale
            ' units use one.
            If GSCALEWTUOM = "KG" Then
                lvw.SubItems.Add(Format(iNetWeight, "##0") & " " & CnvUOM_Name(sUOMComplete))
            Else
                lvw.SubItems.Add(Format(iNetWeight, "#,##0") & " " & CnvUOM_Name(sUOMComplete))
            End If

            ' With no units and no unit name, a single space fills the units column so it still
            ' exists.
            If iUnits = 0 And unitName.Trim = "" Then
                lvw.SubItems.Add(" ")
            Else
                If GSCALEWTUOM = "KG" Then
                    lvw.SubItems.Add(Format(iUnits, "##0") & " " & unitName)
                Else
                    lvw.SubItems.Add(Format(iUnits, "#,##0") & " " & unitName)
                End If


            End If

            ' Each value's meaning comes from its position in this tab-separated list, so adding,
            ' removing or reordering a field shifts every later one. Fields not set here are
            ' written as "0" or empty, and the scale unit appears in several slots.
            lvw.Tag = ItemBS_Name & vbTab _
                      & ItemBS_ID & vbTab _
                      & ItemLocName & vbTab _
                      & gradeNo & vbTab _
                      & iNetWeight & vbTab _
                      & sUOMComplete & vbTab _
                      & iUnits & vbTab _
                      & sUOM & vbTab _
                      & Price & vbTab _
                      & PriceUOM & vbTab _
                      & ItemCost & vbTab _
                      & itemNo & vbTab _
                      & sLotNo & vbTab _
                      & iItemCarTare & vbTab _
                      & aPONo _
                      & vbTab & "0" & vbTab _
                      & GSCALEWTUOM & vbTab _
                      & "0" & vbTab _
                      & GSCALEWTUOM & vbTab _
                      & "0" & vbTab _
                      & "0" & vbTab _
                      & "0" & vbTab _
                      & GSCALEWTUOM _
                      & vbTab & "0" & vbTab _
                      & "0" & vbTab _
                      & RcvTransID & vbTab _
                      & "0" & vbTab _
                      & sBuySellID & vbTab _
                      & iAdjNwt & vbTab _
                      & sAdjNm & vbTab _
                      & "0" & vbTab _
                      & "0" & vbTab _
                      & poNo & vbTab _
                      & "0" _
                      & vbTab & CStr(iAdjNo) _
                      & vbTab & AdjUnitType _
                      & vbTab & sAdjNm _
                      & vbTab & "" _
                      & vbTab & CStr(ILvSerial) _
                      & vbTab & CStr(iScaleItemNumber) _
                      & vbTab & sGradeId _
                      & vbTab & sTransNo _
                      & vbTab & CStr(iLoadDispatchNo) _
                      & vbTab & "" _
                      & vbTab & "" _
                      & vbTab & ""


            f.lvwPRItems.Items.Add(lvw)

            ' The new line marks the ticket unsaved and updates the save button. RecalcWt then
            ' refreshes the totals, so the remaining difference accounts for the added weight.
            f.SavedReceive = False
            FormatSave(f.cmdPRSave, False)
            RecalcWt(f)
            dlg.Dispose()
            dlg = Nothing

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "BalanceGrade", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads the ticket note into a dialog whose cancel button reads "Close". Cancel keeps the old
    ''' note. Otherwise the text is stored exactly as typed, and the note button shows image 22 when
    ''' the note is blank or only whitespace, or 23 when it has text.
    ''' </summary>
    Public Sub EditNote(ByVal pf As frmMain)

        Dim dlg As New frmNote

        dlg.txtNote.Text = pf.PRNotes
        dlg.cmdCancel.Text = "Close"

        dlg.ShowDialog()
        If dlg.Tag = MsgBoxResult.Cancel Then
            dlg.Dispose()
            Exit Sub
        End If

        pf.PRNotes = dlg.txtNote.Text
        If pf.PRNotes.Trim = "" Then
            pf.cmdPRNote.ImageIndex = 22
        Else
            pf.cmdPRNote.ImageIndex = 23

        End If
        dlg.Dispose()
    End Sub

End Module
