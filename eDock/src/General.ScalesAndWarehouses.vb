' Loads, edits and deletes scale definitions and fills the main form's scale, unit and warehouse
' pickers. It also converts between shipping status codes and eDock status words. Scale_Fill reads
' scales from the database into lvwScale and three scale combo boxes. Each list item's Tag is a
' tab-delimited record that Scale_GetSettings, Scale_Edit and Scale_Delete later read by field
' position, so Scale_Add and Scale_Edit must write it in the same order. Each query opens the
' shared connection cn or cn2 just before it runs and closes it afterwards.
Imports System.Data.SqlClient
Imports C1.C1Excel
Imports eDock.eDockServices
Imports System.Deployment.Application

Partial Module General
    ''' <summary>
    ''' Returns a status word only when WksStatus is "W": ("A","W") gives STARTED, ("R","W") gives
    ''' COMPLETED, and any other shipping code with "W" gives OPEN. For any other WksStatus, such as
    ''' ("A","X"), the result is an empty string.
    ''' </summary>
    Public Function CnveDockStatus(ByVal ShippingStatus As String, ByVal WksStatus As String) As String
        Dim WksStatusDesc As String = ""

        If ShippingStatus <> "A" And ShippingStatus <> "R" And WksStatus = "W" Then
            WksStatusDesc = "OPEN"
        ElseIf ShippingStatus = "A" And WksStatus = "W" Then
            WksStatusDesc = "STARTED"
        ElseIf ShippingStatus = "R" And WksStatus = "W" Then
            WksStatusDesc = "COMPLETED"
        End If

        Return WksStatusDesc
    End Function
    ''' <summary>
    ''' Maps STARTED to "A" and COMPLETED to "R", the reverse of CnveDockStatus for those two words.
    ''' Every other input, including OPEN and the empty string, returns "(".
    ''' </summary>
    Public Function CnvShipStatus(ByVal eDockStatus As String) As String
        Dim ShipStatus As String = ""

        If eDockStatus = "STARTED" Then
            ShipStatus = "A"
        ElseIf eDockStatus = "COMPLETED" Then
            ShipStatus = "R"
        Else
            ShipStatus = "("
        End If
        Return ShipStatus
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object. After a successful query it returns the
    ''' first column of the last row read, trimmed, or "" when no row comes back. When the error
    ''' handler catches an exception, the function falls through and returns Nothing.
    ''' </summary>
    Public Function CheckOrderNo(ByVal orderNo As String)
        Try
            Dim dr As SqlDataReader
            Dim varOrderNo As String = ""

            Using cmd As New SqlCommand("q_eDock_CheckOrderNo @WarehouseNm, @OrderNo", cn)
                ' If() turns a Nothing global or argument into "", so the procedure always gets a
                ' string.
                cmd.Parameters.AddWithValue("@WarehouseNm", If(GWAREHOUSENM, ""))
                cmd.Parameters.AddWithValue("@OrderNo", If(orderNo, ""))
                cn.Open()
                dr = cmd.ExecuteReader()
                ' When several rows come back, each one overwrites the last, so only the final row
                ' counts.
                While dr.Read
                    varOrderNo = dr(0).ToString.Trim
                End While
                cn.Close()
            End Using
            Return varOrderNo
        Catch ex As Exception
            ErrorHandler("General", "CheckOrderNo", "", 1, ex)
        End Try
    End Function

#Region "Scale"
    ''' <summary>
    ''' Rebuilds the scale list and the three scale combos from the database. It then restores the
    ''' truck and floor scale choices saved in the user's VB settings store and copies the chosen
    ''' receiving scale's name into three labels.
    ''' </summary>
    Public Sub Scale_Fill(ByVal pf As frmMain)
        Try

            ' Clears everything first so that calling this again does not duplicate entries.
            pf.lvwScale.Items.Clear()
            pf.cboTruckScale.cb.Items.Clear()
            pf.cboFloorScale.cb.Items.Clear()
            pf.cboTruckScaleReceiving.cb.Items.Clear()

            Dim dr As SqlDataReader
            Dim varScaleNm, varScaleType As String
            Dim varScaleBaudRate, varScaleParity As String
            Dim varScaleStopbits, varScaleDataBits As Integer
            Dim varIPAddress As String, varIPPort As Integer
            Dim varStartingCharacter, varEndingCharacter As String
            Dim varScaleID, varScaleStringActual As Integer

            ' The literal '0' is passed as the first argument and the current warehouse as the
            ' second.
            Using cmd As New SqlCommand("q_GetScaleList '0', @WarehouseNm", cn)
                cmd.Parameters.AddWithValue("@WarehouseNm", If(GWAREHOUSENM, ""))
                cn.Open()
                dr = cmd.ExecuteReader
                While dr.Read
                    varScaleNm = dr(0).ToString.Trim
                    varScaleType = dr(1).ToString.Trim
                    varScaleBaudRate = dr(2).ToString.Trim
                    varScaleParity = dr(3).ToString.Trim
                    varScaleStopbits = CnvNum(dr(4).ToString)
                    varScaleDataBits = CnvNum(dr(5).ToString)
                    varIPAddress = dr(6).ToString.Trim
                    varIPPort = CnvNum(dr(7).ToString)
                    varStartingCharacter = dr(8).ToString.Trim
                    varEndingCharacter = dr(9).ToString.Trim
                    ' Column 10 ends up as Tag field 11 and column 11 as Tag field 12. The other
                    ' methods read field 11 as the scale ID and field 12 as the COM port, so the
                    ' result set's column order must match that.
                    varScaleStringActual = CnvNum(dr(10).ToString)
                    varScaleID = CnvNum(dr(11).ToString)


                    Dim lvi As ListViewItem
                    lvi = pf.lvwScale.Items.Add(varScaleNm)
                    lvi.SubItems.Add(varScaleType)
                    ' Fields are tab-separated and numbered from 1 by GetField, for example
                    ' name=1, type=2, baud=3 and so on up to field 12. Changing the order means
                    ' updating every GetField call in this module.
                    lvi.Tag = varScaleNm & vbTab & varScaleType & vbTab & varScaleBaudRate & vbTab & varScaleParity _
                                    & vbTab & varScaleStopbits & vbTab & varScaleDataBits & vbTab & varIPAddress _
                                    & vbTab & varIPPort & vbTab & varStartingCharacter & vbTab & varEndingCharacter _
                                    & vbTab & varScaleStringActual & vbTab & varScaleID
                    ' The 200 spaces push the tab and the number past the visible width, so the
                    ' combo shows only the name. The number after the tab is what Find_ComboField
                    ' matches on, as field 2.
                    pf.cboTruckScale.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleStringActual)
                    pf.cboTruckScaleReceiving.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleStringActual)
                    pf.cboFloorScale.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleStringActual)
                End While
                cn.Close()
            End Using

            ' GetSetting returns the stored text, or the default 0 or "" when the key has never
            ' been saved.
            GFLOORSCALEID = GetSetting("eDock", "Settings", "FloorScaleID", 0)
            GFLOORSCALENM = GetSetting("eDock", "Settings", "FloorScaleNm", "")


            ' The floor combo is matched by the saved floor scale ID. Both truck combos are
            ' matched by the same truck scale ID, so they start on the same scale.
            pf.cboFloorScale.SelectedIndex = Find_ComboField(pf.cboFloorScale, GFLOORSCALEID, 2)
            GTRUCKSCALEID = GetSetting("eDock", "Settings", "TruckScaleID", 0)
            GTRUCKSCALENM = GetSetting("eDock", "Settings", "TruckScaleNm", "")
            pf.cboTruckScale.SelectedIndex = Find_ComboField(pf.cboTruckScale, GTRUCKSCALEID, 2)
            pf.cboTruckScaleReceiving.SelectedIndex = Find_ComboField(pf.cboTruckScaleReceiving, GTRUCKSCALEID, 2)

            ' Takes the first tab field of the selected text and Trims off the 200-space padding,
            ' leaving only the scale name. All three labels come from the receiving combo.
            pf.lblScale.Text = Trim(GetField(pf.cboTruckScaleReceiving.Text, 1, vbTab))

            pf.lblItemScale.Text = Trim(GetField(pf.cboTruckScaleReceiving.Text, 1, vbTab))
            pf.lblItemScaleS.Text = Trim(GetField(pf.cboTruckScaleReceiving.Text, 1, vbTab))
        Catch ex As Exception
            ErrorHandler("General", "Scale_Fill", "", 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Offers three fixed weight units and selects the one saved under ScaleUOM, falling back to
    ''' the current GSCALEWTUOM. Whatever ends up selected is written back to GSCALEWTUOM. This
    ''' method has no Try block, so errors go to the caller.
    ''' </summary>
    Public Sub ScaleUOM_Fill(ByVal pf As frmMain)
        pf.cboScaleUOM.cb.Items.Clear()
        pf.cboScaleUOM.cb.Items.Add("LBS")
        pf.cboScaleUOM.cb.Items.Add("KG")
        pf.cboScaleUOM.cb.Items.Add("MT")

        pf.cboScaleUOM.SelectedIndex = Find_ComboField(pf.cboScaleUOM, GetSetting("eDock", "Settings", "ScaleUOM", GSCALEWTUOM), 1)
        GSCALEWTUOM = pf.cboScaleUOM.SelectedItem.ToString
    End Sub
#End Region

    ''' <summary>
    ''' Binds the dropdown to the cached Warehouse table, showing CompanyNm and keeping WarehouseID
    ''' as the value.
    ''' </summary>
    Public Sub Fill_Warehouses(ByVal c As tlDropDown)
        Try
            c.DataSource = DSCommonInfo.Tables("Warehouse")
            c.ValueMember = "WarehouseID"
            c.DisplayMember = "CompanyNm"
            c.Tag = "WarehouseGroup"
            ' In group mode it first tries the default group warehouse. If that lookup throws, the
            ' inner Catch falls back to the plain default warehouse, so a bad group default does
            ' not abort the fill.
            If GWAREHOUSEGROUPENABLED Then
                Try
                    c.SelectedIndex = Find_ComboValueField(c, GDEFAULTGROUPWAREHOUSE, 1)
                Catch ex As Exception
                    c.SelectedIndex = Find_ComboValueField(c, GDEFAULTWAREHOUSE, 1)
                End Try
            Else
                c.SelectedIndex = Find_ComboValueField(c, GDEFAULTWAREHOUSE, 1)
            End If

        Catch ex As Exception
            ErrorHandler("General", "Fill_Warehouses", "", 1, ex)
        End Try
    End Sub

#Region "Warehouse Groups"
    ''' <summary>
    ''' Lists warehouse groups with "ALL" always placed first. Because of that extra item, the Count
    ''' check always passes and index 0, "ALL", is always preselected.
    ''' </summary>
    Public Sub Fill_WarehouseGroups(ByVal c As iCombo)
        Try
            Dim sqlstring As String
            Dim dr As SqlDataReader

            c.cb.Items.Clear()
            c.cb.Items.Add("ALL")

            ' Uses the second connection, cn2, and closes the reader before the connection.
            cn2.Open()

            sqlstring = "q_GetWarehouseGroups"

            dr = New SqlCommand(sqlstring, cn2).ExecuteReader
            While dr.Read
                c.cb.Items.Add(CnvText(dr(0)).Trim)
            End While
            dr.Close()
            cn2.Close()

            ' The items are plain strings, so these member names do not change what is shown.
            c.cb.ValueMember = "WarehouseGroup"
            c.cb.DisplayMember = "WarehouseGroup"

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_WarehouseGroups", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a local DataTable of warehouse names and binds the list to it. The method chooses the
    ''' query by two flags: GWAREHOUSEGROUPENABLED picks between all warehouses and the current
    ''' group, and GWHSELOCKED adds a department filter.
    ''' </summary>
    Public Sub Fill_WarehouseList(ByVal c As tlListView)
        c.ShowColumnHeaders = False
        c.Items.Clear()
        Try
            Dim sqlstring As String
            Dim dr As SqlDataReader
            Dim dtWarehouse As New DataTable
            Dim drWarehouse As DataRow
            Dim cmdWarehouse As SqlCommand

            If GWAREHOUSEGROUPENABLED = False Then

                ' Detaching the old source first lets the list rebind to the new table.
                c.DataSource = Nothing
                dtWarehouse.Columns.Add("CompanyNm")
                dtWarehouse.Columns.Add("WarehouseID")
                cn2.Open()
                ' When warehouses are locked, the lock-list procedure is used with the default
                ' department, so the user only sees warehouses allowed for that department.
                If GWHSELOCKED Then
                    sqlstring = "q_GetWarehouseLockList @Dept"
                Else
                    sqlstring = "q_GetWarehouseList"
                End If

                cmdWarehouse = New SqlCommand(sqlstring, cn2)
                If GWHSELOCKED Then
                    cmdWarehouse.Parameters.AddWithValue("@Dept", If(GDEFDEPT, ""))
                End If

                dr = cmdWarehouse.ExecuteReader
                While dr.Read
                    drWarehouse = dtWarehouse.NewRow
                    ' Seven leading spaces indent every name. Only CompanyNm is filled, and
                    ' WarehouseID stays empty on every row.
                    drWarehouse("CompanyNm") = "       " & CnvText(dr(0)).Trim

                    ' Rows whose third column is "I" are left out of the list.
                    If CnvText(dr(2)) <> "I" Then
                        dtWarehouse.Rows.Add(drWarehouse)
                    End If
                End While
                dr.Close()
                cn2.Close()

                ' Both value and display use the indented name, so a selected value carries the
                ' leading spaces.
                c.ValueMember = "CompanyNm"
                c.DisplayMember = "CompanyNm"

                c.DataSource = dtWarehouse
                If c.Items.Count > 0 Then c.SelectedIndex = 0
            Else
                ' The group branch repeats the same steps as above, but queries
                ' q_eDock_GetWarehouses with the current GWAREHOUSEGROUP and adds a WarehouseGroup
                ' column that stays empty.
                c.DataSource = Nothing
                dtWarehouse.Columns.Add("CompanyNm")
                dtWarehouse.Columns.Add("WarehouseID")
                dtWarehouse.Columns.Add("WarehouseGroup")


                cn2.Open()
                If GWHSELOCKED Then
                    sqlstring = "q_eDock_GetWarehouses @Group, @Dept"
                Else
                    sqlstring = "q_eDock_GetWarehouses @Group"
                End If

                cmdWarehouse = New SqlCommand(sqlstring, cn2)
                cmdWarehouse.Parameters.AddWithValue("@Group", If(GWAREHOUSEGROUP, ""))
                If GWHSELOCKED Then
                    cmdWarehouse.Parameters.AddWithValue("@Dept", If(GDEFDEPT, ""))
                End If

                dr = cmdWarehouse.ExecuteReader
                While dr.Read
                    drWarehouse = dtWarehouse.NewRow
                    drWarehouse("CompanyNm") = "       " & CnvText(dr(0)).Trim

                    If CnvText(dr(2)) <> "I" Then
                        dtWarehouse.Rows.Add(drWarehouse)
                    End If
                End While
                dr.Close()
                cn2.Close()

                c.ValueMember = "CompanyNm"
                c.DisplayMember = "CompanyNm"

                c.DataSource = dtWarehouse
                If c.Items.Count > 0 Then c.SelectedIndex = 0
            End If

        Catch ex As Exception
            ErrorHandler("General", "Fill_WarehouseList", "", 1, ex)
        End Try
    End Sub

#End Region

#Region "Outbound Scales"
    ''' <summary>
    ''' Returns the full tab-delimited Tag of the list item whose field 11 matches ScaleID, ignoring
    ''' case and surrounding spaces. If several items match, the last one wins. If none match, the
    ''' result is "".
    ''' </summary>
    Public Function Scale_GetSettings(ByVal pf As frmMain, ByVal ScaleID As String) As String
        Scale_GetSettings = ""
        Try
            For Each lvi As ListViewItem In pf.lvwScale.Items
                If UCase(Trim(GetField(lvi.Tag, 11, vbTab))) = UCase(Trim(ScaleID)) Then
                    Scale_GetSettings = lvi.Tag
                End If
            Next
        Catch ex As Exception
            ErrorHandler("General", "Scale_GetSettings", "", 1, ex)
        End Try
    End Function
    ''' <summary>
    ''' Shows the scale dialog and saves a new scale. The insert procedure returns the new ID, which
    ''' is used to append the scale to lvwScale and all three combos without reloading.
    ''' </summary>
    Public Sub Scale_Add(ByVal pf As frmMain)
        Try
            Dim frm As New frmScale, varScaleID As Integer
            Dim varScaleNm, varScaleBaudRate, varScaleParity As String
            Dim varScaleStopbits, varScaleDataBits As Double
            Dim varIPAddress, varIPPort As String, varStartingCharacter, varEndingCharacter As String, varComPort As String
            frm.ShowDialog()
            ' The dialog reports Cancel through its Tag. On Cancel the dialog is disposed and
            ' nothing is saved.
            If frm.Tag = MsgBoxResult.Cancel Then frm.Dispose() : Exit Sub
            ' IP mode reads only the IP fields. Any other mode reads the serial fields. Fields not
            ' read stay Nothing, or 0 for the two Doubles, and the If() calls below send Nothing
            ' as "".
            Select Case frm.cboScaleMode.Text
                Case "IP"
                    varScaleNm = frm.txtIPScaleNm.Text
                    varIPAddress = frm.txtIPAddress.Text
                    varIPPort = frm.txtPort.Text
                    varStartingCharacter = frm.txtIPStartChar.Text
                    varEndingCharacter = frm.txtIPEndChar.Text
                Case Else
                    varScaleNm = frm.txtScaleName.Text
                    varScaleBaudRate = frm.cboBaudRate.Text
                    varScaleParity = frm.cboParity.Text
                    varScaleStopbits = CnvNum(frm.cboStopBit.Text)
                    varScaleDataBits = CnvNum(frm.cboDataBit.Text)

                    varStartingCharacter = frm.txtStartingCharacter.Text
                    varEndingCharacter = frm.txtEndingChar.Text
                    varComPort = frm.cboComPort.Text
            End Select

            Using cmd2 As New SqlCommand("q_insertScaleSetting @ScaleNm, @ScaleType, @BaudRate, @Parity, @StopBits, @DataBits, " _
                                         & "@IPAddress, @IPPort, @StartChar, @EndChar, @ComPort", cn)
                cmd2.Parameters.AddWithValue("@ScaleNm", If(varScaleNm, ""))
                cmd2.Parameters.AddWithValue("@ScaleType", If(frm.cboScaleMode.Text, ""))
                cmd2.Parameters.AddWithValue("@BaudRate", If(varScaleBaudRate, ""))
                cmd2.Parameters.AddWithValue("@Parity", If(varScaleParity, ""))
                cmd2.Parameters.AddWithValue("@StopBits", varScaleStopbits)
                cmd2.Parameters.AddWithValue("@DataBits", varScaleDataBits)
                cmd2.Parameters.AddWithValue("@IPAddress", If(varIPAddress, ""))
                cmd2.Parameters.AddWithValue("@IPPort", If(varIPPort, ""))
                cmd2.Parameters.AddWithValue("@StartChar", If(varStartingCharacter, ""))
                cmd2.Parameters.AddWithValue("@EndChar", If(varEndingCharacter, ""))
                cmd2.Parameters.AddWithValue("@ComPort", If(varComPort, ""))
                cn.Open()
                ' ExecuteScalar returns the new scale's ID. It is converted to Integer for the Tag
                ' and combo entries.
                varScaleID = cmd2.ExecuteScalar()
                cn.Close()
            End Using

            Dim lvi As ListViewItem
            lvi = pf.lvwScale.Items.Add(varScaleNm)
            lvi.SubItems.Add(frm.cboScaleMode.Text)
            ' Writes the same field order that Scale_Edit and Scale_Delete read: ID in field 11
            ' and COM port in field 12.
            lvi.Tag = varScaleNm & vbTab & frm.cboScaleMode.Text & vbTab & varScaleBaudRate & vbTab & varScaleParity _
                        & vbTab & varScaleStopbits & vbTab & varScaleDataBits & vbTab & varIPAddress _
                        & vbTab & varIPPort & vbTab & varStartingCharacter & vbTab & varEndingCharacter _
                        & vbTab & varScaleID & vbTab & varComPort
            pf.cboTruckScale.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleID)
            pf.cboTruckScaleReceiving.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleID)
            pf.cboFloorScale.cb.Items.Add(varScaleNm & Space(200) & vbTab & varScaleID)
            frm.Dispose()

        Catch ex As Exception
            ErrorHandler("General", "Scale_Add", "", 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Edits the selected scale. It takes the current values from the item's Tag, fills the dialog,
    ''' saves the changes, and rewrites the list item in place.
    ''' </summary>
    Public Sub Scale_Edit(ByVal pf As frmMain)
        Try
            ' With nothing selected, the method does nothing.
            If pf.lvwScale.SelectedItems.Count < 1 Then
                Exit Sub
            End If

            Dim varScaleNm, varScaleType, varScaleBaudRate, varScaleParity As String
            Dim varScaleStopbits, varScaleDataBits As Double
            Dim varIPAddress, varIPPort As String, varStartingCharacter, varEndingCharacter As String, varComPort As String

            Dim frm As New frmScale, lvi As ListViewItem, varScaleID As Integer
            lvi = pf.lvwScale.SelectedItems(0)
            With lvi
                Dim varScaleString As String
                varScaleString = .Tag
                varScaleNm = GetField(varScaleString, 1, vbTab)
                varScaleType = GetField(varScaleString, 2, vbTab)
                varScaleBaudRate = GetField(varScaleString, 3, vbTab)
                varScaleParity = GetField(varScaleString, 4, vbTab)
                varScaleStopbits = CnvNum(GetField(varScaleString, 5, vbTab))
                varScaleDataBits = CnvNum(GetField(varScaleString, 6, vbTab))
                varIPAddress = GetField(varScaleString, 7, vbTab)
                ' The port goes through CnvNum and back into a String, so an entry like "9100"
                ' round-trips as its numeric form.
                varIPPort = CnvNum(GetField(varScaleString, 8, vbTab))
                varStartingCharacter = GetField(varScaleString, 9, vbTab)
                varEndingCharacter = GetField(varScaleString, 10, vbTab)
                ' The scale ID is stored on the dialog rather than in a local, because the update
                ' below sends frm.ScaleID.
                frm.ScaleID = CnvNum(GetField(varScaleString, 11, vbTab))
                varComPort = GetField(varScaleString, 12, vbTab)

                frm.cboScaleMode.SelectedIndex = Find_ComboField(frm.cboScaleMode, varScaleType, 1)

                ' Both the IP and serial controls are filled from the same values, so switching
                ' mode in the dialog starts with the existing name and start and end characters.
                frm.txtIPScaleNm.Text = varScaleNm
                frm.txtIPAddress.Text = varIPAddress
                frm.txtPort.Text = varIPPort
                frm.txtIPStartChar.Text = varStartingCharacter
                frm.txtIPEndChar.Text = varEndingCharacter

                frm.txtScaleName.Text = varScaleNm
                frm.cboBaudRate.Text = varScaleBaudRate
                frm.cboParity.Text = varScaleParity
                frm.cboStopBit.Text = varScaleStopbits
                frm.cboDataBit.Text = varScaleDataBits
                frm.txtStartingCharacter.Text = varStartingCharacter
                frm.txtEndingChar.Text = varEndingCharacter
                frm.cboComPort.Text = varComPort

                frm.ShowDialog()

                ' On Cancel the database and the list item are left as they were.
                If frm.Tag = MsgBoxResult.Cancel Then frm.Dispose() : Exit Sub
                Select Case frm.cboScaleMode.Text
                    Case "IP"
                        varScaleNm = frm.txtIPScaleNm.Text
                        varIPAddress = frm.txtIPAddress.Text
                        varIPPort = frm.txtPort.Text
                        varStartingCharacter = frm.txtIPStartChar.Text
                        varEndingCharacter = frm.txtIPEndChar.Text
                    Case Else
                        varScaleNm = frm.txtScaleName.Text
                        varScaleBaudRate = frm.cboBaudRate.Text
                        varScaleParity = frm.cboParity.Text
                        varScaleStopbits = CnvNum(frm.cboStopBit.Text)
                        varScaleDataBits = CnvNum(frm.cboDataBit.Text)
                        varStartingCharacter = frm.txtStartingCharacter.Text
                        varEndingCharacter = frm.txtEndingChar.Text
                        varComPort = frm.cboComPort.Text
                End Select


                Using cmd2 As New SqlCommand("q_UpdateScaleSetting @ScaleID, @ScaleNm, @ScaleType, @BaudRate, @Parity, @StopBits, @DataBits, " _
                                             & "@IPAddress, @IPPort, @StartChar, @EndChar, @ComPort", cn)
                    cmd2.Parameters.AddWithValue("@ScaleID", frm.ScaleID)
                    cmd2.Parameters.AddWithValue("@ScaleNm", If(varScaleNm, ""))
                    cmd2.Parameters.AddWithValue("@ScaleType", If(frm.cboScaleMode.Text, ""))
                    cmd2.Parameters.AddWithValue("@BaudRate", If(varScaleBaudRate, ""))
                    cmd2.Parameters.AddWithValue("@Parity", If(varScaleParity, ""))
                    cmd2.Parameters.AddWithValue("@StopBits", varScaleStopbits)
                    cmd2.Parameters.AddWithValue("@DataBits", varScaleDataBits)
                    cmd2.Parameters.AddWithValue("@IPAddress", If(varIPAddress, ""))
                    cmd2.Parameters.AddWithValue("@IPPort", If(varIPPort, ""))
                    cmd2.Parameters.AddWithValue("@StartChar", If(varStartingCharacter, ""))
                    cmd2.Parameters.AddWithValue("@EndChar", If(varEndingCharacter, ""))
                    cmd2.Parameters.AddWithValue("@ComPort", If(varComPort, ""))
                    cn.Open()
                    ' ExecuteNonQuery returns a row count, and that count goes into varScaleID.
                    ' The list and Tag keep using frm.ScaleID.
                    varScaleID = cmd2.ExecuteNonQuery()
                    cn.Close()
                End Using

                .Text = varScaleNm
                .SubItems(1).Text = frm.cboScaleMode.Text

                ' Rebuilds the Tag in the same 12-field order as Scale_Add, so later reads by
                ' position keep working.
                .Tag = varScaleNm & vbTab & frm.cboScaleMode.Text & vbTab & varScaleBaudRate & vbTab & varScaleParity _
                        & vbTab & varScaleStopbits & vbTab & varScaleDataBits & vbTab & varIPAddress _
                        & vbTab & varIPPort & vbTab & varStartingCharacter & vbTab & varEndingCharacter _
                        & vbTab & frm.ScaleID & vbTab & varComPort

            End With
            frm.Dispose()
        Catch ex As Exception
            ErrorHandler("General", "Scale_Edit", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes the selected scale from the database, then removes its
    ''' list item.
    ''' </summary>
    Public Sub Scale_Delete(ByVal pf As frmMain)
        Try
            If pf.lvwScale.SelectedItems.Count < 1 Then
                Exit Sub
            End If

            If MsgBox("Are you sure you want to delete the selected scale?", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.No Then
                Exit Sub
            End If


            Dim varScaleID As Integer
            With pf.lvwScale.SelectedItems(0)

                ' Field 11 of the Tag is the scale ID. Assigning it to an Integer throws, and the
                ' error goes to the handler, if that field is not numeric.
                varScaleID = GetField(.Tag, 11, vbTab)

                ' The ID is added straight into the command text. Because varScaleID is an
                ' Integer, only a number can end up there.
                Using cmd2 As New SqlCommand("q_DeleteScaleSetting " & varScaleID, cn)
                    cn.Open()
                    cmd2.ExecuteNonQuery()
                    cn.Close()
                End Using

                ' The item is removed only after the delete command has run without throwing.
                .Remove()
            End With
        Catch ex As Exception
            ErrorHandler("General", "Scale_Delete", "", 1, ex)
        End Try
    End Sub

#End Region

End Module
